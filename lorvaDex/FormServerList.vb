Imports System.IO
Imports System.Xml

''' <summary>
''' Lists the courses, comment sets or kits that the callers fill in. OK or a double-click hands the
''' row back in selected_CourseID (column 0) and selected_index (its position in the list).
''' </summary>
Public Class FormServerList

    Public frmForm1 As Form1
    Public selected_CourseID As String = Nothing
    Public selected_index As Integer = -1
    ' UserID of each row of the comment-set list (ButtonItem_List); it turns on the right-click action.
    Public node_UserID As XmlNodeList

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Sub FormServerList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If node_UserID IsNot Nothing Then ListViewEx1.ContextMenuStrip = ContextMenuStrip1
    End Sub

    ''' <summary>
    ''' Reference documents: a row per course, each followed by a row per document with an empty ID.
    ''' Tag is the course's index in frmForm1's array_* lists.
    ''' </summary>
    Public Sub DisplayListView()
        ListViewEx1.Items.Clear()
        For i As Integer = 0 To frmForm1.array_CourseID.Count - 1
            ListViewEx1.Items.Add(New ListViewItem(New String() {frmForm1.array_CourseID(i), frmForm1.array_CourseName(i), "", "", frmForm1.array_StartDate(i), ""})).Tag = i
            If i < frmForm1.array_DocumentTitle.Count Then
                For Each title As String In CType(frmForm1.array_DocumentTitle(i), ArrayList)
                    ListViewEx1.Items.Add(New ListViewItem(New String() {"", title, "", "", "", ""})).Tag = i
                Next
            End If
        Next
        ListViewEx1.Columns(1).Width = ListViewEx1.Columns(1).Width + ListViewEx1.Columns(2).Width + ListViewEx1.Columns(3).Width
        ListViewEx1.Columns(2).Width = 0
        ListViewEx1.Columns(3).Width = 0
        ListViewEx1.Columns(5).Width = 0
    End Sub

    Private Sub ButtonX_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonX_OK.Click, ListViewEx1.DoubleClick
        If ListViewEx1.SelectedItems.Count = 0 Then Return
        selected_index = ListViewEx1.SelectedItems(0).Index
        selected_CourseID = ListViewEx1.SelectedItems(0).Text
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub FormServerList_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' RefDoc reads the selection itself, so a cancelled list leaves none.
        If Me.DialogResult <> DialogResult.OK Then ListViewEx1.SelectedItems.Clear()
    End Sub

    ''' <summary>
    ''' Fetches the chosen user's saved set of the open document's PDF and adds it to that document.
    ''' </summary>
    Private Sub ToolStripMenuItem_Restore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem_Restore.Click
        If ListViewEx1.SelectedItems.Count = 0 Then Return
        Dim item As ListViewItem = ListViewEx1.SelectedItems(0)
        Dim f As FormDocument = frmForm1.GetFormDocument()
        If f Is Nothing Then
            MsgBox(My.Resources.MSG_ERR_ONLYOPENPDF, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Return
        End If
        Dim idx As Integer = frmForm1.g_tempfiles.IndexOf(f.FileName)
        If idx < 0 OrElse CStr(frmForm1.g_pdffiles(idx)) <> item.SubItems(2).Text Then
            MsgBox(My.Resources.MSG_ERR_DIFFFILE, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Return
        End If
        Dim xml_file As String = Path.Combine(Path.GetTempPath(), Path.ChangeExtension(item.SubItems(2).Text, ".xml"))
        File.Delete(xml_file)
        frmForm1.getServerXMLOther(item.SubItems(2).Text, xml_file, node_UserID(item.Index).InnerText, item.Text)
        If File.Exists(xml_file) AndAlso frmForm1.restoreAnnotation(f, xml_file, f.FileName) Then
            frmForm1.enableDocumentWindow(f)
            frmForm1.Document_Change(True, f)
        End If
    End Sub
End Class
