Imports System.IO
Imports System.IO.Path
Imports System.IO.File
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Net
Imports System.Security.Cryptography

Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Actions
Imports O2S.Components.PDFRender4NET
Imports DevComponents.DotNetBar
Imports Microsoft.Win32
Imports EventSource4Net
Imports Xceed.Zip
Imports lorvaDex.Common
Imports System.Drawing.Drawing2D
Imports System.Net.Sockets
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports ZedGraph
Imports System.Media
Imports O2S.Components.PDFView4NET.Graphics
Imports lorvaDex.WhiteBoardControl
Imports System.Drawing.Text
Imports System.Threading.Thread
Imports System.Security.Permissions
Imports System.Web
Imports Xceed.FileSystem
Imports Interop.ViewerX
Imports AxInterop.ViewerX

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#Region "Global Variables"
#End Region

#Region "Annotation function"
    ''' <summary>
    ''' Applies a remote edit to an existing squiggly annotation. The message is accepted only when
    ''' str_val(2) matches my_room and str_val(3) is empty (meaning every group) or equals g_group;
    ''' otherwise it is dropped with no status change. Because the test uses And rather than
    ''' AndAlso, both comparisons are always evaluated.
    ''' </summary>
    Private Sub Process_Annotation_Squiggly_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)
        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If (str_val(3) <> "") And (str_val(3) <> g_group) Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + str_val(0)
        Dim str_sp(0) As Char
        str_sp(0) = Chr(1)
        Dim single_info As String = str_val(1)
        ' Fields of the payload are separated by Chr(1). Here val(0) is the base64 admin name,
        ' val(1) to val(4) identify the annotation when there is no index id, val(5) to val(8)
        ' hold the new values, val(9) names the document, val(10) gives the page and val(11) is an
        ' optional index id.
        Dim val() As String = single_info.Split(str_sp)
        Dim obj_Squiggly As PDFSquigglyAnnotation = Nothing
        ' The newForm argument is replaced by whatever change_ActiveDocuemnt returns, so the value
        ' passed in by the caller is not used.
        newForm = change_ActiveDocuemnt(val(9))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Exit Sub
        End If
        ' The page is switched before the lookup because both lookup paths search only the page
        ' now shown in PdfPageView1.
        change_PageNumber(newForm, val(10))
        g_adminname = DecodeBase64(val(0))
        ' Messages with more than 11 fields carry the sender's index id. It is mapped to the local
        ' annotation ID through ha_annotation_indexid, which the add handlers fill. If the id is
        ' unknown, obj_Squiggly stays Nothing and the edit is skipped silently.
        If val.Length > 11 Then
            If newForm.ha_annotation_indexid.ContainsKey(val(11)) = True Then
                obj_Squiggly = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid.Item(val(11)))
            End If
        Else
            ' Older payloads without an index id fall back to findAnnotation, which matches on
            ' four fields and the squiggly type.
            obj_Squiggly = findAnnotation(newForm, val(1), val(2), val(3), val(4), PDFAnnotationType.Squiggly)
        End If
        If IsNothing(obj_Squiggly) = False Then
            ' Begin/EndContentUpdate bracket the property changes. An empty color field keeps the
            ' current color. Opacity is converted implicitly from the string.
            newForm.PdfPageView1.BeginContentUpdate()
            If val(5) <> "" Then
                obj_Squiggly.Color = ColorToRGB(val(5))
            End If
            obj_Squiggly.Opacity = val(6)
            obj_Squiggly.Subject = DecodeBase64(val(7))
            obj_Squiggly.Contents = DecodeBase64(val(8))
            ' ModifiedDate is set to the receiver's local clock, not to a time sent by the sender.
            obj_Squiggly.ModifiedDate = Now
            newForm.PdfPageView1.EndContentUpdate()
            Document_Change(True, newForm)
            newForm.admin_annotation = True
        End If
    End Sub


    ''' <summary>
    ''' Creates a link annotation from a remote message. It uses the same room and group filter and
    ''' the same Chr(1) split as the other handlers. val(16) names the document and val(17) gives
    ''' the page.
    ''' </summary>
    Private Sub Process_Annotation_Link(ByVal newForm As FormDocument, ByVal str_val() As String)
        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If (str_val(3) <> "") And (str_val(3) <> g_group) Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + str_val(0)
        Dim str_sp(0) As Char
        str_sp(0) = Chr(1)
        Dim single_info As String = str_val(1)
        Dim val() As String = single_info.Split(str_sp)
        newForm = change_ActiveDocuemnt(val(16))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Exit Sub
        End If
        ' SharedPageCount is called with the page before change_PageNumber moves the view there.
        SharedPageCount(newForm, val(17))
        change_PageNumber(newForm, val(17))

        Dim l_y As Integer
        Dim obj_link As New PDFLinkAnnotation()
        ' val(0) selects the action. "1" makes a go-to action to the page whose index is in
        ' val(1), and "3" makes a URI action to the address in val(1).
        If val(0) = "1" Then
            Dim lnkact As New PDFGoToAction()
            lnkact.Destination = New PDFPageDestination()
            lnkact.Destination.Page = newForm.PdfDocument1.Pages(val(1))
            obj_link.Action = lnkact
        End If
        If val(0) = "3" Then
            obj_link.Action = New PDFUriAction(val(1))
        End If
        obj_link.Author = DecodeBase64(val(2))
        ' The border width goes through Decimal before Double. val(5) is parsed with CDate, while
        ' val(7), the flags and the rotation rely on implicit conversion.
        obj_link.BorderWidth = Convert.ToDouble(CDec(val(3)))
        If val(4) <> "" Then
            obj_link.Color = ColorToRGB(val(4))
        End If
        obj_link.CreationDate = CDate(val(5))
        obj_link.Flags = val(6)
        obj_link.ModifiedDate = val(7)
        obj_link.Rotation = val(8)
        ' convertStringRECT builds the rectangle from the fields starting at index 9. The base64
        ' contents follow at index 15.
        obj_link.PDFRectangle = convertStringRECT(val, 9)
        obj_link.Contents = DecodeBase64(val(15))

        ' When the sender supplies an index id in val(18) and it is already mapped, the message is
        ' treated as a duplicate. The handler exits before the annotation is added, although the
        ' document and page switches have already happened. Without an id, the new local ID is
        ' mapped to itself.
        If val.Length > 18 Then
            If newForm.ha_annotation_indexid.ContainsKey(val(18)) = True Then Exit Sub
            newForm.ha_annotation_indexid.Add(val(18), obj_link.ID)
        Else
            newForm.ha_annotation_indexid.Add(obj_link.ID, obj_link.ID)
        End If

        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(obj_link)
        newForm.TabItem2.Visible = True
        Document_Change(True, newForm)
        newForm.admin_annotation = True
        ' l_y keeps the page's annotation count from before save_AnnotationInfo recomputes it.
        ' Only the difference is added to the running total. For example, if the count goes from 3
        ' to 4, all_annotation_total rises by 1, and the virtual list grows to match.
        l_y = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - l_y
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total

        'add to annotation tab
        If newForm.AdvTree2.Nodes.Count > 0 Then
            ' Top-level nodes of AdvTree2 are page groups whose Tag is the zero-based page number,
            ' kept in ascending order. The loop adds the link under the node for the current page
            ' or inserts a new page node at the right position.
            For Ix As Integer = 0 To newForm.AdvTree2.Nodes.Count - 1
                If newForm.AdvTree2.Nodes(Ix).Level = 0 Then
                    ' This branch runs when a group for this page already exists, so the link is
                    ' simply appended to it and selected.
                    If newForm.AdvTree2.Nodes(Ix).Tag = newForm.PdfPageView1.PageNumber Then
                        Dim node As New DevComponents.AdvTree.Node
                        Dim gotoAction As PDFGoToAction
                        Dim urlAction As PDFUriAction
                        node.Tag = obj_link
                        ' Go-to links are labelled with the 1-based target page, computed as
                        ' IndexOf + 1. URI links are labelled with their address.
                        If obj_link.Action.Type = PDFActionType.GoTo Then
                            gotoAction = TryCast(obj_link.Action, PDFGoToAction)
                            node.Text = String.Format(My.Resources.MSG_JUMP_PAGE, newForm.PdfDocument1.Pages.IndexOf(gotoAction.Destination.Page) + 1)
                            node.Tag = obj_link
                        End If
                        If obj_link.Action.Type = PDFActionType.URI Then
                            urlAction = TryCast(obj_link.Action, PDFUriAction)
                            node.Text = String.Format(My.Resources.MSG_JUMP_URL, urlAction.URI)
                        End If
                        newForm.AdvTree2.Nodes(Ix).Nodes.Add(node)
                        newForm.AdvTree2.SelectedNode = node
                        Exit For
                    ElseIf newForm.AdvTree2.Nodes(Ix).Tag > newForm.PdfPageView1.PageNumber OrElse Ix = newForm.AdvTree2.Nodes.Count - 1 Then
                        Dim node As New DevComponents.AdvTree.Node
                        Dim page_node As New DevComponents.AdvTree.Node
                        Dim gotoAction As PDFGoToAction
                        Dim urlAction As PDFUriAction
                        node.Tag = obj_link
                        If obj_link.Action.Type = PDFActionType.GoTo Then
                            gotoAction = TryCast(obj_link.Action, PDFGoToAction)
                            node.Text = String.Format(My.Resources.MSG_JUMP_PAGE, newForm.PdfDocument1.Pages.IndexOf(gotoAction.Destination.Page) + 1)
                            node.Tag = obj_link
                        End If
                        If obj_link.Action.Type = PDFActionType.URI Then
                            urlAction = TryCast(obj_link.Action, PDFUriAction)
                            node.Text = String.Format(My.Resources.MSG_JUMP_URL, urlAction.URI)
                        End If
                        page_node.Tag = newForm.PdfPageView1.PageNumber
                        ' Page labels add 1 to the zero-based PageNumber.
                        page_node.Text = String.Format(My.Resources.MSG_PAGE, CStr(newForm.PdfPageView1.PageNumber + 1))
                        Dim ins_idx As Integer = Ix
                        If newForm.AdvTree2.Nodes(Ix).Tag < newForm.PdfPageView1.PageNumber Then ins_idx = Ix + 1
                        newForm.AdvTree2.Nodes.Insert(ins_idx, page_node)
                        newForm.AdvTree2.Nodes(ins_idx).Nodes.Add(node)
                        newForm.AdvTree2.SelectedNode = node
                        Exit For
                    End If
                End If
            Next
        Else
            ' An empty tree gets its first page group here. This branch labels the nodes with
            ' LABEL_JUMPURL and TEXT_PAGE concatenation instead of the format strings, and it also
            ' makes TabItem4 visible.
            Dim node As New DevComponents.AdvTree.Node
            Dim page_node As New DevComponents.AdvTree.Node
            Dim gotoAction As PDFGoToAction
            Dim urlAction As PDFUriAction
            node.Tag = obj_link
            If obj_link.Action.Type = PDFActionType.GoTo Then
                gotoAction = TryCast(obj_link.Action, PDFGoToAction)
                node.Text = String.Format(My.Resources.MSG_JUMP_PAGE, newForm.PdfDocument1.Pages.IndexOf(gotoAction.Destination.Page) + 1)
                node.Tag = obj_link
            End If
            If obj_link.Action.Type = PDFActionType.URI Then
                urlAction = TryCast(obj_link.Action, PDFUriAction)
                node.Text = My.Resources.LABEL_JUMPURL + urlAction.URI
            End If
            page_node.Tag = newForm.PdfPageView1.PageNumber
            page_node.Text = My.Resources.TEXT_PAGE + (newForm.PdfPageView1.PageNumber + 1).ToString
            newForm.AdvTree2.Nodes.Add(page_node)
            newForm.AdvTree2.Nodes(0).Nodes.Add(node)
            newForm.AdvTree2.SelectedNode = node
            newForm.TabItem4.Visible = True
        End If

    End Sub


    ''' <summary>
    ''' Applies a remote edit to an existing link annotation. val(10) names the document, val(11)
    ''' the page, val(0) the base64 admin name and val(12) the optional index id. val(1) to val(4)
    ''' are used for the fallback search.
    ''' </summary>
    Private Sub Process_Annotation_Link_Modify(ByVal newForm As FormDocument, ByVal str_val() As String)
        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If (str_val(3) <> "") And (str_val(3) <> g_group) Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + str_val(0)
        Dim str_sp(0) As Char
        str_sp(0) = Chr(1)
        Dim single_info As String = str_val(1)
        Dim val() As String = single_info.Split(str_sp)
        Dim obj_link As PDFLinkAnnotation = Nothing
        newForm = change_ActiveDocuemnt(val(10))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Exit Sub
        End If
        change_PageNumber(newForm, val(11))
        g_adminname = DecodeBase64(val(0))
        ' The annotation is located the same way as in the squiggly edit. An unmapped index id or
        ' a failed search leaves obj_link as Nothing, and the message then has no effect.
        If val.Length > 12 Then
            If newForm.ha_annotation_indexid.ContainsKey(val(12)) = True Then
                obj_link = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.FindByID(newForm.ha_annotation_indexid.Item(val(12)))
            End If
        Else
            obj_link = findAnnotation(newForm, val(1), val(2), val(3), val(4), PDFAnnotationType.Link)
        End If
        If IsNothing(obj_link) = False Then

            newForm.PdfPageView1.BeginContentUpdate()
            ' val(5) and val(6) replace the action using the same codes as the add handler: "1"
            ' means a page index and "3" means a URI. Any other code keeps the existing action.
            If val(5) = "1" Then
                Dim lnkact As New PDFGoToAction()
                lnkact.Destination = New PDFPageDestination()
                lnkact.Destination.Page = newForm.PdfDocument1.Pages(val(6))
                obj_link.Action = lnkact
            End If
            If val(5) = "3" Then
                obj_link.Action = New PDFUriAction(val(6))
            End If
            ' Only the action, border width, color (skipped when empty) and contents change here.
            ' The annotation tree and the counts are not refreshed, unlike in the add path.
            obj_link.BorderWidth = Convert.ToDouble(CDec(val(7)))
            If val(8) <> "" Then
                obj_link.Color = ColorToRGB(val(8))
            End If
            obj_link.Contents = DecodeBase64(val(9))

            obj_link.ModifiedDate = Now
            newForm.PdfPageView1.EndContentUpdate()
            Document_Change(True, newForm)
            newForm.admin_annotation = True
        End If
    End Sub


    ''' <summary>
    ''' Adds a file attachment annotation whose file bytes arrive inside the message. val(19) names
    ''' the document and val(20) the page. val(0) to val(17) carry the properties, with the
    ''' rectangle read from index 8.
    ''' </summary>
    Private Sub Process_Annotation_Fileattachment(ByVal newForm As FormDocument, ByVal str_val() As String)
        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If (str_val(3) <> "") And (str_val(3) <> g_group) Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + str_val(0)
        Dim str_sp(0) As Char
        str_sp(0) = Chr(1)
        Dim single_info As String = str_val(1)
        Dim val() As String = single_info.Split(str_sp)
        newForm = change_ActiveDocuemnt(val(19))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Exit Sub
        End If
        SharedPageCount(newForm, val(20))
        change_PageNumber(newForm, val(20))

        Dim l_y As Integer
        Dim obj_fileattachment As New PDFFileAttachmentAnnotation()
        obj_fileattachment.Author = DecodeBase64(val(0))
        If val(1) <> "" Then
            obj_fileattachment.Color = ColorToRGB(val(1))
        End If
        obj_fileattachment.CreationDate = CDate(val(2))
        obj_fileattachment.Flags = val(3)
        obj_fileattachment.Icon = val(4)
        obj_fileattachment.ModifiedDate = val(5)
        obj_fileattachment.Opacity = val(6)
        obj_fileattachment.Rotation = val(7)
        obj_fileattachment.PDFRectangle = convertStringRECT(val, 8)
        obj_fileattachment.Subject = DecodeBase64(val(14))
        obj_fileattachment.Contents = DecodeBase64(val(15))
        obj_fileattachment.FileName = DecodeBase64(val(16))
        obj_fileattachment.Description = DecodeBase64(val(17))

        ' val(18) holds the file data, which decompressData turns back into bytes. The same bytes
        ' are stored in the annotation and written to disk.
        Dim tmp_data As Byte() = decompressData(val(18))
        obj_fileattachment.Data = tmp_data
        ' Path.GetFileName drops any directory part of the sender's file name, so the copy always
        ' lands directly in g_screencapturepath. An existing file of that name is removed first
        ' and then recreated.
        If System.IO.File.Exists(g_screencapturepath + System.IO.Path.GetFileName(obj_fileattachment.FileName)) = True Then
            System.IO.File.Delete(g_screencapturepath + System.IO.Path.GetFileName(obj_fileattachment.FileName))
        End If
        Dim stream As New System.IO.FileStream(g_screencapturepath + System.IO.Path.GetFileName(obj_fileattachment.FileName), System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim wr As System.IO.BinaryWriter = New System.IO.BinaryWriter(stream)
        Try
            wr.Write(tmp_data, 0, tmp_data.Length)
        Finally
            ' Closing the BinaryWriter also closes the FileStream under it, so the file handle is
            ' released even if the write throws.
            wr.Close()
        End Try
        ' The duplicate check on val(21) happens after the file has been written. A repeated
        ' message therefore still overwrites the saved copy but does not add a second annotation.
        If val.Length > 21 Then
            If newForm.ha_annotation_indexid.ContainsKey(val(21)) = True Then Exit Sub
            newForm.ha_annotation_indexid.Add(val(21), obj_fileattachment.ID)
        Else
            newForm.ha_annotation_indexid.Add(obj_fileattachment.ID, obj_fileattachment.ID)
        End If

        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(obj_fileattachment)
        newForm.TabItem2.Visible = True
        Document_Change(True, newForm)
        newForm.admin_annotation = True
        ' Counts are updated the same way as for links: the page count is taken before
        ' save_AnnotationInfo and the difference is added to the total.
        l_y = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - l_y
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total
    End Sub

    ''' <summary>
    ''' Works like Process_Annotation_Fileattachment, with the same field layout, except that
    ''' val(18) is a URL. The attachment bytes are downloaded from it rather than carried in the
    ''' message.
    ''' </summary>
    Private Sub Process_Annotation_Fileattachment_s(ByVal newForm As FormDocument, ByVal str_val() As String)
        If str_val(2) <> my_room Then
            Exit Sub
        End If
        If (str_val(3) <> "") And (str_val(3) <> g_group) Then
            Exit Sub
        End If
        LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + str_val(0)
        Dim str_sp(0) As Char
        str_sp(0) = Chr(1)
        Dim single_info As String = str_val(1)
        Dim val() As String = single_info.Split(str_sp)
        newForm = change_ActiveDocuemnt(val(19))
        If newForm Is Nothing Then
            LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + str_val(0)
            Exit Sub
        End If
        SharedPageCount(newForm, val(20))
        change_PageNumber(newForm, val(20))

        Dim l_y As Integer
        Dim obj_fileattachment As New PDFFileAttachmentAnnotation()
        obj_fileattachment.Author = DecodeBase64(val(0))
        If val(1) <> "" Then
            obj_fileattachment.Color = ColorToRGB(val(1))
        End If
        obj_fileattachment.CreationDate = CDate(val(2))
        obj_fileattachment.Flags = val(3)
        obj_fileattachment.Icon = val(4)
        obj_fileattachment.ModifiedDate = val(5)
        obj_fileattachment.Opacity = val(6)
        obj_fileattachment.Rotation = val(7)
        obj_fileattachment.PDFRectangle = convertStringRECT(val, 8)
        obj_fileattachment.Subject = DecodeBase64(val(14))
        obj_fileattachment.Contents = DecodeBase64(val(15))
        obj_fileattachment.FileName = DecodeBase64(val(16))
        obj_fileattachment.Description = DecodeBase64(val(17))

        Dim URL As String = val(18)
        Dim client As New WebClient()
        ' When g_ProxySetting is False the configured g_Proxy is used; otherwise the system
        ' default proxy is used.
        If Not g_ProxySetting Then
            client.Proxy = g_Proxy
        Else
            client.Proxy = WebRequest.DefaultWebProxy
        End If

        ' The Accept-Language header falls back to "ja" when g_Locale is empty.
        If g_Locale = "" Then
            client.Headers.Add("Accept-Language", "ja")
        Else
            client.Headers.Add("Accept-Language", g_Locale)
        End If


        Dim values As New Specialized.NameValueCollection()
        Dim buffer As Byte() = Nothing
        Try
            ' DownloadData blocks until the whole response has been read. If it throws, the client
            ' is still disposed and the exception leaves the handler before anything is saved or
            ' added.
            buffer = client.DownloadData(URL)
        Finally
            client.Dispose()
        End Try
        obj_fileattachment.Data = buffer

        If System.IO.File.Exists(g_screencapturepath + System.IO.Path.GetFileName(obj_fileattachment.FileName)) = True Then
            System.IO.File.Delete(g_screencapturepath + System.IO.Path.GetFileName(obj_fileattachment.FileName))
        End If
        Dim stream As New System.IO.FileStream(g_screencapturepath + System.IO.Path.GetFileName(obj_fileattachment.FileName), System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim wr As System.IO.BinaryWriter = New System.IO.BinaryWriter(stream)
        Try
            wr.Write(buffer, 0, buffer.Length)
        Finally
            wr.Close()
        End Try

        ' As in the embedded-data handler, the file copy is written before the duplicate index-id
        ' check. A repeated id rewrites the file but adds no annotation.
        If val.Length > 21 Then
            If newForm.ha_annotation_indexid.ContainsKey(val(21)) = True Then Exit Sub
            newForm.ha_annotation_indexid.Add(val(21), obj_fileattachment.ID)
        Else
            newForm.ha_annotation_indexid.Add(obj_fileattachment.ID, obj_fileattachment.ID)
        End If

        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(obj_fileattachment)
        newForm.TabItem2.Visible = True
        Document_Change(True, newForm)
        newForm.admin_annotation = True
        l_y = newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber)
        save_AnnotationInfo(newForm.PdfPageView1.PageNumber, newForm)
        newForm.all_annotation_total += newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) - l_y
        newForm.ListViewEx_Annotation.VirtualListSize = newForm.all_annotation_total
    End Sub


#End Region
End Class
