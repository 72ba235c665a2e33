Imports System.Net
Imports System.IO
Imports System.Xml
Imports O2S.Components.PDFView4NET.Annotations

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Runs the whole start-up load for a course and returns True when it finishes. It logs in,
    ''' reads the course XML and lists the documents. It then either restores a previous session or
    ''' contacts the meeting server, downloads or reuses each document, and opens the minutes,
    ''' whiteboard and shared page. It returns False when login fails, the XML is malformed, no
    ''' document is listed, the user declines to join, a PDF download fails, restoring annotations
    ''' fails or a WebException occurs.
    ''' </summary>
    Private Function Download_Contents() As Boolean

        Dim g_contentfiles(100) As String
        ' Both arrays have 101 slots (0 to 100) and are indexed by fileidx, the count of accepted
        ' document elements. urls keeps each entry's "zip" attribute ("true" marks a zipped
        ' download) and defaultview keeps its "default" attribute. The download loop later reads
        ' them with the same index it uses on g_pdffiles.
        Dim urls(100) As String
        Dim defaultview(100) As String

        Dim idx As Integer
        Dim tmpfname As String
        Dim fileidx As Integer
        fileidx = 0
        Dim start_idx As Integer
        ' -1 means no tab has been chosen yet. It becomes 0 when a start page opens, or the tab
        ' index of a document marked as default.
        start_idx = -1

        Dim response As HttpWebResponse
        Dim responseStream As Stream
        Dim sw1 As System.IO.StreamWriter
        Dim strURL As String

        Dim strDirPath As String

        Dim savefile_list() As String
        Dim file_attr As IO.FileAttributes


        Dim DownloadScreen1 As DownloadScreen

        Dim reader As System.Xml.XmlReader

        Dim FormWebBrowser1 As FormWebBrowser

        Try

            ' Nothing is shown or downloaded unless Download_Login returns True.
            If Download_Login() = False Then
                Return False
            End If

            ' DoEvents lets the progress item and the download screen paint before the blocking
            ' network calls below hold the UI thread.
            ProgressBarItem1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard ' システムトレイにProgress表示
            System.Windows.Forms.Application.DoEvents()

            DownloadScreen1 = New DownloadScreen
            DownloadScreen1.LabelX1.Text = My.Resources.TEXT_COMM_SERVER
            DownloadScreen1.PictureBox1.Visible = False
            DownloadScreen1.PictureBox2.Visible = True
            DownloadScreen1.LabelX2.Visible = False
            DownloadScreen1.LabelX1.Visible = True
            DownloadScreen1.LabelX3.Visible = False

            ' frmForm1 is assigned before setPosition and Show, so the screen already has its
            ' owner form when it positions itself.
            DownloadScreen1.frmForm1 = Me
            DownloadScreen1.setPosition()
            DownloadScreen1.Show(Me)
            DownloadScreen1.Activate()
            System.Windows.Forms.Application.DoEvents()

            ' The course list sits at doc_url plus the course id plus ".xml". For example, doc_url
            ' ".../docs/" with course "C1" requests ".../docs/C1.xml".
            strURL = doc_url + g_courseid + ".xml"

            Dim request As HttpWebRequest = WebRequest.Create(strURL)
            ' The same userName/password pair is sent with this request.
            request.Credentials = New NetworkCredential(userName, password)
            response = request.GetResponse
            responseStream = response.GetResponseStream
            reader = System.Xml.XmlReader.Create(responseStream)
            ' This inner Try separates XML parse errors from network errors. Its Finally closes
            ' the reader, stream and response in that order whether parsing ends normally, throws
            ' or returns.
            Try
            Do While (reader.Read())
                If reader.NodeType = Xml.XmlNodeType.Element Then
                    ' An eKit element is accepted only if its "file" attribute resolves inside
                    ' temp_path. A missing or empty attribute passes, because StaysInFolder
                    ' returns True for it. Rejected elements do not advance fileidx, so the arrays
                    ' stay aligned with g_pdffiles.
                    If reader.Name = "telnoNor_eKit" AndAlso StaysInFolder(temp_path, reader.GetAttribute("file")) Then
                        reader.ReadAttributeValue()
                        ' g_pdffiles and g_titles grow in step, one entry per accepted element, so
                        ' g_titles(idx) is always the title of g_pdffiles(idx).
                        g_pdffiles.Add(reader.GetAttribute("file"))
                        g_titles.Add(reader.GetAttribute("name"))
                        ' Past slot 100 both arrays grow by one slot per entry. The 102nd accepted
                        ' element (fileidx 101) raises the upper bound to 101, and Preserve keeps
                        ' the earlier values.
                        If fileidx > UBound(urls) Then ReDim Preserve urls(fileidx), defaultview(fileidx)
                        ' With no "default" attribute the slot stays Nothing, which never equals
                        ' "true" in the tab selection later.
                        If reader.GetAttribute("default") IsNot Nothing Then defaultview(fileidx) = reader.GetAttribute("default")
                        If reader.GetAttribute("zip") IsNot Nothing Then
                            urls(fileidx) = reader.GetAttribute("zip")
                            If urls(fileidx) = "true" Then
                                ' For a zipped entry the stored name becomes the PDF name, for
                                ' example "a.zip" becomes "a.pdf". The download loop turns ".pdf"
                                ' back into ".zip" to build the URL. Replace changes every
                                ' occurrence of ".zip" in the name.
                                g_pdffiles(g_pdffiles.Count - 1) = g_pdffiles(g_pdffiles.Count - 1).ToString.Replace(".zip", ".pdf")
                            End If
                        End If
                        ' fileidx only advances here, so it equals the number of accepted eKit
                        ' elements.
                        fileidx = fileidx + 1
                    End If
                    'vLab追加
                    If reader.Name = "telnoNor_vLab" Then
                        reader.ReadAttributeValue()
                        g_vlabcount = g_vlabcount + 1
                        g_vlabname(g_vlabcount) = reader.GetAttribute("name")
                        g_vlabprefix(g_vlabcount) = reader.GetAttribute("prefix")

                        RibbonTabItem_Lab.Visible = True
                        If g_vlabcount = 1 Then
                            RibbonBar_VLab1.Visible = True
                            RibbonBar_VLab1.Text = g_vlabname(g_vlabcount)
                        End If
                        If g_vlabcount = 2 Then
                            RibbonBar_VLab2.Visible = True
                            RibbonBar_VLab2.Text = g_vlabname(g_vlabcount)
                        End If
                        If g_vlabcount = 3 Then
                            RibbonBar_VLab3.Visible = True
                            RibbonBar_VLab3.Text = g_vlabname(g_vlabcount)
                        End If
                    End If
                End If
            Loop
            Catch ex As XmlException
                ' Shows the parser message and hides the progress item before returning False. The
                ' inner Finally closes the reader and response first, then the outer Finally
                ' closes the download screen.
                MsgBox(My.Resources.MSG_ERR_EKITSERVER1 + " msg:" + ex.Message, MsgBoxStyle.OkOnly, oTitle)
                ProgressBarItem1.Visible = False ' システムトレイにProgress非表示
                Return False
            Finally
                reader.Close()
                responseStream.Close()
                response.Close()
            End Try

            ' An empty document list ends the load. Meeting viewer types only close the download
            ' screen and keep the main window open. Every other viewer type closes the main form
            ' itself.
            If g_pdffiles.Count = 0 Then

                If g_viewertype = ViewerType.Meeting Or g_viewertype = ViewerType.Meeting_Easy Or g_viewertype = ViewerType.Meeting_SuperEasy Then
                    MsgBox(My.Resources.MSG_NOTEXT, MsgBoxStyle.OkOnly, oTitle)
                    DownloadScreen1.Close()
                Else
                    MsgBox(My.Resources.MSG_NOEKIT, MsgBoxStyle.OkOnly, oTitle)
                    Me.Close()
                End If

                ProgressBarItem1.Visible = False ' システムトレイにProgress非表示
                Return False

            End If

            ' The per-user folder name is the Base64 text of the user name's UTF-8 bytes. For
            ' example, "ab" (bytes 0x61 0x62) becomes "YWI=". The folder is created under
            ' temp_path on first use.
            username_64 = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(g_username))

            If Not System.IO.Directory.Exists(temp_path + username_64) Then
                MkDir(temp_path + username_64)
            End If

            ' The start page opens before any document tab, so it takes tab 0. The
            ' default-document index is then shifted by one at the tab selection below.
            If startpage_url <> "" Then
                FormWebBrowser1 = New FormWebBrowser
                ' A failure to set MdiParent is swallowed, and the browser form is still shown.
                Try
                    FormWebBrowser1.MdiParent = Me
                Catch ex As Exception
                End Try
                FormWebBrowser1.frmForm1 = Me

                FormWebBrowser1.WebBrowser1.Navigate(startpage_url)


                FormWebBrowser1.Text = My.Resources.TITLE_STARTPAGE
                FormWebBrowser1.Show()
                FormWebBrowser1.WindowState = FormWindowState.Maximized
                System.Windows.Forms.Application.DoEvents()
                start_idx = 0
            End If

            ''Extract Set
            savefile_list = IO.Directory.GetFiles(temp_path + username_64, "*.sav")
            ' Recovery is offered only when both .sav files and course.tmp exist. course.tmp is
            ' the list this method writes for every opened document. Its presence with .sav files
            ' means an earlier session left saved work behind.
            If savefile_list.Length > 0 And IO.File.Exists(temp_path + username_64 + "\course.tmp") Then
                If MsgBox(My.Resources.MSG_CONF_RECOV, MsgBoxStyle.YesNo, oTitle) = MsgBoxResult.Yes Then
                    ' Answering No skips this whole block and continues with a normal download.
                    g_recovert_mode = True
                    For idx = 0 To savefile_list.Length - 1
                        ' Each .sav file is copied over its .tmp counterpart, which is the file
                        ' the document is opened from. The old .tmp is deleted first because
                        ' File.Copy without overwrite throws when the target exists. The copy is
                        ' then marked hidden, system and not indexed, like every working file
                        ' here.
                        strDirPath = savefile_list(idx).Replace(".sav", ".tmp")
                        IO.File.Delete(strDirPath)
                        IO.File.Copy(savefile_list(idx), strDirPath)
                        file_attr = IO.File.GetAttributes(strDirPath)
                        IO.File.SetAttributes(strDirPath, file_attr Or IO.FileAttributes.Hidden Or IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.System)
                    Next
                    Dim strFileName As String
                    Dim sr As System.IO.StreamReader
                    ' Each line of course.tmp has the form "tempfile,pdfname,title", as written by
                    ' sw1 below. Split with a limit of 3 keeps commas inside the title, so
                    ' "x.tmp,a.pdf,Intro, part 1" yields the title "Intro, part 1".
                    sr = New System.IO.StreamReader(temp_path + username_64 + "\course.tmp", System.Text.Encoding.UTF8)
                    ' The list parsed from the server is discarded, so g_pdffiles holds only the
                    ' recovered documents, in course.tmp order.
                    g_pdffiles.Clear()
                    Dim aryLine As String()
                    Do While sr.Peek() > -1
                        strFileName = sr.ReadLine()
                        aryLine = strFileName.Split(New Char() {","c}, 3)
                        g_tempfiles.Add(aryLine(0))
                        g_pdffiles.Add(aryLine(1))
                        g_filename = aryLine(0)
                        g_pdf_filename = aryLine(1)
                        g_title = aryLine(2)
                        preview_click = False
                        ' ButtonItem_New_Click is run with the globals just set, and the next line
                        ' reads the form it made active. The cast assumes the active MDI child is
                        ' now this document's FormDocument.
                        ButtonItem_New_Click(Nothing, Nothing)
                        ' 見る人用の原本アノテーション管理
                        Dim targetFound As FormDocument
                        targetFound = CType(Me.ActiveMdiChild, FormDocument)
                        ' The original-annotation IDs are rebuilt from the .note file, if one
                        ' exists.
                        targetFound.ha_origianl_id.Clear()

                        ' Saved notes live beside the temp file with the same base name and a
                        ' ".note" extension.
                        If System.IO.File.Exists(System.IO.Path.ChangeExtension(aryLine(0), ".note")) Then
                            Dim xmlFileReader As XmlTextReader = New XmlTextReader(System.IO.Path.ChangeExtension(aryLine(0), ".note"))
                            ' With no resolver, external entities or DTDs referenced by the note
                            ' file are not fetched.
                            xmlFileReader.XmlResolver = Nothing
                            Dim page As Integer
                            Dim origianl_id As String
                            While xmlFileReader.Read
                                If xmlFileReader.NodeType = Xml.XmlNodeType.Element Then
                                    If xmlFileReader.Name = "telnoNorView_Page" Then
                                        xmlFileReader.ReadAttributeValue()
                                        ' The page attribute sets the current page for the Notes
                                        ' elements that follow it. Notes before any Page element
                                        ' use page 0, which maps to index -1.
                                        page = xmlFileReader.GetAttribute("page")
                                    End If
                                    If xmlFileReader.Name = "telnoNorView_OriginalAnnotation" Then
                                        '元々のアノテーションのIDをいれる。
                                        xmlFileReader.ReadAttributeValue()
                                        origianl_id = xmlFileReader.GetAttribute("ID")

                                        ' Each original annotation ID is stored with the value
                                        ' "1", so the table works as a set of IDs.
                                        targetFound.ha_origianl_id.Add(origianl_id, "1")
                                    End If
                                    If xmlFileReader.Name = "telnoNorView_Notes" Then
                                        xmlFileReader.ReadAttributeValue()
                                        If xmlFileReader.GetAttribute("CreationDate") <> "" Then
                                            ' Pages are 1-based in the file and 0-based in the
                                            ' arrays, so page 3 is stored at index 2. Empty dates
                                            ' leave the existing slot unchanged.
                                            targetFound.notes_creationDate(page - 1) = xmlFileReader.GetAttribute("CreationDate")
                                        End If
                                        If xmlFileReader.GetAttribute("ModifiedDate") <> "" Then
                                            targetFound.notes_modifiedDate(page - 1) = xmlFileReader.GetAttribute("ModifiedDate")
                                        End If
                                        ' ReadString takes the element's text content as that
                                        ' page's note text.
                                        targetFound.notes_text(page - 1) = xmlFileReader.ReadString
                                    End If

                                End If
                            End While
                            xmlFileReader.Close()
                        End If

                        ' ページ用のアノテーション配列の初期化処理
                        targetFound.ha_annotation.Clear()
                        ' The annotation, font-name and font-size tables are cleared, then rebuilt
                        ' from the stamp annotations in the opened PDF.
                        targetFound.ha_fontname.Clear()
                        targetFound.ha_fontsize.Clear()

                        Dim aj As Integer
                        aj = 0
                        ' aj is the 1-based page number. Pages with no annotations are skipped
                        ' entirely, so save_AnnotationInfo is not called for them.
                        For Each currentPage As O2S.Components.PDFView4NET.PDFPage In targetFound.PdfDocument1.Pages
                            aj = aj + 1
                            If currentPage.Annotations.Count = 0 Then
                            Else
                                For Each annotation As PDFAnnotation In currentPage.Annotations
                                    ' Only stamp annotations are recorded, keyed by annotation ID.
                                    ' A "FreeText" stamp is turned into an
                                    ' iViewerPDFFreeTextAnnotation with black text and no border.
                                    ' "Picture" and "VideoFile" stamps get an empty-string entry.
                                    ' Other stamps and non-stamp annotations are not recorded.
                                    If annotation.Type = PDFAnnotationType.Stamp Then
                                        Dim stampAnnotation As PDFStampAnnotation = annotation
                                        If stampAnnotation.IconName = "FreeText" Then

                                            Dim iViewerPDFFreeTextAnnot As New iViewerPDFFreeTextAnnotation

                                            iViewerPDFFreeTextAnnot.Author = stampAnnotation.Author
                                            iViewerPDFFreeTextAnnot.Contents = stampAnnotation.Contents
                                            iViewerPDFFreeTextAnnot.Subject = stampAnnotation.Subject
                                            iViewerPDFFreeTextAnnot.BorderWidth = 0
                                            iViewerPDFFreeTextAnnot.Color = stampAnnotation.Color
                                            iViewerPDFFreeTextAnnot.TextColor = Common.convertColorToPDFRgbColor(Color.Black)
                                            iViewerPDFFreeTextAnnot.BorderColor = Common.convertColorToPDFRgbColor(Color.Empty)
                                            iViewerPDFFreeTextAnnot.ModifiedDate = stampAnnotation.ModifiedDate
                                            iViewerPDFFreeTextAnnot.Rotation = stampAnnotation.Rotation
                                            iViewerPDFFreeTextAnnot.PDFRectangle = stampAnnotation.PDFRectangle
                                            targetFound.ha_annotation.Add(stampAnnotation.ID, iViewerPDFFreeTextAnnot)
                                            ' Font name and size start as empty strings for every
                                            ' recovered free-text annotation.
                                            targetFound.ha_fontname.Add(stampAnnotation.ID, "")
                                            targetFound.ha_fontsize.Add(stampAnnotation.ID, "")
                                        ElseIf stampAnnotation.IconName = "Picture" Then
                                            targetFound.ha_annotation.Add(stampAnnotation.ID, "")
                                        ElseIf stampAnnotation.IconName = "VideoFile" Then
                                            targetFound.ha_annotation.Add(stampAnnotation.ID, "")
                                        End If
                                    End If
                                Next
                                ' The running total is adjusted by the change in this page's
                                ' count, not recounted. For example, an old count of 2 and a new
                                ' count of 5 add 3 to all_annotation_total.
                                Dim old_cnt As Integer = targetFound.all_annotation_cnt(aj - 1)
                                save_AnnotationInfo(aj - 1, targetFound)
                                targetFound.all_annotation_total += targetFound.all_annotation_cnt(aj - 1) - old_cnt
                            End If

                        Next

                        targetFound.BuildBookmarkIcon()
                        ' The notes box shows page 1's note, because the document opens on its
                        ' first page.
                        targetFound.RichTextBox1.Text = targetFound.notes_text(0)

                        enableDocumentWindow(targetFound)
                    Loop

                    sr.Close()

                    ' Deleting course.tmp and the .sav files keeps the next start from offering
                    ' the same recovery again.
                    IO.File.Delete(temp_path + username_64 + "\course.tmp")

                    For idx = 0 To savefile_list.Length - 1
                        System.IO.File.Delete(savefile_list(idx))
                    Next

                    DownloadScreen1.Close()
                    DownloadScreen1.Dispose()

                    LabelItem_Status.Text = My.Resources.STATUS_RECOV
                    ProgressBarItem1.Visible = False ' システムトレイにProgress非表示
                    ' A recovery returns here, so the meeting-server calls, downloads, whiteboard
                    ' and shared page are skipped. The tab selection after the Try is also
                    ' skipped. Only the Finally block still runs.
                    Return True

                End If
            End If

            ' The meeting-server calls happen only for server type 2 at server version 2 or
            ' higher.
            If g_servertype = 2 And g_serverversion >= 2 Then
                Dim strJoin_URL As String
                Dim nvCol_join As Collections.Specialized.NameValueCollection
                Dim nvCol_xmlData_join As Collections.Specialized.NameValueCollection
                Dim result_data_join As String

                strJoin_URL = server_URL + "/RestViewer.php?mode=isjoin"

                nvCol_join = New Collections.Specialized.NameValueCollection
                nvCol_xmlData_join = New Collections.Specialized.NameValueCollection
                nvCol_xmlData_join.Add("UserID", g_iesUserID)
                nvCol_xmlData_join.Add("CourseID", g_courseid)
                nvCol_xmlData_join.Add("RoomID", my_room)
                ' Every REST call below has the same shape. The fields go into one collection,
                ' MakeRestXML turns them into text, and that text is posted as the single form
                ' field "xml".
                nvCol_join.Add("xml", MakeRestXML(nvCol_xmlData_join))

                result_data_join = HTTPSend_PostData(strJoin_URL, nvCol_join, -1)

                If Not result_data_join Is Nothing Then
                    If result_data_join <> "" Then
                        ' The confirmation appears only when the isjoin reply is exactly "true". A
                        ' null, empty or other reply goes straight on to the join call.
                        If result_data_join = "true" Then
                            If MsgBox(My.Resources.MSG_LOGIN_CONFIRM, MsgBoxStyle.YesNo, oTitle) = MsgBoxResult.No Then
                                ProgressBarItem1.Visible = False ' システムトレイにProgress非表示
                                ' Choosing No sets abort_exit, asks the application to exit and
                                ' returns False without downloading anything.
                                abort_exit = True
                                System.Windows.Forms.Application.Exit()
                                Return False
                            End If
                        End If
                    End If
                End If

                Dim strJoin As String
                Dim nvColJoin As Collections.Specialized.NameValueCollection
                Dim nvColXmlDataJoin As Collections.Specialized.NameValueCollection
                Dim resultData_join As String

                strJoin = server_URL + "/RestViewer.php?mode=join"

                nvColJoin = New Collections.Specialized.NameValueCollection
                nvColXmlDataJoin = New Collections.Specialized.NameValueCollection
                nvColXmlDataJoin.Add("UserID", g_iesUserID)
                nvColXmlDataJoin.Add("CourseID", g_courseid)
                nvColXmlDataJoin.Add("RoomID", my_room)
                nvColJoin.Add("xml", MakeRestXML(nvColXmlDataJoin))

                ' The join reply is not used to decide anything, and the code continues whatever
                ' it contains.
                resultData_join = HTTPSend_PostData(strJoin, nvColJoin, -1)

                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 会議参加 ")

                If Not resultData_join Is Nothing Then
                    If resultData_join <> "" Then
                    End If
                End If

                Dim strCost As String
                Dim nvColCost As Collections.Specialized.NameValueCollection
                Dim nvColXmlDataCost As Collections.Specialized.NameValueCollection
                Dim resultData_cost As String

                Dim costs() As String


                strCost = server_URL + "/RestViewer.php?mode=cost"

                nvColCost = New Collections.Specialized.NameValueCollection
                nvColXmlDataCost = New Collections.Specialized.NameValueCollection
                nvColXmlDataCost.Add("UserID", g_iesUserID)
                nvColXmlDataCost.Add("CourseID", g_courseid)
                nvColXmlDataCost.Add("RoomID", my_room)
                nvColCost.Add("xml", MakeRestXML(nvColXmlDataCost))

                resultData_cost = HTTPSend_PostData(strCost, nvColCost, -1)

                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 会議コスト ")

                If Not resultData_cost Is Nothing Then
                    If resultData_cost <> "" Then
                        ' The cost reply is expected as "elapsed|cost". For example, "00:10|500"
                        ' shows the elapsed time 00:10 and the cost 500 in the red status label.
                        ' Timer3 is then switched on.
                        costs = resultData_cost.Split("|")
                        LabelItem_MeetingStatus.Visible = True
                        LabelItem_MeetingStatus.Text = My.Resources.TEXT_HAED_ELAPSE + costs(0) + " " + My.Resources.TEXT_HEAD_COST + My.Resources.TEXT_CURENCY + costs(1)
                        LabelItem_MeetingStatus.ForeColor = Color.White
                        LabelItem_MeetingStatus.BackColor = Color.Red
                        Timer3.Enabled = True
                    End If
                End If

                Dim strClientconfig As String
                Dim nvColClientconfig As Collections.Specialized.NameValueCollection
                Dim nvColXmlDataClientconfig As Collections.Specialized.NameValueCollection
                Dim resultData_clientconfig As String

                Dim clientconfigs() As String
                Dim idx_config As Integer

                Dim clientconfig_changed As Boolean
                Dim configTmp() As String

                strClientconfig = server_URL + "/clientconfig.php"

                nvColClientconfig = New Collections.Specialized.NameValueCollection
                nvColXmlDataClientconfig = New Collections.Specialized.NameValueCollection
                nvColXmlDataClientconfig.Add("UserID", g_iesUserID)
                nvColXmlDataClientconfig.Add("EventID", g_courseid)
                nvColClientconfig.Add("xml", MakeRestXML(nvColXmlDataClientconfig))

                resultData_clientconfig = HTTPSend_PostData(strClientconfig, nvColClientconfig, -1)

                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " clientconfig ")

                If Not resultData_clientconfig Is Nothing Then
                    If resultData_clientconfig <> "" Then
                        clientconfig_changed = False
                        ' The client configuration arrives as "key=value" pairs joined by "|", for
                        ' example "viewer_type=2|sync=1|quiz=0". Unknown keys are ignored.
                        clientconfigs = resultData_clientconfig.Split("|")
                        For idx_config = 0 To clientconfigs.Length - 1

                            configTmp = clientconfigs(idx_config).Split("=")
                            If configTmp(0) = "viewer_type" Then
                                ' The viewer type is replaced only when it differs from the
                                ' current one. Only then is the UI switched below.
                                If g_viewertype <> CInt(configTmp(1)) Then
                                    g_viewertype = configTmp(1)
                                    clientconfig_changed = True
                                End If
                            ElseIf configTmp(0) = "localcashe" Then
                                ' The four flags change only on "1" or "0". Any other value leaves
                                ' the flag as it was before this reply.
                                If configTmp(1) = "1" Then
                                    g_cashe = True
                                End If
                                If configTmp(1) = "0" Then
                                    g_cashe = False
                                End If
                            ElseIf configTmp(0) = "sync" Then
                                If configTmp(1) = "1" Then
                                    g_syncfunc = True
                                End If
                                If configTmp(1) = "0" Then
                                    g_syncfunc = False
                                End If
                            ElseIf configTmp(0) = "synconly" Then
                                If configTmp(1) = "1" Then
                                    g_synconly = True
                                End If
                                If configTmp(1) = "0" Then
                                    g_synconly = False
                                End If
                            ElseIf configTmp(0) = "quiz" Then
                                If configTmp(1) = "1" Then
                                    g_quizefunc = True
                                End If
                                If configTmp(1) = "0" Then
                                    g_quizefunc = False
                                End If
                            End If

                        Next

                        ' The sync and quiz buttons are shown or hidden from the final flag values
                        ' after all pairs are applied. A later pair for the same key overrides an
                        ' earlier one.
                        If g_syncfunc = False Then
                            CheckBoxItem_Sync.Visible = False
                            ButtonItem_NewSharePage.Visible = False
                            ButtonItem_SendPage.Visible = False
                            ButtonItem_OnlySync.Visible = False
                        Else
                            CheckBoxItem_Sync.Visible = True
                            ButtonItem_NewSharePage.Visible = True
                            ButtonItem_OnlySync.Visible = True
                            ButtonItem_SendPage.Visible = True
                        End If

                        If g_quizefunc = False Then
                            ButtonItem_QuizeWiz.Visible = False
                            ButtonItem_QuizeGraph.Visible = False
                        Else
                            ButtonItem_QuizeWiz.Visible = True
                            ButtonItem_QuizeGraph.Visible = True
                        End If

                        ' The meeting layout is rebuilt only when the viewer type changed and the
                        ' new type is one of the three meeting types.
                        If clientconfig_changed = True Then
                            If g_viewertype = ViewerType.Meeting Then
                                UIMeetingMeeting()
                            ElseIf g_viewertype = ViewerType.Meeting_Easy Then
                                UIMeetingMeetingEasy()
                            ElseIf g_viewertype = ViewerType.Meeting_SuperEasy Then
                                UIMeetingMeetingSuperEasy()
                            End If
                        End If

                    End If
                End If


            End If

            ' course.tmp is rewritten from scratch (append is False), one line per document opened
            ' in the loop below. This is the list the recovery path reads back. The whiteboard and
            ' shared page are added later and are not written to it.
            sw1 = New System.IO.StreamWriter(temp_path + username_64 + "\course.tmp", False, System.Text.Encoding.UTF8)

            For idx = 0 To g_pdffiles.Count - 1
                ' Zipped entries are fetched as ".zip" into a ".zip" temp name. Others go into a
                ' ".tmp" temp name. Server type 2 puts the course id in the path, so "a.pdf"
                ' zipped under course "C1" becomes doc_url + "C1/a.zip". Every temp name is random
                ' within the user folder.
                If Not (urls(idx) Is Nothing) And urls(idx) = "true" Then
                    strURL = doc_url & g_pdffiles(idx)
                    If g_servertype = 2 Then
                        strURL = doc_url + g_courseid + "/" & g_pdffiles(idx)
                    End If
                    strURL = strURL.Replace(".pdf", ".zip")
                    tmpfname = temp_path + username_64 + "\" + Path.GetRandomFileName + ".zip"
                Else
                    strURL = doc_url & g_pdffiles(idx)
                    If g_servertype = 2 Then
                        strURL = doc_url + g_courseid + "/" & g_pdffiles(idx)
                    End If
                    tmpfname = temp_path + username_64 + "\" + Path.GetRandomFileName + ".tmp"
                End If
                Dim blnDownload As Boolean
                blnDownload = True

                Dim cashFilename As String
                cashFilename = ""

                ' localcash, when set, is the number of days a cached copy stays usable. The cache
                ' file is the document name with ".zcash" (zipped) or ".cash" (plain), for example
                ' "a.pdf" becomes "a.cash" in the user folder.
                If localcash <> "" Then
                    If Not (urls(idx) Is Nothing) And urls(idx) = "true" Then
                        cashFilename = temp_path + username_64 + "\" + Path.ChangeExtension(g_pdffiles(idx), ".zcash")
                    Else
                        cashFilename = temp_path + username_64 + "\" + Path.ChangeExtension(g_pdffiles(idx), ".cash")
                    End If

                    If System.IO.File.Exists(cashFilename) Then
                        Dim lastupd As Date

                        lastupd = System.IO.File.GetLastWriteTime(cashFilename)
                        ' DateDiff by Day counts calendar-day boundaries between the cache's write
                        ' time and now. With localcash "3", a copy written two days ago gives 2,
                        ' which is at most 3, so the download is skipped.
                        If DateDiff(DateInterval.Day, lastupd, Now) <= CInt(localcash) Then
                            blnDownload = False
                            If Path.GetExtension(cashFilename) = ".cash" Then
                                ' A plain cache is copied straight to the temp name. That name
                                ' already ends in ".tmp" because only non-zipped entries use
                                ' ".cash".
                                FileCopy(cashFilename, tmpfname)
                                file_attr = IO.File.GetAttributes(tmpfname)
                                IO.File.SetAttributes(tmpfname, file_attr Or IO.FileAttributes.Hidden Or IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.System)
                            End If
                            ' ZIP CACHE処理
                            If Path.GetExtension(cashFilename) = ".zcash" Then
                                Dim zfs2 As Xceed.FileSystem.DiskFile
                                Dim za2 As Xceed.Zip.ZipArchive
                                Dim zFiles2() As Xceed.FileSystem.AbstractFile
                                Dim folDisk2 As Xceed.FileSystem.DiskFolder

                                ' Xceed.Zip のライセンスキーを設定。
                                Xceed.Zip.Licenser.LicenseKey = "XCEED-ZIP-LICENSE-KEY"
                                ' 解凍するZIPファイル。
                                zfs2 = New Xceed.FileSystem.DiskFile(cashFilename)
                                ' Zip を開く
                                za2 = New Xceed.Zip.ZipArchive(zfs2)
                                ' The archive is decrypted with zippassword only when one is set.
                                If zippassword <> "" Then
                                    za2.DefaultDecryptionPassword = zippassword
                                End If
                                ' Zipファイル内のファイルリストを作成
                                zFiles2 = za2.GetFiles(True, New Xceed.FileSystem.NameFilter("*.*"))
                                ' 解凍先のフォルダ
                                folDisk2 = New Xceed.FileSystem.DiskFolder(Path.GetDirectoryName(cashFilename))
                                ' The archive contents are extracted into the cache folder. Each
                                ' extracted file is renamed to the ".tmp" form of the temp name,
                                ' so the document opens from a ".tmp" path just like a downloaded
                                ' one.
                                za2.CopyFilesTo(m_events, "Extracting", folDisk2, True, True, New Xceed.FileSystem.NameFilter("*.*"))
                                Dim zFile2 As Xceed.FileSystem.AbstractFile
                                For Each zFile2 In zFiles2
                                    Rename(Path.GetDirectoryName(cashFilename) + "\" + Path.GetFileName(zFile2.FullName), System.IO.Path.ChangeExtension(tmpfname, ".tmp"))
                                    file_attr = IO.File.GetAttributes(System.IO.Path.ChangeExtension(tmpfname, ".tmp"))
                                    IO.File.SetAttributes(System.IO.Path.ChangeExtension(tmpfname, ".tmp"), file_attr Or IO.FileAttributes.Hidden Or IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.System)
                                Next
                            End If
                        End If
                    End If
                End If

                If blnDownload = True Then
                    Dim lastupd As String
                    lastupd = ""
                    ' g_localpdf names a local folder holding copies of the documents. A HEAD
                    ' request compares the server's Last-Modified time with the local file's write
                    ' time. The download happens only when the server copy is newer.
                    If g_localpdf <> "" Then
                        Dim lastupd2 As Date
                        Dim checkweb As Boolean
                        Dim query_response As System.Net.HttpWebRequest
                        Dim resp As System.Net.HttpWebResponse
                        checkweb = False
                        ' For a local file that does not exist, GetLastWriteTime returns a very
                        ' early time rather than throwing. The server copy then compares as newer
                        ' and is downloaded.
                        lastupd2 = System.IO.File.GetLastWriteTime(g_localpdf + "\" & g_pdffiles(idx))
                        query_response = Nothing
                        resp = Nothing
                        Try

                            query_response = HttpWebRequest.Create(strURL)
                            query_response.Method = "HEAD"

                            resp = query_response.GetResponse

                            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " PDFのサーバチェック " + strURL + " StatusCode:" + CStr(CInt(resp.StatusCode)) + " LastModified:" + CStr(resp.LastModified))

                            If resp.StatusCode = HttpStatusCode.OK Then
                                Dim lastupd_tag As String

                                lastupd = resp.LastModified.ToString("yyyy/MM/dd HH:mm:ss")
                                lastupd_tag = lastupd2.ToString("yyyy/MM/dd HH:mm:ss")
                                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " PDFの比較結果  strUpdate:" + lastupd_tag + " strLastModified:" + lastupd)

                                ' Both times use the fixed-width "yyyy/MM/dd HH:mm:ss" form, so
                                ' ordinal string order matches time order.
                                If lastupd_tag < lastupd Then
                                    checkweb = True
                                End If

                            End If

                        Catch
                        Finally
                            If resp IsNot Nothing Then
                                resp.Close()
                            End If
                        End Try
                        If checkweb = True Then
                            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " PDFのダウンロード開始 " + tmpfname)
                            ' A failed download closes the main form and returns False. The
                            ' Finally block still closes course.tmp and the download screen.
                            If Download_PDF(strURL, tmpfname, cashFilename) = False Then
                                Me.Close()
                                Return False
                            End If
                            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " PDFのダウンロード終了 " + tmpfname)
                            FileCopy(System.IO.Path.ChangeExtension(tmpfname, ".tmp"), g_localpdf + "\" & g_pdffiles(idx))
                            ' The downloaded file is copied into the local folder and stamped with
                            ' the server's Last-Modified time. On the next run the two times
                            ' compare equal and the download is skipped.
                            System.IO.File.SetLastWriteTime(g_localpdf + "\" & g_pdffiles(idx), DateTime.Parse(lastupd))
                        Else
                            ' The local copy is opened from a ".tmp" name and keeps its original
                            ' write time. It is also registered in g_tempfiles.
                            tmpfname = System.IO.Path.ChangeExtension(tmpfname, ".tmp")
                            FileCopy(g_localpdf + "\" & g_pdffiles(idx), tmpfname)
                            file_attr = IO.File.GetAttributes(tmpfname)
                            IO.File.SetAttributes(tmpfname, file_attr Or IO.FileAttributes.Hidden Or IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.System)
                            System.IO.File.SetLastWriteTime(tmpfname, lastupd2)
                            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " PDFのローカル使用 " + tmpfname)
                            g_tempfiles.Add(tmpfname)
                        End If

                    Else
                        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " PDFのダウンロード開始 " + tmpfname)
                        If Download_PDF(strURL, tmpfname, cashFilename) = False Then
                            Me.Close()
                            Return False
                        End If
                        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " PDFのダウンロード終了 " + tmpfname)
                    End If

                Else
                    ' A cached document is registered under its ".tmp" name, the same name the
                    ' extraction or copy above produced.
                    g_tempfiles.Add(System.IO.Path.ChangeExtension(tmpfname, ".tmp"))
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " PDFがキャッシュから利用 " + tmpfname)
                End If


                ' ButtonItem_New_Click opens a tab from these globals, so they must be set before
                ' it runs, once per document.
                g_pdf_filename = g_pdffiles(idx)
                g_filename = System.IO.Path.ChangeExtension(tmpfname, ".tmp")
                g_title = g_titles(idx)
                preview_click = False
                ButtonItem_New_Click(Nothing, Nothing)
                ' The last document marked default wins. With a start page in tab 0, a default at
                ' idx 2 selects tab 3. Without a start page it selects tab 2.
                If defaultview(idx) = "true" Then
                    If startpage_url <> "" Then
                        start_idx = idx + 1
                    Else
                        start_idx = idx
                    End If
                End If

                ' The line uses the ".tmp" path, the document name and the title, in the order the
                ' recovery path splits them.
                sw1.WriteLine(g_filename + "," & g_pdffiles(idx) & "," & g_title)
            Next

            '議事録ダウンロード
            If g_viewertype = ViewerType.Meeting Or g_viewertype = ViewerType.Meeting_Easy Or g_viewertype = ViewerType.Meeting_SuperEasy Then
                Dim nvColxmlData_meeting As Collections.Specialized.NameValueCollection
                Dim strFilePath_meeting As String
                Dim nvColXml_meeting As Collections.Specialized.NameValueCollection
                Dim resultData_meeting As String
                Dim cashURL_meeting As String
                cashURL_meeting = server_URL + "?mode=get"
                If cashserver Then
                    cashURL_meeting = serverRelayURL + "/RestViewer.php?mode=get"
                End If
                If g_servertype = 2 Then
                    cashURL_meeting = server_URL + "/RestViewer.php?mode=get"
                End If

                ' 議事録一括ダウンロード機能追加
                nvColxmlData_meeting = New Collections.Specialized.NameValueCollection
                strFilePath_meeting = g_ekitpath + g_courseid + "_Minutes.xml"

                nvColXml_meeting = New Collections.Specialized.NameValueCollection
                nvColXml_meeting.Add("UserID", g_iesUserID)
                nvColXml_meeting.Add("CourseID", g_courseid)
                nvColXml_meeting.Add("FileName", g_courseid + "_Minutes.xml")
                nvColxmlData_meeting.Add("xml", MakeRestXML(nvColXml_meeting))

                resultData_meeting = HTTPSend_PostData(cashURL_meeting, nvColxmlData_meeting, -1)

                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 議事録のダウンロード終了 " + g_courseid + "_Minutes.xml")

                If Not resultData_meeting Is Nothing Then
                    ' A reply of five characters or fewer counts as no minutes. Anything longer is
                    ' saved as the course's Minutes XML under g_ekitpath.
                    If resultData_meeting.Length > 5 Then
                        Dim sw3_meeting As System.IO.StreamWriter
                        sw3_meeting = New System.IO.StreamWriter(strFilePath_meeting, False, System.Text.Encoding.UTF8)
                        sw3_meeting.Write(resultData_meeting)
                        sw3_meeting.Flush()
                        sw3_meeting.Close()

                        ' An existing minutes window is reused and reloaded. A new one is made
                        ' only if none exists or the old one was disposed.
                        If formMinutes Is Nothing OrElse formMinutes.IsDisposed Then
                            formMinutes = New FormMinutes
                            Try
                                formMinutes.MdiParent = Me
                            Catch ex As Exception
                            End Try
                            formMinutes.frmForm1 = Me
                            formMinutes.setData(strFilePath_meeting)
                            formMinutes.Show()
                        Else
                            formMinutes.setData(strFilePath_meeting)
                            formMinutes.Show()
                        End If

                    End If
                End If

            End If

            ' The whiteboard and the shared page use the same endpoint choice as the minutes: the
            ' relay when cashserver is set, and server type 2 over both.
            Dim cashURL As String
            cashURL = server_URL + "?mode=get"
            If cashserver Then
                cashURL = serverRelayURL + "/RestViewer.php?mode=get"
            End If
            If g_servertype = 2 Then
                cashURL = server_URL + "/RestViewer.php?mode=get"
            End If

            'ホワイトボードダウンロード
            Dim nvColxmlData As Collections.Specialized.NameValueCollection
            Dim strFilePath As String
            Dim nvColXml As Collections.Specialized.NameValueCollection
            Dim resultData As String
            Dim sw3 As System.IO.StreamWriter
            nvColxmlData = New Collections.Specialized.NameValueCollection
            strFilePath = g_ekitpath + g_courseid + "_whitepage.xml"
            nvColXml = New Collections.Specialized.NameValueCollection
            nvColXml.Add("UserID", g_iesUserID)
            nvColXml.Add("CourseID", g_courseid)
            nvColXml.Add("FileName", g_courseid + "_whitepage.xml")
            nvColxmlData.Add("xml", MakeRestXML(nvColXml))

            resultData = HTTPSend_PostData(cashURL, nvColxmlData, -1)

            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " ホワイトボードのダウンロード終了 " + g_courseid + "_whitepage.xml")

            If Not resultData Is Nothing Then
                ' The saved whiteboard XML is scanned only up to its first telnoNorView_View
                ' element, whose PageCount sets the page count. Without that element the count
                ' stays 0 and no whiteboard is built.
                If resultData.Length > 5 Then
                    sw3 = New System.IO.StreamWriter(strFilePath, False, System.Text.Encoding.UTF8)
                    sw3.Write(resultData)
                    sw3.Close()

                    Dim pageCount_old As Integer
                    pageCount_old = 0
                    Dim xmlpayload As XmlTextReader = New XmlTextReader(strFilePath)
                    xmlpayload.XmlResolver = Nothing
                    While xmlpayload.Read
                        If xmlpayload.NodeType = Xml.XmlNodeType.Element Then
                            If xmlpayload.Name = "telnoNorView_View" Then
                                xmlpayload.ReadAttributeValue()

                                pageCount_old = xmlpayload.GetAttribute("PageCount")
                                Exit While
                            End If
                        End If
                    End While
                    xmlpayload.Close()

                    If (pageCount_old > 0) Then

                        g_pdf_filename = g_ekitpath + g_courseid + "_whitepage.pdf"

                        Dim doc As New O2S.Components.PDF4NET.PDFDocument()
                        doc.SerialNumber = "PDF4NET-SERIAL-NUMBER"

                        ' A blank A4 PDF is generated with one page and one bold black bookmark
                        ' per saved page. The bookmark text is LABEL_PAGE formatted with the
                        ' 1-based page number. The saved annotations are drawn onto this PDF.
                        For i As Integer = 1 To pageCount_old
                            ' Add pages to the document
                            Dim page As O2S.Components.PDF4NET.PDFPage = doc.AddPage()
                            page.Size = O2S.Components.PDF4NET.PDFPageSize.A4

                            ' Add a bookmark
                            Dim bookmark As O2S.Components.PDF4NET.PDFBookmark = CreateBookmark(String.Format(My.Resources.LABEL_PAGE, i), New O2S.Components.PDF4NET.Graphics.PDFRgbColor(Color.Black), O2S.Components.PDFView4NET.PDFBookmarkDisplayStyle.Bold, doc.Pages(i - 1))

                            doc.Bookmarks.Add(bookmark)
                        Next

                        ' Save the document
                        doc.Save(g_pdf_filename)
                        doc = Nothing

                        Dim frmFormDocument As FormDocument
                        frmFormDocument = New FormDocument
                        Try
                            frmFormDocument.MdiParent = Me
                        Catch ex As Exception
                        End Try
                        frmFormDocument.frmForm1 = Me
                        frmFormDocument.FormDocument_PreShown()
                        frmFormDocument.Show()
                        frmFormDocument.WindowState = FormWindowState.Maximized
                        System.Windows.Forms.Application.DoEvents()
                        frmFormDocument.ViewMode = "viewtab"

                        frmFormDocument.Text = My.Resources.TEXT_WHITEBOARD
                        frmFormDocument.FileName = g_pdf_filename
                        frmFormDocument.PdfFileName = g_courseid + "_whitepage.pdf"
                        frmFormDocument.xmlFileName = g_ekitpath + g_courseid + "_whitepage.xml"
                        frmFormDocument.docuemnt_open = True
                        ' The per-page arrays have 101 slots (pages 0 to 100). all_annotation also
                        ' has annotation_max_table + 1 columns per page.
                        frmFormDocument.notes_text = New String(100) {}
                        frmFormDocument.notes_creationDate = New String(100) {}
                        frmFormDocument.notes_modifiedDate = New String(100) {}
                        frmFormDocument.page_Rotation = New Integer(100) {}
                        frmFormDocument.all_annotation = New FormDocument.annotation_item_info(100, annotation_max_table) {}
                        frmFormDocument.all_annotation_cnt = New Integer(100) {}
                        frmFormDocument.bookmark_info = New FormDocument.bookmark_item_info(100) {}

                        Cursor.Current = Cursors.WaitCursor
                        System.Windows.Forms.Application.DoEvents()
                        ' g_tabmax records the tab count before the whiteboard tab is filled in.
                        g_tabmax = TabStrip1.Tabs.Count

                        ' The whiteboard is added to the three shared lists, so later code handles
                        ' it like a downloaded document.
                        g_pdffiles.Add(g_courseid + "_whitepage.pdf")
                        g_tempfiles.Add(g_pdf_filename)
                        g_titles.Add(My.Resources.TEXT_WHITEBOARD)
                        RibbonControl1.TitleText = oTitle + " [" + frmFormDocument.Text + "]"


                        frmFormDocument.PdfDocument1.FilePath = g_pdf_filename
                        frmFormDocument.PdfPageView1.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.ContinuousDoublePage

                        If CheckBoxItem_ToolTips.Checked = True Then
                            frmFormDocument.PdfPageView1.AnnotationToolTips = New O2S.Components.PDFView4NET.PDFAnnotationToolTip()
                            frmFormDocument.PdfPageView1.AnnotationToolTips.Title = "{Author} - {Subject} - {CreationDate}"
                        End If

                        ' restoreAnnotation applies the saved XML annotations onto the blank PDF.
                        ' On failure the form is closed and Exit Function returns False. The
                        ' shared page and the final tab selection are skipped, but the Finally
                        ' block still runs.
                        If restoreAnnotation(frmFormDocument, frmFormDocument.xmlFileName, frmFormDocument.PdfFileName) = False Then
                            frmFormDocument.Close()
                            Exit Function
                        End If
                        Document_Change(False, frmFormDocument)
                        frmFormDocument.PdfPageView1.Visible = True

                        frmFormDocument.PdfPageView1.ShowAnnotations = g_ShowComment

                        enableDocumentWindow(frmFormDocument)

                        frmFormDocument.PdfPageView1.Visible = True
                        frmFormDocument.PdfPageView1.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.FitVisible
                        System.Windows.Forms.Application.DoEvents()
                        frmFormDocument.BuildPDFPageTab()

                        Dim pageIdx As Integer
                        ' Annotation info is saved for every page, and each page's count is added
                        ' to the total, starting from an all-zero count array.
                        For pageIdx = 0 To frmFormDocument.PdfDocument1.PageCount - 1
                            save_AnnotationInfo(pageIdx, frmFormDocument)
                            frmFormDocument.all_annotation_total += frmFormDocument.all_annotation_cnt(pageIdx)
                        Next
                    End If
                End If
            End If

            '共有ページダウンロード
            Dim nvColxmlData_share As Collections.Specialized.NameValueCollection
            Dim strFilePath_share As String
            Dim nvColXml_share As Collections.Specialized.NameValueCollection
            Dim resultData_share As String
            Dim sw3_share As System.IO.StreamWriter
            Dim cashURL_share As String
            cashURL_share = server_URL + "?mode=get"
            If cashserver Then
                cashURL_share = serverRelayURL + "/RestViewer.php?mode=get"
            End If
            If g_servertype = 2 Then
                cashURL_share = server_URL + "/RestViewer.php?mode=get"
            End If
            nvColxmlData_share = New Collections.Specialized.NameValueCollection
            ' The shared page follows exactly the whiteboard steps with the "_whiteshare" files
            ' and the TEXT_SHAREPAGE title.
            strFilePath_share = g_ekitpath + g_courseid + "_whiteshare.xml"
            nvColXml_share = New Collections.Specialized.NameValueCollection
            nvColXml_share.Add("UserID", g_iesUserID)
            nvColXml_share.Add("CourseID", g_courseid)
            nvColXml_share.Add("FileName", g_courseid + "_whiteshare.xml")
            nvColxmlData_share.Add("xml", MakeRestXML(nvColXml_share))

            resultData_share = HTTPSend_PostData(cashURL_share, nvColxmlData_share, -1)

            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " ホワイトボードのダウンロード終了 " + g_courseid + "_whiteshare.xml")

            If Not resultData_share Is Nothing Then
                If resultData_share.Length > 5 Then
                    sw3_share = New System.IO.StreamWriter(strFilePath_share, False, System.Text.Encoding.UTF8)
                    sw3_share.Write(resultData_share)
                    sw3_share.Close()

                    Dim pageCount_old_share As Integer
                    pageCount_old_share = 0
                    Dim xmlpayload_share As XmlTextReader = New XmlTextReader(strFilePath_share)
                    xmlpayload_share.XmlResolver = Nothing
                    While xmlpayload_share.Read
                        If xmlpayload_share.NodeType = Xml.XmlNodeType.Element Then
                            If xmlpayload_share.Name = "telnoNorView_View" Then
                                xmlpayload_share.ReadAttributeValue()

                                ' PageCount comes from the first telnoNorView_View element only.
                                ' It stays 0 when that element is missing, and then no shared-page
                                ' tab is built.
                                pageCount_old_share = xmlpayload_share.GetAttribute("PageCount")
                                Exit While
                            End If
                        End If
                    End While
                    xmlpayload_share.Close()

                    If (pageCount_old_share > 0) Then

                        g_pdf_filename = g_ekitpath + g_courseid + "_whiteshare.pdf"

                        Dim doc_share As New O2S.Components.PDF4NET.PDFDocument()
                        doc_share.SerialNumber = "PDF4NET-SERIAL-NUMBER"

                        For i As Integer = 1 To pageCount_old_share
                            ' Add pages to the document
                            Dim page_share As O2S.Components.PDF4NET.PDFPage = doc_share.AddPage()
                            page_share.Size = O2S.Components.PDF4NET.PDFPageSize.A4

                            ' Add a bookmark
                            Dim bookmark_share As O2S.Components.PDF4NET.PDFBookmark = CreateBookmark(String.Format(My.Resources.LABEL_PAGE, i), New O2S.Components.PDF4NET.Graphics.PDFRgbColor(Color.Black), O2S.Components.PDFView4NET.PDFBookmarkDisplayStyle.Bold, doc_share.Pages(i - 1))

                            doc_share.Bookmarks.Add(bookmark_share)
                        Next

                        ' Save the document
                        doc_share.Save(g_pdf_filename)
                        doc_share = Nothing

                        Dim frmFormDocument_share As FormDocument
                        frmFormDocument_share = New FormDocument
                        Try
                            frmFormDocument_share.MdiParent = Me
                        Catch ex As Exception
                        End Try
                        frmFormDocument_share.frmForm1 = Me
                        frmFormDocument_share.FormDocument_PreShown()
                        frmFormDocument_share.Show()
                        frmFormDocument_share.WindowState = FormWindowState.Maximized
                        System.Windows.Forms.Application.DoEvents()
                        frmFormDocument_share.ViewMode = "viewtab"

                        frmFormDocument_share.Text = My.Resources.TEXT_SHAREPAGE
                        frmFormDocument_share.FileName = g_pdf_filename
                        frmFormDocument_share.PdfFileName = g_courseid + "_whiteshare.pdf"
                        frmFormDocument_share.xmlFileName = g_ekitpath + g_courseid + "_whiteshare.xml"
                        frmFormDocument_share.docuemnt_open = True
                        frmFormDocument_share.notes_text = New String(100) {}
                        frmFormDocument_share.notes_creationDate = New String(100) {}
                        frmFormDocument_share.notes_modifiedDate = New String(100) {}
                        frmFormDocument_share.page_Rotation = New Integer(100) {}
                        frmFormDocument_share.all_annotation = New FormDocument.annotation_item_info(100, annotation_max_table) {}
                        frmFormDocument_share.all_annotation_cnt = New Integer(100) {}
                        frmFormDocument_share.bookmark_info = New FormDocument.bookmark_item_info(100) {}

                        Cursor.Current = Cursors.WaitCursor
                        System.Windows.Forms.Application.DoEvents()
                        g_tabmax = TabStrip1.Tabs.Count

                        g_pdffiles.Add(g_courseid + "_whiteshare.pdf")
                        g_tempfiles.Add(g_pdf_filename)
                        g_titles.Add(My.Resources.TEXT_SHAREPAGE)
                        RibbonControl1.TitleText = oTitle + " [" + frmFormDocument_share.Text + "]"


                        frmFormDocument_share.PdfDocument1.FilePath = g_pdf_filename
                        frmFormDocument_share.PdfPageView1.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.ContinuousDoublePage

                        If CheckBoxItem_ToolTips.Checked = True Then
                            frmFormDocument_share.PdfPageView1.AnnotationToolTips = New O2S.Components.PDFView4NET.PDFAnnotationToolTip()
                            frmFormDocument_share.PdfPageView1.AnnotationToolTips.Title = "{Author} - {Subject} - {CreationDate}"
                        End If

                        ' A restore failure here also returns False after closing this form, so
                        ' the final tab selection and exam display are skipped.
                        If restoreAnnotation(frmFormDocument_share, frmFormDocument_share.xmlFileName, frmFormDocument_share.PdfFileName) = False Then
                            frmFormDocument_share.Close()
                            Exit Function
                        End If
                        Document_Change(False, frmFormDocument_share)
                        frmFormDocument_share.PdfPageView1.Visible = True

                        frmFormDocument_share.PdfPageView1.ShowAnnotations = g_ShowComment

                        enableDocumentWindow(frmFormDocument_share)

                        frmFormDocument_share.PdfPageView1.Visible = True
                        frmFormDocument_share.PdfPageView1.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.FitVisible
                        System.Windows.Forms.Application.DoEvents()
                        frmFormDocument_share.BuildPDFPageTab()

                        Dim pageIdx As Integer
                        For pageIdx = 0 To frmFormDocument_share.PdfDocument1.PageCount - 1
                            save_AnnotationInfo(pageIdx, frmFormDocument_share)
                            frmFormDocument_share.all_annotation_total += frmFormDocument_share.all_annotation_cnt(pageIdx)
                        Next
                    End If
                End If
            End If

            ' The chosen start tab is applied here and again after the Try. The second call also
            ' covers the case where no tab was chosen.
            If start_idx >= 0 Then
                TabStrip1.SelectedTabIndex = start_idx
            End If

            DownloadScreen1.Close()
            DownloadScreen1.Dispose()
            ' sw1 is closed here and again in Finally. Closing a StreamWriter twice has no further
            ' effect.
            sw1.Close()
            ProgressBarItem1.Visible = False ' システムトレイにProgress非表示
        Catch ex As WebException
            If DownloadScreen1 IsNot Nothing Then DownloadScreen1.Close()
            ' For an HTTP error status the message resource is formatted with the status code and
            ' description. For other failures, such as connection or timeout errors, the numeric
            ' status and message are appended.
            If ex.Status = WebExceptionStatus.ProtocolError Then
                Dim res As HttpWebResponse
                res = CType(ex.Response, HttpWebResponse)
                MsgBox(String.Format(My.Resources.MSG_ERR_EKITSERVER1, res.StatusCode, res.StatusDescription), MsgBoxStyle.OkOnly, oTitle)
            Else
                MsgBox(My.Resources.MSG_ERR_EKITSERVER1 + " err:" + CStr(CInt(ex.Status)) + " msg:" + ex.Message, MsgBoxStyle.OkOnly, oTitle)
            End If
            ProgressBarItem1.Visible = False ' システムトレイにProgress非表示
            Return False
        Finally
            ' This Finally runs on every exit, including each early Return, so course.tmp is
            ' flushed and the download screen closed on all paths.
            If sw1 IsNot Nothing Then sw1.Close()
            If DownloadScreen1 IsNot Nothing AndAlso Not DownloadScreen1.IsDisposed Then DownloadScreen1.Close()
        End Try

        ' With neither a start page nor a default document, the first tab is selected.
        If start_idx = -1 Then
            TabStrip1.SelectedTabIndex = 0
        Else
            TabStrip1.SelectedTabIndex = start_idx
        End If
        ' The hand-tool click handler is run as if ButtonItem_EditHand2 had been clicked.
        ButtonItem_EditHand_Click(ButtonItem_EditHand2, Nothing)


        Dim currentDocument As FormDocument
        currentDocument = GetFormDocument()

        ' The exam display runs only when an active document exists and has finished opening.
        If currentDocument IsNot Nothing Then
            If currentDocument.docuemnt_open = True Then
                exam_display(currentDocument)
            End If
        End If
        ' This resets the wait cursor set while building the whiteboard or shared page.
        Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' Returns True when fileName, combined with baseDir, resolves to a path inside baseDir. An
    ''' empty baseDir means the current directory, and an empty or missing fileName also returns
    ''' True. The root gets a trailing separator, so base "C:\tmp" accepts "C:\tmp\a.pdf" but
    ''' rejects "C:\tmp2\a.pdf" and "..\x.pdf". The comparison ignores case. Any path error returns
    ''' False.
    ''' </summary>
    Private Function StaysInFolder(ByVal baseDir As String, ByVal fileName As String) As Boolean
        If String.IsNullOrEmpty(fileName) Then Return True
        Try
            Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseDir), ".", baseDir)).TrimEnd("\"c, "/"c) + Path.DirectorySeparatorChar
            Dim full As String = Path.GetFullPath(Path.Combine(root, fileName))
            Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
