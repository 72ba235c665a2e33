' Shows extracted text in a resizable dialog where the user can copy it or cancel. Each button
' only sets DialogResult, which closes the form when it is shown modally. The resize handler
' places every control by hand, measured from the client area.
Imports System.Windows.Forms
Public Class FormExtract

    Public Sub New()
        Common.setLocale()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
    End Sub

    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Button_Copy_Click(sender As Object, e As EventArgs) Handles Button_Copy.Click
        ' Copy puts only the text currently selected in the box on the clipboard, not the whole
        ' text.
        TextBox_Extract.Copy()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub FormExtract_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        TextBox_Extract.Width = Me.ClientSize.Width
        Button_Cancel.Top = Me.ClientSize.Height - Button_Cancel.Height - 10
        Button_Copy.Top = Me.ClientSize.Height - Button_Copy.Height - 10
        ' The text box height is taken from the buttons' new Top, so the buttons must move first;
        ' e.g. client height 300 and button height 23 give Top 267 and a box height of 257.
        TextBox_Extract.Height = Button_Copy.Top - 10
        Button_Cancel.Left = Me.ClientSize.Width - Button_Cancel.Width - 10
        Button_Copy.Left = Button_Cancel.Left - Button_Copy.Width - 10
        LabelX1.Top = Me.ClientSize.Height - LabelX1.Height - 10
    End Sub
End Class
