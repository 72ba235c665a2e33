' Downloads the annotation XML that a server holds for the open PDF and restores it into the
' document window, lists the user's files stored on the server, and recolours the selected
' annotation. The share and list handlers first make sure the user is logged in through
' DialogLogin, then post a form field named "xml" with HTTPSend_PostData and act on the reply.
' getServerXML writes the reply to a local XML file, which ButtonItem_Share_Click then passes to
' restoreAnnotation. The colour handlers change the selected annotation on
' Form.selected_annotation, mark the document changed, and can both broadcast the change and
' record it with writeRecData.
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.OCR
Imports O2S.Components.PDFView4NET.Printing
Imports O2S.Components.PDFView4NET.Interactive

Imports WinTabDotnet

Imports System.Xml
Imports System.IO
Imports System.IO.Directory
Imports System.String
Imports System.Convert
Imports System.Text
Imports System.Net
Imports System.Collections.Specialized
Imports System.Math
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Text.Encoding
Imports System.ServiceProcess
Imports System.Media
Imports System.Deployment

Imports RDPCOMAPILib
Imports O2S.Components.PDFRender4NET
Imports DevComponents.DotNetBar
Imports ZedGraph
Imports Interop.ViewerX
Imports AxInterop.ViewerX


Imports EventSource4Net

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Restores the server copy of the annotations into the active document. The steps run in a
    ''' fixed order: find the file paths, make sure the user is logged in, note the save state,
    ''' download, restore, then refresh the UI. Every failure path returns before the UI is
    ''' refreshed.
    ''' </summary>
    Private Sub ButtonItem_Share_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem_Share.Click
        ' Holds the QuickSave state from before the download, so Document_Change at the end gets
        ' the state that existed before the restore.
        Dim current_saveflag As Boolean
        If ActiveMdiChild Is Nothing Then
            MsgBox(My.Resources.MSG_ERR_ONLYOPENPDF, MsgBoxStyle.OkOnly, oTitle)
            Return
        End If
        Dim Form As FormDocument = GetFormDocument()
        If Form Is Nothing Then Return
        Dim new_tmp_str As String = ""
        Dim new_tmp_str2 As String = ""
        Dim str_xml_file As String = ""
        Dim idx As Integer = 0
        ' g_tempfiles and g_pdffiles are read as parallel lists. The index where the local temp
        ' path equals Form.FileName gives the server-side PDF name from g_pdffiles. If nothing
        ' matches, both strings stay empty.
        For idx = 0 To g_tempfiles.Count - 1
            If g_tempfiles.Item(idx).Equals(Form.FileName) Then
                new_tmp_str = CType(g_pdffiles.Item(idx), String)
                new_tmp_str2 = CType(g_tempfiles.Item(idx), String)
                Exit For
            End If
        Next
        ' With no XML name set on the form, the XML sits next to the temp PDF. For example,
        ' C:\tmp\a.pdf becomes C:\tmp\a.xml.
        str_xml_file = Form.xmlFileName
        If str_xml_file Is Nothing Then
            str_xml_file = System.IO.Path.ChangeExtension(new_tmp_str2, ".xml")
        End If

        ' A Cancel result from the login dialog ends the share with no message.
        If (g_iesSucess = False) Then
            Dim newLoginForm As DialogLogin = Me.newLoginForm()
            If (newLoginForm.ShowDialog(Me) = DialogResult.Cancel) Then
                newLoginForm.Dispose()
                Cursor = Cursors.Default
                Return
            End If
            newLoginForm.Dispose()
            ' g_iesSucess is read again after the dialog closes. A dialog that closes without
            ' Cancel but leaves the flag False still stops the share.
            If g_iesSucess = False Then
                Cursor = Cursors.Default
                Return
            End If
        End If

        current_saveflag = ButtonItem_QuickSave.Enabled

        ' getServerXML writes the file only for a reply of at least 20 characters and shows its
        ' own message on a WebException. The existence check below is how this handler learns that
        ' nothing was written.
        Call getServerXML(new_tmp_str, str_xml_file)

        If (File.Exists(str_xml_file) = False) Then
            Cursor = Cursors.Default
            Return
        End If
        ' A False result from restoreAnnotation ends the handler after the cursor is reset, and
        ' the UI refresh below is skipped.
        If (restoreAnnotation(Form, str_xml_file, new_tmp_str2) = False) Then
            Cursor = Cursors.Default
            Return
        End If

        ' Runs only after a successful restore. It re-enables the window, hides TabItem4, clears
        ' the checked tool buttons and passes the saved QuickSave state to Document_Change.
        enableDocumentWindow(Form)
        Form.TabItem4.Visible = False
        Call Reset_Button_Checked()
        Call Document_Change(current_saveflag, Form)
        LabelItem_Status.Text = My.Resources.MSG_RESTORE

    End Sub
    ''' <summary>
    ''' Builds the login dialog without showing it; callers own it and must Dispose it. The dialog
    ''' gets a back reference in frmForm1 and the stored e-mail. It is centred over this form; for
    ''' example, Left 100, Width 800 and a dialog Width of 300 give 100 + 400 - 150 = 350.
    ''' </summary>
    Private Function newLoginForm() As DialogLogin
        Dim loginForm As New DialogLogin()
        loginForm.frmForm1 = Me
        loginForm.Left = CType(Me.Left + (Me.Width / 2) - (loginForm.Width / 2), Integer)
        loginForm.Top = CType(Me.Top + (Me.Height / 2) - (loginForm.Height / 2), Integer)
        loginForm.TextBox_LoginID.Text = g_Email
        Return loginForm
    End Function

    ''' <summary>
    ''' Does the same download as getServerXML, but the caller supplies the user and course IDs. It
    ''' changes no status text and no cursor.
    ''' </summary>
    Public Sub getServerXMLOther(ByVal pdf_filename As String, ByVal xml_filename As String, ByVal UserID As String, ByVal CourseID As String)
        ' Picks the endpoint. The default is the base URL with ?mode=get, server type 2 uses
        ' RestViewer.php, and cashserver is checked last, so the relay URL overrides both.
        Dim getSaveUrlString As String = server_URL + "?mode=get"
        If (g_servertype = 2) Then
            getSaveUrlString = server_URL + "/RestViewer.php?mode=get"
        End If
        If (cashserver) Then
            getSaveUrlString = serverRelayURL + "/RestViewer.php?mode=get"
        End If

        ' The request body is a small document, <XMLData> holding UserID, CourseID and FileName.
        ' It is posted as the single form field "xml".
        Dim Table As New NameValueCollection
        Dim sw As New System.IO.StringWriter()
        Dim writer As New XmlTextWriter(sw)
        writer.WriteStartDocument()
        writer.WriteStartElement("XMLData")
        writeElement(writer, "UserID", UserID)
        writeElement(writer, "CourseID", CourseID)
        writeElement(writer, "FileName", pdf_filename)
        writer.WriteEndElement()
        writer.WriteEndDocument()
        ' The writer is flushed and closed before sw.ToString() is read, so the StringWriter holds
        ' the complete document.
        writer.Flush()
        writer.Close()
        Try
            Table.Add("xml", sw.ToString())
            Dim result_xml As String = HTTPSend_PostData(getSaveUrlString, Table, -1)
            ' A missing reply, or one shorter than 20 characters, counts as "no data". The method
            ' returns without touching any existing XML file.
            If (result_xml Is Nothing OrElse result_xml.Length < 20) Then
                Return
            End If
            ' Any old file is deleted, then the reply is written as UTF-8 followed by a line
            ' break.
            If File.Exists(xml_filename) = True Then
                File.Delete(xml_filename)
            End If
            Dim sw2 = New StreamWriter(xml_filename, False, System.Text.Encoding.UTF8)
            sw2.WriteLine(result_xml)
            sw2.Flush()
            sw2.Close()
        Catch e As WebException
            If e.Status = WebExceptionStatus.ProtocolError Then
                Dim resp As HttpWebResponse = CType(e.Response, HttpWebResponse)
                MsgBox(String.Format(My.Resources.MSG_ERR_SERVER2, resp.StatusCode, resp.StatusDescription), MsgBoxStyle.OkOnly, oTitle)
            Else
                MsgBox(My.Resources.MSG_ERR_SERVER1, MsgBoxStyle.OkOnly, oTitle)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the annotation XML for pdf_filename using the logged-in g_iesUserID and
    ''' g_courseid. Application.DoEvents repaints the status text before the blocking post starts.
    ''' </summary>
    Public Sub getServerXML(ByVal pdf_filename As String, ByVal xml_filename As String)
        LabelItem_Status.Text = My.Resources.MSG_GETTING_FROM_SERVER
        Application.DoEvents()
        Cursor = Cursors.WaitCursor

        ' The endpoint is chosen the same way as in getServerXMLOther, with cashserver checked
        ' last so it wins.
        Dim getSaveUrlString As String = server_URL + "?mode=get"
        If (g_servertype = 2) Then
            getSaveUrlString = server_URL + "/RestViewer.php?mode=get"
        End If
        If (cashserver) Then
            getSaveUrlString = serverRelayURL + "/RestViewer.php?mode=get"
        End If

        Dim Table As New NameValueCollection
        Dim sw As New System.IO.StringWriter()
        Dim writer As New XmlTextWriter(sw)
        writer.WriteStartDocument()
        writer.WriteStartElement("XMLData")
        writeElement(writer, "UserID", g_iesUserID)
        writeElement(writer, "CourseID", g_courseid)
        writeElement(writer, "FileName", pdf_filename)
        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()
        Try
            Table.Add("xml", sw.ToString())
            Dim result_xml As String = HTTPSend_PostData(getSaveUrlString, Table, -1)
            ' This early return leaves the method before the status text is cleared and the cursor
            ' reset below, so the caller has to reset the cursor.
            If (result_xml Is Nothing OrElse result_xml.Length < 20) Then
                Return
            End If
            If File.Exists(xml_filename) = True Then
                File.Delete(xml_filename)
            End If
            Dim sw2 = New StreamWriter(xml_filename, False, System.Text.Encoding.UTF8)
            sw2.WriteLine(result_xml)
            sw2.Flush()
            sw2.Close()
        Catch e As WebException
            If e.Status = WebExceptionStatus.ProtocolError Then
                Dim resp As HttpWebResponse = CType(e.Response, HttpWebResponse)
                MsgBox(String.Format(My.Resources.MSG_ERR_SERVER2, resp.StatusCode, resp.StatusDescription), MsgBoxStyle.OkOnly, oTitle)
            Else
                MsgBox(My.Resources.MSG_ERR_SERVER1, MsgBoxStyle.OkOnly, oTitle)
            End If
        End Try

        ' Reached after a successful write or after a WebException message has been shown.
        LabelItem_Status.Text = ""
        Application.DoEvents()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists the user's files stored on the server in a modal FormServerList. Nothing happens while
    ''' server_URL is empty. The login gate is the same as in the share handler.
    ''' </summary>
    Private Sub ButtonItem_List_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem_List.Click
        If (server_URL = "") Then Return
        If (g_iesSucess = False) Then
            Dim newLoginForm As DialogLogin = Me.newLoginForm()
            If (newLoginForm.ShowDialog(Me) = DialogResult.Cancel) Then
                newLoginForm.Dispose()
                Return
            End If
            newLoginForm.Dispose()
            If g_iesSucess = False Then Return
        End If

        ' This URL is built from server_URL only, with RestViewer.php when the server type is 2.
        Dim getSaveUrlString As String = server_URL + "?mode=list"
        If (g_servertype = 2) Then
            getSaveUrlString = server_URL + "/RestViewer.php?mode=list"
        End If

        Dim Table As New NameValueCollection
        Dim xml_data As New NameValueCollection
        xml_data.Add("UserID", g_iesUserID)
        Try
            ' Only UserID is sent, and MakeRestXML builds the posted document from the collection.
            Table.Add("xml", MakeRestXML(xml_data))

            Dim result_xml As String = HTTPSend_PostData(getSaveUrlString, Table, -1)
            ' With no reply the handler returns silently.
            If result_xml Is Nothing Then Return

            Dim doc As XmlDocument = New XmlDocument()
            ' A reply that is not well-formed XML throws XmlException, which the catch below ends.
            doc.InnerXml = result_xml
            Dim objRoot As XmlElement = doc.DocumentElement

            ' GetElementsByTagName searches the whole tree. Each list is indexed by the same
            ' RowIndex, so the nth CourseID, CourseName, FileName, Size, UpdateDate, Public and
            ' User are taken as one record. Each record therefore needs every one of these tags.
            Dim nodes_data As XmlNodeList = objRoot.GetElementsByTagName("XMLData")
            Dim nodes_courseid As XmlNodeList = objRoot.GetElementsByTagName("CourseID")
            Dim nodes_coursename As XmlNodeList = objRoot.GetElementsByTagName("CourseName")
            Dim nodes_updatedate As XmlNodeList = objRoot.GetElementsByTagName("UpdateDate")
            Dim nodes_size As XmlNodeList = objRoot.GetElementsByTagName("Size")
            Dim nodes_filename As XmlNodeList = objRoot.GetElementsByTagName("FileName")
            Dim nodes_public As XmlNodeList = objRoot.GetElementsByTagName("Public")
            Dim nodes_coursemember As XmlNodeList = objRoot.GetElementsByTagName("User")
            ' Every UserID element in the reply is handed to the list form as node_UserID.
            Dim nodes_coursemember2 As XmlNodeList = objRoot.GetElementsByTagName("UserID")
            ' The row count comes from the CourseID elements. A reply without any of them shows
            ' the "no comments on server" message instead of the list.
            If nodes_courseid.Count > 0 Then
                Dim newList As New FormServerList
                newList.frmForm1 = Me
                ' The window title depends on the viewer mode: the course modes get the
                ' server-list title, and any other mode gets the meeting-list title.
                If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then
                    newList.Text = My.Resources.TITLE_SERVER_LIST
                Else
                    newList.Text = My.Resources.TITLE_MEETING_LIST
                End If
                newList.node_UserID = nodes_coursemember2
                newList.ListViewEx1.Items.Clear()
                Dim RowIndex As Integer
                For RowIndex = 0 To nodes_courseid.Count - 1
                    Dim prepub As String = ""
                    ' Records whose Public value is "1" get TEXT_PUB put in front of the course
                    ' name.
                    If nodes_public.Item(RowIndex).InnerText = "1" Then
                        prepub = My.Resources.TEXT_PUB
                    End If
                    ' Size is read as bytes and divided by 1024; the result is a Double, which the
                    ' format rounds. For example, 1536000 gives "1,500 KB" and 1536 gives "2 KB".
                    ' A size of 0 gives " KB", because # prints no digit for zero.
                    Dim size_str As String = String.Format("{0:###,###,###} KB", CInt(nodes_size.Item(RowIndex).InnerText) / 1024)
                    ' The column order is course ID, marked course name, file name, size, update
                    ' date, user.
                    Dim row() As String = {nodes_courseid.Item(RowIndex).InnerText, prepub + nodes_coursename.Item(RowIndex).InnerText, nodes_filename.Item(RowIndex).InnerText, size_str, nodes_updatedate.Item(RowIndex).InnerText, nodes_coursemember.Item(RowIndex).InnerText}
                    Dim item As New ListViewItem(row)
                    newList.ListViewEx1.Items.Add(item)
                Next
                LabelItem_Status.Text = My.Resources.STATUS_RIGHTCLICK_ACTION
                ' The list is modal, and the right-click hint stays in the status bar while it is
                ' open. The form is disposed once it closes.
                newList.ShowDialog(Me)
                newList.Dispose()
                Exit Sub
            Else
                MsgBox(My.Resources.MSG_ERR_NOCOMMENT_SERVER, MsgBoxStyle.OkOnly, oTitle)
                Return
            End If

        Catch ex As WebException
        Catch ex As XmlException
        End Try
    End Sub

    ''' <summary>
    ''' Applies the line colour picker's colour to the selected annotation when it is a Line, Ink,
    ''' Underline or StrikeOut annotation, and does nothing for other types. It returns at once
    ''' while program_change is set.
    ''' </summary>
    Private Sub ColorPicker_Line_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPicker_Line.Click
        If (program_change) Then Return
        Dim Form As FormDocument = GetFormDocument()
        If Form Is Nothing Then Return
        ' Broadcasting needs both viewer_admin and the Sync check box. Recording, through
        ' ButtonItem_recaction, is decided separately for each block.
        Dim isSendBroadcastMsg As Boolean = viewer_admin And CheckBoxItem_Sync.Checked
        If Not (Form.selected_annotation Is Nothing) Then

            If (Form.selected_annotation.Type = PDFAnnotationType.Line) Then
                Dim line As PDFLineAnnotation = CType(Form.selected_annotation, PDFLineAnnotation)
                ' The colour and modified date are set between BeginContentUpdate and
                ' EndContentUpdate. Document_Change(True) then marks the document as changed.
                Form.PdfPageView1.BeginContentUpdate()
                line.Color = convertColorToPDFRgbColor(ColorPicker_Line.SelectedColor)
                line.ModifiedDate = Now
                Form.PdfPageView1.EndContentUpdate()
                Call Document_Change(True, Form)
                If (isSendBroadcastMsg Or ButtonItem_recaction.Checked) Then
                    ' The message is built field by field with setMessageString. The rectangle
                    ' text is appended unchanged, and the file name ends with ChrW(1), followed by
                    ' the page number. Author, subject and contents are Base64, so their text
                    ' cannot contain ChrW(1) or the commas used by the recording.
                    Dim sData As String = ""
                    sData = setMessageString(sData, EncodeBase64(line.Author))
                    sData = sData + convertRECT2String(line.PDFRectangle)
                    sData = setMessageString(sData, ColorToHext(line.Color))
                    sData = setMessageString(sData, ColorToHext(line.InteriorColor))
                    sData = setMessageString(sData, line.LineWidth)
                    sData = setMessageString(sData, line.Opacity)
                    sData = setMessageString(sData, line.BeginLineStyle)
                    sData = setMessageString(sData, line.EndLineStyle)
                    sData = setMessageString(sData, EncodeBase64(line.Subject))
                    sData = setMessageString(sData, EncodeBase64(line.Contents))
                    sData = sData + Form.PdfFileName + ChrW(1)
                    sData = sData + CStr(Form.PdfPageView1.PageNumber)
                    If (isSendBroadcastMsg) Then
                        Call sendBroadcastMessage("annotation-line-modify", sData)
                    End If
                    ' The recording adds the message name in front of the same sData and adds
                    ' my_room and g_group after it, all joined by commas.
                    If (ButtonItem_recaction.Checked) Then
                        Call writeRecData(0, "annotation-line-modify," + sData + "," + my_room + "," + g_group)
                    End If
                End If
            End If

            ' Ink messages carry InkWidth and no interior colour or line-end styles. A receiver
            ' has to split each message by its name.
            If (Form.selected_annotation.Type = PDFAnnotationType.Ink) Then
                Dim line As PDFInkAnnotation = CType(Form.selected_annotation, PDFInkAnnotation)
                Form.PdfPageView1.BeginContentUpdate()
                line.Color = convertColorToPDFRgbColor(ColorPicker_Line.SelectedColor)
                line.ModifiedDate = Now
                Form.PdfPageView1.EndContentUpdate()
                Call Document_Change(True, Form)
                If (isSendBroadcastMsg Or ButtonItem_recaction.Checked) Then
                    Dim sData As String = ""
                    sData = setMessageString(sData, EncodeBase64(line.Author))
                    sData = sData + convertRECT2String(line.PDFRectangle)
                    sData = setMessageString(sData, ColorToHext(line.Color))
                    sData = setMessageString(sData, line.InkWidth)
                    sData = setMessageString(sData, line.Opacity)
                    sData = setMessageString(sData, EncodeBase64(line.Subject))
                    sData = setMessageString(sData, EncodeBase64(line.Contents))
                    sData = sData + Form.PdfFileName + ChrW(1)
                    sData = sData + CStr(Form.PdfPageView1.PageNumber)
                    If (isSendBroadcastMsg) Then
                        Call sendBroadcastMessage("annotation-ink-modify", sData)
                    End If
                    If (ButtonItem_recaction.Checked) Then
                        Call writeRecData(0, "annotation-ink-modify," + sData + "," + my_room + "," + g_group)
                    End If
                End If
            End If

            ' Underline messages carry only author, rectangle, colour, opacity, subject, contents,
            ' file and page.
            If (Form.selected_annotation.Type = PDFAnnotationType.Underline) Then
                Dim line As PDFUnderlineAnnotation = CType(Form.selected_annotation, PDFUnderlineAnnotation)
                Form.PdfPageView1.BeginContentUpdate()
                line.Color = convertColorToPDFRgbColor(ColorPicker_Line.SelectedColor)
                line.ModifiedDate = Now
                Form.PdfPageView1.EndContentUpdate()
                Call Document_Change(True, Form)
                If (isSendBroadcastMsg Or ButtonItem_recaction.Checked) Then
                    Dim sData As String = ""
                    sData = setMessageString(sData, EncodeBase64(line.Author))
                    sData = sData + convertRECT2String(line.PDFRectangle)
                    sData = setMessageString(sData, ColorToHext(line.Color))
                    sData = setMessageString(sData, line.Opacity)
                    sData = setMessageString(sData, EncodeBase64(line.Subject))
                    sData = setMessageString(sData, EncodeBase64(line.Contents))
                    sData = sData + Form.PdfFileName + ChrW(1)
                    sData = sData + CStr(Form.PdfPageView1.PageNumber)

                    If (isSendBroadcastMsg) Then
                        Call sendBroadcastMessage("annotation-underline-modify", sData)
                    End If
                    If (ButtonItem_recaction.Checked) Then
                        Call writeRecData(0, "annotation-underline-modify," + sData + "," + my_room + "," + g_group)
                    End If
                End If
            End If
            ' StrikeOut uses the same field layout as Underline under its own message name.
            If (Form.selected_annotation.Type = PDFAnnotationType.StrikeOut) Then
                Dim line As PDFStrikeOutAnnotation = CType(Form.selected_annotation, PDFStrikeOutAnnotation)
                Form.PdfPageView1.BeginContentUpdate()
                line.Color = convertColorToPDFRgbColor(ColorPicker_Line.SelectedColor)
                line.ModifiedDate = Now
                Form.PdfPageView1.EndContentUpdate()
                Call Document_Change(True, Form)
                If (isSendBroadcastMsg Or ButtonItem_recaction.Checked) Then
                    Dim sData As String = ""
                    sData = setMessageString(sData, EncodeBase64(line.Author))
                    sData = sData + convertRECT2String(line.PDFRectangle)
                    sData = setMessageString(sData, ColorToHext(line.Color))
                    sData = setMessageString(sData, line.Opacity)
                    sData = setMessageString(sData, EncodeBase64(line.Subject))
                    sData = setMessageString(sData, EncodeBase64(line.Contents))
                    sData = sData + Form.PdfFileName + ChrW(1)
                    sData = sData + CStr(Form.PdfPageView1.PageNumber)

                    If (isSendBroadcastMsg) Then
                        Call sendBroadcastMessage("annotation-strikeout-modify", sData)
                    End If
                    If (ButtonItem_recaction.Checked) Then
                        Call writeRecData(0, "annotation-strikeout-modify," + sData + "," + my_room + "," + g_group)
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the box-line colour to the outline Color of a selected Rectangle or Ellipse.
    ''' InteriorColor is sent unchanged, and BorderWidth is sent where Line sends LineWidth.
    ''' </summary>
    Private Sub ColorPicker_BoxLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPicker_BoxLine.Click
        If (program_change) Then Return
        Dim Form As FormDocument = GetFormDocument()
        If Form Is Nothing Then Return
        Dim isSendBroadcastMsg As Boolean = viewer_admin And CheckBoxItem_Sync.Checked
        If Not (Form.selected_annotation Is Nothing) Then

            If (Form.selected_annotation.Type = PDFAnnotationType.Rectangle) Then
                Dim annotation_item As PDFRectangleAnnotation = CType(Form.selected_annotation, PDFRectangleAnnotation)
                Form.PdfPageView1.BeginContentUpdate()
                annotation_item.Color = convertColorToPDFRgbColor(ColorPicker_BoxLine.SelectedColor)
                annotation_item.ModifiedDate = Now
                Form.PdfPageView1.EndContentUpdate()
                Call Document_Change(True, Form)
                If (isSendBroadcastMsg Or ButtonItem_recaction.Checked) Then
                    Dim sData As String = ""
                    sData = setMessageString(sData, EncodeBase64(annotation_item.Author))
                    sData = sData + convertRECT2String(annotation_item.PDFRectangle)
                    sData = setMessageString(sData, ColorToHext(annotation_item.Color))
                    sData = setMessageString(sData, ColorToHext(annotation_item.InteriorColor))
                    sData = setMessageString(sData, annotation_item.BorderWidth)
                    sData = setMessageString(sData, annotation_item.Opacity)
                    sData = setMessageString(sData, EncodeBase64(annotation_item.Subject))
                    sData = setMessageString(sData, EncodeBase64(annotation_item.Contents))
                    sData = sData + Form.PdfFileName + ChrW(1)
                    sData = sData + CStr(Form.PdfPageView1.PageNumber)
                    If (isSendBroadcastMsg) Then
                        Call sendBroadcastMessage("annotation-rectangle-modify", sData)
                    End If
                    If (ButtonItem_recaction.Checked) Then
                        Call writeRecData(0, "annotation-rectangle-modify," + sData + "," + my_room + "," + g_group)
                    End If
                End If
            End If

            ' Ellipse messages use the same field layout as Rectangle under the name
            ' annotation-ellipse-modify.
            If (Form.selected_annotation.Type = PDFAnnotationType.Ellipse) Then
                Dim annotation_item As PDFEllipseAnnotation = CType(Form.selected_annotation, PDFEllipseAnnotation)
                Form.PdfPageView1.BeginContentUpdate()
                annotation_item.Color = convertColorToPDFRgbColor(ColorPicker_BoxLine.SelectedColor)
                annotation_item.ModifiedDate = Now
                Form.PdfPageView1.EndContentUpdate()
                Call Document_Change(True, Form)
                If (isSendBroadcastMsg Or ButtonItem_recaction.Checked) Then
                    Dim sData As String = ""
                    sData = setMessageString(sData, EncodeBase64(annotation_item.Author))
                    sData = sData + convertRECT2String(annotation_item.PDFRectangle)
                    sData = setMessageString(sData, ColorToHext(annotation_item.Color))
                    sData = setMessageString(sData, ColorToHext(annotation_item.InteriorColor))
                    sData = setMessageString(sData, annotation_item.BorderWidth)
                    sData = setMessageString(sData, annotation_item.Opacity)
                    sData = setMessageString(sData, EncodeBase64(annotation_item.Subject))
                    sData = setMessageString(sData, EncodeBase64(annotation_item.Contents))
                    sData = sData + Form.PdfFileName + ChrW(1)
                    sData = sData + CStr(Form.PdfPageView1.PageNumber)
                    If (isSendBroadcastMsg) Then
                        Call sendBroadcastMessage("annotation-ellipse-modify", sData)
                    End If

                    If (ButtonItem_recaction.Checked) Then
                        Call writeRecData(0, "annotation-ellipse-modify," + sData + "," + my_room + "," + g_group)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each time the popup opens, the first sub-item's text is reset to COLORPICKER_1.
    ''' </summary>
    Private Sub ColorPicker_Line_PopupOpen(ByVal sender As System.Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ColorPicker_Line.PopupOpen
        ColorPicker_Line.SubItems(0).Text = My.Resources.COLORPICKER_1
        ' The "no line" item is added only while the sub-item count equals 10.
        ' Adding it raises the count to 11, so reopening the popup never adds a second copy.
        If (ColorPicker_Line.SubItems.Count = 10) Then
            ' The new item is assigned to the ColorPicker_Line_ButtonItem field. Because a Handles
            ' clause needs a WithEvents field, ColorPicker_Line_ButtonItem_Click is attached at
            ' this assignment.
            ColorPicker_Line_ButtonItem = New DevComponents.DotNetBar.ButtonItem
            ColorPicker_Line_ButtonItem.Text = My.Resources.COLORPICKER_NOLINE
            ColorPicker_Line_ButtonItem.BeginGroup = True
            ColorPicker_Line.SubItems.Add(ColorPicker_Line_ButtonItem)
        End If
    End Sub
    ''' <summary>
    ''' "No line" sets SelectedColor to the default Color value, then runs the line colour handler
    ''' directly. That handler ignores its event arguments, so passing Nothing is fine.
    ''' convertColorToPDFRgbColor decides what the empty colour becomes.
    ''' </summary>
    Private Sub ColorPicker_Line_ButtonItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPicker_Line_ButtonItem.Click
        ColorPicker_Line.SelectedColor = New System.Drawing.Color
        ColorPicker_Line_Click(ColorPicker_Line, Nothing)
    End Sub
End Class
