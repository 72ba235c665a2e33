' Handles page navigation, text search, scrolling, layout, autosave and bookmark icons for one
' open PDF, working on per-page arrays indexed by zero-based page number (notes_text,
' notes_creationDate, notes_modifiedDate, page_Rotation). Every page change passes through
' PdfPageView1_PageNumberChanged, which stores the note of the page being left, loads the note of
' the new page, applies rotation, updates the main form's controls and, for an admin with sync on,
' broadcasts and records the page. Search visits every page, so that handler runs once per page,
' and builds a two-level tree that AdvTree1_SelectedIndexChanged uses to jump back to hits.
' Timer1_Tick writes the document and all notes into the user's temp folder.
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Xml
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDFView4NET
Imports Microsoft.Win32
Imports DevComponents.AdvTree
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Text


Partial Public Class FormDocument
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' Keeps the main form's navigation buttons, page box and note editor consistent with the page
    ''' now shown in the viewer.
    ''' </summary>
    Private Sub PdfPageView1_PageNumberChanged(sender As Object, e As EventArgs) Handles PdfPageView1.PageNumberChanged
        ' PageNumber is zero-based, so 0 is the first page and the last page is PageCount - 1.
        If PdfPageView1.PageNumber = 0 Then
            frmForm1.ButtonItem_Left.Enabled = False
        Else
            frmForm1.ButtonItem_Left.Enabled = True
        End If
        If PdfPageView1.PageNumber + 1 = PdfDocument1.PageCount Then
            frmForm1.ButtonItem_Right.Enabled = False
        Else
            frmForm1.ButtonItem_Right.Enabled = True
        End If
        'Review Text
        Dim pos As Integer = frmForm1.TextBoxItem_currpage.Text
        ' The page box still holds the one-based number of the page being left, because it is only
        ' updated further down. Moving from page 3 to page 4, it reads "3", so the editor text is
        ' stored in notes_text(2). The creation date is set only on the first save of that note.
        If notes_text(pos - 1) <> RichTextBox1.Text Then
            notes_text(pos - 1) = RichTextBox1.Text
            If notes_creationDate(pos - 1) = "" Then
                notes_creationDate(pos - 1) = Now.ToString("yyyy/MM/dd HH:mm:ss")
            End If
            notes_modifiedDate(pos - 1) = Now.ToString("yyyy/MM/dd HH:mm:ss")
        End If
        'Review Annotation
        If selected_annotation IsNot Nothing Then
            ' Passes control to the main form's EditHand click handler while an annotation is
            ' still selected.
            frmForm1.ButtonItem_EditHand_Click(frmForm1.ButtonItem_EditHand, Nothing)
        End If

        selectBookmark()
        If TabItem5.Visible Then
            ' Clearing SelectedPages before assigning a one-element array leaves only the current
            ' page selected in the thumbnail view.
            PdfPageThumbnailView1.SelectedPages = Nothing
            Dim temp(0) As Integer
            temp(0) = PdfPageView1.PageNumber
            PdfPageThumbnailView1.SelectedPages = temp
        End If
        ' program_change is True only while the editor is loaded with the new page's note.
        program_change = True
        RichTextBox1.Text = notes_text(PdfPageView1.PageNumber)
        program_change = False

        ' The If blocks each test the stored angle, not the Rotation just set, so at most one
        ' applies. For example, a stored 90 shows as Rotate180 and a stored 270 shows as Rotate0.
        ' Any other stored value leaves Rotation as it was.
        If frmForm1.CheckBoxItem_Rotate90.Checked Then
            If page_Rotation(PdfPageView1.PageNumber) = 0 Then
                PdfDocument1.Pages(PdfPageView1.PageNumber).Rotation = PDFPageRotation.Rotate90
            End If
            If page_Rotation(PdfPageView1.PageNumber) = 90 Then
                PdfDocument1.Pages(PdfPageView1.PageNumber).Rotation = PDFPageRotation.Rotate180
            End If
            If page_Rotation(PdfPageView1.PageNumber) = 180 Then
                PdfDocument1.Pages(PdfPageView1.PageNumber).Rotation = PDFPageRotation.Rotate270
            End If
            If page_Rotation(PdfPageView1.PageNumber) = 270 Then
                PdfDocument1.Pages(PdfPageView1.PageNumber).Rotation = PDFPageRotation.Rotate0
            End If
        Else
            PdfDocument1.Pages(PdfPageView1.PageNumber).Rotation = page_Rotation(PdfPageView1.PageNumber)
        End If

        ' Updated only after the old note is saved, since that save reads the previous page number
        ' from this box.
        frmForm1.TextBoxItem_currpage.Text = PdfPageView1.PageNumber + 1

        ' msg_rec is a one-shot flag: it is cleared here, and this page change skips broadcasting,
        ' recording and exam_display.
        If frmForm1.msg_rec Then
            frmForm1.msg_rec = False
            Exit Sub
        End If

        ' The inner condition is always true when reached, so an admin with sync on always
        ' broadcasts "control-page" with the zero-based page and file name. The recording also
        ' appends room and group and is written only when recaction is checked.
        If (frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked) Then
            If (frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked) Or frmForm1.ButtonItem_recaction.Checked Then
                frmForm1.LabelItem_Status.Text = String.Format(My.Resources.STATUS_PAGECHANGE, PdfPageView1.PageNumber + 1)
                frmForm1.sendBroadcastMessage("control-page", PdfPageView1.PageNumber & "," & PdfFileName)
            End If
            If frmForm1.ButtonItem_recaction.Checked Then
                frmForm1.writeRecData(0, "control-page," & PdfPageView1.PageNumber & "," & PdfFileName & "," & frmForm1.my_room & "," & frmForm1.g_group)
            End If
        End If
        ' Runs for every page change not stopped by msg_rec, including each page visited during a
        ' search.
        frmForm1.exam_display(Me)
    End Sub


    Private Sub PdfFileAttachmentsView1_DoubleClick(sender As Object, e As EventArgs) Handles PdfFileAttachmentsView1.DoubleClick
        ' A double click on an attachment runs the same path as the Edit File menu item.
        ToolStripMenuItem_EditFile_Click(Nothing, Nothing)
    End Sub

    Private Sub PdfFileAttachmentsView1_KeyDown(sender As Object, e As KeyEventArgs) Handles PdfFileAttachmentsView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' The Delete key runs the same path as the Delete File menu item.
            ToolStripMenuItem_DeleteFile_Click(Nothing, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' The Find button toggles. Tag 0 starts a search and Tag 1 means a search is running, so a
    ''' second click requests an abort.
    ''' </summary>
    Private Sub Button_Find_Click(sender As Object, e As EventArgs) Handles Button_Find.Click
        ' Search is ignored entirely while sync is checked.
        If frmForm1.CheckBoxItem_Sync.Checked Then
            Exit Sub
        End If
        If TextBox_Text.Text = "" Then
            MsgBox(My.Resources.MESSAGE_SEARCH_REQ, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            TextBox_Text.Focus()
            Exit Sub
        End If
        Dim search_text As String = TextBox_Text.Text
        ' The abort click only resets the button and raises search_flag. The running loop sees the
        ' flag after its next DoEvents, restores the page and closes the progress screen.
        If Button_Find.Tag = 1 Then
            Button_Find.Text = My.Resources.TEXT_FIND
            Button_Find.Tag = 0
            search_flag = True
            Exit Sub
        End If
        If TextBox_Text.Text = "" Then
            Exit Sub
        End If
        'Search Start
        AdvTree1.Nodes.Clear()
        Button_Find.Text = My.Resources.TEXT_ABORT
        Button_Find.Tag = 1
        ' The page shown before the search, restored when the search ends or is aborted.
        Dim currPage As Integer = PdfPageView1.PageNumber
        Dim DownloadScreen As DownloadScreen = New DownloadScreen
        DownloadScreen.frmForm1 = frmForm1
        DownloadScreen.LabelX2.Text = My.Resources.TEXT_FINDING
        DownloadScreen.PictureBox1.Visible = True
        DownloadScreen.PictureBox2.Visible = False
        DownloadScreen.LabelX2.Visible = True
        DownloadScreen.LabelX1.Visible = False
        DownloadScreen.LabelX3.Visible = False
        DownloadScreen.Show(frmForm1)
        ' Centers the progress screen on the main form. For a form at Left 100 and Width 1000 with
        ' a 300-wide screen, Left becomes 100 + 500 - 150 = 450.
        DownloadScreen.Left = frmForm1.Left + frmForm1.Width / 2 - DownloadScreen.Width / 2
        DownloadScreen.Top = frmForm1.Top + frmForm1.Height / 2 - DownloadScreen.Height / 2
        DownloadScreen.Activate()
        ' Lets the progress screen paint before the blocking loop starts.
        Application.DoEvents()

        ' Cleared here so an abort request left from an earlier search does not end this one at
        ' once.
        search_flag = False

        ' iPage is one-based and PageNumber is zero-based. Each assignment raises
        ' PageNumberChanged, so note saving, rotation and exam_display run for every page visited.
        For iPage As Integer = 1 To PdfDocument1.PageCount
            ' The abort exits (here and below) restore the original page and show the tree, which
            ' keeps the hits found so far. The button was already reset by the abort click.
            If search_flag Then
                PdfPageView1.PageNumber = currPage
                DownloadScreen.Close()
                AdvTree1.Visible = True
                Exit Sub
            End If
            PdfPageView1.PageNumber = iPage - 1
            Application.DoEvents()
            Dim searchResultsRO As PDFPageSearchTextResultCollection = PdfPageView1.SearchText(search_text, PDFHighlightSearchResultsMode.AllInstances)
            For Each page_result As PDFPageSearchTextResult In searchResultsRO
                If search_flag Then
                    PdfPageView1.PageNumber = currPage
                    DownloadScreen.Close()
                    AdvTree1.Visible = True
                    Exit Sub
                End If
                Dim pageNode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node
                pageNode.Text = ""
                ' Labels the page node with the title of a bookmark pointing at the hit's page. If
                ' several match, the last one wins.
                For jdx As Integer = 0 To bookmark_count - 1
                    If bookmark_info(jdx).page = page_result.PageNumber Then
                        pageNode.Text = bookmark_info(jdx).title
                    End If
                Next
                ' Without a bookmark, the label is the one-based page. A hit on page index 4 reads
                ' TEXT_PAGE followed by 5, because + binds tighter than &.
                If pageNode.Text = "" Then
                    pageNode.Text = My.Resources.TEXT_PAGE & page_result.PageNumber + 1
                End If
                ' Stores the zero-based page number, which the selection handler reads from
                ' level-0 nodes.
                pageNode.Tag = page_result.PageNumber
                For Each res As PDFSearchTextResult In page_result.SearchTextResults
                    For Each trun As PDFTextRun In res.TextRuns
                        If search_flag Then
                            PdfPageView1.PageNumber = currPage
                            DownloadScreen.Close()
                            AdvTree1.Visible = True
                            Exit Sub
                        End If
                        ' One child per text run, labeled with the floored lower-left corner (e.g.
                        ' "abc (72,540)"). The child's Tag keeps the full bounds for navigation.
                        Dim textNode As DevComponents.AdvTree.Node = New DevComponents.AdvTree.Node
                        textNode.Text = search_text & " (" & Math.Floor(trun.Bounds.LLX) & "," & Math.Floor(trun.Bounds.LLY) & ")"
                        textNode.Tag = trun.Bounds
                        pageNode.Nodes.Add(textNode)
                    Next
                Next
                pageNode.Expanded = True
                AdvTree1.Nodes.Add(pageNode)
                Application.DoEvents()
            Next
        Next
        ' After a full pass, the view returns to the starting page and the button returns to its
        ' Find state.
        PdfPageView1.PageNumber = currPage
        DownloadScreen.Close()
        AdvTree1.Visible = True
        Button_Find.Text = My.Resources.TEXT_FIND
        Button_Find.Tag = 0
    End Sub

    Private Sub TabControlPanel4_Resize(sender As Object, e As EventArgs) Handles TabControlPanel4.Resize
        ' Right-aligns the Find button with a 2-pixel margin, stretches the text box up to it and
        ' makes the result tree fill the rest of the panel.
        Button_Find.Left = Me.TabControlPanel4.Width - Button_Find.Width - 2
        TextBox_Text.Width = Button_Find.Left - TextBox_Text.Left
        AdvTree1.Width = Me.TabControlPanel4.Width - AdvTree1.Left - 2
        AdvTree1.Height = Me.TabControlPanel4.Height - AdvTree1.Top
    End Sub

    Private Sub SplitContainer2_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        ' Moving the splitter resizes the panel, so the tree is refitted the same way as on
        ' resize.
        AdvTree1.Width = Me.TabControlPanel4.Width - AdvTree1.Left - 2
        AdvTree1.Height = Me.TabControlPanel4.Height - AdvTree1.Top
    End Sub

    Private Sub AdvTree1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AdvTree1.SelectedIndexChanged
        If AdvTree1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        ' Level 0 nodes are pages, whose Tag is a page index, and level 1 nodes are hits, whose
        ' Tag is a PDFRectangle.
        If AdvTree1.SelectedNode.Level = 0 Then
            PdfPageView1.EnsurePageVisible(CInt(AdvTree1.SelectedNode.Tag))
            ' Searching again after navigation highlights every instance of the current search
            ' text.
            PdfPageView1.SearchText(TextBox_Text.Text, PDFHighlightSearchResultsMode.AllInstances)
        End If
        If AdvTree1.SelectedNode.Level = 1 Then
            Dim bounds As PDFRectangle = AdvTree1.SelectedNode.Tag
            Dim location As PointF
            location.X = bounds.LLX
            location.Y = bounds.LLY
            Dim pos As PDFPoint
            pos = New PDFPoint
            pos.X = bounds.LLX
            ' The target point is the run's lower-left corner shifted by 100 in Y and is passed
            ' with the parent page's index.
            pos.Y = bounds.LLY + 100
            PdfPageView1.EnsurePageVisible(CInt(AdvTree1.SelectedNode.Parent.Tag), pos)
            PdfPageView1.SearchText(TextBox_Text.Text, PDFHighlightSearchResultsMode.AllInstances)
        End If
    End Sub

    Private Sub PdfPageView1_Scroll(sender As Object, e As ScrollEventArgs) Handles PdfPageView1.Scroll
        ' A scroll event without movement sends nothing.
        If e.NewValue = e.OldValue Then
            Exit Sub
        End If
        ' While g_SyncScroll is set, this scroll is neither broadcast nor recorded.
        If frmForm1.g_SyncScroll Then
            Exit Sub
        End If
        ' Both orientations send the same "control-scroll" message with the viewer's X and Y
        ' scroll position and the file name. The status shows only the delta; going from 100 to
        ' 140 reports 40.
        If (frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked) Then
            If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
                If (frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked) Then
                    frmForm1.LabelItem_Status.Text = String.Format(My.Resources.STATUS_HSCROLL, e.NewValue - e.OldValue)
                    frmForm1.sendBroadcastMessage("control-scroll", PdfPageView1.ScrollPosition.X & "," & PdfPageView1.ScrollPosition.Y & "," & PdfFileName)
                End If
                If frmForm1.ButtonItem_recaction.Checked Then
                    frmForm1.writeRecData(0, "control-scroll," & PdfPageView1.ScrollPosition.X & "," & PdfPageView1.ScrollPosition.Y & "," & PdfFileName & "," & frmForm1.my_room & "," & frmForm1.g_group)
                End If
            End If
        End If
        If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
            If (frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked) Then
                If (frmForm1.viewer_admin And frmForm1.CheckBoxItem_Sync.Checked) Then
                    frmForm1.LabelItem_Status.Text = String.Format(My.Resources.STATUS_VSCROLL, e.NewValue - e.OldValue)
                    frmForm1.sendBroadcastMessage("control-scroll", PdfPageView1.ScrollPosition.X & "," & PdfPageView1.ScrollPosition.Y & "," & PdfFileName)
                End If
                If frmForm1.ButtonItem_recaction.Checked Then
                    frmForm1.writeRecData(0, "control-scroll," & PdfPageView1.ScrollPosition.X & "," & PdfPageView1.ScrollPosition.Y & "," & PdfFileName & "," & frmForm1.my_room & "," & frmForm1.g_group)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Not bound through Handles. The code negates ScrollPosition to get the offset, then moves it
    ''' by 17 per wheel notch, downward for a negative Delta.
    ''' </summary>
    Private Sub PdfPageView1_MouseWheel(sender As Object, e As MouseEventArgs)
        If e.Delta < 0 Then
            PdfPageView1.ScrollPosition = New Point(0 - PdfPageView1.ScrollPosition.X, 0 - PdfPageView1.ScrollPosition.Y + 17)
            PdfPageView1.Refresh()
        Else
            ' Scrolling up is skipped when it would go below zero. An offset of 34 becomes 17, but
            ' an offset of 10 stays unchanged.
            If 0 - PdfPageView1.ScrollPosition.Y - 17 >= 0 Then
                PdfPageView1.ScrollPosition = New Point(0 - PdfPageView1.ScrollPosition.X, 0 - PdfPageView1.ScrollPosition.Y - 17)
                PdfPageView1.Refresh()
            End If
        End If
        frmForm1.LabelItem_Status.Text = My.Resources.STATUS_MOUSESCROLL

    End Sub

    ''' <summary>
    ''' Applies the same 17-step wheel scrolling to the viewer when the wheel event reaches the form
    ''' itself.
    ''' </summary>
    Private Sub FormDocument_MouseWheel(sender As Object, e As MouseEventArgs)
        If e.Delta < 0 Then
            Me.PdfPageView1.ScrollPosition = New Point(0 - PdfPageView1.ScrollPosition.X, 0 - PdfPageView1.ScrollPosition.Y + 17)
            Me.PdfPageView1.Refresh()
        Else
            If 0 - PdfPageView1.ScrollPosition.Y - 17 >= 0 Then
                Me.PdfPageView1.ScrollPosition = New Point(0 - PdfPageView1.ScrollPosition.X, 0 - PdfPageView1.ScrollPosition.Y - 17)
                Me.PdfPageView1.Refresh()
            End If
        End If
        frmForm1.LabelItem_Status.Text = My.Resources.STATUS_MOUSESCROLL
    End Sub


    ''' <summary>
    ''' Sizes the document window to the main form's client area minus its ribbon, tab strip and
    ''' bar. The bookmark pane gets about 24% of the main form's width (360 of 1480) when bookmarks
    ''' exist and is collapsed otherwise.
    ''' </summary>
    Public Sub FormDocument_PreShown()
        Me.Left = 0
        Me.Top = 0
        Me.Width = Me.frmForm1.ClientSize.Width - 8
        Me.Height = Me.frmForm1.ClientSize.Height - Me.frmForm1.RibbonControl1.Height - Me.frmForm1.TabStrip1.Height - Me.frmForm1.Bar1.Height - 3
        If Me.PdfBookmarksView1.Nodes.Count > 0 Then
            Me.SplitContainer2.SplitterDistance = 0.24324324324324326 * frmForm1.ClientSize.Width
        Else
            Me.SplitContainer2.SplitterDistance = 0
        End If
    End Sub

    ''' <summary>
    ''' Public so it can be called directly; a Nothing sender forces a save even if DocumentChange
    ''' is False.
    ''' </summary>
    Public Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        ' Without the user's temp folder, nothing is saved.
        If IO.Directory.Exists(frmForm1.temp_path + frmForm1.username_64) = False Then
            Exit Sub
        End If
        If (DocumentChange Or sender Is Nothing) Then
            ' Saves a copy next to the notes, named after the PDF's base name with a .sav
            ' extension.
            PdfDocument1.Save(frmForm1.temp_path + frmForm1.username_64 & "\" & System.IO.Path.GetFileNameWithoutExtension(PdfDocument1.FilePath) & ".sav")
            ' Captures unsaved editor text for the current page so the written notes include it.
            If notes_text(PdfPageView1.PageNumber) <> RichTextBox1.Text Then
                notes_text(PdfPageView1.PageNumber) = RichTextBox1.Text
                If notes_creationDate(PdfPageView1.PageNumber) = "" Then
                    notes_creationDate(PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
                End If
                notes_modifiedDate(PdfPageView1.PageNumber) = Now.ToString("yyyy/MM/dd HH:mm:ss")
            End If
            ' The root element holds one page element per page, with a one-based page attribute
            ' and a notes child carrying both dates and the text. After these come one element per
            ' key of ha_origianl_id.
            Dim writer As XmlTextWriter = New XmlTextWriter(frmForm1.temp_path + frmForm1.username_64 & "\" & System.IO.Path.GetFileNameWithoutExtension(PdfDocument1.FilePath) & ".note", Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.WriteStartDocument()
            Dim root_element As String = "telnoNorView_View"
            writer.WriteStartElement(root_element)
            For iPage As Integer = 0 To PdfDocument1.PageCount - 1
                writer.WriteStartElement("telnoNorView_Page")
                Common.writeAttribute(writer, "page", iPage + 1, "")
                writer.WriteStartElement("telnoNorView_Notes")
                Common.writeAttribute(writer, "CreationDate", notes_creationDate(iPage), "")
                Common.writeAttribute(writer, "ModifiedDate", notes_modifiedDate(iPage), "")
                writer.WriteString(notes_text(iPage))
                writer.WriteEndElement()
                writer.WriteEndElement()
            Next
            For Each id_pointer In ha_origianl_id
                writer.WriteStartElement("telnoNorView_OriginalAnnotation")
                Common.writeAttribute(writer, "ID", id_pointer.Key, "")
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteEndDocument()

            ' Closing flushes and releases the file, so the next tick can overwrite it.
            writer.Flush()
            writer.Close()
            frmForm1.LabelItem_Status.Text = My.Resources.STATUS_AUTOSAVE
        End If
    End Sub

    ''' <summary>
    ''' Icon pairs in increasing priority: 0/1 plain, 2/3 annotations, 6/7 note and 4/5 both. Later
    ''' checks overwrite earlier ones.
    ''' </summary>
    Public Sub setTreeIcon(ByVal node As TreeNode, ByVal annotation_count As Integer, ByVal idx As Integer)
        node.ImageIndex = 0
        node.SelectedImageIndex = 1

        If annotation_count > 0 Then
            node.ImageIndex = 2
            node.SelectedImageIndex = 3
        End If

        ' AndAlso keeps notes_text from being indexed with a bookmark page of -1.
        If bookmark_info(idx).page > -1 AndAlso notes_text(bookmark_info(idx).page) <> "" Then
            node.ImageIndex = 6
            node.SelectedImageIndex = 7
        End If

        ' The non-short-circuit And still evaluates safely, because the AndAlso inside the
        ' parentheses guards the notes_text lookup.
        If annotation_count > 0 And (bookmark_info(idx).page > -1 AndAlso notes_text(bookmark_info(idx).page) <> "") Then
            node.ImageIndex = 4
            node.SelectedImageIndex = 5
        End If
    End Sub


End Class
