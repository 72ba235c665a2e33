' Builds a table of page-targeting bookmarks with tree icons, runs the annotation and note context
' menus, sends note text to other participants, and builds a page tab that lists link annotations.
' BuildBookmarkIcon fills bookmark_info and bookmark_count from the bookmarks tree.
' BuildPDFPageTab fills AdvTree2 and page_Rotation. In AdvTree2, page nodes carry zero-based page
' indexes and child nodes carry annotations, and AdvTree2_AfterNodeSelect relies on those tags to
' navigate. The menu handlers act on the shared selected_annotation and selected_text. The Delete
' handler raises program_change while it edits AdvTree2, so the selection handler ignores those
' changes. Oversized notes are uploaded to the relay server, and only a download URL is broadcast.
Imports System
Imports System.Collections.Generic
Imports System.Net
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Actions
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Graphics
Imports O2S.Components.PDFView4NET.PluggableTools
Imports O2S.Components.PDFRender4NET.IO
Imports O2S.Components.PDFView4NET.Interactive
Imports O2S.Components.PDFView4NET.Forms

Partial Public Class FormDocument
    Inherits DevComponents.DotNetBar.Office2007Form

    ''' <summary>
    ''' Walks the bookmarks tree to three levels: roots, their children and their grandchildren.
    ''' Each bookmark with a go-to action and a page destination fills the next bookmark_info slot
    ''' with its page index, title and node, and setTreeIcon receives an annotation count for the
    ''' target page. Slots are filled depth-first, in tree order. Deeper levels are never visited.
    ''' </summary>
    Public Sub BuildBookmarkIcon()
        ' A missing node collection exits before bookmark_count is assigned, so the count from the
        ' previous run stays in place.
        If PdfBookmarksView1.Nodes Is Nothing Then
            Exit Sub
        End If
        ' bm_count is the next free slot in bookmark_info. It grows only for bookmarks that reach
        ' setTreeIcon, so skipped bookmarks leave no gaps in the table.
        Dim bm_count As Integer = 0
        Dim page_index As Integer
        Dim i As Integer
        For Each node As TreeNode In PdfBookmarksView1.Nodes
            ' Tag holds the PDFBookmark for the node. Because the child loop sits inside this loop
            ' body, a root bookmark that is skipped here also hides all of its descendants from
            ' the table.
            Dim bookmark As PDFBookmark = node.Tag
            If bookmark.Action Is Nothing Then
                Continue For
            End If
            ' A bookmark whose action is not a go-to action, or has no page destination, is
            ' skipped like a bookmark without an action.
            Dim pdfAction As PDFGoToAction = TryCast(bookmark.Action, PDFGoToAction)
            Dim pdfGoto As PDFPageDestination = If(pdfAction IsNot Nothing, pdfAction.Destination, Nothing)
            Dim j As Integer
            If pdfGoto Is Nothing Then
                Continue For
            End If

            ' The page is preset to -1, so a destination outside PdfDocument1.Pages keeps -1. The
            ' title is assigned only when a page match is found.
            bookmark_info(bm_count).page = -1
            ' A linear search compares page objects with Equals, and the match gives a zero-based
            ' index. A destination on the third page stores 2.
            For j = 0 To PdfDocument1.Pages.Count - 1
                If pdfGoto IsNot Nothing AndAlso pdfGoto.Page.Equals(PdfDocument1.Pages.Item(j)) Then
                    bookmark_info(bm_count).page = j
                    bookmark_info(bm_count).title = bookmark.Title
                    Exit For
                End If
            Next

            ' page_index is a count, not an index. Every non-link annotation on the destination
            ' page is counted. A link annotation is also counted unless the document has a
            ' security manager that forbids modification and the link's Author is empty. Example:
            ' two text notes and three links, one with an empty author, on a locked document gives
            ' 4.
            page_index = 0
            For i = 0 To pdfGoto.Page.Annotations.Count - 1
                ' The Continue For below jumps past the increment, so only that one annotation is
                ' left out of the count.
                If pdfGoto.Page.Annotations.Item(i).Type = PDFAnnotationType.Link Then
                    ' The cast relies on the Type check just above.
                    Dim linktmp As PDFLinkAnnotation = pdfGoto.Page.Annotations.Item(i)
                    If PdfDocument1.SecurityManager IsNot Nothing Then
                        If PdfDocument1.SecurityManager.AllowModifyDocument = False AndAlso linktmp.Author = "" Then
                            Continue For
                        End If
                    End If
                End If
                page_index = page_index + 1
            Next
            ' setTreeIcon receives the node, the count and the slot index. The node is stored in
            ' the slot only after this call.
            setTreeIcon(node, page_index, bm_count)

            bookmark_info(bm_count).node = node
            bm_count = bm_count + 1
            ' Children repeat the same steps: action check, page search, annotation count, icon,
            ' then slot.
            If (node.Nodes.Count > 0) Then
                For Each snode As TreeNode In node.Nodes
                    Dim sbookmark As PDFBookmark = snode.Tag
                    If sbookmark.Action Is Nothing Then
                        Continue For
                    End If
                    Dim spdfAction As PDFGoToAction = TryCast(sbookmark.Action, PDFGoToAction)

                    Dim spdfGoto As PDFPageDestination = If(spdfAction IsNot Nothing, spdfAction.Destination, Nothing)
                    If spdfGoto Is Nothing Then
                        Continue For
                    End If
                    ' Same -1 preset as at the root level: a destination page that is not found
                    ' leaves the slot's page at -1.
                    bookmark_info(bm_count).page = -1
                    For k As Integer = 0 To PdfDocument1.Pages.Count - 1
                        If spdfGoto.Page.Equals(PdfDocument1.Pages.Item(k)) Then
                            bookmark_info(bm_count).page = k
                            bookmark_info(bm_count).title = sbookmark.Title
                            Exit For
                        End If
                    Next
                    ' page_index is reset for each child, so the count never carries over from the
                    ' parent or from a sibling.
                    page_index = 0
                    For j = 0 To spdfGoto.Page.Annotations.Count - 1
                        If spdfGoto.Page.Annotations.Item(j).Type = PDFAnnotationType.Link Then
                            Dim linktmp As PDFLinkAnnotation = spdfGoto.Page.Annotations.Item(j)
                            If PdfDocument1.SecurityManager IsNot Nothing Then
                                If PdfDocument1.SecurityManager.AllowModifyDocument = False AndAlso linktmp.Author = "" Then
                                    Continue For
                                End If
                            End If
                        End If
                        page_index = page_index + 1
                    Next
                    setTreeIcon(snode, page_index, bm_count)

                    bookmark_info(bm_count).node = snode
                    bm_count = bm_count + 1
                    ' Grandchildren are the last level handled. Their own child nodes are neither
                    ' read nor stored.
                    If (snode.Nodes.Count > 0) Then
                        For Each ssnode As TreeNode In snode.Nodes
                            Dim ssbookmark As PDFBookmark = ssnode.Tag
                            If ssbookmark.Action Is Nothing Then
                                Continue For
                            End If
                            Dim ssPdfAction As PDFGoToAction = TryCast(ssbookmark.Action, PDFGoToAction)

                            Dim ssPdfGoto As PDFPageDestination = If(ssPdfAction IsNot Nothing, ssPdfAction.Destination, Nothing)
                            If ssPdfGoto Is Nothing Then
                                Continue For
                            End If
                            bookmark_info(bm_count).page = -1
                            For m As Integer = 0 To PdfDocument1.Pages.Count - 1
                                If ssPdfGoto.Page.Equals(PdfDocument1.Pages.Item(m)) Then
                                    bookmark_info(bm_count).page = m
                                    bookmark_info(bm_count).title = ssbookmark.Title
                                    Exit For
                                End If
                            Next

                            page_index = 0
                            For n As Integer = 0 To ssPdfGoto.Page.Annotations.Count - 1
                                If ssPdfGoto.Page.Annotations.Item(n).Type = PDFAnnotationType.Link Then
                                    Dim linktmp As PDFLinkAnnotation = ssPdfGoto.Page.Annotations.Item(n)
                                    If PdfDocument1.SecurityManager IsNot Nothing Then
                                        If PdfDocument1.SecurityManager.AllowModifyDocument = False AndAlso linktmp.Author = "" Then
                                            Continue For
                                        End If
                                    End If
                                End If
                                page_index = page_index + 1
                            Next
                            ' The grandchild gets its icon before its node is recorded, in the
                            ' same order as the two levels above.
                            setTreeIcon(ssnode, page_index, bm_count)

                            bookmark_info(bm_count).node = ssnode
                            bm_count = bm_count + 1
                        Next
                    End If

                Next
            End If
        Next
        ' bookmark_count marks how many slots are valid. Slots beyond it are not cleared and may
        ' hold data from an earlier run.
        bookmark_count = bm_count
    End Sub

    ''' <summary>
    ''' Delegates to the annotation double-click handler with Nothing arguments. Editing properties
    ''' from the menu therefore follows the same path as double-clicking selected_annotation.
    ''' </summary>
    Private Sub ToolStripMenuItem_Property_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Property.Click
        If selected_annotation Is Nothing Then
            MsgBox(My.Resources.Resources.MSG_ERROR_NOSELECT_ANNOTATIN, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Exit Sub
        End If
        PdfPageView1_AnnotationDoubleClick(Nothing, Nothing)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Deletes selected_annotation, but only when the current page has at least one annotation.
    ''' PageNumber is used as a zero-based index into Pages, which matches the page tags written by
    ''' BuildPDFPageTab.
    ''' </summary>
    Private Sub ToolStripMenuItem_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Delete.Click
        If selected_annotation Is Nothing Then
            MsgBox(My.Resources.Resources.MSG_ERROR_NOSELECT_ANNOTATIN, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Exit Sub
        End If
        If (PdfDocument1.Pages(PdfPageView1.PageNumber).Annotations.Count > 0) Then
            ' For a link, the currently selected AdvTree2 node is removed, and so is its page node
            ' once it has no children left. program_change is held True around the removal so
            ' AdvTree2_AfterNodeSelect does not navigate on the selection changes the removal
            ' causes.
            If selected_annotation.Type = PDFAnnotationType.Link Then
                Dim parent As DevComponents.AdvTree.Node = AdvTree2.SelectedNode.Parent
                program_change = True
                AdvTree2.SelectedNode.Remove()
                If parent.Nodes.Count = 0 Then
                    parent.Remove()
                End If
                program_change = False
            End If
            ' frmForm1 performs the actual annotation removal and marks the document as changed.
            ' The status text is then reset.
            frmForm1.delete_Annotation_Object(Me)
            frmForm1.Document_Change(True, Me)
            frmForm1.LabelItem_Status.Text = My.Resources.Resources.STATUS_CLEAR
        End If
    End Sub

    ''' <summary>
    ''' Passes the selected annotation to frmForm1.AfterAnnotation with True and this form.
    ''' </summary>
    Private Sub ToolStripMenuItem_SendTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_SendTo.Click
        If selected_annotation Is Nothing Then
            MsgBox(My.Resources.Resources.MSG_ERROR_NOSELECT_ANNOTATIN, MsgBoxStyle.OkOnly, frmForm1.oTitle)
            Exit Sub
        End If
        frmForm1.AfterAnnotation(selected_annotation, True, Me)
    End Sub

    ''' <summary>
    ''' Decides what the annotation and text menu shows before it opens. The menu is cancelled when
    ''' nothing is selected, or when the work mode is not Selection, TextSelect or PDFTool. Items
    ''' keep their visibility between openings, so each branch sets every item it uses.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If selected_annotation Is Nothing And selected_text Is Nothing Then
            e.Cancel = True
        Else
            ' In Selection mode, Edit and Preview appear only for LineTool annotations, and Copy
            ' is always hidden.
            If PdfPageView1.WorkMode = UserInteractiveWorkMode.Selection Then
                If selected_annotation IsNot Nothing AndAlso selected_annotation.Type = PDFAnnotationType.LineTool Then
                    ToolStripMenuItem_Edit.Visible = True
                Else
                    ToolStripMenuItem_Edit.Visible = False
                End If
                ' For viewer_admin, SendTo and its companion item start visible. They are hidden
                ' again for Link, DocumentText and Popup annotations when ipaduse is set, and for
                ' any Pushpin stamp whose IconName is "VideoFile". Non-admin users never see them.
                If (frmForm1.viewer_admin) Then
                    ToolStripMenuItem_SendTo.Visible = True
                    ToolStripMenuItem1.Visible = True
                    If frmForm1.ipaduse = True AndAlso selected_annotation IsNot Nothing Then
                        If selected_annotation.Type = PDFAnnotationType.Link Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                        If selected_annotation.Type = PDFAnnotationType.DocumentText Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                        If selected_annotation.Type = PDFAnnotationType.Popup Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                    End If
                    If selected_annotation IsNot Nothing AndAlso selected_annotation.Type = PDFAnnotationType.Pushpin Then
                        ' A Pushpin annotation is read as a PDFStampAnnotation here in order to
                        ' inspect its icon name.
                        Dim stamp_annotation As PDFStampAnnotation = selected_annotation
                        If stamp_annotation.IconName = "VideoFile" Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                    End If
                Else
                    ToolStripMenuItem_SendTo.Visible = False
                    ToolStripMenuItem1.Visible = False
                End If
                ToolStripMenuItem_EditCopy.Visible = False
                If selected_annotation IsNot Nothing AndAlso selected_annotation.Type = PDFAnnotationType.LineTool Then
                    ToolStripMenuItem_Preview.Visible = True
                Else
                    ToolStripMenuItem_Preview.Visible = False
                End If
                Exit Sub
            End If
            ' In TextSelect mode, Preview and Edit are hidden. Copy's final visibility is decided
            ' further down, by whether selected_text exists.
            If PdfPageView1.WorkMode = UserInteractiveWorkMode.TextSelect Then
                ToolStripMenuItem_Preview.Visible = False
                ToolStripMenuItem_EditCopy.Visible = True
                ToolStripMenuItem_Edit.Visible = False
                If (frmForm1.viewer_admin) Then
                    ToolStripMenuItem_SendTo.Visible = True
                    ToolStripMenuItem1.Visible = True
                    If frmForm1.ipaduse = True AndAlso selected_annotation IsNot Nothing Then
                        If selected_annotation.Type = PDFAnnotationType.Link Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                        If selected_annotation.Type = PDFAnnotationType.DocumentText Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                        If selected_annotation.Type = PDFAnnotationType.Popup Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                    End If
                    If selected_annotation IsNot Nothing AndAlso selected_annotation.Type = PDFAnnotationType.Pushpin Then
                        Dim stamp_annotation As PDFStampAnnotation = selected_annotation
                        If stamp_annotation.IconName = "VideoFile" Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                    End If
                Else
                    ToolStripMenuItem_SendTo.Visible = False
                    ToolStripMenuItem1.Visible = False
                End If
                ' This overrides the True set at the start of this branch, so Copy shows only when
                ' text is actually selected.
                If selected_text IsNot Nothing Then
                    ToolStripMenuItem_EditCopy.Visible = True
                Else
                    ToolStripMenuItem_EditCopy.Visible = False
                End If
                Exit Sub
            End If
            ' In PDFTool mode, Preview is hidden and Edit appears for LineTool annotations. The
            ' SendTo rules match the other two modes.
            If PdfPageView1.WorkMode = UserInteractiveWorkMode.PDFTool Then
                ToolStripMenuItem_Preview.Visible = False
                If selected_annotation.Type = PDFAnnotationType.LineTool Then
                    ToolStripMenuItem_Edit.Visible = True
                Else
                    ToolStripMenuItem_Edit.Visible = False
                End If
                If (frmForm1.viewer_admin) Then
                    ToolStripMenuItem_SendTo.Visible = True
                    ToolStripMenuItem1.Visible = True
                    If frmForm1.ipaduse = True Then
                        If selected_annotation.Type = PDFAnnotationType.Link Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                        If selected_annotation.Type = PDFAnnotationType.DocumentText Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                        If selected_annotation.Type = PDFAnnotationType.Popup Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                    End If
                    If selected_annotation.Type = PDFAnnotationType.Pushpin Then
                        Dim stamp_annotation As PDFStampAnnotation = selected_annotation
                        If stamp_annotation.IconName = "VideoFile" Then
                            ToolStripMenuItem_SendTo.Visible = False
                            ToolStripMenuItem1.Visible = False
                        End If
                    End If
                Else
                    ToolStripMenuItem_SendTo.Visible = False
                    ToolStripMenuItem1.Visible = False
                End If
                ToolStripMenuItem_EditCopy.Visible = False
                Exit Sub
            End If
            ' Any other work mode suppresses the menu even when something is selected.
            e.Cancel = True
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Enables Cut only when text is selected and Paste only when the clipboard holds text. The
    ''' note-sending items are visible only to viewer_admin.
    ''' </summary>
    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        If RichTextBox1.SelectionLength > 0 Then
            ToolStripMenuItem_Cut.Enabled = True
        Else
            ToolStripMenuItem_Cut.Enabled = False
        End If
        If Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) Then
            ToolStripMenuItem_Past.Enabled = True
        Else
            ToolStripMenuItem_Past.Enabled = False
        End If

        If (frmForm1.viewer_admin) Then
            ToolStripMenuItem2.Visible = True
            ToolStripMenuItem_NoteSendTo.Visible = True
        Else
            ToolStripMenuItem2.Visible = False
            ToolStripMenuItem_NoteSendTo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The selection check keeps Cut from running with nothing selected, even though the menu
    ''' already disables it.
    ''' </summary>
    Private Sub ToolStripMenuItem_Cut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Cut.Click
        If RichTextBox1.SelectionLength > 0 Then
            RichTextBox1.Cut()
        End If

    End Sub

    ''' <summary>
    ''' Copy is not enabled or disabled by the menu-opening handler, so this check alone guards it.
    ''' </summary>
    Private Sub ToolStripMenuItem_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Copy.Click
        If RichTextBox1.SelectionLength > 0 Then
            RichTextBox1.Copy()
        End If

    End Sub

    ''' <summary>
    ''' The clipboard is checked again at click time because it may have changed since the menu
    ''' opened.
    ''' </summary>
    Private Sub ToolStripMenuItem_Past_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Past.Click
        If Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) Then
            RichTextBox1.Paste()
        End If
    End Sub

    ''' <summary>
    ''' Sends the note: the selected text if any, otherwise the whole box, prefixed with "&lt;&lt;",
    ''' the user name, "&gt;&gt;" and a line break, and Base64-encoded by Common.EncodeBase64. Text
    ''' that fits g_socket_packet_size is broadcast inline as "note_text". Longer text is uploaded
    ''' to the relay server, and only its download URL is broadcast, as "note_text_s".
    ''' </summary>
    Private Sub ToolStripMenuItem_NoteSendTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_NoteSendTo.Click
        ' An empty note box sends nothing and leaves the status text unchanged.
        If RichTextBox1.Text = "" Then
            Exit Sub
        End If
        Dim kbase64_txt As String
        Dim page_txt As String = ""
        If RichTextBox1.SelectionLength > 0 Then
            kbase64_txt = Common.EncodeBase64("<<" & frmForm1.g_username & ">>" & vbCrLf & RichTextBox1.SelectedText)
        Else
            kbase64_txt = Common.EncodeBase64("<<" & frmForm1.g_username & ">>" & vbCrLf & RichTextBox1.Text)
        End If

        ' The length of the encoded text decides the path. With a packet size of 4096, an encoded
        ' note of 5000 characters takes the upload branch, and one of 3000 is broadcast directly.
        If kbase64_txt.Length > frmForm1.g_socket_packet_size Then
            Dim boundary As String
            Dim kfileName As String
            Dim url As String
            Dim urls As String
            ' The file name depends only on the page, so a second large note from the same page
            ' overwrites the first. Page 3 gives note_page3.txt.
            kfileName = "note_page" & PdfPageView1.PageNumber & ".txt"
            ' Without a relay URL an oversized note cannot be sent, and the message reports the
            ' packet-size limit.
            If frmForm1.serverRelayURL Is Nothing Or frmForm1.serverRelayURL = "" Then
                MsgBox(String.Format(My.Resources.Resources.MSG_NOTESIZE_ERR, frmForm1.g_socket_packet_size), MsgBoxStyle.OkOnly, frmForm1.oTitle)
                Exit Sub
            End If
            url = frmForm1.serverRelayURL & "/upload.php"
            ' A bare file name is prefixed with g_screencapturepath by plain concatenation, so
            ' that path must already end with a directory separator.
            If (Path.GetDirectoryName(kfileName).Length = 0) Then
                kfileName = frmForm1.g_screencapturepath & kfileName
            End If
            ' The file holds the Base64 text as UTF-8 bytes, not the raw note.
            Dim bytarr As Byte() = Encoding.GetEncoding("UTF-8").GetBytes(kbase64_txt)
            Dim fs As System.IO.FileStream = New System.IO.FileStream(kfileName, System.IO.FileMode.Create, IO.FileAccess.Write)
            fs.Write(bytarr, 0, bytarr.Length)
            fs.Close()

            Dim enc As Encoding = System.Text.Encoding.GetEncoding("UTF-8")
            ' TickCount gives a fresh numeric boundary string for each upload.
            boundary = Environment.TickCount.ToString()
            Dim doc As Xml.XmlDocument = New Xml.XmlDocument
            Dim req As HttpWebRequest = Nothing
            Dim Fst As System.IO.FileStream = Nothing
            Try
                req = System.Net.WebRequest.Create(url)
                ' When g_ProxySetting is False the configured g_Proxy is used. Otherwise the
                ' system default proxy is used.
                If (frmForm1.g_ProxySetting = False) Then
                    req.Proxy = frmForm1.g_Proxy
                Else
                    req.Proxy = System.Net.WebRequest.DefaultWebProxy
                End If
                ' An empty g_Locale falls back to the "ja" language header.
                If frmForm1.g_Locale = "" Then
                    req.Headers.Add("Accept-Language", "ja")
                Else
                    req.Headers.Add("Accept-Language", frmForm1.g_Locale)
                End If
                req.Method = "POST"
                req.ContentType = "multipart/form-data; boundary=" & boundary
                Dim postDataStart As String = ""
                ' The multipart body has a "room" field holding my_room, then an "upfile" part.
                ' That part's filename carries kfileName, including the directory prefix added
                ' above.
                postDataStart = "--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""room""" & vbCrLf & vbCrLf & frmForm1.my_room & vbCrLf & "--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""upfile""; filename=""" & kfileName & """" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf & "Content-Transfer-Encoding: binary" & vbCrLf & vbCrLf

                Dim postDataStartBytes As Byte() = enc.GetBytes(postDataStart)
                Dim postDataEnd As String = vbCrLf & "--" & boundary & "--" & vbCrLf
                Dim postDataEndBytes As Byte() = enc.GetBytes(postDataEnd)
                Fst = New System.IO.FileStream(kfileName, System.IO.FileMode.Open, IO.FileAccess.Read)
                ' ContentLength must equal exactly the bytes written: the opening part, the file
                ' contents and the closing boundary. Any mismatch makes the request fail.
                req.ContentLength = postDataStartBytes.Length + postDataEndBytes.Length + Fst.Length
                Dim st As Stream = req.GetRequestStream()
                st.Write(postDataStartBytes, 0, postDataStartBytes.Length)
                Dim buffer(4096) As Byte
                Dim readBytes As Integer = 0
                Dim allReadBytes As Integer = 0
                ' Copies the file into the request in chunks until Read returns 0. DoEvents
                ' processes pending window messages between chunks.
                While True
                    readBytes = Fst.Read(buffer, 0, buffer.Length)
                    If readBytes = 0 Then
                        Exit While
                    End If
                    st.Write(buffer, 0, readBytes)
                    allReadBytes = allReadBytes + readBytes
                    Application.DoEvents()
                End While
                Fst.Close()
                st.Write(postDataEndBytes, 0, postDataEndBytes.Length)
                st.Close()

                ' The response is read fully as UTF-8. Its content is not checked, so any response
                ' that raises no exception counts as a successful upload.
                Dim res As HttpWebResponse = req.GetResponse()
                Dim resStream As Stream = res.GetResponseStream()

                Dim readStream As New StreamReader(resStream, enc)
                Dim result As String = readStream.ReadToEnd()
                readStream.Close()

                If result Is Nothing Then
                    Exit Sub
                End If

            Catch ex As Exception
                ' Any failure closes the file, aborts the request, shows the error and returns
                ' before anything is broadcast or recorded.
                If Fst IsNot Nothing Then
                    Fst.Close()
                End If
                If req IsNot Nothing Then
                    req.Abort()
                End If
                MsgBox(My.Resources.Resources.MSG_FILEATT_SEND_ERR & ex.Message, vbOKOnly, frmForm1.oTitle)
                Exit Sub
            End Try
            ' The download URL carries the room and only the file name, without its directory. The
            ' broadcast payload joins the URL, PdfFileName and page number with commas.
            urls = frmForm1.serverRelayURL & "/getfile.php?room=" & frmForm1.my_room & "&file=" & System.IO.Path.GetFileName(kfileName)
            frmForm1.sendBroadcastMessage("note_text_s", urls & "," & PdfFileName & "," & PdfPageView1.PageNumber)
            ' Recording always stores the full Base64 text under "note_text", with room and group
            ' appended, even when the note itself went out as an upload.
            If (frmForm1.ButtonItem_recaction.Checked) Then
                frmForm1.writeRecData(0, "note_text," & kbase64_txt & "," & PdfFileName & "," & PdfPageView1.PageNumber & "," & frmForm1.my_room & "," & frmForm1.g_group)
            End If
        Else
            ' Small notes travel inside the message itself, joined by commas with PdfFileName and
            ' the page number.
            frmForm1.sendBroadcastMessage("note_text", kbase64_txt & "," & PdfFileName & "," & PdfPageView1.PageNumber)
            If (frmForm1.ButtonItem_recaction.Checked) Then
                frmForm1.writeRecData(0, "note_text," & kbase64_txt & "," & PdfFileName & "," & PdfPageView1.PageNumber & "," & frmForm1.my_room & "," & frmForm1.g_group)
            End If
        End If
        ' The status is set only after a successful path, because every error path returns
        ' earlier.
        frmForm1.LabelItem_Status.Text = My.Resources.Resources.STATUS_SEND_NOTE

    End Sub
    ''' <summary>
    ''' Rebuilds AdvTree2 so that it lists only pages containing link annotations, each with one
    ''' child node per link. It also records every page's rotation in page_Rotation. The tab is
    ''' shown only when at least one link was found.
    ''' </summary>
    Sub BuildPDFPageTab()
        Dim i As Integer
        Dim pcount As Integer
        Dim page_node As DevComponents.AdvTree.Node
        Dim anno_node As DevComponents.AdvTree.Node
        Dim pass As Boolean
        Dim y As Integer
        pcount = PdfDocument1.PageCount
        ' Clear all page nodes.
        AdvTree2.Nodes.Clear()
        ' The tab is hidden first, so a document without links leaves it hidden.
        TabItem6.Visible = False
        Dim isData As Boolean = False
        For i = 0 To PdfDocument1.PageCount - 1
            ' Rotation is recorded for every page, including pages that get no tree node.
            page_Rotation(i) = PdfDocument1.Pages.Item(i).Rotation
            page_node = New DevComponents.AdvTree.Node
            ' The node text shows a one-based page number, while Tag keeps the zero-based index.
            ' For i = 0, the text formats "1" and Tag is 0.
            page_node.Text = String.Format(My.Resources.Resources.MSG_PAGE, CStr(i + 1))
            page_node.Tag = i
            pass = False
            If PdfDocument1.Pages.Item(i).Annotations IsNot Nothing Then
                For y = 0 To PdfDocument1.Pages.Item(i).Annotations.Count - 1
                    If PdfDocument1.Pages.Item(i).Annotations.Item(y).Type = PDFAnnotationType.Link Then
                        Dim link_t As PDFLinkAnnotation = PdfDocument1.Pages.Item(i).Annotations.Item(y)
                        anno_node = New DevComponents.AdvTree.Node
                        anno_node.Tag = PdfDocument1.Pages.Item(i).Annotations.Item(y)
                        ' The display text comes from Common.convertLinkText. Tag keeps the
                        ' annotation object so that selecting the node can select the annotation.
                        anno_node.Text = Common.convertLinkText(link_t, PdfDocument1)
                        pass = True
                        anno_node.Expand()

                        page_node.Nodes.Add(anno_node)
                        isData = True
                    End If
                Next
            End If
            ' A page node is added only when it has at least one link child, so the tree holds no
            ' empty page nodes.
            If pass Then
                AdvTree2.Nodes.Add(page_node)
                isData = True
            End If
        Next
        If isData Then
            TabItem6.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Navigates from the tree. A level 0 node jumps to its page. A level 1 node jumps to its
    ''' parent's page and then selects its annotation. Changes made while program_change is True are
    ''' ignored.
    ''' </summary>
    Private Sub AdvTree2_AfterNodeSelect(ByVal sender As System.Object, ByVal e As DevComponents.AdvTree.AdvTreeNodeEventArgs) Handles AdvTree2.AfterNodeSelect
        If program_change Then
            Return
        End If
        If e.Node.Level = 0 Then
            PdfPageView1.PageNumber = e.Node.Tag
        End If
        If e.Node.Level = 1 AndAlso e.Node.Tag IsNot Nothing Then
            ' The page is set before SelectAnnotation, so the annotation is selected on the page
            ' now being shown.
            PdfPageView1.PageNumber = e.Node.Parent.Tag
            Dim annotation As PDFAnnotation = e.Node.Tag
            PdfPageView1.SelectAnnotation(annotation)
        End If
    End Sub
End Class
