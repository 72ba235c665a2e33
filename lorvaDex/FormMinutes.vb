Imports System.Xml

''' <summary>
''' The meeting minutes window (MDI child). Records are 1-based in the mdata_* arrays; each tree
''' node's Tag is its record index. Form1.ButtonItem_Save_Click writes the XML that setData reads.
''' </summary>
Public Class FormMinutes

    Public frmForm1 As Form1
    Public DocumentChange As Boolean
    ''' <summary>
    ''' Records are numbered from 1, and index 0 is never used. With bounds of 1000, at most 1000
    ''' records fit, which readText enforces.
    ''' </summary>
    Public mdata_cnt As Integer
    ''' <summary>
    ''' Set by openNote to the record being edited before DialogNote opens.
    ''' </summary>
    Public mdata_ix As Integer
    Public mdata_title(1000) As String
    Public mdata_auth(1000) As String
    Public mdata_text(1000) As String
    Public mdata_date(1000) As String
    Public mdata_type(1000) As String
    Public mdata_doc(1000) As String
    Public mdata_page(1000) As String
    ''' <summary>
    ''' Member checkboxes are kept in parallel with useritem_email. addUserItem grows both by one,
    ''' and useritem_cnt counts the entries in use.
    ''' </summary>
    Public useritem() As CheckBox = {}
    Public useritem_email() As String = {}
    Public useritem_cnt As Integer

    ' True while setData fills the controls, so their change events do not mark the minutes.
    Private loading As Boolean

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
        Me.Text = My.Resources.TEXT_MINUTS
    End Sub

    ''' <summary>
    ''' Loads a minutes XML written by the save; an empty file name starts new minutes.
    ''' </summary>
    Public Sub setData(ByVal filename As String)
        loading = True
        AdvTree1.Nodes.Clear()
        ' Resetting the count reuses the arrays. Old entries are overwritten as new records are
        ' read.
        mdata_cnt = 0
        ' Takes the previous member checkboxes off the panel before the count is reset.
        For i As Integer = 0 To useritem_cnt - 1
            FlowLayoutPanel_Member.Controls.Remove(useritem(i))
        Next
        useritem_cnt = 0
        TextBoxX_member.Text = ""
        TextBoxX_Title.Text = ""
        ' These defaults stay for new minutes and for any date attribute that fails to parse.
        DateTimeInput_Date.Value = Now
        DateTimeInput_Start.Value = Now
        DateTimeInput_End.Value = Now
        TextBoxX_Name.Text = frmForm1.g_iesUserName
        TextBoxX_Room.Text = frmForm1.my_room
        If filename <> "" Then
            Dim doc As New XmlDocument()
            doc.XmlResolver = Nothing
            doc.Load(filename)
            Dim root As XmlElement = doc.DocumentElement
            TextBoxX_Title.Text = root.GetAttribute("Title")
            setDateText(DateTimeInput_Date, root.GetAttribute("EventDate"))
            setDateText(DateTimeInput_Start, root.GetAttribute("EventStart"))
            setDateText(DateTimeInput_End, root.GetAttribute("EventEnd"))
            TextBoxX_Name.Text = root.GetAttribute("WrittenBy")
            TextBoxX_Room.Text = root.GetAttribute("Room")
            ' Members with Type "other" are joined into the free-text box, separated by spaces.
            ' For example, "A" then "B" gives "A B", because TrimStart drops the space before the
            ' first. Every other member becomes a checked checkbox.
            For Each m As XmlElement In root.GetElementsByTagName("telnoNorView_Member")
                If m.GetAttribute("Type") = "other" Then
                    TextBoxX_member.Text = (TextBoxX_member.Text & " " & m.InnerText).TrimStart(" "c)
                Else
                    addUserItem(m.InnerText, m.GetAttribute("Email"), True)
                End If
            Next
            ' Each minutes element contributes its text records as top-level nodes.
            For Each mn As XmlElement In root.GetElementsByTagName("telnoNorView_Minutes")
                readText(mn, Nothing)
            Next
        End If
        loading = False
        ' Called after loading is cleared, so the minutes start unchanged and the main window's
        ' save buttons are disabled.
        Document_Change(False)
    End Sub

    Private Sub setDateText(ByVal dt As DateTimePicker, ByVal s As String)
        Dim d As Date
        ' An empty or unparsable string leaves the picker's current value.
        If Date.TryParse(s, d) Then dt.Value = d
    End Sub

    Private Sub addUserItem(ByVal name As String, ByVal email As String, ByVal check As Boolean)
        ' Raising the upper bound to useritem_cnt adds exactly one free slot at that index.
        ReDim Preserve useritem(useritem_cnt)
        ReDim Preserve useritem_email(useritem_cnt)
        useritem(useritem_cnt) = New CheckBox()
        useritem(useritem_cnt).AutoSize = True
        useritem(useritem_cnt).Text = name
        useritem(useritem_cnt).Checked = check
        AddHandler useritem(useritem_cnt).CheckedChanged, AddressOf Value_Changed
        useritem_email(useritem_cnt) = email
        FlowLayoutPanel_Member.Controls.Add(useritem(useritem_cnt))
        ' Moves the free-text member box back to the end, so the checkboxes always come before it.
        FlowLayoutPanel_Member.Controls.SetChildIndex(TextBoxX_member, FlowLayoutPanel_Member.Controls.Count - 1)
        useritem_cnt = useritem_cnt + 1
    End Sub

    ' Reads the telnoNorView_Text children of an element into records and nodes under parent.
    Private Sub readText(ByVal el As XmlElement, ByVal parent As DevComponents.AdvTree.Node)
        For Each t As XmlNode In el.ChildNodes
            ' Skips other child elements, and stops adding records once 1000 are held.
            If t.Name <> "telnoNorView_Text" Or mdata_cnt >= 1000 Then Continue For
            Dim x As XmlElement = t
            mdata_cnt = mdata_cnt + 1
            mdata_type(mdata_cnt) = x.GetAttribute("Type")
            mdata_title(mdata_cnt) = x.GetAttribute("Title")
            mdata_date(mdata_cnt) = x.GetAttribute("Date")
            mdata_auth(mdata_cnt) = x.GetAttribute("Author")
            mdata_doc(mdata_cnt) = x.GetAttribute("Reference")
            mdata_page(mdata_cnt) = x.GetAttribute("Page")
            mdata_text(mdata_cnt) = ""
            ' A record without a TextBody child gets empty text.
            If Not x.Item("telnoNorView_TextBody") Is Nothing Then mdata_text(mdata_cnt) = x.Item("telnoNorView_TextBody").InnerText
            Dim node As DevComponents.AdvTree.Node = makeNode(mdata_cnt)
            If parent Is Nothing Then
                AdvTree1.Nodes.Add(node)
            Else
                parent.Nodes.Add(node)
            End If
            ' The recursion makes nested text elements child nodes. Records are numbered in
            ' document order, so a parent is 1, its child 2, and the parent's next sibling 3.
            readText(x, node)
        Next
    End Sub

    ' The same node layout as DialogNote: kind, title and plain text, owner, date.
    Private Function makeNode(ByVal ix As Integer) As DevComponents.AdvTree.Node
        Dim node As New DevComponents.AdvTree.Node
        node.Tag = ix
        node.Text = mdata_type(ix)
        node.ImageIndex = 0
        ' The loop compares only kinds 1 to 3. A type equal to TEXT_MINUTS_3 gets image 2, while a
        ' type equal to TEXT_MINUTS_1 or no match keeps image 0.
        Dim kinds() As String = {My.Resources.TEXT_MINUTS_1, My.Resources.TEXT_MINUTS_2, My.Resources.TEXT_MINUTS_3, My.Resources.TEXT_MINUTS_4}
        For k As Integer = 1 To 3
            If mdata_type(ix) = kinds(k) Then node.ImageIndex = k
        Next
        ' Turns <BR> into line feeds and then strips every tag. For example, "a<BR><b>x</b>"
        ' becomes "a", a line feed, then "x".
        Dim plain As String = System.Text.RegularExpressions.Regex.Replace(mdata_text(ix).Replace("<BR>", vbLf), "<[^>]*>", "")
        Dim c1 As New DevComponents.AdvTree.Cell()
        c1.TextMarkupEnabled = True
        c1.Text = mdata_title(ix) & vbCrLf & vbCrLf & plain
        c1.Editable = False
        If node.ImageIndex = 0 Then
            c1.Images.Image = My.Resources.memoline_null
        Else
            c1.Images.Image = My.Resources.memoline0
        End If
        c1.StyleNormal = ElementStyle_Cell1
        node.Cells.Add(c1)
        Dim c2 As New DevComponents.AdvTree.Cell()
        c2.Text = mdata_auth(ix)
        c2.StyleNormal = ElementStyle_Cell1
        node.Cells.Add(c2)
        Dim c3 As New DevComponents.AdvTree.Cell()
        c3.Text = mdata_date(ix)
        c3.StyleNormal = ElementStyle_Cell1
        node.Cells.Add(c3)
        node.Expanded = True
        Return node
    End Function

    ''' <summary>
    ''' Marks the minutes as changed or saved and sets the main window's save buttons.
    ''' </summary>
    Public Sub Document_Change(ByVal flag As Boolean)
        DocumentChange = flag
        ' The save buttons belong to the main window and are shared by every child, so each change
        ' or activation sets them for this window.
        frmForm1.ButtonItem_Save.Enabled = flag
        frmForm1.ButtonItem_QuickSave.Enabled = flag
        ' Save-all is only ever enabled here, never disabled.
        If flag Then frmForm1.ButtonItem_QuickSaveAll.Enabled = True
    End Sub

    Private Sub Value_Changed(sender As Object, e As EventArgs) Handles TextBoxX_Title.TextChanged, TextBoxX_Name.TextChanged, TextBoxX_Room.TextChanged, TextBoxX_member.TextChanged, DateTimeInput_Date.ValueChanged, DateTimeInput_Start.ValueChanged, DateTimeInput_End.ValueChanged
        If Not loading Then Document_Change(True)
    End Sub

    Private Sub FormMinutes_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Re-applies this window's state to the shared buttons that another child may have
        ' changed.
        Document_Change(DocumentChange)
    End Sub

    ' Opens DialogNote to add a record (Tag 0) or to edit the selected one (Tag 1).
    Private Sub openNote(ByVal edit As Boolean)
        Dim dlg As New DialogNote
        dlg.frmMinutes = Me
        dlg.frmForm1 = frmForm1
        ' DialogNote reads Tag 1 as edit and Tag 0 as add.
        dlg.ButtonX_Title_add.Tag = IIf(edit, 1, 0)
        ' Only open MDI children named FormDocument are offered as references, listed by their
        ' window text.
        For Each frm As Form In frmForm1.MdiChildren
            If frm.Name = "FormDocument" Then
                Dim cb As New DevComponents.DotNetBar.ComboBoxItem
                cb.Text = frm.Text
                dlg.ComboBoxEx_Doc.Items.Add(cb)
            End If
        Next
        dlg.ComboBoxEx_Type.SelectedIndex = 0
        If edit Then
            ' A node's Tag holds its record index.
            mdata_ix = CInt(AdvTree1.SelectedNode.Tag)
            For i As Integer = 0 To dlg.ComboBoxEx_Type.Items.Count - 1
                ' The type is matched by item text. No match leaves the first type selected.
                If dlg.ComboBoxEx_Type.Items.Item(i).Text = mdata_type(mdata_ix) Then dlg.ComboBoxEx_Type.SelectedIndex = i
            Next
            dlg.TextBoxX_Title.Text = mdata_title(mdata_ix)
            dlg.TextBoxX_Auth.Text = mdata_auth(mdata_ix)
            dlg.DateTimeInput_LimitDate.Text = mdata_date(mdata_ix)
            dlg.ComboBoxEx_Doc.Text = mdata_doc(mdata_ix)
            dlg.ComboBoxEx_Page.Text = mdata_page(mdata_ix)
            dlg.setRichText(mdata_text(mdata_ix))
        End If
        dlg.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        dlg.Dispose()
    End Sub

    Private Sub Button_Add_Click(sender As Object, e As EventArgs) Handles Button_Add.Click
        openNote(False)
    End Sub

    Private Sub Button_Edit_Click(sender As Object, e As EventArgs) Handles Button_Edit.Click, AdvTree1.DoubleClick
        If Not AdvTree1.SelectedNode Is Nothing Then openNote(True)
    End Sub

    Private Sub Button_Delete_Click(sender As Object, e As EventArgs) Handles Button_Delete.Click
        If AdvTree1.SelectedNode Is Nothing Then Exit Sub
        ' Removes the node with its children. The mdata arrays are left as they are.
        AdvTree1.SelectedNode.Remove()
        Document_Change(True)
    End Sub

    Private Sub FormMinutes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing without changes asks nothing.
        If Not DocumentChange Then Exit Sub
        Dim ans As MsgBoxResult = MsgBox(String.Format(My.Resources.MSG_CONF_SAVE, Me.Text), MsgBoxStyle.YesNoCancel, frmForm1.oTitle)
        If ans = MsgBoxResult.Cancel Then
            ' Cancel keeps the window open, and No closes it without saving.
            e.Cancel = True
        ElseIf ans = MsgBoxResult.Yes Then
            ' Makes this the active child before the main window's save handler runs.
            Me.Activate()
            frmForm1.ButtonItem_Save_Click(frmForm1.ButtonItem_Save, Nothing)
        End If
    End Sub
End Class
