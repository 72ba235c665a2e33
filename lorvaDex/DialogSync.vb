''' <summary>
''' Asked by restoreAnnotation when the document already has annotations: Yes replaces them, No
''' keeps them (CheckBoxX1), Cancel restores nothing.
''' </summary>
Public Class DialogSync

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub ButtonX_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonX_OK.Click
        Me.DialogResult = If(CheckBoxX1.Checked, DialogResult.No, DialogResult.Yes)
    End Sub
End Class
