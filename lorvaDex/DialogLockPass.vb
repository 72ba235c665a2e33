Public Class DialogLockPass
    ''' <summary>
    ''' Must be set before OK is clicked, or the comparison throws.
    ''' </summary>
    Public frmForm1 as Form1
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub Button_Ok_Click(sender As Object, e As EventArgs) Handles Button_Ok.Click
        If frmForm1.g_lockpass = TextBoxX_Password.Text Then
            frmForm1.Show()

        End If
        ' Closes on a wrong password too.
        Me.Close()
    End Sub
End Class
