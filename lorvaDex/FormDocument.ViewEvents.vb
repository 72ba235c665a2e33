' Runs the events of one PDF document child window inside the host form frmForm1, and keeps a
' plain-text note for each page. Each note lives in notes_text, notes_creationDate and
' notes_modifiedDate, indexed by the viewer's zero-based PageNumber. The note box RichTextBox1 is
' written back into these arrays before any change of bookmark selection or any link navigation,
' and is reloaded afterwards. Annotation events are passed on to frmForm1 together with Me, so the
' host acts on this window's state. The shared flag program_change is set around tree changes made
' from code, so the tree and text handlers skip their work while it is set.
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.AdvTree
Imports O2S.Components.PDFView4NET.Annotations
Imports Xceed.Compression
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports DevComponents.DotNetBar

Partial Public Class FormDocument
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' The hashtables are created and Common.setLocale runs before InitializeComponent, so they and
    ''' the locale are already in place when the designer code builds the controls and hooks up
    ''' their events.
    ''' </summary>
    Public Sub New()
        ha_annotation = New Hashtable()
        ha_fontname = New Hashtable()
        ha_fontsize = New Hashtable()
        ha_origianl_id = New Hashtable()
        ha_annotation_indexid = New Hashtable()
        lbl_flag = False
        pointerimg = Nothing
        Common.setLocale()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Counts the other open FormDocument children. It compares FileName rather than the form
    ''' reference, so this window, and any other window showing the same file, is left out of the
    ''' count.
    ''' </summary>
    Private Sub FormDocument_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        PdfDocument1.Close()
        all_annotation = Nothing
        notes_text = Nothing
        bookmark_info = Nothing
        Dim co As Integer = 0
        For Each childForm As Form In frmForm1.MdiChildren
            If (childForm.Name = "FormDocument") Then
                Dim frmD As FormDocument = DirectCast(childForm, FormDocument)
                If frmD.FileName <> Me.FileName Then
                    co = co + 1
                End If
            End If
        Next
        ' With no other document open (co = 0), the host ribbon goes back to its no-document
        ' state, and only Open stays enabled.
        If co = 0 Then
            frmForm1.ButtonItem_Close.Enabled = False
            frmForm1.ButtonItem_Print.Enabled = False
            frmForm1.ButtonItem_Preview.Enabled = False
            frmForm1.ButtonItem_Share.Enabled = False
            frmForm1.ButtonItem_Open.Enabled = True
            frmForm1.RibbonBar_Comment.Enabled = False
            frmForm1.RibbonBar_Page.Enabled = False
            frmForm1.RibbonBar_Search.Enabled = False
            frmForm1.RibbonBar_Show.Enabled = False
            frmForm1.RibbonBar_Comment2.Enabled = False
            frmForm1.RibbonBar_Search2.Enabled = False
            frmForm1.RibbonBar_Page2.Enabled = False
            frmForm1.RibbonBar_Show2.Enabled = False
            frmForm1.ButtonItem_Left.Enabled = False
            frmForm1.ButtonItem_Right.Enabled = False
            frmForm1.ButtonItem_Layout1.Enabled = False
            frmForm1.ButtonItem_Layout2.Enabled = False
            frmForm1.RibbonControl1.TitleText = frmForm1.oTitle
            frmForm1.LabelItem_TotalPage.Text = ""
            frmForm1.TextBoxItem_currpage.Text = ""
            frmForm1.ButtonItem_Save.Enabled = False
            frmForm1.ButtonItem_QuickSave.Enabled = False
            frmForm1.ButtonItem_QuickSaveAll.Enabled = False
            frmForm1.ButtonItem_Close.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Cancel keeps the window open and No closes it without saving. Any other answer first
    ''' activates this window, making it the active MDI child, then calls the host's save handler
    ''' with a null event argument.
    ''' </summary>
    Private Sub FormDocument_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DocumentChange = True Then
            Dim ans As MsgBoxResult = MsgBox(String.Format(My.Resources.MSG_CONF_SAVE, Me.Text), MsgBoxStyle.YesNoCancel, frmForm1.oTitle)
            If ans = MsgBoxResult.Cancel Then
                e.Cancel = True
            ElseIf ans = MsgBoxResult.No Then

            Else
                Me.Activate()
                frmForm1.ButtonItem_Save_Click(frmForm1.ButtonItem_Save, Nothing)
            End If
        End If
    End Sub

#Region "Event Handler"

    ''' <summary>
    ''' Skipped while program_change is set, as selectBookmark does. The tree's own selection is
    ''' replaced by a fixed blue-on-white highlight, and selected_bookmark_node remembers that node
    ''' so the next selection can reset it to white and black.
    ''' </summary>
    Private Sub PdfBookmarksView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles PdfBookmarksView1.AfterSelect

        If program_change Then
            Exit Sub
        End If

        If Not PdfBookmarksView1.SelectedBookmark Is Nothing Then
            frmForm1.LabelItem_Status.Text = PdfBookmarksView1.SelectedBookmark.Title
        End If
        ' Reloads the note box from notes_text for whatever page the viewer shows at this moment.
        RichTextBox1.Text = notes_text(Me.PdfPageView1.PageNumber)
        If Not selected_bookmark_node Is Nothing Then
            selected_bookmark_node.BackColor = Color.White
            selected_bookmark_node.ForeColor = Color.Black
        End If
        If PdfBookmarksView1.SelectedNode IsNot Nothing Then
            PdfBookmarksView1.SelectedNode.BackColor = Color.FromArgb(49, 106, 197)
            PdfBookmarksView1.SelectedNode.ForeColor = Color.White
            selected_bookmark_node = PdfBookmarksView1.SelectedNode
        End If
    End Sub


    ''' <summary>
    ''' Saves the note box into the arrays for the page still showing, before the selection changes.
    ''' The creation date is set only while it is still an empty string, and the modified date is
    ''' set on every save. In this custom format "/" becomes the culture's date separator, and HH is
    ''' the 24-hour clock.
    ''' </summary>
    Private Sub PdfBookmarksView1_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles PdfBookmarksView1.BeforeSelect
        If program_change Then
            Exit Sub
        End If

        If Me.RichTextBox1.Text <> notes_text(Me.PdfPageView1.PageNumber) Then
            notes_text(Me.PdfPageView1.PageNumber) = Me.RichTextBox1.Text

            If notes_creationDate(Me.PdfPageView1.PageNumber) = "" Then
                notes_creationDate(Me.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
            End If
            notes_modifiedDate(Me.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
        End If
    End Sub

    Private Sub PdfPageView1_AfterAnnotationResize(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AfterAnnotationResizeEventArgs) Handles PdfPageView1.AfterAnnotationResize
        frmForm1.AfterAnnotationResize(sender, e, Me)
    End Sub

    ''' <summary>
    ''' Each key test is a separate If, so more than one can match one key press. For example, C
    ''' with Ctrl and Alt both held still passes the Ctrl+C test.
    ''' </summary>
    Private Sub PdfPageView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PdfPageView1.KeyDown
        If e.KeyCode = Keys.Right Then
            Me.PdfPageView1.GoToNextPage()
        End If
        If e.KeyCode = Keys.Left Then
            Me.PdfPageView1.GoToPrevPage()
        End If

        If e.KeyCode = Keys.Delete Then
            ' For a link annotation, the selected node in AdvTree2 is removed under
            ' program_change, so the tree's handlers ignore the removal. The host's delete routine
            ' runs for every annotation type, after this tree cleanup.
            If Not selected_annotation Is Nothing Then
                If selected_annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Link And Not AdvTree2.SelectedNode Is Nothing Then
                    Dim parent As Node = AdvTree2.SelectedNode.Parent
                    program_change = True
                    AdvTree2.SelectedNode.Remove()
                    ' The parent group node is removed too once its last child is gone, so no
                    ' empty group is left in the tree.
                    If parent.Nodes.Count = 0 Then
                        parent.Remove()
                    End If
                    program_change = False
                End If
                frmForm1.delete_Annotation_Object(Me)
            End If
        End If

        If e.KeyCode = Keys.H And e.Alt And e.Control Then
            frmForm1.LayoutMdi(MdiLayout.TileHorizontal)
        End If
        If e.KeyCode = Keys.V And e.Alt And e.Control Then
            frmForm1.LayoutMdi(MdiLayout.TileVertical)
        End If
        If e.KeyCode = Keys.M And e.Alt And e.Control Then
            Me.FormDocument_PreShown()
        End If
        If e.KeyCode = Keys.C And e.Control Then
            If Not selected_text Is Nothing Then
                Clipboard.SetDataObject(selected_text.Text)
                frmForm1.LabelItem_Status.Text = My.Resources.STATUS_CLIPBOARD_COPY
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click on the page itself clears both the annotation and the text selection, and disables
    ''' the two color pickers so they cannot act on an annotation that is no longer selected.
    ''' </summary>
    Private Sub PdfPageView1_PageClick(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.PageClickEventArgs) Handles PdfPageView1.PageClick
        selected_annotation = Nothing
        selected_text = Nothing
        frmForm1.ColorPicker_BackColor.Enabled = False
        frmForm1.ColorPicker_BoxLine.Enabled = False
    End Sub
    Private Sub PdfPageView1_AfterAnnotationAdd(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AfterAnnotationAddEventArgs) Handles PdfPageView1.AfterAnnotationAdd
        frmForm1.AfterAnnotationAdd(sender, e, Me)
    End Sub

    Private Sub PdfPageView1_AfterAnnotationMove(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AfterAnnotationMoveEventArgs) Handles PdfPageView1.AfterAnnotationMove
        frmForm1.AfterAnnotationMove(sender, e, Me)
    End Sub


    ''' <summary>
    ''' Saves the current page's note before the link moves the viewer, in the same way as the
    ''' bookmark BeforeSelect handler.
    ''' </summary>
    Private Sub PdfPageView1_BeforeLinkExecute(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.BeforeLinkExecuteEventArgs) Handles PdfPageView1.BeforeLinkExecute
        If (Me.RichTextBox1.Text <> notes_text(Me.PdfPageView1.PageNumber)) Then
            notes_text(Me.PdfPageView1.PageNumber) = Me.RichTextBox1.Text

            If notes_creationDate(Me.PdfPageView1.PageNumber) = "" Then
                notes_creationDate(Me.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
            End If
            notes_modifiedDate(Me.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
        End If


        ' When the action type is 3, the action is cast to PDFUriAction. http and https URIs are
        ' left to the viewer, and any other URI is passed to frmForm1.change_ActiveDocuemnt.
        If (e.Link.Action.Type = 3) Then
            Dim uriAct As O2S.Components.PDFView4NET.Actions.PDFUriAction = e.Link.Action
            If (uriAct.URI.StartsWith("http://") Or uriAct.URI.StartsWith("https://")) Then

            Else
                frmForm1.change_ActiveDocuemnt(uriAct.URI)
                ' And binds tighter than Or, so this reads (viewer_admin And sync) Or recaction,
                ' which covers the two inner tests. For example, URI "b.pdf" is recorded as
                ' "control-tab,b.pdf," followed by my_room, a comma and g_group.
                If frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked Or frmForm1.ButtonItem_recaction.Checked Then
                    If (frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked) Then
                        frmForm1.sendBroadcastMessage("control-tab", uriAct.URI)
                    End If
                    If frmForm1.ButtonItem_recaction.Checked Then
                        frmForm1.writeRecData(0, "control-tab," + uriAct.URI + "," + frmForm1.my_room + "," + frmForm1.g_group)
                    End If
                End If
            End If
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' PageNumber is zero-based, so on page index 4 of a 12-page document the counter shows "5" and
    ''' " / 12". The note box is then reloaded for the page reached through the link.
    ''' </summary>
    Private Sub PdfPageView1_AfterLinkExecute(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AfterLinkExecuteEventArgs) Handles PdfPageView1.AfterLinkExecute
        frmForm1.LabelItem_TotalPage.Text = " / " & Me.PdfDocument1.PageCount
        frmForm1.TextBoxItem_currpage.Text = Me.PdfPageView1.PageNumber + 1
        Me.RichTextBox1.Text = notes_text(Me.PdfPageView1.PageNumber)

    End Sub

    Private Sub PdfPageView1_AnnotationDoubleClick(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationClickEventArgs) Handles PdfPageView1.AnnotationDoubleClick
        frmForm1.AnnotationDoubleClick(sender, e, Me)

    End Sub

    Private Sub PdfPageView1_BeforeAnnotationAdd(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.BeforeAnnotationAddEventArgs) Handles PdfPageView1.BeforeAnnotationAdd
        frmForm1.BeforeAnnotationAdd(sender, e, Me)
    End Sub

    Private Sub PdfPageView1_AnnotationClick(ByVal sender As Object, ByVal e As O2S.Components.PDFView4NET.AnnotationClickEventArgs) Handles PdfPageView1.AnnotationClick
        frmForm1.AnnotationClick(sender, e, Me)
    End Sub


    ''' <summary>
    ''' Skipped while program_change is set. Document_Change is called on every user edit, even when
    ''' the text already matched the stored note.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        If program_change Then
            Exit Sub
        End If
        If Me.RichTextBox1.Text <> notes_text(Me.PdfPageView1.PageNumber) Then
            notes_text(Me.PdfPageView1.PageNumber) = Me.RichTextBox1.Text

            If notes_creationDate(Me.PdfPageView1.PageNumber) = "" Then
                notes_creationDate(Me.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
            End If
            notes_modifiedDate(Me.PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
        End If

        frmForm1.Document_Change(True, Me)

        ' Several bookmarks can point to the same page, so every matching entry among the first
        ' bookmark_count is updated. Each gets the current page's annotation count and its own
        ' index.
        For i As Integer = 0 To bookmark_count - 1
            If bookmark_info(i).page = Me.PdfPageView1.PageNumber Then
                setTreeIcon(bookmark_info(i).node, PdfDocument1.Pages(Me.PdfPageView1.PageNumber).Annotations.Count, i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refreshes the bookmark icons for the current page in the same way as the text-change
    ''' handler, but without touching the notes or the change flag.
    ''' </summary>
    Sub ResetTreeIcon()
        For i As Integer = 0 To bookmark_count - 1
            If bookmark_info(i).page = Me.PdfPageView1.PageNumber Then
                setTreeIcon(bookmark_info(i).node, PdfDocument1.Pages(Me.PdfPageView1.PageNumber).Annotations.Count, i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler. It selects the clicked
    ''' annotation in the page view and makes it the current selected_annotation, which the Delete
    ''' key then acts on.
    ''' </summary>
    Private Sub PdfAnnotationsView1_AnnotationClick(sender As Object, e As AnnotationClickEventArgs)
        Me.PdfPageView1.SelectAnnotation(e.Annotation)
        selected_annotation = e.Annotation
    End Sub

    ''' <summary>
    ''' Same Left and Right page navigation as the page view's KeyDown, for key presses the form
    ''' itself receives.
    ''' </summary>
    Private Sub FormDocument_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Right Then
            Me.PdfPageView1.GoToNextPage()
        End If
        If e.KeyCode = Keys.Left Then
            Me.PdfPageView1.GoToPrevPage()
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Meeting and Meeting_Easy viewers use different captions for the two send menu items.
    ''' </summary>
    Private Sub FormDocument_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        If frmForm1.g_viewertype = Form1.ViewerType.Meeting Or frmForm1.g_viewertype = Form1.ViewerType.Meeting_Easy Then
            ToolStripMenuItem_NoteSendTo.Text = My.Resources.TEXT_SENDNOTE
            ToolStripMenuItem_SendTo.Text = My.Resources.TEXT_SEND
        End If
        PdfDocument1.SerialNumber = "YOUR-PDFVIEW4NET-SERIAL-NUMBER"
        Me.FormDocument_PreShown()
        Me.Button_Find.Tag = 0
        ListViewEx_Annotation.SmallImageList = frmForm1.ImageList_Type
        ' The value "-1" keeps the viewer's built-in color. Any other value is read as hex digits,
        ' and "#" is added for ColorTranslator.FromHtml, so "FF0000" becomes "#FF0000", which is
        ' red. Widths are always applied.
        If frmForm1.g_Default_FreeLine_Color <> "-1" Then
            PdfPageView1.DefaultInkAnnotationColor = Drawing.ColorTranslator.FromHtml("#" & frmForm1.g_Default_FreeLine_Color)
        End If
        PdfPageView1.DefaultInkAnnotationWidth = frmForm1.g_Default_FreeLine_Width


        If frmForm1.g_Default_Rectangle_Color <> "-1" Then
            PdfPageView1.DefaultRectangleAnnotationBorderColor = Drawing.ColorTranslator.FromHtml("#" & frmForm1.g_Default_Rectangle_Color)
        End If
        If frmForm1.g_Default_Rectangle_BackColor <> "-1" Then
            PdfPageView1.DefaultRectangleAnnotationInteriorColor = Drawing.ColorTranslator.FromHtml("#" & frmForm1.g_Default_Rectangle_BackColor)
        End If
        PdfPageView1.DefaultRectangleAnnotationBorderWidth = frmForm1.g_Default_Rectangle_Width

        If frmForm1.g_Default_Ellipse_Color <> "-1" Then
            PdfPageView1.DefaultEllipseAnnotationBorderColor = Drawing.ColorTranslator.FromHtml("#" & frmForm1.g_Default_Ellipse_Color)
        End If
        If frmForm1.g_Default_Ellipse_BackColor <> "-1" Then
            PdfPageView1.DefaultEllipseAnnotationInteriorColor = Drawing.ColorTranslator.FromHtml("#" & frmForm1.g_Default_Ellipse_BackColor)
        End If
        PdfPageView1.DefaultEllipseAnnotationBorderWidth = frmForm1.g_Default_Ellipse_Width

        If frmForm1.g_Default_Highlight_Color <> "-1" Then
            PdfPageView1.DefaultHighlightAnnotationColor = Drawing.ColorTranslator.FromHtml("#" & frmForm1.g_Default_Highlight_Color)
        End If

        ' The thumbnail tab is shown only when the host enables thumbnails. It is bound to this
        ' window's document and page view, so clicks on thumbnails move this viewer.
        If frmForm1.g_thumbnail Then
            PdfPageThumbnailView1.Document = Me.PdfDocument1
            PdfPageThumbnailView1.PageView = Me.PdfPageView1
            TabItem5.Visible = True
        Else
            TabItem5.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Selects the first bookmark whose page equals the current page. program_change is held set
    ''' meanwhile, so the select handlers neither save the note nor change the highlight.
    ''' </summary>
    Sub selectBookmark()
        program_change = True
        For i As Integer = 0 To bookmark_count - 1
            If bookmark_info(i).page = Me.PdfPageView1.PageNumber Then
                PdfBookmarksView1.SelectedNode = bookmark_info(i).node
                program_change = False
                Exit Sub
            End If
        Next
        ' No bookmark matches the current page, so the old highlight is cleared and
        ' selected_bookmark_node is reset. program_change is cleared on both exit paths.
        If Not selected_bookmark_node Is Nothing Then
            selected_bookmark_node.BackColor = Color.White
            selected_bookmark_node.ForeColor = Color.Black
            selected_bookmark_node = Nothing
        End If
        program_change = False
    End Sub

End Class
