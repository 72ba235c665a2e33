Option Strict Off

Imports System.ComponentModel

Imports System.Net

Imports System.Xml
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDF4NET
imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors


Imports ZedGraph
Imports System.Xml.Serialization

Imports Xceed.FileSystem
Imports Xceed.Zip
Imports Xceed.Compression
Imports Xceed.Compression.Formats

Imports System.IO

Imports System.Text
Imports System.Security.Cryptography

Imports EventSource4Net
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm



    ''' <summary>
    ''' Sets the background picker's selection to Color.Empty and then calls the picker's own Click
    ''' handler directly. The cleared value therefore goes through the same code path as a colour
    ''' the user picks. The event args are passed as Nothing, so that handler must not rely on them.
    ''' </summary>
    Private Sub ColorPicker_BackColor_ButtonItem_Click(sender As Object, e As System.EventArgs) Handles ColorPicker_BackColor_ButtonItem.Click
        ColorPicker_BackColor.SelectedColor = System.Drawing.Color.Empty
        Call ColorPicker_BackColor_Click(ColorPicker_BackColor, Nothing)
    End Sub

    ''' <summary>
    ''' Does the same for the box-line colour: the selection is set to Color.Empty and then run
    ''' through ColorPicker_BoxLine_Click. The event args are Nothing here as well.
    ''' </summary>
    Private Sub ColorPicker_BoxLine_ButtonItem_Click(sender As Object, e As System.EventArgs) Handles ColorPicker_BoxLine_ButtonItem.Click
        ColorPicker_BoxLine.SelectedColor = System.Drawing.Color.Empty
        Call ColorPicker_BoxLine_Click(ColorPicker_BoxLine, Nothing)
    End Sub

    ''' <summary>
    ''' Resolves this machine's host name through DNS and returns the text form of the first address
    ''' in the result. The address family is not filtered, so the result can be IPv6 as easily as
    ''' IPv4. If DNS returns an empty array, the index on the next lines throws instead of returning
    ''' an empty string.
    ''' </summary>
    Public Function getMyIPAddress() As String
        Dim strHostName As String = System.Net.Dns.GetHostName()
        Dim ipAddress As System.Net.IPAddress() = System.Net.Dns.GetHostAddresses(strHostName)
        Dim strIPAddress As String = ipAddress(ipAddress.GetLowerBound(0)).ToString()
        Return strIPAddress

    End Function

    ''' <summary>
    ''' Toggles a quarter-turn on the page shown in the active document window. page_Rotation holds
    ''' each page's stored rotation in degrees and is only read here, never changed. That lets the
    ''' unchecked branch put the page back exactly as it was.
    ''' </summary>
    Private Sub CheckBoxItem_Rotate90_CheckedChanged(sender As Object, e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles CheckBoxItem_Rotate90.CheckedChanged

        ' Every tool handler here begins by fetching the active document window. When no document
        ' is open, the handler does nothing.
        Dim oFormDocument As FormDocument
        oFormDocument = GetFormDocument()

        If oFormDocument Is Nothing Then Return

        If Me.CheckBoxItem_Rotate90.Checked = True Then
            oFormDocument.rotate90 = True


            ' The page is first set to Clockwise90, and the checks below may override it. All four
            ' checks read the unchanging stored value, so at most one of them matches. For
            ' example, stored 90 gives Clockwise180, and stored 270 wraps around to Clockwise0. A
            ' stored value that is none of 0, 90, 180 or 270 leaves the page at Clockwise90.
            oFormDocument.PdfDocument1.Pages(oFormDocument.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Clockwise90
            If oFormDocument.page_Rotation(oFormDocument.PdfPageView1.PageNumber) = 0 Then
                oFormDocument.PdfDocument1.Pages(oFormDocument.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Clockwise90
            End If
            If oFormDocument.page_Rotation(oFormDocument.PdfPageView1.PageNumber) = 90 Then
                oFormDocument.PdfDocument1.Pages(oFormDocument.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Clockwise180
            End If
            If oFormDocument.page_Rotation(oFormDocument.PdfPageView1.PageNumber) = 180 Then
                oFormDocument.PdfDocument1.Pages(oFormDocument.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Clockwise270
            End If
            If oFormDocument.page_Rotation(oFormDocument.PdfPageView1.PageNumber) = 270 Then
                oFormDocument.PdfDocument1.Pages(oFormDocument.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Clockwise0
            End If

        Else
            oFormDocument.rotate90 = False
            ' Unchecking copies the stored degree value straight back onto the page. Option Strict
            ' Off allows this Integer to be assigned to the rotation enum without a cast.
            oFormDocument.PdfDocument1.Pages(oFormDocument.PdfPageView1.PageNumber).Rotation = oFormDocument.page_Rotation(oFormDocument.PdfPageView1.PageNumber)
        End If

    End Sub

    ''' <summary>
    ''' Switches the active document into free-text mode. Other tool buttons are cleared first so
    ''' that only this one shows as checked. The viewer goes into Select mode with a custom cursor,
    ''' and g_freetextmode is raised as a flag that the code handling page clicks can test.
    ''' </summary>
    Private Sub ButtonItem_Freetext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItem_Freetext.Click
        Dim oFormDocument As FormDocument
        oFormDocument = GetFormDocument()
        If oFormDocument Is Nothing Then
            Exit Sub
        End If

        Reset_Button_Checked()
        ButtonItem_Freetext.Checked = True
        'ボタンの種類
        oFormDocument.PdfPageView1.WorkMode = UserInteractiveWorkMode.Select
        oFormDocument.PdfPageView1.Cursor = New Cursor(My.Resources.Icon3.Handle)
        LabelItem_Status.Text = My.Resources.STATUS_WORKFREETEXT
        g_freetextmode = True
    End Sub

    ''' <summary>
    ''' Fetches from the server the list of courses and their reference PDFs, and lets the user pick
    ''' one in FormServerList. The chosen documents are then opened in new document windows. The
    ''' course viewer types download one zip for the whole course. Other viewer types read a
    ''' per-course XML manifest and download each PDF separately, reusing a local cache when
    ''' allowed.
    ''' </summary>
    Private Sub ButtonItem_RefDoc_Click(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles ButtonItem_RefDoc.Click

        ' With no server URL configured there is nothing to query, so the button does nothing.
        If server_URL = "" Then Exit Sub

        ' If the user is not logged in, the login dialog is shown first. Both a Cancel result and
        ' an OK that still leaves g_iesSucess False stop here, so the request below always runs
        ' with a valid g_iesUserID.
        If g_iesSucess = False Then 'ログインしてないなら
            Dim logindialog As New DialogLogin
            logindialog.frmForm1 = Me
            If logindialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then ' ログイン出来たかどうか？
                logindialog.Dispose()
                Exit Sub
            Else
                'ログイン出来たけど　値が入ってない場合？
                logindialog.Dispose()
                If g_iesSucess = False Then
                    Exit Sub
                End If
            End If
        End If

        ' 初期化
        array_CourseID.Clear()
        ' These arrays are parallel lists filled by the parser below. Index i in each of them
        ' describes the same course, so all of them must be emptied together before a new fill.
        array_CourseName.Clear()
        array_StartDate.Clear()
        array_CourseSchID.Clear()
        array_DocumentFile.Clear()
        array_DocumentTitle.Clear()
        array_Message.Clear()

        ' The list request goes to the base URL with mode=listpdf. Server type 2 instead routes it
        ' through RestViewer.php under the same base.
        Dim requestURL As String = server_URL + "?mode=listpdf"

        If g_servertype = 2 Then
            requestURL = server_URL + "/RestViewer.php?mode=listpdf"
        End If

        Dim postData As New System.Collections.Specialized.NameValueCollection()
        Dim postData2 As New System.Collections.Specialized.NameValueCollection()

        ' The parameters are wrapped into one XML string by MakeRestXML and posted as a single
        ' form field named "xml". The later getpdf request uses the same field name.
        postData2.Add("UserID", g_iesUserID)
        postData2.Add("Documents", "true")
        Try
            postData.Add("xml", MakeRestXML(postData2))
            ' A Nothing reply ends the handler without a message. At this point the cursor has not
            ' been changed yet, so nothing needs resetting.
            Dim returnData As String = HTTPSend_PostData(requestURL, postData, -1)
            If returnData Is Nothing Then Exit Sub

            ' 各 コースについたドキュメントのリスト
            Dim documents As New ArrayList
            Dim dotitles As New ArrayList
            ' Course fields are appended to their arrays in document order. Each Documents element
            ' opens fresh file and title lists, and its end tag stores them. So
            ' array_DocumentFile(i) and array_DocumentTitle(i) hold the i-th Documents block,
            ' which lines up with course i as long as every course carries one such block.
            Dim reader As XmlReader = XmlReader.Create(New System.IO.StringReader(returnData))
            While reader.Read()
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        If reader.Name = "CourseID" Then
                            array_CourseID.Add(reader.ReadString())
                        End If
                        If reader.Name = "CourseName" Then
                            array_CourseName.Add(reader.ReadString())
                        End If
                        If reader.Name = "StartDate" Then
                            array_StartDate.Add(reader.ReadString())
                        End If
                        If reader.Name = "CourseSchID" Then
                            array_CourseSchID.Add(reader.ReadString())
                        End If

                        If reader.Name = "Documents" Then
                            documents = New ArrayList
                            dotitles = New ArrayList
                        End If
                        If reader.Name = "Document" Then
                            ' The file attribute is read before ReadString. ReadString moves the
                            ' reader past the start tag, after which the element's attributes can
                            ' no longer be read.
                            documents.Add(reader.GetAttribute("file"))
                            dotitles.Add(reader.ReadString())
                        End If

                        If reader.Name = "Message" Then
                            array_Message.Add(reader.ReadString())
                        End If

                    Case XmlNodeType.EndElement
                        If reader.Name = "Documents" Then
                            array_DocumentFile.Add(documents)
                            array_DocumentTitle.Add(dotitles)
                        End If


                End Select

            End While
            reader.Close()


            ' Courses are shown only if the server returned at least one CourseID. Otherwise the
            ' else branch shows the server's first Message. The list view is pushed down 30 pixels
            ' to make room for Panel1 while the dialog is open, and its layout is restored after
            ' the dialog closes.
            If array_CourseID.Count > 0 Then
                Using clist As New FormServerList
                clist.frmForm1 = Me
                clist.Panel1.Visible = True
                clist.ListViewEx1.Top = 30
                clist.ListViewEx1.Height = clist.ListViewEx1.Height - 30
                clist.ListViewEx1.Dock = DockStyle.None
                clist.Text = My.Resources.TITLE_REF
                clist.DisplayListView()
                LabelItem_Status.Text = My.Resources.STATUS_COMMENT_LIST
                clist.ColumnHeader5.Text = My.Resources.TEXT_STARTDATE
                clist.ShowDialog(Me)
                clist.Panel1.Visible = False
                clist.ListViewEx1.Top = 0
                clist.ListViewEx1.Height = clist.ListViewEx1.Height + 30
                clist.ListViewEx1.Dock = DockStyle.Fill
                LabelItem_Status.Text = ""
                Application.DoEvents()

                If clist.ListViewEx1.SelectedItems Is Nothing Then Exit Sub

                '1つを選んで開く
                If clist.ListViewEx1.SelectedItems.Count = 1 Then
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    ' The selected item's Tag holds the index into the parallel course arrays
                    ' filled above.
                    Dim index As Integer = CInt(clist.ListViewEx1.SelectedItems(0).Tag)
                    ' The meeting's own course IDs are saved before the globals are switched to
                    ' the chosen course. Only the non-course branch further down writes them back.
                    Dim meeting_courseid As String = g_courseid
                    Dim meeting_courseschid As String = g_courseschid
                    g_courseid = CStr(array_CourseID(index))    'ここがコーsスID
                    g_coursename = CStr(array_CourseName(index))
                    g_courseschid = CStr(array_CourseSchID(index))

                    ' 特定のファイルをPDF参照プレビューした場合にファイル名をセットする
                    g_coursefile = ""

                    ' If the dialog did not record a course ID, the document to open is found by
                    ' matching the title in the selected row's second column against this course's
                    ' title list. The matching file name goes into g_coursefile, and if titles
                    ' repeat, the last match wins. An empty g_coursefile means that every document
                    ' of the course is opened.
                    If clist.selected_CourseID = "" Then    ' そのコースIDをクリックしてPDFプレビューしたときにその値を参照ボタンでは代入しておく
                        For i As Integer = 0 To (CType(array_DocumentFile(index), ArrayList)).Count - 1
                            Dim z As String = CType(array_DocumentTitle(index), ArrayList)(i)
                            If clist.ListViewEx1.SelectedItems(0).SubItems(1).Text = z Then
                                g_coursefile = CType(array_DocumentFile(index), ArrayList)(i)
                            End If
                        Next
                    End If

                    ' Course viewer types fetch the whole course as a single zip via mode=getpdf.
                    ' It is extracted into a folder named after the course ID under g_ekitpath.
                    If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then

                        Dim get_url As String = server_URL + "?mode=getpdf"
                        If g_servertype = 2 Then
                            get_url = server_URL + "/RestViewer.php?mode=getpdf"
                        End If
                        Dim s As New WebClient()

                        Dim arguments As New System.Collections.Specialized.NameValueCollection()
                        ' When g_ProxySetting is False the explicitly configured g_Proxy is used.
                        ' Otherwise the system default proxy applies.
                        If g_ProxySetting = False Then
                            s.Proxy = g_Proxy
                        Else
                            s.Proxy = WebRequest.DefaultWebProxy
                        End If

                        ' Without a configured locale, the server is asked for Japanese.
                        If g_Locale = "" Then
                            s.Headers.Add("Accept-Language", "ja")
                        Else
                            s.Headers.Add("Accept-Language", g_Locale)
                        End If

                        ' The request body is an XMLData element carrying the user, course and
                        ' schedule IDs. It is posted in the "xml" form field.
                        Dim xmlString As New System.IO.StringWriter()
                        Dim xwriter As New XmlTextWriter(xmlString)
                        xwriter.WriteStartDocument()
                        xwriter.WriteStartElement("XMLData")
                        writeElement(xwriter, "UserID", g_iesUserID)        'iESユーザID
                        writeElement(xwriter, "CourseID", g_courseid)       'iStudyコースID
                        writeElement(xwriter, "CourseSchID", g_courseschid) 'IESコーススケジュールID
                        xwriter.WriteEndElement()
                        xwriter.WriteEndDocument()
                        xwriter.Flush()
                        xwriter.Close()

                        If Not System.IO.Directory.Exists(g_ekitpath & g_courseid) Then
                            System.IO.Directory.CreateDirectory(g_ekitpath & g_courseid)
                        End If

                        ' WebClient
                        Try
                            arguments.Add("xml", xmlString.ToString())
                            ' 応答データが返される

                            Dim responseData As Byte() = s.UploadValues(get_url, arguments)
                            ' 資源を解放する
                            s.Dispose()


                            If responseData Is Nothing = False Then
                                If responseData.Length > 0 Then

                                    Dim fs As New FileStream(g_ekitpath & g_courseid + ".zip", System.IO.FileMode.Create, System.IO.FileAccess.Write)

                                    ' The response is written as the zip file next to the course
                                    ' folder and then extracted into that folder.
                                    For i As Integer = 0 To responseData.Length - 1
                                        fs.WriteByte(responseData(i))
                                    Next
                                    fs.Close()

                                    ' The Xceed Zip licence key is assigned before any archive
                                    ' object is created.
                                    Xceed.Zip.Licenser.LicenseKey = "YOUR-XCEED-ZIP-LICENSE-KEY"


                                    Dim source As New DiskFile(g_ekitpath & g_courseid & ".zip")
                                    Dim iZipArchive As New ZipArchive(source)
                                    Dim destination As New DiskFolder((g_ekitpath + "\" + g_courseid))
                                    iZipArchive.CopyFilesTo(m_events, "Extracting", destination, True, True, New NameFilter("*.*"))

                                    ' Only the downloaded zip is removed here. The extracted files
                                    ' stay until the end of this branch, or for good when caching
                                    ' is on.
                                    System.IO.File.Delete(g_ekitpath & g_courseid & ".zip")

                                End If
                            End If
                        Catch exWeb As WebException
                            ' On a network error the cursor is reset here because Exit Sub skips
                            ' the reset at the end of the handler.
                            MsgBox(exWeb.Message)
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            Exit Sub
                        End Try
                        Application.DoEvents()

                        ' The extracted course folder contains a manifest named after the course
                        ' ID. Each telnoNor_eKit element in it gives a PDF's file name in the
                        ' "file" attribute and its title in "name".
                        Dim reader3 As New XmlTextReader(g_ekitpath & g_courseid + "\" + g_courseid + ".xml")
                        ' Clearing the resolver stops the reader from fetching external DTDs or
                        ' entities that the manifest refers to.
                        reader3.XmlResolver = Nothing
                        Dim filename As String
                        Dim counter As Integer = 0
                        Dim counter2 As Integer = 0

                        g_pdffiles.Clear()
                        g_tempfiles.Clear()
                        While reader3.Read()
                            Select Case reader3.NodeType
                                Case XmlNodeType.Element
                                    If reader3.Name = "telnoNor_eKit" Then
                                        reader3.ReadAttributeValue()
                                        filename = reader3.GetAttribute("file")

                                        ' When one document was chosen, every other manifest entry
                                        ' is skipped.
                                        If g_coursefile <> "" And filename <> g_coursefile Then
                                            Continue While
                                        End If

                                        ' With caching on, the PDF is opened in place inside the
                                        ' course folder. Without it, each PDF is copied to a new
                                        ' temp file first, so that the folder can be deleted after
                                        ' the loop. Both paths record the file in g_tempfiles.
                                        If g_cashe Then
                                            g_pdf_filename = filename
                                            g_filename = (g_ekitpath + g_courseid) + "\" + filename
                                            g_pdffiles.Add(filename)
                                            g_tempfiles.Add(g_filename)
                                        Else

                                            g_pdf_filename = filename
                                            g_filename = System.IO.Path.GetTempFileName
                                            System.IO.File.Copy(g_ekitpath + g_courseid + "\" + filename, g_filename, True)
                                            g_pdffiles.Add(reader3.GetAttribute("file"))
                                            g_tempfiles.Add(g_filename)
                                        End If
                                        g_title = reader3.GetAttribute("name")

                                        If reader3.GetAttribute("default") IsNot Nothing Then
                                            If reader3.GetAttribute("default") = "true" Then
                                                counter2 = counter
                                            End If
                                        End If
                                        counter = counter + 1

                                        ' g_pdf_filename, g_filename and g_title are assigned just
                                        ' before this call for each entry, so every call sees the
                                        ' values of its own entry. Each matching entry therefore
                                        ' opens one document window.
                                        preview_click = False

                                        ButtonItem_New_Click(Nothing, Nothing)

                                    End If

                            End Select
                        End While
                        reader3.Close()

                        ' Without caching, the extracted folder is removed, and the windows keep
                        ' using the temp copies made above.
                        If g_cashe = False Then
                            DeleteDirectory(g_ekitpath + "\" + g_courseid)
                        End If

                        Cursor.Current = System.Windows.Forms.Cursors.Default

                    Else


                        ' Other viewer types read the manifest directly from doc_url plus the
                        ' course ID and ".xml", sending the configured credentials. No zip of the
                        ' whole course is involved.
                        Dim request As System.Net.HttpWebRequest = CType(WebRequest.Create(doc_url + g_courseid + ".xml"),  _
                            System.Net.HttpWebRequest)

                        request.Credentials = New  _
                            System.Net.NetworkCredential(userName, password)

                        Dim response As  _
                            System.Net.HttpWebResponse = CType(request.GetResponse(),  _
                                System.Net.HttpWebResponse)

                        'Get the response stream.
                        Dim responseStream As System.IO.Stream = response.GetResponseStream()

                        Dim reader3 As XmlReader = XmlReader.Create(responseStream)
                        ' The defaults and zips arrays are indexed the same way as g_pdffiles.
                        ' This list is not cleared in this branch, so new entries are appended
                        ' after the ones already there. For example, with 3 earlier entries and 2
                        ' in the manifest, cash is 3, the new flags go to slots 3 and 4, and the
                        ' download loop runs k from 3 to 4.
                        Dim defaults(100) As String
                        Dim zips(100) As String
                        Dim counter As Integer = 0

                        Dim cash As Integer = 0
                        If g_pdffiles.Count > 0 Then
                            cash = g_pdffiles.Count
                        End If

                        Try
                        While reader3.Read()
                            Select Case reader3.NodeType
                                Case XmlNodeType.Element
                                    If reader3.Name = "telnoNor_eKit" Then
                                        reader3.ReadAttributeValue()

                                        If g_coursefile <> "" And reader3.GetAttribute("file") <> g_coursefile Then
                                            Continue While
                                        End If

                                        g_pdffiles.Add(reader3.GetAttribute("file"))
                                        g_titles.Add(reader3.GetAttribute("name"))
                                        ' The fixed 101-slot arrays grow when an index passes
                                        ' their upper bound. For example, index 101 resizes both
                                        ' arrays to 0..101 and keeps the stored values.
                                        If counter + cash > UBound(zips) Then ReDim Preserve defaults(counter + cash), zips(counter + cash)

                                        If (reader3.GetAttribute("default")) IsNot Nothing Then
                                            defaults(counter + cash) = reader3.GetAttribute("default")
                                        End If
                                        If reader3.GetAttribute("zip") IsNot Nothing Then
                                            zips(counter + cash) = reader3.GetAttribute("zip")
                                            If zips(counter + cash) = "true" Then
                                                ' An entry marked zip="true" is stored under its
                                                ' .pdf name, because that is the name the unpacked
                                                ' file is shown under. The download URL built below
                                                ' switches the name back to .zip.
                                                g_pdffiles(g_pdffiles.Count - 1) = g_pdffiles(g_pdffiles.Count - 1).ToString().Replace(".zip", ".pdf")
                                            End If
                                        End If
                                        counter = counter + 1

                                    End If

                            End Select
                        End While
                        Finally
                            ' Finally closes the response stream even when the manifest fails to
                            ' parse. The XmlException is then reported by the outer Catch.
                            responseStream.Close()
                        End Try

                        Dim TempPath As String = System.IO.Path.GetTempPath()
                        ' Temp and cache files go into a subfolder of the temp path named after
                        ' the Base64 of the user name's UTF-8 bytes. This keeps each user's cached
                        ' files apart.
                        Dim digestData As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(g_username))

                        For k As Integer = cash To counter + cash - 1

                            Dim pdf_url As String
                            Dim filename_ As String


                            ' Zipped entries are downloaded by their .zip URL into a random .zip
                            ' name. Plain entries go into a random .tmp name. Server type 2
                            ' inserts the course ID as a folder in the URL.
                            If zips(k) IsNot Nothing And zips(k) = "true" Then
                                pdf_url = doc_url & g_pdffiles(k)
                                If g_servertype = 2 Then
                                    pdf_url = doc_url + g_courseid + "/" & g_pdffiles(k)
                                End If
                                pdf_url = pdf_url.Replace(".pdf", ".zip")

                                filename_ = TempPath + digestData + "\" + System.IO.Path.GetRandomFileName() & ".zip"
                            Else
                                pdf_url = doc_url & g_pdffiles(k)
                                If g_servertype = 2 Then
                                    pdf_url = doc_url + g_courseid + "/" & g_pdffiles(k)
                                End If
                                filename_ = TempPath + digestData + "\" + System.IO.Path.GetRandomFileName() & ".tmp"
                            End If

                            Dim needDL As Boolean = True
                            Dim fullPathCash As String = ""

                            ' An empty localcash turns the cache off. Otherwise it holds a number
                            ' of days. The cache file for an entry has the entry's name with
                            ' .zcash for zipped entries or .cash for plain ones. A cache file last
                            ' written 3 days ago with localcash "7" is reused. CInt throws if
                            ' localcash is not numeric.
                            If localcash <> "" Then
                                If zips(k) IsNot Nothing And zips(k) = "true" Then
                                    fullPathCash = TempPath + digestData + "\" + System.IO.Path.ChangeExtension(g_pdffiles(k), ".zcash")
                                Else
                                    fullPathCash = TempPath + digestData + "\" + System.IO.Path.ChangeExtension(g_pdffiles(k), ".cash")
                                End If

                                If System.IO.File.Exists(fullPathCash) Then

                                    Dim cashedtime As DateTime = File.GetLastWriteTime(fullPathCash)

                                    If DateDiff(DateInterval.Day, cashedtime, Now()) <= CInt(localcash) Then
                                        needDL = False

                                        If System.IO.Path.GetExtension(fullPathCash) = ".cash" Then

                                            ' A plain cached PDF is copied to the random .tmp
                                            ' name. It is then marked hidden, system and not
                                            ' content-indexed.
                                            FileSystem.FileCopy(fullPathCash, filename_)

                                            Dim Attribs As System.IO.FileAttributes
                                            Attribs = System.IO.File.GetAttributes(filename_)
                                            System.IO.File.SetAttributes(filename_, Attribs Or System.IO.FileAttributes.System Or System.IO.FileAttributes.Hidden _
                                                                       Or System.IO.FileAttributes.NotContentIndexed)

                                        End If
                                        If System.IO.Path.GetExtension(fullPathCash) = ".zcash" Then

                                            ' A cached zip is extracted into the same per-user
                                            ' folder, using zippassword when one is set. Each
                                            ' extracted file is then renamed to the entry's random
                                            ' name with .tmp, so the opening step below finds it
                                            ' at the same path a plain entry would use.
                                            Dim rc_key As String = "YOUR-XCEED-ZIP-LICENSE-KEY"
                                            Xceed.Zip.Licenser.LicenseKey = rc_key

                                            Dim source As New DiskFile(fullPathCash)
                                            Dim iZipArchive As New ZipArchive(source)
                                            If zippassword <> "" Then
                                                iZipArchive.DefaultDecryptionPassword = zippassword
                                            End If
                                            Dim sources As AbstractFile() = iZipArchive.GetFiles(True, New NameFilter("*.*"))
                                            Dim destination As New DiskFolder(System.IO.Path.GetDirectoryName(fullPathCash))
                                            iZipArchive.CopyFilesTo(m_events, "Extracting", destination, True, True, New NameFilter("*.*"))

                                            For Each foundFile As AbstractFile In sources
                                                Rename(System.IO.Path.GetDirectoryName(fullPathCash) + "\" + System.IO.Path.GetFileName(foundFile.FullName), System.IO.Path.ChangeExtension(filename_, ".tmp"))
                                                Dim Attribs As System.IO.FileAttributes
                                                Attribs = System.IO.File.GetAttributes(System.IO.Path.ChangeExtension(filename_, ".tmp"))
                                                System.IO.File.SetAttributes(System.IO.Path.ChangeExtension(filename_, ".tmp"), Attribs Or System.IO.FileAttributes.System Or System.IO.FileAttributes.Hidden _
                                                                       Or System.IO.FileAttributes.NotContentIndexed)
                                            Next

                                        End If

                                    End If
                                End If
                            End If

                            ' When no usable cache exists, Download_PDF fetches the file to
                            ' filename_ and is also given the cache path. If it fails, this form
                            ' closes and the loop stops, so the remaining documents are not
                            ' opened.
                            If needDL Then
                                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 関連参照のPDFのダウンロード開始 " + filename_)
                                If Download_PDF(pdf_url, filename_, fullPathCash) = False Then
                                    Me.Close()
                                    Exit For
                                End If

                                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 関連参照のPDFのダウンロード終了 " + filename_)
                            Else
                                ' Cached files are recorded as temp files here. The download
                                ' branch above adds nothing to g_tempfiles.
                                g_tempfiles.Add(System.IO.Path.ChangeExtension(filename_, ".tmp"))

                                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 関連参照のPDFがキャッシュから利用 " + filename_)

                            End If

                            ' The window always opens the .tmp variant of the name. For plain
                            ' entries this is filename_ itself, and for zipped entries it is the
                            ' file renamed there after unpacking.
                            g_pdf_filename = g_pdffiles(k)
                            g_filename = System.IO.Path.ChangeExtension(filename_, ".tmp")
                            g_title = g_titles(k)
                            preview_click = False
                            ButtonItem_New_Click(Nothing, Nothing)

                        Next
                        ' The meeting's own saves stay with the meeting's course.
                        g_courseid = meeting_courseid
                        g_courseschid = meeting_courseschid

                    End If

                End If
                End Using
            Else
                ' When the server returned no courses, its first Message, if any, is shown
                ' instead.
                If array_Message.Count > 0 Then
                    Dim str As String = CStr(array_Message(0))
                    MsgBox(str, MsgBoxStyle.OkOnly, oTitle)
                End If

            End If
        Catch ex As WebException
            ' Only network and XML errors are caught and shown. Any other exception propagates out
            ' of the handler.
            MsgBox(ex.Message)
        Catch ex As XmlException
            MsgBox(ex.Message)
        End Try

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Opens the active document full-screen on the monitor chosen by getMonitorPostion. A
    ''' borderless FormFull is given exactly that screen's bounds. It shares the same PdfDocument1
    ''' object rather than reloading the file, and it starts on the current page in the same work
    ''' mode. ShowDialog blocks until the slide view closes.
    ''' </summary>
    Private Sub ButtonItem_ShowSlide_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItem_ShowSlide.Click
        Dim oFormDocument As FormDocument
        oFormDocument = GetFormDocument()

        If oFormDocument Is Nothing Then Exit Sub

        Dim i As Integer = getMonitorPostion()
        full = New FormFull
        full.frmForm1 = Me
        full.Screen_No = i
        full.WindowState = FormWindowState.Normal
        full.FormBorderStyle = FormBorderStyle.None

        full.Bounds = Screen.AllScreens(i).Bounds
        full.Left = Screen.AllScreens(i).Bounds.Left
        full.Top = Screen.AllScreens(i).Bounds.Top
        full.Width = Screen.AllScreens(i).Bounds.Width
        full.Height = Screen.AllScreens(i).Bounds.Height

        full.PdfPageView1.Document = oFormDocument.PdfDocument1
        full.newForm = oFormDocument
        full.PdfPageView1.ZoomMode = PDFZoomMode.Fit
        full.PdfPageView1.PageDisplayLayout = PDFPageDisplayLayout.SinglePage
        full.PdfPageView1.PageNumber = oFormDocument.PdfPageView1.PageNumber

        full.PdfPageView1.WorkMode = oFormDocument.PdfPageView1.WorkMode
        full.PdfPageView1.ScrollPosition = New Point(0, 100)

        full.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Keeps a single minutes window: it is created on first use or after it has been disposed, and
    ''' otherwise the existing one is shown again. setData("") runs only when the window is created,
    ''' so an existing window keeps its content. If setting MdiParent throws, the error is ignored
    ''' and the window opens on its own.
    ''' </summary>
    Private Sub ButtonItem_Minutes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItem_Minutes.Click
        If formMinutes Is Nothing OrElse formMinutes.IsDisposed Then
            formMinutes = New FormMinutes()
            Try
                formMinutes.MdiParent = Me
            Catch ex As Exception
            End Try
            formMinutes.frmForm1 = Me
            formMinutes.setData("")
            formMinutes.Show()
        Else
            formMinutes.Show()
        End If

    End Sub

End Class
