''' <summary>
''' Name and description of a painted or edited image. TextBoxX1 becomes the PNG's file name, so it
''' must be a plain single-byte name; the check boxes say whether to attach and/or place it.
''' </summary>
Public Class Dialog2

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub ButtonX_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonX_OK.Click
        Dim msg As String = Nothing
        If TextBoxX1.Text.Trim = "" Then
            msg = My.Resources.MSG_NAME_REQ
        ElseIf TextBoxX1.Text.IndexOf(" ") >= 0 Then
            msg = My.Resources.MSG_SPACE_FILENAME_ERR
        ElseIf Common.getStringByte(TextBoxX1.Text) <> TextBoxX1.Text.Length Then
            msg = My.Resources.MSG_DBCS_FILENAME_ERR
        End If
        If msg IsNot Nothing Then
            MsgBox(msg, MsgBoxStyle.OkOnly, My.Resources.TITLE)
            Return
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
