Imports System.Xml
Imports DevComponents.DotNetBar.TabStrip
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports Xceed.Compression

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


#Region "Download"
    ''' <summary>
    ''' Fetches version.xml from the given base URL, reads it as a stream of XML nodes, and compares
    ''' each module element against this program. If any module entry whose name attribute matches
    ''' the executable's file name has a version attribute that differs from the running assembly's
    ''' file version, one notice is shown after the scan. Any failure, including network or XML
    ''' errors, is caught and ignored, so the check never interrupts the caller.
    ''' </summary>
    Private Function Download_Module(ByVal url As String) As Boolean
        Dim version As Boolean = False
        Dim attrName As String = ""
        Dim us As Boolean
        Dim ver As FileVersionInfo = FileVersionInfo.GetVersionInfo( _
               System.Reflection.Assembly.GetExecutingAssembly().Location)

        ' Only the file name is kept, so "C:\app\lorvaDex.exe" becomes "lorvaDex.exe", which must
        ' equal the name attribute exactly (case-sensitive) to match.
        Dim module_name As String = System.IO.Path.GetFileName(System.Windows.Forms.Application.ExecutablePath)


        Dim response As HttpWebResponse = Nothing
        Try
            Dim request As HttpWebRequest = CType(WebRequest.Create(url & "version.xml"), HttpWebRequest)
            response = CType(request.GetResponse(), HttpWebResponse)
            Dim reader As XmlReader

            Dim xmlStream As Stream = response.GetResponseStream()
            reader = XmlReader.Create(xmlStream)
            While reader.Read()
                If reader.NodeType = XmlNodeType.Element Then
                    ' Element names are compared exactly, so only elements named "module" in lower
                    ' case are examined; attributes are read with GetAttribute while the reader is
                    ' still positioned on the element.
                    If reader.Name = "module" Then
                        reader.ReadAttributeValue()
                        attrName = reader.GetAttribute("name")
                        If module_name = attrName Then
                            If reader.GetAttribute("version") <> ver.FileVersion Then
                                version = True
                            End If
                        End If
                    End If
                End If
            End While

            ' The stream and reader are closed only on the success path; the Finally block closes
            ' the response in every case.
            xmlStream.Close()
            reader.Close()

            ' The message is shown once after the scan, even if several matching entries differ,
            ' because the flag is only ever set to True.
            If version Then
                ' setLocale runs before the resource string is read, so the notice can use the
                ' current locale's text.
                setLocale()
                MsgBox(String.Format(My.Resources.MSG_INFO_NEWVERSION, oTitle), vbOKOnly, oTitle)

            End If
        Catch ex As Exception

        Finally
            If response IsNot Nothing Then response.Close()
        End Try
        Return us
    End Function





    ''' <summary>
    ''' First step of the asynchronous download started by Download_PDF: it completes the HTTP
    ''' response and primes the shared progress fields that the polling loop reads. It then starts
    ''' the first chunked read, handing the response stream to ReadCallback as the state object.
    ''' </summary>
    Private Sub ResponseCallback(ByVal ar As IAsyncResult)
        Dim myHttpRequest As HttpWebRequest = CType(ar.AsyncState, HttpWebRequest)
        Try
            Dim myHttpResponse As HttpWebResponse = CType(myHttpRequest.EndGetResponse(ar), HttpWebResponse)
            ' ContentLength is copied as reported by the server and becomes the progress bar
            ' maximum in Download_PDF.
            responseLength = myHttpResponse.ContentLength
            responseSize = 0
            responseLastModified = myHttpResponse.LastModified
            Dim responseStream As Stream = myHttpResponse.GetResponseStream()
            ' The whole body is accumulated in memory and written to disk only when the stream
            ' ends.
            requestData = New MemoryStream()
            ' VB array bounds are inclusive, so this buffer holds 10241 bytes, and every read
            ' requests that full length.
            bufferData = New Byte(10240) {}
            Dim asyncread As IAsyncResult = responseStream.BeginRead(bufferData, 0, bufferData.Length, _
            AddressOf ReadCallback, responseStream)
        Catch wex As WebException
            MsgBox(My.Resources.MSG_HTTP_FILETRANSFER_ERR & wex.Status, vbOKOnly, oTitle)
            ' Setting the file name to Nothing is the failure signal: Download_PDF checks it after
            ' the wait loop ends and returns False.
            responseData_filename = Nothing
            ' Clearing responseWait ends the polling loop in Download_PDF; without it the UI
            ' thread would keep waiting.
            responseWait = False
        End Try
    End Sub
    ''' <summary>
    ''' Repeated for each chunk: it appends the bytes just read to the shared memory stream and
    ''' immediately starts the next read with this same callback, forming a chain. All state it
    ''' touches is in shared fields set up by ResponseCallback.
    ''' </summary>
    Private Shared Sub ReadCallback(ByVal ar As IAsyncResult)
        Dim responseStream As Stream = CType(ar.AsyncState, Stream)
        Try
            Dim bytesRead As Integer = responseStream.EndRead(ar)
            ' A read of zero bytes marks the end of the stream; any positive count is appended and
            ' the chain continues.
            If bytesRead > 0 Then
                requestData.Write(bufferData, 0, bytesRead)
                ' responseSize grows by the actual byte count, so a 25000-byte body read in chunks
                ' of 10241, 10241 and 4518 ends at 25000, matching responseLength when the server
                ' reported it.
                responseSize += bytesRead
                Dim asynchronousResult As IAsyncResult = responseStream.BeginRead(bufferData, 0, bufferData.Length(),
                AddressOf ReadCallback, responseStream)
            Else

                ' The network stream is closed before the file write, so the connection is
                ' released even if creating the file fails.
                responseStream.Close()

                ' Write the data to a file.
                Dim fs As FileStream = _
                   New FileStream(responseData_filename, FileMode.Create, FileAccess.Write)
                ' The file is closed even if writing fails; an exception from WriteTo then falls
                ' to the outer Catch, which reports failure through the file name.
                Try
                    requestData.WriteTo(fs)
                Finally
                    fs.Close()
                End Try
                requestData.Close()
                requestData.Dispose()
                bufferData = Nothing
                requestData = Nothing
                System.GC.Collect()
                ' responseWait is cleared only after the file has been fully written and closed,
                ' so when Download_PDF leaves its loop, the file on disk is complete.
                responseWait = False
                System.GC.Collect()
            End If
        Catch ex As Exception
            responseStream.Close()
            responseData_filename = Nothing
            responseWait = False
        End Try
    End Sub
    ''' <summary>
    ''' Downloads url_pdf to pdf_fileName with the stored credentials, blocking the caller while
    ''' keeping the UI responsive, then prepares the result as a hidden temporary file. Returns
    ''' False when the transfer fails or a web error is raised while starting it. Zip downloads are
    ''' extracted and the extracted content ends up under the .tmp name. The returned path is not
    ''' given back; callers must derive it the same way.
    ''' </summary>
    Private Function Download_PDF(ByVal url_pdf As String, ByVal pdf_fileName As String, ByVal base_pdf_name As String) As Boolean
        Dim zip As ZipArchive
        Dim copyFiles() As AbstractFile
        Dim destinationFolder As DiskFolder
        Dim ar As IAsyncResult
        Dim attr As FileAttributes
        Try
            Dim request As HttpWebRequest = CType(WebRequest.Create(url_pdf), HttpWebRequest)
            request.Credentials = New NetworkCredential(userName, password)
            ' Both shared fields must be set before BeginGetResponse, because the callbacks may
            ' run and change them at any time after that call.
            responseWait = True
            responseData_filename = pdf_fileName
            ProgressBarItem1.Value = 0
            ar = request.BeginGetResponse(New AsyncCallback(AddressOf ResponseCallback), request)
            ' Polls every 100 ms. DoEvents lets the window repaint and handle input while the
            ' callbacks run on other threads. The progress bar is refreshed from the shared
            ' counters on each pass.
            While responseWait
                ProgressBarItem1.Maximum = responseLength
                ProgressBarItem1.Value = responseSize
                Application.DoEvents()
                System.Threading.Thread.Sleep(100)
            End While
            ' Nothing here means one of the callbacks reported a failure; its message has already
            ' been shown.
            If responseData_filename Is Nothing Then Return False
            ProgressBarItem1.Value = responseLength
            Application.DoEvents()
            ' Matches ".zip" anywhere after the first character, so "a.zip" and "a.zip.part" both
            ' take this branch, while a name starting with ".zip" does not.
            If pdf_fileName.IndexOf(".zip") > 0 Then
                Xceed.Zip.Licenser.LicenseKey = "YOUR-XCEED-ZIP-LICENSE-KEY"

                Dim inputFile As New DiskFile(pdf_fileName)

                zip = New ZipArchive(inputFile)
                ' A password is applied only when one is configured; an empty string leaves the
                ' archive read without decryption.
                If zippassword <> "" Then
                    zip.DefaultDecryptionPassword = zippassword
                End If
                ' The file list is captured before extraction so the loop below can find each
                ' extracted file by its name inside the archive.
                copyFiles = zip.GetFiles(True, New NameFilter("*.*"))
                destinationFolder = New DiskFolder(IO.Path.GetDirectoryName(pdf_fileName))
                ' Extraction goes into the folder of the downloaded archive, using m_events for
                ' progress events, with the matching filter applied recursively.
                zip.CopyFilesTo(m_events, "Extracting", destinationFolder, True, True, New NameFilter("*.*"))

                ' With a local cache configured, the downloaded archive is kept under
                ' base_pdf_name, replacing any older copy. Otherwise it is deleted, since its
                ' contents are now extracted.
                If localcash <> "" Then
                    If File.Exists(base_pdf_name) Then File.Delete(base_pdf_name)
                    Rename(pdf_fileName, base_pdf_name)
                Else
                    File.Delete(pdf_fileName)
                End If
                ' From here pdf_fileName names the extracted document: "C:\t\doc.zip" becomes
                ' "C:\t\doc.tmp", and each extracted file is renamed to that path.
                pdf_fileName = Path.ChangeExtension(pdf_fileName, ".tmp")
                Dim fileitem As AbstractFile
                For Each fileitem In copyFiles
                    Rename(IO.Path.GetDirectoryName(pdf_fileName) & "\" & Path.GetFileName(fileitem.FullName), pdf_fileName)
                Next
            ElseIf localcash <> "" Then
                ' Non-zip downloads stay at pdf_fileName; a copy goes to base_pdf_name only when a
                ' local cache is configured.
                FileCopy(pdf_fileName, base_pdf_name)
            End If
            attr = File.GetAttributes(pdf_fileName)
            ' The existing attributes are kept and Hidden, System and NotContentIndexed are added,
            ' so the working file stays out of normal folder views and search indexing.
            File.SetAttributes(pdf_fileName, attr Or FileAttributes.Hidden Or FileAttributes.System Or FileAttributes.NotContentIndexed)
            ' Registered in g_tempfiles so the file is tracked with the session's other temporary
            ' files.
            g_tempfiles.Add(pdf_fileName)
            Return True
        Catch ex As WebException
            ' For HTTP protocol errors the server's status code and description are placed into
            ' the message; other web errors show the resource string as is.
            If ex.Status = WebExceptionStatus.ProtocolError Then
                Dim response As HttpWebResponse = CType(ex.Response, HttpWebResponse)
                MessageBox.Show(String.Format(My.Resources.MSG_ERR_EKITSERVER1, response.StatusCode, response.StatusDescription), oTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(My.Resources.MSG_ERR_EKITSERVER1, oTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Decrypts fileName with DES into outFileName, creating or overwriting it. The key string is
    ''' UTF-8 encoded, and both the key and the IV are produced from those same bytes by
    ''' ResizeBytesArray, sized to the provider's key and IV lengths.
    ''' </summary>
    Private Sub DecryptFile(ByVal fileName As String, ByVal outFileName As String, ByVal key As String)
        Dim DES As New DESCryptoServiceProvider
        Dim keyBytes() As Byte
        keyBytes = System.Text.UTF8Encoding.UTF8.GetBytes(key)
        DES.Key = ResizeBytesArray(keyBytes, DES.Key.Length)
        DES.IV = ResizeBytesArray(keyBytes, DES.IV.Length)
        Dim Desdencrypt As ICryptoTransform = DES.CreateDecryptor()
        Dim buffer() As Byte
        Dim fsread As New System.IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
        Dim cyptostreamDe As New CryptoStream(fsread, Desdencrypt, CryptoStreamMode.Read)

        Dim fsdecr As New System.IO.FileStream(outFileName, IO.FileMode.Create, IO.FileAccess.Write)
        ' ReDim with upper bound 255 gives a 256-byte buffer; the plaintext is copied through it
        ' in chunks.
        ReDim buffer(255)
        Dim read As Integer = 0
        Try
            Do
                ' Read returns fewer bytes than requested near the end and 0 once the stream is
                ' exhausted, which ends the loop; only the count actually read is written.
                read = cyptostreamDe.Read(buffer, 0, buffer.Length)
                If read > 0 Then fsdecr.Write(buffer, 0, read)
            Loop Until read <= 0
        Finally
            fsdecr.Close()
            fsread.Close()
            cyptostreamDe.Close()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Switches the active document to the note layout and keeps both copies of each view button
    ''' (main and secondary) in matching check states. When the viewer is admin with sync on, the
    ''' change is broadcast, but only for real clicks: callers passing Nothing for e skip the
    ''' broadcast. Recording happens whenever recording is checked.
    ''' </summary>
    Private Sub ButtonItem_ViewNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_ViewNote.Click, ButtonItem_ViewNote2.Click
        ButtonItem_ViewPdf.Checked = False
        ButtonItem_ViewPdf2.Checked = False
        ButtonItem_ViewNote.Checked = True
        ButtonItem_ViewNote2.Checked = True
        ButtonItem_ViewTab.Checked = False
        ButtonItem_ViewTab2.Checked = False

        Dim newForm As FormDocument
        newForm = GetFormDocument()
        If newForm Is Nothing Then Exit Sub
        newForm.ViewMode = "viewnote"
        ' The upper pane takes 70% of the container height, for example 350 of 500 pixels, and the
        ' side panel is collapsed to 0.
        newForm.SplitContainer1.SplitterDistance = newForm.SplitContainer1.Height * 0.7
        newForm.SplitContainer2.SplitterDistance = 0

        If (viewer_admin = True And CheckBoxItem_Sync.Checked = True) Then
            If Not e Is Nothing Then
                sendBroadcastMessage("view-note", newForm.PdfFileName)
            End If
        End If
        If ButtonItem_recaction.Checked = True Then
            ' Recorded entries are comma-separated: action, document file name, room, group.
            writeRecData(0, "view-note," & newForm.PdfFileName & "," & my_room & "," & g_group)
        End If
        ' ViewMenu.Tag holds the current view as a number: 0 tab, 1 pdf, 2 note.
        ButtonItem_ViewMenu.Tag = 2
        ButtonItem_ViewMenu.Image = ButtonItem_ViewNote.Image
    End Sub

    ''' <summary>
    ''' Same pattern as the note view, but the upper pane gets the full container height and the
    ''' side panel is collapsed, leaving only the PDF.
    ''' </summary>
    Private Sub ButtonItem_ViewPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_ViewPdf.Click, ButtonItem_ViewPdf2.Click
        ButtonItem_ViewPdf.Checked = True
        ButtonItem_ViewPdf2.Checked = True
        ButtonItem_ViewNote.Checked = False
        ButtonItem_ViewNote2.Checked = False
        ButtonItem_ViewTab.Checked = False
        ButtonItem_ViewTab2.Checked = False

        Dim newForm As FormDocument
        newForm = GetFormDocument()
        If newForm Is Nothing Then Exit Sub
        newForm.ViewMode = "viewpdf"
        newForm.SplitContainer1.SplitterDistance = newForm.SplitContainer1.Height
        newForm.SplitContainer2.SplitterDistance = 0
        If (viewer_admin = True And CheckBoxItem_Sync.Checked = True) Then
            If Not e Is Nothing Then
                sendBroadcastMessage("view-pdf", newForm.PdfFileName)
            End If
        End If
        If ButtonItem_recaction.Checked = True Then
            writeRecData(0, "view-pdf," & newForm.PdfFileName & "," & my_room & "," & g_group)
        End If
        ButtonItem_ViewMenu.Tag = 1
        ButtonItem_ViewMenu.Image = ButtonItem_ViewPdf.Image
    End Sub

    ''' <summary>
    ''' Opens the options dialog modally; it receives this form so it can act on the main window.
    ''' </summary>
    Private Sub ButtonItem_Option_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Option.Click

        Dim frmOption As New FormOption
        frmOption.frmForm1 = Me

        frmOption.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Shows the active document full screen on the monitor returned by getMonitorPostion, which is
    ''' used as an index into Screen.AllScreens. The full-screen form shows the same PdfDocument
    ''' object rather than a copy and starts on the current page in pan mode. Unlike the view
    ''' switches, the broadcast here is not limited to calls that pass an event argument.
    ''' </summary>
    Private Sub ButtonItem_FullScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_FullScreen.Click, ButtonItem_FullScreen_2.Click


        Dim newForm As FormDocument
        newForm = GetFormDocument()
        If newForm Is Nothing Then Exit Sub

        Dim monitor As Integer = getMonitorPostion()
        full = New FormFull()
        full.frmForm1 = Me
        full.Screen_No = monitor
        full.WindowState = FormWindowState.Normal
        full.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' Bounds, position and size are all set from the same screen rectangle with no border, so
        ' the form covers that whole monitor.
        full.Bounds = Screen.AllScreens(monitor).Bounds
        full.Left = Screen.AllScreens(monitor).Bounds.Left
        full.Top = Screen.AllScreens(monitor).Bounds.Top
        full.Width = Screen.AllScreens(monitor).Bounds.Width
        full.Height = Screen.AllScreens(monitor).Bounds.Height

        full.PdfPageView1.Document = newForm.PdfDocument1
        full.PdfPageView1.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.FitBoth
        full.PdfPageView1.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.SinglePageView
        full.PdfPageView1.PageNumber = newForm.PdfPageView1.PageNumber
        full.PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.Pan
        full.newForm = newForm

        If viewer_admin = True And CheckBoxItem_Sync.Checked = True Then
            sendBroadcastMessage("control-fullscreen", newForm.PdfFileName)
        End If
        If ButtonItem_recaction.Checked = True Then
            writeRecData(0, "control-fullscreen," & newForm.PdfFileName & "," & my_room & "," & g_group)
        End If

        ' ShowDialog blocks until the full-screen form is closed.
        full.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Switches the active document into highlight insertion. Other tool buttons are cleared first
    ''' so only this one appears checked; the cursor and status text show the mode.
    ''' </summary>
    Private Sub ButtonItem_HieghLight2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_HieghLight2.Click
        Reset_Button_Checked()
        ButtonItem_HieghLight2.Checked = True

        Dim newForm As FormDocument
        newForm = GetFormDocument()
        If newForm Is Nothing Then Exit Sub
        newForm.PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.InsertHighlight
        newForm.PdfPageView1.Cursor = New Cursor(My.Resources.Icon6.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKHIEGHLIGHT
    End Sub


    ''' <summary>
    ''' Shared handler for the three stamp buttons. sender is read late-bound by its Name to choose
    ''' the stamp icon stored in g_stampmode. The mode and the button's check state are set even
    ''' when no document is open, since the exit comes after them.
    ''' </summary>
    Private Sub ButtonItem_Stampn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Stamp1.Click, ButtonItem_Stamp2.Click, ButtonItem_Stamp3.Click
        Reset_Button_Checked()
        If sender.name = "ButtonItem_Stamp1" Then
            g_stampmode = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.telnoNorStamp1
            ButtonItem_Stamp1.Checked = True
        End If
        If sender.name = "ButtonItem_Stamp2" Then
            g_stampmode = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.telnoNorStamp2
            ButtonItem_Stamp2.Checked = True
        End If
        If sender.name = "ButtonItem_Stamp3" Then
            g_stampmode = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.telnoNorStamp3
            ButtonItem_Stamp3.Checked = True
        End If


        Dim newForm As FormDocument
        newForm = GetFormDocument()
        If newForm Is Nothing Then Exit Sub
        newForm.PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.InsertStamp
        newForm.PdfPageView1.Cursor = New Cursor(My.Resources.Icon4.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKSTAMP
    End Sub

    ''' <summary>
    ''' Adds a stamp annotation at a fixed spot on the current page, using the image of the matching
    ''' custom button as its appearance, and then rebuilds that page's annotation cache. It then
    ''' serialises the stamp for sync and recording. It has no Handles clause, so it runs only when
    ''' called directly with a sender whose Name is one of the stamp buttons.
    ''' </summary>
    Private Sub ButtonItem_Stampn_Clickx(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim newForm As FormDocument
        newForm = GetFormDocument()
        If newForm Is Nothing Then Exit Sub

        Dim annotationStamp As New O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation
        annotationStamp.Author = g_username
        If sender.name = "ButtonItem_Stamp1" Then
            annotationStamp.IconName = "telnoNorStamp1"
            annotationStamp.Appearance = New O2S.Components.PDFView4NET.Annotations.PDFImageAppearance(CType(ButtonItem_custom1.ImageSmall, System.Drawing.Bitmap))
            annotationStamp.Icon = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.telnoNorStamp1
        End If
        If sender.name = "ButtonItem_Stamp2" Then
            annotationStamp.IconName = "telnoNorStamp2"
            annotationStamp.Appearance = New O2S.Components.PDFView4NET.Annotations.PDFImageAppearance(CType(ButtonItem_custom2.ImageSmall, System.Drawing.Bitmap))
            annotationStamp.Icon = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.telnoNorStamp2
        End If
        If sender.name = "ButtonItem_Stamp3" Then
            annotationStamp.IconName = "telnoNorStamp3"
            annotationStamp.Appearance = New O2S.Components.PDFView4NET.Annotations.PDFImageAppearance(CType(ButtonItem_custom3.ImageSmall, System.Drawing.Bitmap))
            annotationStamp.Icon = O2S.Components.PDFView4NET.Annotations.PDFStampAnnotationIcon.telnoNorStamp3
        End If
        annotationStamp.Opacity = 100
        annotationStamp.Subject = My.Resources.TEXT_STAMP

        ' Fixed rectangle: lower-left corner (50, 700), 90 wide and 30 high, so the upper-right
        ' corner is at (140, 730).
        Dim rc As New O2S.Components.PDFView4NET.PDFRectangle
        rc.LLX = 50
        rc.LLY = 700
        rc.Width = 90
        rc.Height = 30
        annotationStamp.PDFRectangle = rc
        annotationStamp.Contents = ""

        newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Add(annotationStamp)
        ' The document is marked as changed immediately after the annotation is added.
        Document_Change(True, newForm)

        Dim i As Integer
        ' The whole cache row for the current page is refreshed from the page's annotation list,
        ' not just the new entry. Index i in all_annotation follows the annotation order on the
        ' page, and the count is stored afterwards.
        For i = 0 To newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count - 1
            Dim m_annotation As O2S.Components.PDFView4NET.Annotations.PDFAnnotation = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations(i)
            newForm.all_annotation(newForm.PdfPageView1.PageNumber, i).ID = m_annotation.ID
            newForm.all_annotation(newForm.PdfPageView1.PageNumber, i).Type = m_annotation.Type
            newForm.all_annotation(newForm.PdfPageView1.PageNumber, i).annotation = m_annotation
        Next
        newForm.all_annotation_cnt(newForm.PdfPageView1.PageNumber) = newForm.PdfDocument1.Pages(newForm.PdfPageView1.PageNumber).Annotations.Count

        Dim sendViewer As Boolean
        sendViewer = viewer_admin And CheckBoxItem_Sync.Checked
        ' The message is built only when it will be sent or recorded.
        If sendViewer Or ButtonItem_recaction.Checked Then
            Dim value As String
            ' Fields are joined by Chr(1), so a receiver must split them in this exact order.
            ' Free-text fields go through EncodeBase64, which keeps commas and separators in them
            ' from breaking the message.
            value = EncodeBase64(annotationStamp.Author) + Chr(1)
            value = value & ColorToHext(annotationStamp.Color) + Chr(1)
            value = value & annotationStamp.CreationDate & Chr(1)
            value = value & annotationStamp.Flags & Chr(1)
            value = value & annotationStamp.Icon & Chr(1)
            value = value & annotationStamp.IconName + Chr(1)
            value = value & annotationStamp.ModifiedDate & Chr(1)
            value = value & annotationStamp.Opacity & Chr(1)
            value = value & annotationStamp.Rotation & Chr(1)
            value = value & EncodeBase64(annotationStamp.Subject) + Chr(1)
            value = value & rc.LLX & Chr(1)
            value = value & rc.LLY & Chr(1)
            value = value & rc.URX & Chr(1)
            value = value & rc.URY & Chr(1)
            value = value & rc.Height & Chr(1)
            value = value & rc.Width & Chr(1)
            value = value & EncodeBase64(annotationStamp.Contents) + Chr(1)
            ' The file name is the last field, added with no trailing separator.
            value = value & newForm.PdfFileName

            If sendViewer Then
                sendBroadcastMessage("annotation-stamp", value)
            End If
            If ButtonItem_recaction.Checked = True Then
                ' The recorded line wraps the Chr(1)-separated value in the usual comma format:
                ' action, value, room, group.
                writeRecData(0, "annotation-stamp," & value & "," & my_room & "," & g_group)
            End If
        End If
        ' Makes the document's second tab visible once an annotation exists.
        newForm.TabItem2.Visible = True
    End Sub
    ''' <summary>
    ''' Saves every open document and minutes window by activating each one in turn and calling the
    ''' save handler with this button as sender and Nothing for e. Activation comes first so each
    ''' window is the active child when the handler runs; the previously active child is reactivated
    ''' at the end.
    ''' </summary>
    Private Sub ButtonItem_QuickSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_QuickSaveAll.Click
        Dim newForm As System.Windows.Forms.Form
        Dim activeForm As System.Windows.Forms.Form = Me.ActiveMdiChild

        For Each newForm In Me.MdiChildren
            ' Children are matched by their Name property; windows with any other name are
            ' skipped.
            If newForm.Name = "FormDocument" Then
                newForm.Activate()
                ButtonItem_Save_Click(ButtonItem_QuickSaveAll, Nothing)
            End If
            If newForm.Name = "FormMinutes" Then
                newForm.Activate()
                ButtonItem_Save_Click(ButtonItem_QuickSaveAll, Nothing)
            End If
        Next
        If activeForm IsNot Nothing Then activeForm.Activate()
        LabelItem_Status.Text = My.Resources.STATUS_ALLSAVE
    End Sub

    ''' <summary>
    ''' Switches to the tab layout: the side panel width is a fixed fraction of the main window's
    ''' client width (1480 pixels gives 360), and the upper pane takes 70% of the height.
    ''' Broadcasting and recording follow the same rules as the other view switches.
    ''' </summary>
    Private Sub ButtonItem_ViewTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_ViewTab.Click, ButtonItem_ViewTab2.Click
        ButtonItem_ViewTab.Checked = True
        ButtonItem_ViewTab2.Checked = True
        ButtonItem_ViewNote.Checked = False
        ButtonItem_ViewNote2.Checked = False
        ButtonItem_ViewPdf.Checked = False
        ButtonItem_ViewPdf2.Checked = False

        Dim newForm As FormDocument
        newForm = GetFormDocument()
        If newForm Is Nothing Then Exit Sub
        newForm.ViewMode = "viewtab"

        newForm.SplitContainer2.SplitterDistance = 0.24324324324324326 * Me.ClientSize.Width
        newForm.SplitContainer1.SplitterDistance = newForm.SplitContainer1.Height * 0.7

        If (viewer_admin = True And CheckBoxItem_Sync.Checked = True) Then
            If Not e Is Nothing Then
                sendBroadcastMessage("view-tab", newForm.PdfFileName)
            End If
        End If

        If ButtonItem_recaction.Checked = True Then
            writeRecData(0, "view-tab," & newForm.PdfFileName & "," & my_room & "," & g_group)
        End If

        ButtonItem_ViewMenu.Tag = 0
        ButtonItem_ViewMenu.Image = ButtonItem_ViewTab.Image
    End Sub

    ''' <summary>
    ''' Clears search results on the active document's viewer; it does nothing when no document is
    ''' open.
    ''' </summary>
    Private Sub ButtonItem_ClsFind_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItem_ClsFind.Click, ButtonItem_ClsFind2.Click
        Dim newForm As FormDocument
        newForm = GetFormDocument()
        If newForm Is Nothing Then Exit Sub
        newForm.PdfPageView1.ClearSearch()
    End Sub

End Class
