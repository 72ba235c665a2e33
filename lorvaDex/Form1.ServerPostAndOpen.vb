' Handles the main form's server traffic and the opening of saved XML annotation files.
' HTTPSend_PostData and queryServerXML both choose a proxy from g_ProxySetting and send
' Accept-Language from g_Locale. queryServerXML posts a request body built by MakeRestXML and
' reads the server's reply. ButtonItem_Open_Click either hands a minutes file to FormMinutes or
' builds a FormDocument, restores its annotations and then calls enableDocumentWindow to set up
' the ribbon. Protocol errors reach callers only through the HTTPSend_* fields, which each post
' resets first.
Imports lorvaDex.FormMinutes
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports System.Collections.Specialized


Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


#Region "Communicates with Server"

    ''' <summary>
    ''' Base64-encodes data one input block at a time into a StringBuilder. The loop stops while
    ''' more than one block is left, so TransformFinalBlock always gets the last one to three bytes
    ''' and adds padding. For 7 bytes, the loop runs at count 0 and 3, and the final call encodes 1
    ''' byte, giving 12 characters.
    ''' </summary>
    Private Function ToBase64(ByVal data As Byte()) As String

        Dim b64 As New StringBuilder
        Dim r As New IO.StringWriter(b64)
        Dim t As New System.Security.Cryptography.ToBase64Transform
        Dim padded(t.OutputBlockSize - 1) As Byte
        Dim count As Integer = 0
        Dim blocksize As Integer = t.InputBlockSize
        Do While (data.Length - count) > blocksize

            t.TransformBlock(data, count, data.Length - count, padded, 0)

            count += blocksize

            ' The 4-byte output buffer is reused on every pass, so it is written out before the
            ' next transform overwrites it.
            r.Write(System.Text.Encoding.UTF8.GetString(padded))
        Loop

        padded = t.TransformFinalBlock(data, count, data.Length - count)
        r.Write(System.Text.Encoding.UTF8.GetString(padded))

        t.Clear()
        r.Close()
        Return b64.ToString
    End Function

    ''' <summary>
    ''' Wraps each key of param as a child of one XMLData root, using writeElement.
    ''' NameValueCollection lists a repeated key once, and Item returns its values joined by commas.
    ''' </summary>
    Private Function MakeRestXML(ByVal param As System.Collections.Specialized.NameValueCollection) As String

        Dim StringWriter1 As New StringWriter
        Dim XmlTextWriter1 As New XmlTextWriter(StringWriter1)

        XmlTextWriter1.WriteStartDocument()
        XmlTextWriter1.WriteStartElement("XMLData")

        Dim key As String

        For Each key In param.Keys
            writeElement(XmlTextWriter1, key, param.Item(key))
        Next
        XmlTextWriter1.WriteEndElement()

        XmlTextWriter1.WriteEndDocument()
        XmlTextWriter1.Flush()
        XmlTextWriter1.Close()

        ' The XML declaration in the result comes from WriteStartDocument. A StringWriter reports
        ' UTF-16, so the declaration says utf-16 even though the text is later sent as UTF-8.
        Return StringWriter1.ToString
    End Function

    ''' <summary>
    ''' Sends param as a form-urlencoded POST and returns the response body decoded as UTF-8. It
    ''' returns Nothing when a WebException occurs. Only WebException is caught; any other exception
    ''' reaches the caller.
    ''' </summary>
    Public Function HTTPSend_PostData(ByVal url As String, ByVal param As System.Collections.Specialized.NameValueCollection, Optional ByVal timeout As Integer = -1) As String
        Dim API_ENCODING As Encoding = Encoding.GetEncoding("utf-8")

        Dim req As HttpWebRequest = Nothing
        Dim res As HttpWebResponse = Nothing
        Dim r_str As String = Nothing

        Dim stream As Stream
        Dim data As Byte()


        ' Both flags are cleared before each request, so after the call they describe only this
        ' request.
        HTTPSend_ProtcolError = False
        HTTPSend_StausError = False

        GC.Collect()

        Try
            ' Only the values are URL-encoded and keys are copied as they stand. Every pair ends
            ' with "&", so {a:"x y"} becomes "a=x+y&".
            Dim sb As New StringBuilder()
            For Each k As String In param.Keys
                sb.Append(k)
                sb.Append("=")
                sb.Append(System.Web.HttpUtility.UrlEncode(param(k), API_ENCODING))
                sb.Append("&")
            Next

            data = API_ENCODING.GetBytes(sb.ToString)

            GC.Collect()

            req = DirectCast(WebRequest.Create(url), HttpWebRequest)

            ' When g_ProxySetting is False the configured g_Proxy is used; otherwise the system
            ' default proxy is used.
            If g_ProxySetting = False Then  ' Specify Proxy setting is used
                req.Proxy = g_Proxy
            Else                            ' Default IE setting is used
                req.Proxy = WebRequest.DefaultWebProxy
            End If

            ' With no locale set, the server is asked for Japanese.
            If g_Locale = "" Then
                req.Headers.Add("Accept-Language", "ja")
            Else
                req.Headers.Add("Accept-Language", g_Locale)
            End If

            req.Method = "POST"

            ' Timeouts are in seconds. A timeout of -1 falls back to g_request_timeout, and 30
            ' becomes 30000 ms.
            If timeout = -1 Then
                req.Timeout = g_request_timeout * 1000
            Else
                req.Timeout = timeout * 1000
            End If

            req.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength is the UTF-8 byte count, not the character count, so non-ASCII values
            ' are measured correctly.
            req.ContentLength = data.Length
            stream = req.GetRequestStream()
            stream.Write(data, 0, data.Length)
            stream.Close()

            data = Nothing
            GC.Collect()

            res = DirectCast(req.GetResponse(), HttpWebResponse)
            Dim resStream As Stream = res.GetResponseStream()
            Dim sr As New StreamReader(resStream, API_ENCODING)
            r_str = sr.ReadToEnd()
            sr.Close()

            resStream.Close()

        Catch ex As WebException
            ' Every WebException sets the status flag. Only a ProtocolError, where the server did
            ' answer, also records its status code and keeps the response object in
            ' HTTPSend_error.
            HTTPSend_StausError = True
            If ex.Status = WebExceptionStatus.ProtocolError Then
                HTTPSend_Status = DirectCast(ex.Response, System.Net.HttpWebResponse).StatusCode
                HTTPSend_ProtcolError = True
                HTTPSend_error = ex.Response
            End If
        End Try

        GC.Collect()

        Return r_str
    End Function

#End Region

    ''' <summary>
    ''' Writes the rectangle's corner coordinates and size as six attributes on the element
    ''' currently open in writer.
    ''' </summary>
    Private Sub writePFDRectangle(ByVal writer As XmlTextWriter, ByVal graphic_Rectangle As O2S.Components.PDFView4NET.PDFRectangle)

        writeAttribute(writer, "LLX", graphic_Rectangle.LLX, "")
        writeAttribute(writer, "LLY", graphic_Rectangle.LLY, "")
        writeAttribute(writer, "URX", graphic_Rectangle.URX, "")
        writeAttribute(writer, "URY", graphic_Rectangle.URY, "")
        writeAttribute(writer, "Height", graphic_Rectangle.Height, "")
        writeAttribute(writer, "Width", graphic_Rectangle.Width, "")

    End Sub
    ''' <summary>
    ''' Asks the server whether pdf_filename is known for the current user and course. It returns
    ''' True only when the reply holds exactly one Response element whose text is NOTFOUND and holds
    ''' no non-empty Message.
    ''' </summary>
    Private Function queryServerXML(ByVal pdf_filename As String) As Boolean
        Dim result As Boolean = False

        ' query
        Dim query_url As String = server_URL & "?mode=query"

        ' Server type 2 uses a separate REST endpoint under server_URL; every other type posts to
        ' server_URL itself.
        If g_servertype = 2 Then   ' telnoNorViewServer supports REST
            query_url = server_URL & "/RestViewer.php?mode=query"
        End If

        Dim client As WebClient = New WebClient

        If g_ProxySetting = False Then  ' Specify Proxy setting is used
            client.Proxy = g_Proxy
        Else                            ' Default IE setting is used
            client.Proxy = WebRequest.DefaultWebProxy
        End If

        If g_Locale = "" Then
            client.Headers.Add("Accept-Language", "ja")
        Else
            client.Headers.Add("Accept-Language", g_Locale)
        End If

        Dim param As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection
        Dim sparam As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection

        sparam.Add("UserID", g_iesUserID)

        sparam.Add("CourseID", g_courseid)

        sparam.Add("FileName", pdf_filename)

        ' The server receives a single form field, "xml", holding the XMLData document built from
        ' UserID, CourseID and FileName.
        param.Add("xml", MakeRestXML(sparam))

        Dim bRes As Byte()
        ' The client is disposed whether or not the upload succeeds. If the upload throws, the
        ' exception leaves this method and no parsing happens.
        Try
            bRes = client.UploadValues(query_url, param)    ' POST data
        Finally
            client.Dispose()
        End Try

        Dim strRes As String = System.Text.Encoding.UTF8.GetString(bRes)                ' Server response in String

        Dim doc As XmlDocument = New XmlDocument
        ' Clearing the resolver stops the parser from fetching external DTDs or entities named in
        ' the server reply.
        doc.XmlResolver = Nothing
        doc.InnerXml = strRes
        Dim node1 As XmlElement
        node1 = doc.DocumentElement
        ' GetElementsByTagName searches below the root only. Zero matches, or more than one, leave
        ' result False.
        If (node1.GetElementsByTagName("Response").Count = 1) Then
            If (node1.GetElementsByTagName("Response").Item(0).InnerText() = "NOTFOUND") Then
                result = True
            End If
        End If
        ' A non-empty Message overrides a NOTFOUND answer. The user sees the warning and the
        ' method returns False.
        If (node1.GetElementsByTagName("Message").Count = 1) Then
            Dim message As String = node1.GetElementsByTagName("Message").Item(0).InnerText()
            If (message <> "") Then
                MessageBox.Show(String.Format(My.Resources.Resources.MSG_ERR_QUERY, message), oTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                result = False
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Gets a file name from one of three sources: a direct call with no sender uses
    ''' g_xml_filename, the Open button shows a file dialog, and any other ButtonItem supplies its
    ''' Tag. Only the dialog path can set minute_format, so files from the other two sources always
    ''' open as documents.
    ''' </summary>
    Private Sub ButtonItem_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Open.Click

        Dim filename As String

        Dim pdf_filename As String = ""

        Dim minute_format As Boolean = False

        If sender Is Nothing Then
            ' direct call from Bookmark_Click
            filename = g_xml_filename
        Else
            If CType(sender, DevComponents.DotNetBar.ButtonItem).Name = "ButtonItem_Open" Then
                OpenFileDialog1.Title = My.Resources.Resources.OPENDIALOG1
                OpenFileDialog1.Filter = My.Resources.Resources.OPENDIALOG1_FILLTER
                OpenFileDialog1.InitialDirectory = g_ekitpath
                If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                filename = OpenFileDialog1.FileName


                ' Check XML file
                Dim position_flag As Boolean = False
                ' Reading stops at the first telnoNorView_Page or telnoNorView_Minutes element.
                ' Any read or parse error is swallowed and leaves position_flag False, so the file
                ' is reported as invalid.
                Dim reader As XmlTextReader = Nothing
                ' A file counts as valid when a telnoNorView_Page or telnoNorView_Minutes element
                ' appears anywhere before the reader stops.
                Try
                    reader = New XmlTextReader(filename)
                    reader.XmlResolver = Nothing
                    Do While reader.Read
                        If reader.NodeType = XmlNodeType.Element Then
                            If reader.Name = "telnoNorView_View" Then
                                Continue Do
                            ElseIf reader.Name = "telnoNorView_Page" Then
                                position_flag = True
                                Exit Do
                            ElseIf reader.Name = "telnoNorView_Minutes" Then
                                position_flag = True
                                minute_format = True
                                Exit Do
                            End If
                        End If
                    Loop
                    reader.Close()
                Catch ex As Exception

                Finally
                    If reader IsNot Nothing Then reader.Close()
                End Try

                If position_flag = False Then
                    MsgBox(String.Format(My.Resources.Resources.MSG_ERR_INVALID_XML, oTitle), MsgBoxStyle.OkOnly, oTitle)
                    Exit Sub
                End If
            Else
                ' Recent-file entries carry an accelerator prefix from "&1 " to "&4 " in their
                ' Tag, and it is stripped here to recover the path.
                filename = CType(sender, DevComponents.DotNetBar.ButtonItem).Tag.Replace("&1 ", "")

                filename = filename.Replace("&2 ", "")
                filename = filename.Replace("&3 ", "")
                filename = filename.Replace("&4 ", "")
            End If
        End If

        ' A minutes file reuses the single FormMinutes window if it is still alive; otherwise a
        ' new one is created. Failures when setting MdiParent are ignored in both this branch and
        ' the document branch.
        If minute_format = True Then
            If formMinutes Is Nothing OrElse formMinutes.IsDisposed Then
                formMinutes = New FormMinutes
                Try
                    formMinutes.MdiParent = Me
                Catch ex As Exception
                End Try

                formMinutes.frmForm1 = Me
                formMinutes.setData(filename)
                formMinutes.Show()
            Else
                formMinutes.setData(filename)
                formMinutes.Show()
            End If

            Exit Sub
        End If

        Dim newForm As FormDocument = Nothing

        ' In course mode, a file is refused when an open FormDocument already shows the PDF of the
        ' same name, compared without regard to case. For example, Lesson1.xml is refused while
        ' lesson1.PDF is open.
        If g_opencourse Then
            For Each openform As Form In MyBase.MdiChildren
                If openform.Name <> "FormDocument" Then
                    Continue For
                End If
                Dim f1 As FormDocument = CType(openform, FormDocument)
                If Path.GetFileName(f1.PdfFileName).ToLower = Path.ChangeExtension(Path.GetFileName(filename), ".pdf").ToLower Then
                    MsgBox(My.Resources.Resources.MSG_XMLOPEN_ERROR, MsgBoxStyle.OkOnly, oTitle)
                    Exit Sub
                End If

            Next

        End If
        Dim comment As String = ""


        ' newForm is still Nothing here, so a new FormDocument is always created.
        If newForm Is Nothing Then
            newForm = New FormDocument
            Try
                newForm.MdiParent = Me
            Catch ex As Exception
            End Try
            newForm.frmForm1 = Me
            ' FormDocument_PreShown is called both before and after Show.
            newForm.FormDocument_PreShown()
            newForm.Show()
            newForm.FormDocument_PreShown()
            newForm.WindowState = FormWindowState.Maximized

            ' DoEvents lets the show and maximize messages be handled before the view mode
            ' changes.
            System.Windows.Forms.Application.DoEvents()

            newForm.ViewMode = "viewtab"

        End If

        g_tabmax = TabStrip1.Tabs.Count()

        ' restoreAnnotation runs only when the file exists. If it returns False, the half-built
        ' form is closed. A file that does not exist skips the restore and opens anyway.
        If (System.IO.File.Exists(filename) = True) AndAlso restoreAnnotation(newForm, filename, comment) = False Then
            newForm.Close()
            Exit Sub
        End If

        Add_FileList(filename)

        Me.RibbonControl1.TitleText = oTitle + " [" + newForm.Text + "]"
        ' newForm.FileName is overwritten with g_filename whenever the two differ, and PdfFileName
        ' is then taken from it.
        If newForm.FileName <> g_filename Then
            newForm.FileName = g_filename
        End If
        newForm.PdfFileName = Path.GetFileName(newForm.FileName)
        If g_opencourse Then
            ' In course mode, the PDF name comes from the XML name instead, so Lesson1.xml gives
            ' Lesson1.pdf. The duplicate check above compares against this value.
            newForm.PdfFileName = Path.ChangeExtension(Path.GetFileName(filename), ".pdf")  ' Set acrobat filename. xml(filename)
        End If
        newForm.xmlFileName = filename

        ' The document starts out marked as unchanged.
        Document_Change(False, newForm)

        newForm.BuildBookmarkIcon()
        newForm.selectBookmark()

        newForm.PdfPageView1.Visible = True

        newForm.PdfPageView1.RenderingProgressDisplay = O2S.Components.PDFView4NET.PDFRenderingProgressDisplayMode.NoProgress
        newForm.PdfPageView1.CacheRenderedPages = False
        newForm.PdfDocument1.DelayedLoadForFileAttachments = True


        enableDocumentWindow(newForm)
        newForm.BuildPDFPageTab()

        newForm.PdfPageView1.Focus()
        LabelItem_Status.Text = My.Resources.Resources.STATUS_OPEN

    End Sub

    ''' <summary>
    ''' Sets up the new document's view and the ribbon state from the loaded PDF and the global
    ''' settings. It expects PdfDocument1 to be loaded already, because page count, annotations and
    ''' security are read here.
    ''' </summary>
    Public Sub enableDocumentWindow(ByVal newForm As FormDocument)

        newForm.TabControl1.Visible = True
        newForm.PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.PanMode

        LabelItem_TotalPage.Text = (" / " & newForm.PdfDocument1.PageCount)
        ' PageNumber counts from zero, while the text box shows page numbers counting from one.
        TextBoxItem_currpage.Text = newForm.PdfPageView1.PageNumber + 1
        SliderItem_Zoom.Value = newForm.PdfPageView1.Zoom

        newForm.PdfPageView1.ShowAnnotations = g_ShowComment

        newForm.PdfPageView1.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.ContinuousLayout

        ' The annotations tab is shown if any page has at least one annotation. The scan stops at
        ' the first such page.
        newForm.TabItem2.Visible = False
        For n As Integer = 0 To newForm.PdfDocument1.PageCount - 1
            If newForm.PdfDocument1.Pages(n).Annotations.Count > 0 Then
                newForm.TabItem2.Visible = True
                Exit For
            End If
        Next

        If newForm.PdfFileAttachmentsView1.Items.Count > 0 Then
            newForm.TabItem3.Visible = True
        Else
            newForm.TabItem3.Visible = False
        End If


        ' The side panel opens to a fixed share of the main window's width, so a 1110-pixel client
        ' gives 270 pixels. When there are no bookmarks, annotations or attachments, the panel is
        ' collapsed to zero.
        If newForm.PdfBookmarksView1.Nodes.Count > 0 Or newForm.TabItem2.Visible = True Or newForm.TabItem3.Visible = True Then
            newForm.SplitContainer2.SplitterDistance = Me.ClientSize.Width * 0.24324324324324326
        Else
            newForm.SplitContainer2.SplitterDistance = 0.0
        End If

        ' With a SecurityManager, printing is enabled only when the PDF allows printing, course
        ' mode is off and g_cashe is set. Without one, printing is enabled outside course mode,
        ' and in course mode only when g_cashe is set.
        If Not (newForm.PdfDocument1.SecurityManager Is Nothing) Then
            If newForm.PdfDocument1.SecurityManager.AllowPrint = True Then
                If g_opencourse = False Then  ' if sharing then g_cashe = admin mod specify
                    If g_cashe Then
                        ButtonItem_Print.Enabled = True
                        ButtonItem_Preview.Enabled = True
                    Else
                        ButtonItem_Print.Enabled = False
                        ButtonItem_Preview.Enabled = False
                    End If
                Else
                    ButtonItem_Print.Enabled = False
                    ButtonItem_Preview.Enabled = False
                End If
            Else
                ButtonItem_Print.Enabled = False
                ButtonItem_Preview.Enabled = False
            End If
        Else
            If g_opencourse Then  ' if sharing then g_cashe = admin mod specify
                If g_cashe Then
                    ButtonItem_Print.Enabled = True
                    ButtonItem_Preview.Enabled = True
                Else
                    ButtonItem_Print.Enabled = False
                    ButtonItem_Preview.Enabled = False
                End If
            Else
                ButtonItem_Print.Enabled = True
                ButtonItem_Preview.Enabled = True

            End If
        End If

        newForm.TabItem4.Visible = False

        ButtonItem_Close.Enabled = True

        ' Sharing needs both a non-empty course ID and a course schedule object.
        If g_courseid <> "" And g_courseschid IsNot Nothing Then
            ButtonItem_Share.Enabled = True
        Else
            ButtonItem_Share.Enabled = False

        End If

        RibbonBar_Comment.Enabled = True
        RibbonBar_Page.Enabled = True
        RibbonBar_Search.Enabled = True
        RibbonBar_Show.Enabled = True
        RibbonBar_Comment2.Enabled = True
        RibbonBar_Search2.Enabled = True
        RibbonBar_Page2.Enabled = True
        RibbonBar_Show2.Enabled = True
        ' Show pdf
        ButtonItem_ViewPdf.Checked = False
        ButtonItem_ViewNote.Checked = False
        ButtonItem_ViewTab.Checked = True

        ButtonItem_ViewPdf2.Checked = False
        ButtonItem_ViewNote2.Checked = False
        ButtonItem_ViewTab2.Checked = True

        ' The view starts in tab mode, so the left move is disabled and the right move is enabled.
        ButtonItem_Left.Enabled = False
        ButtonItem_Right.Enabled = True

        ButtonItem_Layout1.Enabled = True
        ButtonItem_Layout2.Enabled = True

        newForm.PdfPageView1.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.Custom

        ' Annotation tooltips are attached only when the tooltip option is checked. The title
        ' placeholders are filled from each annotation's author, subject and creation date.
        If CheckBoxItem_ToolTips.Checked Then
            newForm.PdfPageView1.AnnotationToolTips = New O2S.Components.PDFView4NET.PDFAnnotationToolTip()
            newForm.PdfPageView1.AnnotationToolTips.Title = "{Author} - {Subject} - {CreationDate}"

        End If

    End Sub

End Class
