''' <summary>
''' Dialog that stores the user's choice in mode, 1 or 2 by button, then closes; mode stays 0
''' otherwise.
''' </summary>
Public Class FormSelTrCorp
    Public mode As Integer
    Sub New()
        Call Common.setLocale()
        InitializeComponent()

    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        mode = 1
        Me.Close()
    End Sub

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        mode = 2
        Me.Close()
    End Sub
End Class
