' Builds an HTML report of a document's annotations and page notes, opens the self-test and
' test-report dialogs, toggles recording of actions to a file, and uploads a file or a string to a
' relay server as a multipart POST. It also removes the pointer image, optionally broadcasting or
' recording that, and copies a page's annotations into the document's per-page arrays.
' save_AnnotationInfo writes the all_annotation fields (Type, Subject, Contents) and
' all_annotation_cnt that the comment report later reads, so the report reflects a page only after
' that copy has run. Recording state is shared through ButtonItem_recaction.Checked and
' g_recwriter: the toggle opens and closes the writer, and resetPointer checks the same Checked
' flag before calling writeRecData. Both upload functions share the serverRelayURL, my_room, proxy
' and locale settings and return a download URL, or "" on any failure.
Imports System.IO
Imports System.Text

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Each page gets a section only if it has annotations or a non-empty note; pages with neither
    ''' produce no output at all.
    ''' </summary>
    Private Sub ButtonItem_CommentReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem_CommentReport.Click
        Dim i As Integer
        Dim j As Integer
        Dim frm As FormDocument
        Dim rt As StringBuilder
        Dim buf() As Byte
        Dim b64str As String
        Dim stream As System.IO.MemoryStream

        ' With no active document the handler returns before any report window is created.
        frm = GetFormDocument()
        If frm Is Nothing Then Return
        Dim frmWeb As New FormWebBrowser

        ' Any exception from assigning the MDI parent is ignored, so the report still opens, only
        ' without that parent.
        Try
            frmWeb.MdiParent = Me
        Catch ex As Exception

        End Try
        frmWeb.frmForm1 = Me

        frmWeb.Text = My.Resources.TEXT_REPORT_TITLE & " - " & frm.Text
        ' The window is shown and maximized before the HTML is built; DoEvents lets it paint while
        ' the page loop runs.
        frmWeb.Show()
        frmWeb.WindowState = FormWindowState.Maximized
        Application.DoEvents()

        rt = New StringBuilder
        rt.Append("<h2>" & System.Net.WebUtility.HtmlEncode(frm.Text) & "</h2>")

        ' Page indexes are zero-based but printed one-based, so index 2 appears as page 3.
        For i = 0 To frm.PdfDocument1.PageCount - 1
            If frm.all_annotation_cnt(i) > 0 Then
                rt.Append("<hr size=1>")
                rt.Append(My.Resources.TEXT_PAGENO & (i + 1).ToString & "<br>")
                For j = 0 To frm.all_annotation_cnt(i) - 1
                    ' A fresh stream is made for each annotation. The type checks below are
                    ' independent, and a type not listed (for example Squiggly) writes nothing,
                    ' leaving a zero-byte image.
                    stream = New System.IO.MemoryStream
                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Rectangle Then
                        ImageList_Type.Images(0).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Line Then
                        ImageList_Type.Images(1).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Stamp Then
                        ImageList_Type.Images(2).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Ink Then
                        ImageList_Type.Images(3).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Highlight Then
                        ImageList_Type.Images(4).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Ellipse Then
                        ImageList_Type.Images(5).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FreeText Then
                        ImageList_Type.Images(6).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.StrikeOut Then
                        ImageList_Type.Images(7).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Text Then
                        ImageList_Type.Images(8).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Underline Then
                        ImageList_Type.Images(9).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If frm.all_annotation(i, j).Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FileAttachment Then
                        ImageList_Type.Images(10).Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    ' The PNG bytes are embedded as a base64 data URI, so the report HTML needs no
                    ' separate image files.
                    buf = stream.ToArray
                    b64str = System.Convert.ToBase64String(buf)
                    stream.Close()

                    rt.Append("<img src=" & Chr(34) & "data:image/png;base64," & b64str & Chr(34) & ">")
                    ' Subject and Contents are HTML-encoded so annotation text is shown literally
                    ' rather than parsed as markup.
                    rt.Append(System.Net.WebUtility.HtmlEncode(frm.all_annotation(i, j).Subject) & "<br>")
                    rt.Append(System.Net.WebUtility.HtmlEncode(frm.all_annotation(i, j).Contents) & "<br>")

                Next
                ' The page note follows that page's annotations. It is encoded first and then has
                ' line feeds turned into <br>; doing it the other way round would escape the <br>
                ' tags.
                If frm.notes_text(i) <> "" Then
                    Dim atext As String
                    atext = System.Net.WebUtility.HtmlEncode(frm.notes_text(i))
                    rt.Append(My.Resources.TEXT_NOTE & "<br>")
                    atext = atext.Replace(vbLf, "<br>")
                    rt.Append(atext)
                    rt.Append("<br>")
                End If
            Else
                ' A page with a note but no annotations still needs its rule and page header,
                ' because only the annotation branch emitted them.
                If frm.notes_text(i) <> "" Then
                    Dim atext As String
                    rt.Append("<hr size=1>")

                    rt.Append(My.Resources.TEXT_PAGENO & (i + 1).ToString & "<br>")
                    atext = System.Net.WebUtility.HtmlEncode(frm.notes_text(i))
                    atext = atext.Replace(vbLf, "<br>")

                    rt.Append(My.Resources.TEXT_NOTE & "<br>")
                    rt.Append(atext)
                    rt.Append("<br>")
                End If
            End If

        Next

        ' The finished HTML is handed to the browser in one assignment after every page has been
        ' processed.
        frmWeb.WebBrowser1.DocumentText = rt.ToString
    End Sub


    ''' <summary>
    ''' Self-test for the current page; the exam arrays are indexed by PageNumber + 1. Nothing
    ''' happens when that page has no exam items.
    ''' </summary>
    Private Sub ButtonItem_SelfTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem_SelfTest.Click
        Dim frm As FormDocument
        frm = GetFormDocument()
        If frm Is Nothing Then Return
        If frm.exam_cnt(frm.PdfPageView1.PageNumber + 1) > 0 Then

            ' A start time still equal to DateTime.MinValue means no start has been recorded, so
            ' the exam is displayed. Otherwise the result dialog opens in mode 0.
            If frm.exam_header_start(frm.PdfPageView1.PageNumber + 1) = DateTime.MinValue Then
                Me.exam_display(frm)

            Else
                Dim dlg As New FormExamResult
                dlg.frmDocumane = frm
                dlg.mode = 0
                dlg.Display_Item()
                dlg.ShowDialog(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The report dialog gets its data before being shown modally.
    ''' </summary>
    Private Sub ButtonItem_ReportSelfTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem_ReportSelfTest.Click
        Dim dlg As New FormExamReport
        dlg.frmForm1 = Me
        dlg.Display_Data()
        dlg.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Checked doubles as the recording flag: unchecked means start recording, checked means stop.
    ''' resetPointer tests the same flag before writing records.
    ''' </summary>
    Private Sub ButtonItem_recaction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem_recaction.Click
        Dim ret As MsgBoxResult
        Dim record As FileMode
        If ButtonItem_recaction.Checked = False Then
            Me.g_recaction = True
            ' By default new records are appended, and FileMode.Append creates the file if it is
            ' missing. When the file already exists, answering Yes truncates it through
            ' FileMode.Create, and No keeps appending.
            record = FileMode.Append
            If System.IO.File.Exists(Me.g_recfile) = True Then
                ret = MsgBox(My.Resources.MSG_NEWREC_CONFIRM, MsgBoxStyle.YesNo, Me.oTitle)
                If ret = MsgBoxResult.Yes Then
                    record = FileMode.Create
                End If
            End If
            ' The writer stays open for the whole recording session and is closed only in the Else
            ' branch, when the toggle is switched off.
            Me.g_recwriter = New FileStream(Me.g_recfile, record, FileAccess.Write)
            ButtonItem_recaction.Image = ButtonItem_recaction.ImageAlt
            ButtonItem_recaction.Checked = True
        Else
            Me.g_recwriter.Close()
            ButtonItem_recaction.Image = ButtonItem_recaction.ImageSmall
            ButtonItem_recaction.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Sends the file as the upfile part, together with a room field, to upload.php. It returns the
    ''' getfile.php download URL on success, or "" after showing a message if no server is set or
    ''' any step throws.
    ''' </summary>
    Public Function uploadFileToServer(ByVal p_filename As String)
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
        ' The boundary is the tick count as a decimal string, so 123456 gives delimiter lines
        ' "--123456" and the closing "--123456--".
        Dim boundary As String = Environment.TickCount.ToString()
        Dim stream As System.IO.FileStream = Nothing
        Dim requestStream As System.IO.Stream = Nothing

        ' In VB a Nothing string compares equal to "", so an unset URL is caught either way. Or
        ' evaluates both operands, which does no harm here.
        If Me.serverRelayURL Is Nothing Or Me.serverRelayURL = "" Then
            MsgBox(My.Resources.MSG_SETTING_ERR_SERVER, MsgBoxStyle.OkOnly, Me.oTitle)
            Return ""
        End If
        Dim url As String = Me.serverRelayURL & "/upload.php"

        Try
            Dim req As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
            ' g_ProxySetting False selects the application's own g_Proxy; True selects the system
            ' default proxy.
            If Me.g_ProxySetting = False Then
                req.Proxy = Me.g_Proxy
            Else
                req.Proxy = System.Net.WebRequest.DefaultWebProxy
            End If
            ' With no locale set, Accept-Language falls back to "ja".
            If Me.g_Locale = "" Then
                req.Headers.Add("Accept-Language", "ja")
            Else
                req.Headers.Add("Accept-Language", Me.g_Locale)
            End If
            req.Method = "POST"
            req.ContentType = "multipart/form-data; boundary=" & boundary

            ' Header part: the room field, then the file part header with only the leaf file name.
            ' The file bytes and the footer follow on the wire.
            Dim formData As String = ""
            formData &= "--" & boundary & vbCrLf
            formData &= "Content-Disposition: form-data; name=" & Chr(34) &
                        "room" & Chr(34) & vbCrLf & vbCrLf &
                        Me.my_room & vbCrLf
            formData &= "--" & boundary & vbCrLf
            formData &= "Content-Disposition: form-data; name=" & Chr(34) &
                "upfile" & Chr(34) & "; filename=" & Chr(34)
            formData &= System.IO.Path.GetFileName(p_filename) & Chr(34) & vbCrLf
            formData &= "Content-Type: application/octet-stream" & vbCrLf &
                        "Content-Transfer-Encoding: binary" & vbCrLf & vbCrLf
            Dim formBuf As Byte() = encoding.GetBytes(formData)

            formData = vbCrLf & "--" & boundary & "--" & vbCrLf
            Dim formFooter As Byte() = encoding.GetBytes(formData)

            stream = New System.IO.FileStream(p_filename,
                    System.IO.FileMode.Open, System.IO.FileAccess.Read)

            ' ContentLength must equal exactly what is written and must be set before
            ' GetRequestStream. For example, a 300-byte header, a 12-byte footer and a 10,000-byte
            ' file give 10,312.
            req.ContentLength = formBuf.Length + formFooter.Length + stream.Length

            requestStream = req.GetRequestStream

            requestStream.Write(formBuf, 0, formBuf.Length)
            ' A VB array declared (4096) holds 4097 bytes. The loop copies until Read returns 0,
            ' and DoEvents keeps the UI responsive during large uploads.
            Dim readbuf(4096) As Byte
            Dim readlen As Integer = 0
            Dim xfrlen As Integer = 0

            Do
                readlen = stream.Read(readbuf, 0, readbuf.Length)
                If readlen = 0 Then Exit Do
                requestStream.Write(readbuf, 0, readlen)
                xfrlen += readlen
                Application.DoEvents()
            Loop
            stream.Close()
            requestStream.Write(formFooter, 0, formFooter.Length)
            requestStream.Close()

            ' The response body is read completely but only tested for Nothing; the returned URL
            ' is built locally rather than taken from the server reply.
            Dim response As System.Net.WebResponse = req.GetResponse()
            Dim respStream As System.IO.Stream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(respStream, encoding)
            Dim result As String = reader.ReadToEnd()
            reader.Close()
            If result Is Nothing Then
                Return ""
            End If

            ' The file name is escaped for the query string; my_room is inserted as it stands.
            Dim down_url As String = Me.serverRelayURL & "/getfile.php?room=" & Me.my_room & "&file=" & System.Uri.EscapeDataString(System.IO.Path.GetFileName(p_filename))
            Return down_url
        Catch ex As Exception
            ' Closing the request stream can itself throw, for example when fewer bytes than
            ' ContentLength were written. That error is swallowed so the user sees the original
            ' exception message.
            If stream IsNot Nothing Then stream.Close()
            If requestStream IsNot Nothing Then
                Try
                    requestStream.Close()
                Catch
                End Try
            End If
            MsgBox(My.Resources.MSG_FILEATT_SEND_ERR & ex.Message, MsgBoxStyle.OkOnly, Me.oTitle)
            Return ""

        End Try
    End Function

    ''' <summary>
    ''' Same multipart request as uploadFileToServer, but the body is the UTF-8 bytes of p_str and
    ''' p_fname serves as the part's file name. Returns the download URL, or "".
    ''' </summary>
    Public Function uploadStringToServer(ByVal p_str As String, ByVal p_fname As String) As String
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
        Dim boundary As String = Environment.TickCount.ToString()

        If Me.serverRelayURL Is Nothing Or Me.serverRelayURL = "" Then
            MsgBox(My.Resources.MSG_SETTING_ERR_SERVER, MsgBoxStyle.OkOnly, Me.oTitle)
            Return ""
        End If
        Dim url As String = Me.serverRelayURL & "/upload.php"

        Try
            Dim req As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
            If Me.g_ProxySetting = False Then
                req.Proxy = Me.g_Proxy
            Else
                req.Proxy = System.Net.WebRequest.DefaultWebProxy
            End If
            If Me.g_Locale = "" Then
                req.Headers.Add("Accept-Language", "ja")
            Else
                req.Headers.Add("Accept-Language", Me.g_Locale)
            End If

            req.Method = "POST"
            req.ContentType = "multipart/form-data; boundary=" & boundary

            Dim formData As String = ""
            formData &= "--" & boundary & vbCrLf
            formData &= "Content-Disposition: form-data; name=" & Chr(34) &
                        "room" & Chr(34) & vbCrLf & vbCrLf &
                        Me.my_room & vbCrLf
            formData &= "--" & boundary & vbCrLf
            formData &= "Content-Disposition: form-data; name=" & Chr(34) &
                "upfile" & Chr(34) & "; filename=" & Chr(34)
            formData &= p_fname & Chr(34) & vbCrLf
            formData &= "Content-Type: application/octet-stream" & vbCrLf &
                        "Content-Transfer-Encoding: binary" & vbCrLf & vbCrLf
            Dim formBuf As Byte() = encoding.GetBytes(formData)

            formData = vbCrLf & "--" & boundary & "--" & vbCrLf
            Dim formFooter As Byte() = encoding.GetBytes(formData)

            ' ContentLength counts encoded bytes, not characters: "é" is one character but two
            ' UTF-8 bytes.
            Dim strBuf As Byte() = encoding.GetBytes(p_str)
            req.ContentLength = formBuf.Length + formFooter.Length + strBuf.Length
            Dim requestStream As System.IO.Stream = req.GetRequestStream

            requestStream.Write(formBuf, 0, formBuf.Length)
            requestStream.Write(strBuf, 0, strBuf.Length)
            requestStream.Write(formFooter, 0, formFooter.Length)
            requestStream.Close()

            Dim response As System.Net.WebResponse = req.GetResponse()
            Dim respStream As System.IO.Stream = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(respStream, encoding)
            Dim result As String = reader.ReadToEnd()
            reader.Close()
            If result Is Nothing Then
                Return ""
            End If

            ' Unlike the file version, p_fname goes into the query string without escaping.
            Dim down_url As String = Me.serverRelayURL & "/getfile.php?room=" & Me.my_room & "&file=" & p_fname
            Return down_url
        Catch ex As Exception
            MsgBox(My.Resources.MSG_FILEATT_SEND_ERR & ex.Message, MsgBoxStyle.OkOnly, Me.oTitle)
            Return ""

        End Try
    End Function
    ''' <summary>
    ''' Removes and disposes the page view's pointer image, returning early if none exists. When
    ''' call_message is True, only this local removal happens.
    ''' </summary>
    Public Sub resetPointer(ByVal call_message As Boolean, ByVal newForm As FormDocument)
        If newForm.pointerimg Is Nothing Then Return
        newForm.PdfPageView1.Controls.Remove(newForm.pointerimg)
        newForm.pointerimg.Dispose()
        newForm.pointerimg = Nothing
        If Not call_message = True Then
            Dim sync As Boolean
            ' Broadcasting requires both viewer_admin and the Sync checkbox; recording needs only
            ' the record toggle. Either condition builds the payload.
            sync = viewer_admin = True And CheckBoxItem_Sync.Checked = True
            If sync = True Or ButtonItem_recaction.Checked = True Then
                Dim s As String
                s = ""
                ' The payload is "page,file", for example "4,a.pdf". The recorded line appends
                ' room and group, giving "control-pointer-reset,4,a.pdf,room,group".
                s &= newForm.PdfPageView1.PageNumber
                s &= ","
                s &= newForm.PdfFileName
                If sync = True Then
                    sendBroadcastMessage("control-pointer-reset", s)
                    LabelItem_Status.Text = My.Resources.STATUS_SEND_RESETPOINTER
                End If
                If ButtonItem_recaction.Checked = True Then
                    writeRecData(0, "control-pointer-reset," & s & "," & Me.my_room & "," & Me.g_group)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every annotation on page pageno into all_annotation(pageno, j), keeping the same
    ''' index j, then stores the count. Slots beyond the new count keep old data, but readers stop
    ''' at all_annotation_cnt.
    ''' </summary>
    Public Sub save_AnnotationInfo(ByVal pageno As Integer, ByVal newForm As FormDocument)
        Dim j As Integer

        For j = 0 To newForm.PdfDocument1.Pages(pageno).Annotations.Count - 1
            ' The rectangle corners (lower-left LLX/LLY, upper-right URX/URY), width and height
            ' are copied from the annotation's PDFRectangle.
            newForm.all_annotation(pageno, j).annotation = newForm.PdfDocument1.Pages(pageno).Annotations(j)
            newForm.all_annotation(pageno, j).LLX = newForm.PdfDocument1.Pages(pageno).Annotations(j).PDFRectangle.LLX
            newForm.all_annotation(pageno, j).LLY = newForm.PdfDocument1.Pages(pageno).Annotations(j).PDFRectangle.LLY

            newForm.all_annotation(pageno, j).URX = newForm.PdfDocument1.Pages(pageno).Annotations(j).PDFRectangle.URX
            newForm.all_annotation(pageno, j).URY = newForm.PdfDocument1.Pages(pageno).Annotations(j).PDFRectangle.URY

            newForm.all_annotation(pageno, j).Width = newForm.PdfDocument1.Pages(pageno).Annotations(j).PDFRectangle.Width
            newForm.all_annotation(pageno, j).Height = newForm.PdfDocument1.Pages(pageno).Annotations(j).PDFRectangle.Height
            newForm.all_annotation(pageno, j).ID = newForm.all_annotation(pageno, j).annotation.ID
            newForm.all_annotation(pageno, j).Type = newForm.all_annotation(pageno, j).annotation.Type
            ' An annotation is marked original when its ID appears in ha_origianl_id; otherwise
            ' the flag is explicitly cleared, so reused slots do not keep a stale value.
            If newForm.ha_origianl_id.Contains(newForm.all_annotation(pageno, j).annotation.ID) = True Then
                newForm.all_annotation(pageno, j).original = True
            Else
                newForm.all_annotation(pageno, j).original = False
            End If
            newForm.all_annotation(pageno, j).Contents = newForm.all_annotation(pageno, j).annotation.Contents

            ' Each branch assigns to a variable of the concrete annotation class to read Subject;
            ' the type test just made guards that conversion. For a type outside this chain, the
            ' slot's Subject is not assigned here.
            If newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Ellipse Then
                Dim ann_ellipse As O2S.Components.PDFView4NET.Annotations.PDFEllipseAnnotation
                ann_ellipse = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_ellipse.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FileAttachment Then
                Dim ann_file As O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotation
                ann_file = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_file.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.FreeText Then
                Dim ann_freeText As iViewerPDFFreeTextAnnotation
                ann_freeText = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_freeText.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Highlight Then
                Dim ann_highlight As O2S.Components.PDFView4NET.Annotations.PDFHighlightAnnotation
                ann_highlight = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_highlight.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Ink Then
                Dim ann_ink As O2S.Components.PDFView4NET.Annotations.PDFInkAnnotation
                ann_ink = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_ink.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Line Then
                Dim ann_line As O2S.Components.PDFView4NET.Annotations.PDFLineAnnotation
                ann_line = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_line.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Rectangle Then
                Dim ann_rectangle As O2S.Components.PDFView4NET.Annotations.PDFRectangleAnnotation
                ann_rectangle = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_rectangle.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Squiggly Then
                Dim ann_squiggly As O2S.Components.PDFView4NET.Annotations.PDFSquigglyAnnotation
                ann_squiggly = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_squiggly.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Stamp Then
                Dim ann_stamp As O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation
                ann_stamp = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_stamp.Subject
                ' Stamps also keep their IconName, the only type-specific field copied besides
                ' Subject.
                newForm.all_annotation(pageno, j).IconName = ann_stamp.IconName
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.StrikeOut Then
                Dim ann_strike As O2S.Components.PDFView4NET.Annotations.PDFStrikeOutAnnotation
                ann_strike = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_strike.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Text Then
                Dim ann_text As O2S.Components.PDFView4NET.Annotations.PDFTextAnnotation
                ann_text = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_text.Subject
            ElseIf newForm.all_annotation(pageno, j).annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Underline Then
                Dim ann_under As O2S.Components.PDFView4NET.Annotations.PDFUnderlineAnnotation
                ann_under = newForm.all_annotation(pageno, j).annotation
                newForm.all_annotation(pageno, j).Subject = ann_under.Subject
            End If

        Next
        ' The count is written after the loop, so the report loop, which runs to
        ' all_annotation_cnt - 1, sees exactly the entries just filled.
        newForm.all_annotation_cnt(pageno) = newForm.PdfDocument1.Pages(pageno).Annotations.Count

    End Sub

End Class
