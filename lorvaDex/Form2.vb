Imports System.IO
Imports O2S.Components.PDFView4NET.Annotations

''' <summary>
''' Properties of one annotation. AnnotationDoubleClick fills the controls of the annotation's kind,
''' hides the others and applies them on OK. Button_Icon, Button_Icon2 and the line-end buttons keep
''' their enum value in Tag.
''' </summary>
Public Class Form2

    Public frmForm1 As Form1
    ' Kind of the annotation being edited.
    Public Type As PDFAnnotationType

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub Form2_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        For Each b As Button In New Button() {Button_Icon, Button_Icon2, Button_LineStart, Button_LineEnd}
            If b.Tag IsNot Nothing Then b.Text = b.Tag.ToString()
        Next
    End Sub

    ''' <summary>
    ''' Moves the button's Tag to the next value of its enum (text icon, line ending).
    ''' </summary>
    Private Sub Button_Icon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Icon.Click, Button_LineStart.Click, Button_LineEnd.Click
        Dim b As Button = CType(sender, Button)
        If Not TypeOf b.Tag Is [Enum] Then Return
        Dim values As Array = [Enum].GetValues(b.Tag.GetType())
        b.Tag = values((Array.IndexOf(values, b.Tag) + 1) Mod values.Length)
        b.Text = b.Tag.ToString()
    End Sub

    Private Sub Button_Icon2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Icon2.Click
        ContextMenuStrip_Icon2.Show(Button_Icon2, New Point(0, Button_Icon2.Height))
    End Sub

    Private Sub ButtonItem_Icon2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItem_Icon2_0.Click, ButtonItem_Icon2_1.Click, ButtonItem_Icon2_2.Click, ButtonItem_Icon2_3.Click
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Button_Icon2.Tag = item.Tag
        Button_Icon2.Image = item.Image
        Button_Icon2.Text = item.Text
    End Sub

    Private Sub Button_BorderWidth_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_BorderWidth.Click
        Common.setBorderWidth(CInt(Val(TextBox_BorderWidth.Text)) Mod 10 + 1, Me)
    End Sub

    Private Sub Button_Opacity_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Opacity.Click
        Dim o As Integer = CInt(Val(TextBox_Opacity.Text)) - 25
        Common.setOpacity(If(o <= 0, 100, o), Me)
    End Sub

    ' A link goes either to a URL or to a page: the checked option disables the other one.
    Private Sub CheckBoxX_URI_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxX_URI.CheckedChanged, CheckBoxX_Page.CheckedChanged
        CheckBoxX_Page.Enabled = Not CheckBoxX_URI.Checked
        CheckBoxX_URI.Enabled = Not CheckBoxX_Page.Checked
        TextBox_URL.Enabled = CheckBoxX_URI.Checked
        ComboBoxEx_PageNo.Enabled = CheckBoxX_Page.Checked
    End Sub

    ''' <summary>
    ''' Closes with OK unless a value that the caller applies is missing.
    ''' </summary>
    Private Sub ButtonX_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonX_OK.Click
        Dim msg As String = Nothing
        If Type = PDFAnnotationType.Link Then
            If CheckBoxX_URI.Checked And TextBox_URL.Text.Trim = "" Then msg = My.Resources.MSG_ERR_LINK_URLREQ
            If CheckBoxX_Page.Checked And ComboBoxEx_PageNo.SelectedIndex < 0 Then msg = My.Resources.MSG_ERR_LINK_PAGE
        ElseIf Type = PDFAnnotationType.FileAttachment Then
            If TextBox_FileName.Text.Trim = "" Then
                msg = My.Resources.MSG_ERR_FILEATT_REQFILENAME
            ElseIf Path.GetDirectoryName(TextBox_FileName.Text) <> "" And Not File.Exists(TextBox_FileName.Text) Then
                msg = My.Resources.MSG_ERR_FILEATT_NOTFOUND
            End If
        ElseIf Type = PDFAnnotationType.FreeText And ComboBox_FontName.Items.Count > 0 And ComboBox_FontName.SelectedIndex < 0 Then
            msg = My.Resources.MSG_FONTNAME_REQ
        End If
        If msg IsNot Nothing Then
            MsgBox(msg, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Return
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
