''' <summary>
''' Course or meeting sign-in: the caller fills the course and room, the user gives a name and an
''' e-mail. On a type 2 server the e-mail is the login ID and DialogLogin signs the user in.
''' </summary>
Public Class Dialog1

    Public frmForm1 As Form1

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub Dialog1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If TextBox_Name.Text = "" Then TextBox_Name.Text = frmForm1.g_username
    End Sub

    Private Sub ButtonX_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonX_OK.Click
        If TextBox_Name.Text.Trim = "" Then
            MsgBox(My.Resources.MSG_NAME_REQ, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Return
        End If
        frmForm1.g_username = TextBox_Name.Text.Trim
        If frmForm1.g_servertype = 2 And frmForm1.g_iesSucess = False Then
            Dim login As New DialogLogin
            login.frmForm1 = frmForm1
            login.TextBox_LoginID.Text = TextBox_Email.Text
            login.ShowDialog(Me)
            login.Dispose()
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
