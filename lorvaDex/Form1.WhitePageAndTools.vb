' Ribbon handlers for the main MDI form: creating or extending whiteboard PDFs, arming annotation
' tools, reloading the meeting, talking to the server and opening side forms. A whiteboard is
' built with PDF4NET, saved to disk, and then loaded into a FormDocument child through its
' PdfDocument1 viewer. Tool buttons clear the others through Reset_Button_Checked, then set a
' global mode flag and a custom cursor on the active document's page view. Open boards are tracked
' in three parallel lists, g_tempfiles, g_pdffiles and g_titles: the board handler appends to all
' three, and the reload handler clears all three together. The View and Page menu buttons
' re-dispatch to other handlers according to their Tag.
Imports DevComponents.DotNetBar
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.Actions
Imports O2S.Components.PDF4NET
Imports System.IO
Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Private Sub ButtonItem_ViewMenu_Click(sender As Object, e As EventArgs) Handles ButtonItem_ViewMenu.Click
        ' The Tag picks which view handler runs, with Nothing passed as the event args; Tag values
        ' other than 0 to 3 do nothing.
        If ButtonItem_ViewMenu.Tag = 0 Then ButtonItem_ViewTab_Click(ButtonItem_ViewMenu, Nothing)
        If ButtonItem_ViewMenu.Tag = 1 Then ButtonItem_ViewPdf_Click(ButtonItem_ViewMenu, Nothing)
        If ButtonItem_ViewMenu.Tag = 2 Then ButtonItem_ViewNote_Click(ButtonItem_ViewMenu, Nothing)
        If ButtonItem_ViewMenu.Tag = 3 Then ButtonItem_Window_Click(ButtonItem_ViewMenu, Nothing)
    End Sub
    ''' <summary>
    ''' Serves both the plain and the shared board buttons, with the sender's Name choosing the
    ''' title and file suffix. If a board with that title is already open, one A4 page is appended
    ''' to it and the handler returns. Otherwise a new one-page PDF is written and opened in a new
    ''' FormDocument.
    ''' </summary>
    Private Sub ButtonItem_NewWhitePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_NewWhitePage.Click, ButtonItem_NewSharePage.Click
        Dim new_filename As String
        Dim default_title As String = "", default_postfix As String = ""
        If (DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_NewWhitePage") Then
            default_title = My.Resources.TEXT_WHITEBOARD
            default_postfix = "_whitepage.pdf"
        Else
            default_title = My.Resources.TEXT_SHAREDWHITEBOARD
            default_postfix = "_whiteshare.pdf"
        End If
        ' i counts every MDI child, not only FormDocuments, so the tab selected is the child's
        ' position in MdiChildren.
        Dim i = 0

        For Each ChildForm As Form In Me.MdiChildren
            If ChildForm.Name = "FormDocument" Then
                Dim ChildDoc As FormDocument
                ChildDoc = CType(ChildForm, FormDocument)
                ' A board is recognised by its file name (course id plus suffix), and its current
                ' caption is adopted as the title used by the second loop.
                If ChildDoc.PdfFileName = (g_courseid + default_postfix) Then
                    TabStrip1.SelectedTabIndex = i
                    ' The loop below appends the page to this board, whatever its title.
                    default_title = ChildDoc.Text
                    Exit For
                End If
            End If
            i = i + 1
        Next
        For Each ChildForm As Form In Me.MdiChildren
            If ChildForm.Text = default_title Then
                ' The existing annotations are copied out before PdfDocument1 is closed, then
                ' re-added by page index after the file is reopened. The table holds one row per
                ' page with up to 1001 annotations each, so more annotations on a page overrun it.
                Dim AnnotationCount() As Integer, all_annotation(,) As PDFAnnotation, old_pdfpagecount As Integer
                old_pdfpagecount = CType(ChildForm, FormDocument).PdfDocument1.PageCount
                ' VB array bounds are inclusive, so this makes old_pdfpagecount + 1 slots, one
                ' more than the page count.
                ReDim AnnotationCount(old_pdfpagecount)
                ReDim all_annotation(old_pdfpagecount, 1000)
                For c = 0 To CType(ChildForm, FormDocument).PdfDocument1.PageCount - 1
                    AnnotationCount(c) = CType(ChildForm, FormDocument).PdfDocument1.Pages(c).Annotations.Count
                    For a = 0 To CType(ChildForm, FormDocument).PdfDocument1.Pages(c).Annotations.Count - 1
                        all_annotation(c, a) = CType(ChildForm, FormDocument).PdfDocument1.Pages(c).Annotations(a)
                    Next
                Next
                ' The viewer's hold on the file is released before PDF4NET reopens the same path
                ' and saves over it.
                CType(ChildForm, FormDocument).PdfDocument1.Close()

                ' Create the document instance.
                Dim document As New O2S.Components.PDF4NET.PDFDocument(CType(ChildForm, FormDocument).FileName)
                ' Set the serial number (optional step, only needed in commercial version).
                document.SerialNumber = "YOUR-PDF4NET-SERIAL"
                ' Add a page to the document.
                Dim page As O2S.Components.PDF4NET.PDFPage = document.AddPage
                page.Size = O2S.Components.PDF4NET.PDFPageSize.A4
                ' Add the bookmark for the page.
                Dim bookmark1 As O2S.Components.PDF4NET.PDFBookmark = CreateBookmark(String.Format(My.Resources.LABEL_PAGE, document.Pages.Count), New PDFRgbColor(Color.Black), O2S.Components.PDFView4NET.PDFBookmarkDisplayStyle.Regular, document.Pages(document.Pages.Count - 1))
                document.Bookmarks.Add(bookmark1)
                document.Save(CType(ChildForm, FormDocument).FileName)

                document = Nothing

                ' Reassigning FilePath reloads the viewer from the saved file, and the page tabs
                ' are rebuilt before annotations are restored.
                CType(ChildForm, FormDocument).PdfDocument1.FilePath = CType(ChildForm, FormDocument).FileName
                CType(ChildForm, FormDocument).BuildPDFPageTab()
                For p = 0 To CType(ChildForm, FormDocument).PdfDocument1.PageCount - 1
                    ' Only pages that existed before get annotations back; the new last page
                    ' starts empty, yet save_AnnotationInfo still runs for every page, including
                    ' it.
                    If p < old_pdfpagecount Then
                        If AnnotationCount(p) > 0 Then
                            For a = 0 To AnnotationCount(p) - 1
                                CType(ChildForm, FormDocument).PdfDocument1.Pages(p).Annotations.Add(all_annotation(p, a))
                            Next
                        End If
                    End If
                    save_AnnotationInfo(p, CType(ChildForm, FormDocument))
                Next
                LabelItem_TotalPage.Text = " / " & CType(ChildForm, FormDocument).PdfDocument1.PageCount

                Exit Sub
            End If
        Next

        ' Plain concatenation, so g_ekitpath must already end with a path separator.
        new_filename = g_ekitpath + g_courseid + default_postfix
        ' Create the document instance.
        Dim document2 As New O2S.Components.PDF4NET.PDFDocument()
        ' Set the serial number (optional step, only needed in commercial version).
        document2.SerialNumber = "YOUR-PDF4NET-SERIAL"
        ' Add a page to the document.
        Dim page2 As O2S.Components.PDF4NET.PDFPage = document2.AddPage
        page2.Size = O2S.Components.PDF4NET.PDFPageSize.A4
        ' Add the bookmark for the page.
        Dim bookmark2 As O2S.Components.PDF4NET.PDFBookmark = CreateBookmark(String.Format(My.Resources.LABEL_PAGE, "1"), New PDFRgbColor(Color.Black), O2S.Components.PDFView4NET.PDFBookmarkDisplayStyle.Regular, document2.Pages(0))
        document2.Bookmarks.Add(bookmark2)
        document2.Save(new_filename)
        document2 = Nothing

        ' Any exception from setting MdiParent is discarded, and setup goes on with the child.
        Dim newMDIChild As FormDocument = New FormDocument()
        Try
            newMDIChild.MdiParent = Me
        Catch ex As Exception
        End Try
        newMDIChild.frmForm1 = Me
        newMDIChild.FileName = new_filename
        newMDIChild.Text = default_title
        newMDIChild.ViewMode = "viewtab"
        newMDIChild.FileName = new_filename
        newMDIChild.PdfFileName = Path.GetFileName(new_filename)
        newMDIChild.PdfDocument1.SerialNumber = "YOUR-PDFVIEW4NET-SERIAL"
        newMDIChild.docuemnt_open = True
        ' The three lists are appended in step so one index refers to the same board in each.
        g_tempfiles.Add(new_filename)
        g_pdffiles.Add(Path.GetFileName(new_filename))
        g_titles.Add(default_title)

        ' The wait cursor is set and DoEvents lets the UI repaint before the slower PDF loading
        ' below.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        newMDIChild.PdfDocument1.FilePath = new_filename
        newMDIChild.PdfPageView1.PageDisplayLayout = PDFPageDisplayLayout.Single
        If CheckBoxItem_ToolTips.Checked = True Then
            newMDIChild.PdfPageView1.AnnotationToolTips = New PDFAnnotationToolTip()
            newMDIChild.PdfPageView1.AnnotationToolTips.Title = "{Author} - {Subject} - {CreationDate}"
        End If
        newMDIChild.PdfPageView1.Visible = True

        newMDIChild.PdfPageView1.ShowAnnotations = g_ShowComment
        enableDocumentWindow(newMDIChild)
        newMDIChild.PdfPageView1.Visible = True

        newMDIChild.PdfPageView1.ZoomMode = PDFZoomMode.FitToHeight

        System.Windows.Forms.Application.DoEvents()

        ' Per-page arrays get upper bound 100, room for 101 pages. Preserve keeps any entries
        ' already present.
        ReDim Preserve newMDIChild.notes_text(100)
        ReDim Preserve newMDIChild.notes_creationDate(100)
        ReDim Preserve newMDIChild.notes_modifiedDate(100)
        ReDim Preserve newMDIChild.page_Rotation(100)
        ReDim Preserve newMDIChild.all_annotation(100, annotation_max_table)
        ReDim Preserve newMDIChild.all_annotation_cnt(100)
        ReDim Preserve newMDIChild.bookmark_info(100)

        ' Page tabs are built before per-page annotation info is saved, as in the append path
        ' above.
        newMDIChild.BuildPDFPageTab()

        For p = 0 To newMDIChild.PdfDocument1.PageCount - 1
            save_AnnotationInfo(p, newMDIChild)
        Next
        ' The companion XML shares the PDF's path and name, with only the extension changed.
        newMDIChild.xmlFileName = Path.ChangeExtension(new_filename, ".xml")

        newMDIChild.Show()
        ' Sets the left pane to about 24.3% of the form's client width, so a width of 1110 gives
        ' 270. The second splitter gets 70% of its container's height, so 500 gives 350.
        newMDIChild.SplitContainer2.SplitterDistance = 0.24324324324324326 * Me.ClientSize.Width
        newMDIChild.SplitContainer1.SplitterDistance = newMDIChild.SplitContainer1.Height * 0.7

        ' Bookmark icons are built and the document window is re-enabled only after Show, once the
        ' child exists on screen.
        newMDIChild.BuildBookmarkIcon()
        newMDIChild.selectBookmark()
        enableDocumentWindow(newMDIChild)
        newMDIChild.PdfPageView1.Focus()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' The broadcast is reached only after a new board is created, since the append path
        ' returns earlier. It needs non-null event args and the shared board button as sender.
        If Not e Is Nothing Then
            If (DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_NewWhitePage") Then
                Exit Sub
            End If
            sendBroadcastMessage("control-shared-whitepage", Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Builds a bookmark whose go-to action jumps to destinationPage; the caller must add it to the
    ''' document's Bookmarks for it to appear.
    ''' </summary>
    Public Shared Function CreateBookmark(ByVal title As String, ByVal bookmarkColor As PDFRgbColor, ByVal displayStyle As O2S.Components.PDFView4NET.PDFBookmarkDisplayStyle, ByVal destinationPage As O2S.Components.PDF4NET.PDFPage) As O2S.Components.PDF4NET.PDFBookmark
        ' Create the bookmark instance and set its properties.
        Dim bookmark As New O2S.Components.PDF4NET.PDFBookmark
        bookmark.Title = title
        bookmark.Color = bookmarkColor
        bookmark.DisplayStyle = displayStyle
        ' Create the go-to action instance that links to the given page. Set it
        ' to the bookmark's action.
        Dim action As New PDFGoToAction

        action.Destination = New O2S.Components.PDF4NET.PDFPageDestination
        action.Destination.Page = destinationPage
        bookmark.Action = action
        Return bookmark

    End Function
    Private Sub ButtonItem_PageMenu_Click(sender As Object, e As EventArgs) Handles ButtonItem_PageMenu.Click
        ' Same Tag dispatch as the View menu, here choosing among the three page layout handlers.
        If ButtonItem_PageMenu.Tag = 0 Then ButtonItem_PageLayout_100_Click(ButtonItem_PageMenu, Nothing)
        If ButtonItem_PageMenu.Tag = 1 Then ButtonItem_Pagelayout_Click(ButtonItem_PageMenu, Nothing)
        If ButtonItem_PageMenu.Tag = 2 Then ButtonItem_Pagelayout_Width_Click(ButtonItem_PageMenu, Nothing)
    End Sub
    ''' <summary>
    ''' Arms picture placement on the active document. The chosen file must pass three checks before
    ''' pic_filename and g_picturemode are set.
    ''' </summary>
    Private Sub ButtonItem_Picture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Picture.Click
        Dim doc As FormDocument
        doc = GetFormDocument()
        If doc Is Nothing Then Exit Sub
        Reset_Button_Checked()

        ButtonItem_Picture.Checked = True
        OpenFileDialog1.Title = My.Resources.TITLE_SELECT_PICTURE
        OpenFileDialog1.Filter = My.Resources.MSG_SELECT_PICTURE
        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' The file is rejected when its character count differs from the count getStringByte
        ' reports for it.
        If Not (OpenFileDialog1.FileName.Length = getStringByte(OpenFileDialog1.FileName)) Then
            MsgBox(My.Resources.MSG_ERROR_PICTURE1, , oTitle)
            Exit Sub
        End If
        ' A space anywhere after the first character rejects the file.
        If OpenFileDialog1.FileName.IndexOf(" ") > 0 Then
            MsgBox(My.Resources.MSG_ERROR_PICTURE2, , oTitle)
            Exit Sub
        End If

        ' The extension is lowercased first, so .BMP and .bmp are both refused.
        If System.IO.Path.GetExtension(OpenFileDialog1.FileName).ToLower = ".bmp" Then
            MsgBox("PNG/JPEGのみサポートしています", , oTitle)
            Exit Sub
        End If
        pic_filename = OpenFileDialog1.FileName
        g_picturemode = True
        doc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon3.Handle)
    End Sub

    ''' <summary>
    ''' Arms video placement like the picture tool, but any file the dialog returns is accepted
    ''' without checks.
    ''' </summary>
    Private Sub ButtonItem_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Video.Click
        Dim doc As FormDocument
        doc = GetFormDocument()
        If doc Is Nothing Then Exit Sub
        Reset_Button_Checked()

        ButtonItem_Video.Checked = True
        OpenFileDialog1.Title = My.Resources.TITLE_SELECT_VIDEO
        OpenFileDialog1.Filter = My.Resources.MSG_SELECT_VIDEO
        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        video_filename = OpenFileDialog1.FileName
        g_videomode = True
        doc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon3.Handle)
    End Sub

    ''' <summary>
    ''' Puts the viewer into annotation editing mode with a sticky-note cursor and status text, then
    ''' raises g_fusenmode.
    ''' </summary>
    Private Sub ButtonItem_Fusen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Fusen.Click
        Dim doc As FormDocument
        doc = GetFormDocument()
        If doc Is Nothing Then Exit Sub
        Reset_Button_Checked()

        ButtonItem_Fusen.Checked = True
        doc.PdfPageView1.WorkMode = UserInteractiveWorkMode.EditAnnotations
        doc.PdfPageView1.Cursor = New Cursor(My.Resources.Icon2.Handle)
        LabelItem_Status.Text = My.Resources.TEXT_STICKY
        g_fusenmode = True
    End Sub
    ''' <summary>
    ''' g_group follows every edit, an empty box included, and is later written into recorded
    ''' sync-off entries.
    ''' </summary>
    Private Sub TextBoxItem_Group_InputTextChanged(sender As Object) Handles TextBoxItem_Group.InputTextChanged
        g_group = TextBoxItem_Group.Text
        If g_group = "" Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Resets the meeting: it may post an exit to the server, closes all documents, deletes
    ''' autosaves and the cached course file, and downloads the contents again.
    ''' </summary>
    Private Sub ButtonItem_ReloadDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_ReloadDoc.Click
        Dim n As MsgBoxResult
        n = MsgBox(My.Resources.MSG_CHANGE_MEETING, MsgBoxStyle.YesNo, oTitle)
        If n = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Server-sent events are stopped here and restarted at the end only on server version 3 or
        ' later.
        If g_serverversion >= 3 Then sseStop()
        ' The exit notice is posted only to server type 2 at version 2 or later, for meeting or
        ' course viewers, and only when abort_exit is False.
        If g_servertype = 2 And g_serverversion >= 2 And (g_viewertype = ViewerType.Meeting Or g_viewertype = ViewerType.Meeting_Easy Or g_viewertype = ViewerType.Meeting_SuperEasy Or g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy) And abort_exit = False Then
            Dim JoinReply As String, params5 As System.Collections.Specialized.NameValueCollection, exitresturl As String, restxml As System.Collections.Specialized.NameValueCollection, dt As DateTime

            exitresturl = server_URL + "/RestViewer.php?mode=exit"
            params5 = New System.Collections.Specialized.NameValueCollection
            restxml = New System.Collections.Specialized.NameValueCollection
            restxml.Add("UserID", g_iesUserID)
            restxml.Add("CourseID", g_courseid)
            restxml.Add("RoomID", my_room)
            ' The user, course and room IDs are wrapped by MakeRestXML and sent as the single form
            ' field "xml"; the reply is not used further.
            params5.Add("xml", MakeRestXML(restxml))
            JoinReply = HTTPSend_PostData(exitresturl, params5, -1)
            dt = DateTime.Now
            System.Diagnostics.Trace.WriteLine(dt.ToString("yyyy/MM/dd HH:mm:ss.fff") & " join meeting ")
            If Not JoinReply Is Nothing AndAlso JoinReply <> "" Then

            End If
        End If
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next

        Dim tfilename As String
        ' Autosaves are deleted while g_tempfiles still holds the names; the lists are cleared
        ' only afterwards.
        For Each tfilename In g_tempfiles
            deleteAutosave(tfilename)
        Next

        Dim tempath As String, hash_username As String
        tempath = Path.GetTempPath()
        ' The per-user temp folder name is the Base64 of the UTF-8 user name.
        hash_username = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(g_username))
        If File.Exists(tempath & hash_username & "\course.tmp") = True Then File.Delete(tempath & hash_username & "\course.tmp")

        ' Leaving sync mode also re-enables the status button that the sync-only handler disables.
        If CheckBoxItem_Sync.Checked = True Then
            CheckBoxItem_Sync.Checked = False
            g_syncmode = False
            ButtonItem_RStatus.Enabled = True
        End If
        LabelItem_MeetingStatus.Visible = False
        RibbonTabItem_Admin.Refresh()
        g_tempfiles.Clear()
        g_pdffiles.Clear()
        g_titles.Clear()
        Download_Contents()
        If g_serverversion >= 3 Then
            sseStart()
        End If
    End Sub

    ''' <summary>
    ''' Fetches board data for this user and room and passes the reply to SetData with selector 1.
    ''' </summary>
    Private Sub ButtonItem_OABoard_Click(sender As Object, e As EventArgs) Handles ButtonItem_OABoard.Click
        Dim html_reply As String, myUri As Uri
        Dim myParams2 As System.Collections.Specialized.NameValueCollection, myGetUrl2 As String, ex As System.Net.WebException
        myUri = New Uri(server_URL)
        myGetUrl2 = server_URL + "/ivserver/restOABoard.php"

        ' A server_URL with no path uses the /ivserver/ script; one that already has a path
        ' appends restOABoard.php to it directly.
        If myUri.PathAndQuery <> "/" Then
            myGetUrl2 = server_URL + "/restOABoard.php"
        End If
        ' User and room IDs are appended without URL encoding, and the POST body is empty.
        myGetUrl2 = myGetUrl2 + "?from=" + g_iesUserID + "&room=" + my_room
        myParams2 = New System.Collections.Specialized.NameValueCollection
        Try
            html_reply = HTTPSend_PostData(myGetUrl2, myParams2, -1)
            ' A null reply and a WebException both show the same message. Other exception types
            ' are not caught here.
            If html_reply Is Nothing Then
                MsgBox(My.Resources.MSG_OABOARD, , oTitle)
                Exit Sub
            End If
            SetData(1, html_reply)
        Catch ex
            MsgBox(My.Resources.MSG_OABOARD, , oTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the other tool buttons and sets g_pointermode.
    ''' </summary>
    Private Sub ButtonItem_Pointer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Pointer.Click
        Reset_Button_Checked()
        g_pointermode = True
        ButtonItem_Pointer.Checked = True
    End Sub
    ''' <summary>
    ''' Unchecking resumes receiving and resets g_messagefirst. Checking stops it. Both act on the
    ''' server only at version 3 or later.
    ''' </summary>
    Private Sub CheckBoxItem_NoRecive_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles CheckBoxItem_NoRecive.CheckedChanged
        If CheckBoxItem_NoRecive.Checked = False Then
            g_messagefirst = False
            If g_serverversion >= 3 Then
                sseReceiveStart()
            End If
        Else
            If g_serverversion >= 3 Then
                sseReceiveStop()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works only after a successful login. On confirmation the button is disabled and Timer2 is
    ''' started.
    ''' </summary>
    Private Sub ButtonItem_httpstatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_httpstatus.Click
        Dim n As MsgBoxResult
        If g_iesSucess = False Then
            MsgBox(My.Resources.MSG_NOLOGIN_RECVMSG, , oTitle)
            Exit Sub
        End If
        n = MsgBox(My.Resources.MSG_RECV_CONFIRM, MsgBoxStyle.YesNo, oTitle)
        If n = MsgBoxResult.Yes Then
            ButtonItem_httpstatus.Enabled = False
            Timer2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Admin-only: sends control-syncoff to everyone, then turns sync on locally and disables the
    ''' status button.
    ''' </summary>
    Private Sub ButtonItem_OnlySync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_OnlySync.Click
        If viewer_admin = True Then
            sendBroadcastMessage("control-syncoff", Nothing)
            If ButtonItem_recaction.Checked = True Then
                ' The record line is comma-separated: command, an empty field, room, then group.
                writeRecData(0, "control-syncoff" & ",," & my_room & "," & g_group)
            End If
            CheckBoxItem_Sync.Checked = True
            g_syncmode = True
            ButtonItem_RStatus.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Data is loaded before the list opens as a modeless window owned by this form.
    ''' </summary>
    Private Sub ButtonItem_UserList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_UserList.Click
        Dim FormList As New FormList()

        FormList.frmForm1 = Me
        FormList.LoadData()
        FormList.Show(Me)
    End Sub


    ''' <summary>
    ''' History data is loaded before the report opens modally, so this handler blocks until it is
    ''' closed.
    ''' </summary>
    Private Sub ButtonItem_QuizReport_Click(sender As Object, e As EventArgs) Handles ButtonItem_QuizReport.Click
        Dim FormHistory As New FormHistory
        FormHistory.frmForm1 = Me

        FormHistory.Display_Data()
        FormHistory.ShowDialog(Me)
    End Sub

End Class
