' Runs the startup sequence once the main window is first shown. It can download a module, ask for
' the kit folder, log in, and then open course PDFs along one of several paths. With g_opencourse
' set, the contents are loaded or downloaded directly. With g_greenoption set, it can restore the
' last session from per-user recovery files, or it lists courses from the server (or local kit
' folders when not logged in), unpacks the chosen kit and opens one document window per manifest
' entry. Otherwise it lists the user's commented documents on the server and opens their
' annotation XML. Shared fields such as g_filename, g_title and the g_pdffiles/g_tempfiles lists
' are set just before each ButtonItem_New_Click call, the new window is then taken from
' ActiveMdiChild, and server message polling is set up last.
#Region "Option and Import"
Option Explicit On
Option Strict Off
Imports System.Text
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Collections.Specialized
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDF4NET.Interactive
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET.PDFFile.SaveOptions
Imports O2S.Components.PDF4NET.Interactive.Actions
Imports O2S.Components.PDF4NET.Interactive.Annotations
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Printing
Imports O2S.Components.PDFView4NET.TouchScreen
Imports O2S.Components.PDF4NET.Logical
Imports O2S.Components.PDF4NET.Interactive.AcroForm
Imports System.Runtime.InteropServices
Imports Xceed.Compression
Imports Xceed.Compression.Formats
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports System.Drawing.Imaging
Imports System.Net
Imports DevComponents.DotNetBar.Controls.TextBoxX
Imports DevComponents.DotNetBar.ButtonItem
Imports O2S.Components.PDF4NET.DOM.XObjects
Imports O2S.Components.PDF4NET.IO
Imports System.Web.HttpUtility
Imports DevComponents.DotNetBar
Imports DevComponents.Editors.ComboItem
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.DotNetBar.ValueLabel
Imports DevComponents.Editors
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.PropertyBag
Imports DevComponents.DotNetBar.Designer
Imports EventSource4Net
#End Region
Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


#Region "Event Handler"

    ''' <summary>
    ''' Runs on the form's Shown event, so the window already exists when the modal dialogs below
    ''' use it as owner. Several early Exit Sub paths skip the closing setup: the RSS panel, message
    ''' polling and the edit-hand mode at the end.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' When autoconfig_fail is set, nothing at all runs, not even the trailing polling and
        ' edit-hand setup.
        If autoconfig_fail Then
            Exit Sub
        End If

        ' The module download runs before any course handling and does not end the sequence; an
        ' empty download_url skips it.
        If Not download_url = "" Then
            Download_Module(download_url)

        End If

        ' Setting TopMost and clearing it again, with DoEvents in between so the change is
        ' processed, brings the window to the front without leaving it above other windows.
        Me.TopMost = True
        System.Windows.Forms.Application.DoEvents()
        Me.TopMost = False
        ' ret stays False unless the g_opencourse branch assigns it, so the RSS panel at the end
        ' opens automatically only after Load_Contents or Download_Contents returned True.
        Dim ret As Boolean
        ' Holds the 1-based page number from the last telnoNorView_Page element read, so the notes
        ' elements that follow are stored for that page.
        Dim current_page_note As Integer
        If g_opencourse = True Then
            ' doc_url "cddrive" loads the contents from the local kit folder, which needs
            ' g_ekitpath; any other value downloads them instead.
            If doc_url = "cddrive" Then
                If g_ekitpath = "" Then
                    ' FormOption receives this form through frmForm1 and is shown modally to
                    ' obtain the kit folder; any result other than OK closes the main window and
                    ' stops here.
                    Dim f2 As New FormOption()
                    f2.frmForm1 = Me
                    Dim ret2 As DialogResult = f2.ShowDialog(Me)
                    If Not ret2 = Windows.Forms.DialogResult.OK Then
                        f2.Dispose()
                        Me.Close()
                        Exit Sub
                    End If
                    f2.Dispose()
                End If

                ' Load_Contents and Download_Contents each report success in ret, which gates the
                ' RSS panel after the branches.
                ret = Load_Contents()
            Else
                ret = Download_Contents()
            End If
        Else
            ' Outside the direct course mode the kit folder is needed as well, so the same option
            ' dialog is shown when g_ekitpath is empty.
            If g_ekitpath = "" Then
                Dim f2 As New FormOption()
                f2.frmForm1 = Me
                Dim ret2 As DialogResult = f2.ShowDialog(Me)
                If Not ret2 = Windows.Forms.DialogResult.OK Then
                    f2.Dispose()
                    Me.Close()
                    Exit Sub
                End If
                f2.Dispose()
            End If

            ' With no server configured, the optional RSS panel is the only thing opened; the
            ' method returns before login, course lists and polling.
            If server_URL = "" Then
                If g_rssshow Then
                    ButtonItem_RSS_Click(Me.ButtonItem_RSS, Nothing)
                End If
                Exit Sub
            End If
            ' The login dialog is shown only when no login has succeeded yet; its dialog result is
            ' not examined, and g_iesSucess afterwards decides which branch follows.
            If Not g_iesSucess Then
                Dim DialogLogin As New DialogLogin
                DialogLogin.frmForm1 = Me
                DialogLogin.ShowDialog(Me)
                DialogLogin.Dispose()
            End If
            ' The g_greenoption branch handles kit courses: recovery and the server course list
            ' when logged in, the local kit folder list when not.
            If g_greenoption = True Then


                If g_iesSucess = True Then
                    'Recovery

                    username_64 = System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(g_username))

                    ' The recovery folder is named by the Base64 of the UTF-8 user name; for
                    ' example "ab" gives bytes 0x61 0x62 and the folder "YWI=". It is created if
                    ' missing so that GetFiles below does not throw.
                    If Directory.Exists(temp_path + username_64) = False Then
                        MkDir(temp_path + username_64)
                    End If

                    ' Each .sav file in the user's recovery folder is a saved copy of one open
                    ' document; matching to course.tmp lines is done by file name below.
                    Dim sav_file As String() = IO.Directory.GetFiles(temp_path + username_64, "*.sav")

                    ' Recovery is offered only when at least one .sav file exists and course.tmp
                    ' is present; otherwise the code goes straight to the server course list.
                    If sav_file.Length > 0 And File.Exists(temp_path + username_64 + "\course.tmp") Then
                        ' If the user declines, the server course list follows, and opening a
                        ' course there rewrites course.tmp and coursex.tmp.
                        If MsgBox(My.Resources.MSG_CONF_RECOV, MsgBoxStyle.YesNo, oTitle) = MsgBoxResult.Yes Then
                            ' g_recovert_mode is set for the session here and is not cleared in
                            ' this method.
                            g_recovert_mode = True
                            Dim tmp_recover As StreamReader = New StreamReader(temp_path + username_64 + "\course.tmp", encoding:=System.Text.Encoding.UTF8)
                            g_pdffiles.Clear()
                            ' Each line of course.tmp produces one document window, in file order.
                            Do While tmp_recover.Peek() > -1
                                Dim recline As String = tmp_recover.ReadLine()
                                ' Each line of course.tmp is "tempfile,pdfname,title", as written
                                ' when a course is opened. The split stops at the title, so a comma
                                ' inside it stays; one inside a path would still shift the fields.
                                Dim tokens As String() = recline.Split(New [Char]() {","c}, 3)
                                ' The temp path and PDF name are appended as a pair so that both
                                ' lists stay index-aligned for the next write of course.tmp.
                                g_tempfiles.Add(tokens(0))
                                g_pdffiles.Add(tokens(1))
                                g_filename = tokens(0)
                                g_pdf_filename = tokens(1)
                                g_title = tokens(2)
                                ' preview_click is reset before each new window, as is done before
                                ' every ButtonItem_New_Click call in this method.
                                preview_click = False

                                ' Stays empty when no .sav file matches this line; then nothing is
                                ' copied over the temp file and, because ChangeExtension returns
                                ' an empty path unchanged, no .note file is found either.
                                Dim sav_filename As String = ""
                                ' The loop runs 1-based and indexes with i - 1, so every .sav file
                                ' is checked until the first match.
                                For i As Integer = 1 To sav_file.Length
                                    ' A .sav file belongs to a recovery line when its name without
                                    ' extension equals the opened file's. For example, "x1.sav"
                                    ' matches a temp file "x1.tmp" or a kit file "x1.pdf".
                                    If System.IO.Path.GetFileNameWithoutExtension(sav_file(i - 1)) = System.IO.Path.GetFileNameWithoutExtension(tokens(0)) Then
                                        Dim tmp_filename As String = tokens(0)
                                        ' A kit file opened in place stays clean; its saved copy opens from a temp file.
                                        If System.IO.Path.GetFileName(tmp_filename) = tokens(1) Then
                                            ' For example, a kit file "x1.pdf" opened in place
                                            ' with a match "x1.sav" becomes "x1.tmp" in the
                                            ' recovery folder; g_filename and the last g_tempfiles
                                            ' entry are updated so the window and later recovery
                                            ' writes use that path.
                                            tmp_filename = System.IO.Path.ChangeExtension(sav_file(i - 1), ".tmp")
                                            g_filename = tmp_filename
                                            g_tempfiles(g_tempfiles.Count - 1) = tmp_filename
                                        End If
                                        ' The target is deleted first because File.Copy without
                                        ' the overwrite flag throws when the destination exists;
                                        ' File.Delete does nothing when the file is absent.
                                        File.Delete(tmp_filename)
                                        sav_filename = sav_file(i - 1)
                                        File.Copy(sav_filename, tmp_filename)
                                        Dim Attributes As FileAttributes = File.GetAttributes(tmp_filename)
                                        ' The restored copy is marked hidden, system and not
                                        ' content-indexed, keeping its existing attributes.
                                        File.SetAttributes(tmp_filename, Attributes Or FileAttributes.Hidden Or FileAttributes.NotContentIndexed Or FileAttributes.System)
                                        Exit For
                                    End If
                                Next
                                ' Creates the document window for this line; the window is then
                                ' taken as the active MDI child and cast to FormDocument.
                                ButtonItem_New_Click(Nothing, Nothing)
                                Dim doc As FormDocument = Me.ActiveMdiChild
                                ' The set of original annotation IDs is emptied before it is
                                ' refilled from the .note file.
                                doc.ha_origianl_id.Clear()

                                'open note recxml

                                If File.Exists(System.IO.Path.ChangeExtension(sav_filename, ".note")) Then
                                    ' The .note file sits beside the .sav file with the same base
                                    ' name, for example "x1.sav" and "x1.note".
                                    Dim rd As New XmlTextReader(System.IO.Path.ChangeExtension(sav_filename, ".note"))
                                    ' With no resolver, external entities and DTDs referenced by
                                    ' the file are not fetched.
                                    rd.XmlResolver = Nothing
                                    Do While rd.Read()
                                        If rd.NodeType = XmlNodeType.Element Then
                                            If rd.Name = "telnoNorView_Page" Then
                                                rd.ReadAttributeValue()
                                                ' Option Strict Off lets the attribute string
                                                ' convert to Integer implicitly; a missing or
                                                ' non-numeric page attribute throws here.
                                                current_page_note = rd.GetAttribute("page")

                                            End If
                                            If rd.Name = "telnoNorView_OriginalAnnotation" Then
                                                rd.ReadAttributeValue()
                                                Dim AnnotationID As String = rd.GetAttribute("ID")

                                                ' Each original annotation ID is recorded with the
                                                ' value "1"; only the keys matter to the lookups in
                                                ' this method.
                                                doc.ha_origianl_id.Add(AnnotationID, "1")
                                            End If
                                            If rd.Name = "telnoNorView_Notes" Then
                                                rd.ReadAttributeValue()
                                                If Not rd.GetAttribute("CreationDate") = "" Then
                                                    ' Notes for page 3 are stored at index 2; a notes
                                                    ' element needs a telnoNorView_Page element before
                                                    ' it so that current_page_note is set.
                                                    doc.notes_creationDate(current_page_note - 1) = rd.GetAttribute("CreationDate")
                                                End If
                                                If Not rd.GetAttribute("ModifiedDate") = "" Then
                                                    doc.notes_modifiedDate(current_page_note - 1) = rd.GetAttribute("ModifiedDate")
                                                End If
                                                ' ReadString returns the element's text content and
                                                ' moves the reader past it, so the loop continues
                                                ' with the next node.
                                                doc.notes_text(current_page_note - 1) = rd.ReadString()

                                            End If
                                        End If
                                    Loop
                                    rd.Close()
                                End If
                                ' The three annotation tables are rebuilt from the stamp
                                ' annotations actually present in the restored PDF.
                                doc.ha_annotation.Clear()
                                doc.ha_fontname.Clear()
                                doc.ha_fontsize.Clear()
                                ' Counts pages from 1 as they are visited; the per-page arrays are
                                ' indexed with page_count - 1.
                                Dim page_count As Integer = 0
                                For Each page As O2S.Components.PDFView4NET.PDFPage In doc.PdfDocument1.Pages
                                    page_count += 1

                                    ' Under Option Strict Off the count converts to Boolean, so
                                    ' pages with no annotations are skipped.
                                    If page.Annotations.Count Then

                                        For Each annotation As O2S.Components.PDFView4NET.Annotations.PDFAnnotation In page.Annotations

                                            ' Only stamp annotations are handled, and of those
                                            ' only the icon names FreeText, Picture and VideoFile
                                            ' are registered.
                                            If annotation.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Stamp Then
                                                Dim stampAnnotation As O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation = CType(annotation, O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation)
                                                If (stampAnnotation.IconName = "FreeText") Then
                                                    ' A FreeText stamp is rebuilt as an editable
                                                    ' free-text annotation that copies author, contents,
                                                    ' subject, colour, dates, rotation and rectangle,
                                                    ' with black text and no border.
                                                    Dim ta As iViewerPDFFreeTextAnnotation = New iViewerPDFFreeTextAnnotation()
                                                    ta.Author = stampAnnotation.Author
                                                    ta.Contents = stampAnnotation.Contents
                                                    ta.Subject = stampAnnotation.Subject
                                                    ta.BorderWidth = 0
                                                    ta.Color = stampAnnotation.Color
                                                    ta.TextColor = Common.convertColorToPDFRgbColor(Color.Black)
                                                    ta.BorderColor = Common.convertColorToPDFRgbColor(Color.Empty)
                                                    ta.ModifiedDate = stampAnnotation.ModifiedDate
                                                    ta.Rotation = stampAnnotation.Rotation
                                                    ta.PDFRectangle = stampAnnotation.PDFRectangle
                                                    ' The stamp's ID is the key in all three tables;
                                                    ' font name and size start as empty strings.
                                                    doc.ha_annotation.Add(stampAnnotation.ID, ta)
                                                    doc.ha_fontname.Add(stampAnnotation.ID, "")
                                                    doc.ha_fontsize.Add(stampAnnotation.ID, "")
                                                ElseIf (stampAnnotation.IconName = "Picture") Then

                                                    ' Pictures and videos are registered by ID with an
                                                    ' empty value, since only their presence is needed.
                                                    doc.ha_annotation.Add(stampAnnotation.ID, "")
                                                ElseIf stampAnnotation.IconName = "VideoFile" Then

                                                    doc.ha_annotation.Add(stampAnnotation.ID, "")
                                                End If
                                            End If

                                        Next

                                        ' The page's count is saved before save_AnnotationInfo
                                        ' updates it, and the running total moves by the
                                        ' difference; for example 2 before and 5 after adds 3.
                                        Dim old_cnt As Integer = doc.all_annotation_cnt(page_count - 1)
                                        save_AnnotationInfo(page_count - 1, doc)
                                        doc.all_annotation_total += doc.all_annotation_cnt(page_count - 1) - old_cnt
                                    End If
                                Next
                                ' Once every page is processed, the bookmark icons are rebuilt and
                                ' the notes box shows the first page's notes.
                                doc.BuildBookmarkIcon()
                                doc.RichTextBox1.Text = doc.notes_text(0)
                                enableDocumentWindow(doc)
                            Loop
                            ' coursex.tmp holds a single line "courseid,courseschid", written when
                            ' a course is opened from the server list.
                            tmp_recover.Close()
                            Dim courseIDSchid As StreamReader = New StreamReader(temp_path + username_64 + "\coursex.tmp", encoding:=System.Text.Encoding.UTF8)
                            Dim data0 As String = courseIDSchid.ReadLine()
                            Dim tokens0 As String() = data0.Split(New [Char]() {","c})
                            courseIDSchid.Close()
                            g_courseid = tokens0(0)
                            g_courseschid = tokens0(1)

                            ' After a successful restore the recovery files and every .sav file
                            ' are removed, so a second start does not offer the same recovery.
                            File.Delete(temp_path + username_64 + "\course.tmp")
                            File.Delete(temp_path + username_64 + "\coursex.tmp")

                            For i As Integer = 0 To sav_file.Length - 1
                                File.Delete(sav_file(i))
                            Next
                            ' Returning here skips the server course list and also the polling and
                            ' edit-hand setup at the end of the method.
                            LabelItem_Status.Text = My.Resources.STATUS_RECOV
                            Exit Sub
                        End If
                    End If
                    ' Server type 2 addresses a RestViewer.php script under server_URL; otherwise
                    ' the mode is passed as a query on server_URL itself, for example
                    ' "S?mode=listpdf" or "S/RestViewer.php?mode=listpdf".
                    Dim listurl As String
                    listurl = server_URL + "?mode=listpdf"
                    If g_servertype = 2 Then
                        listurl = server_URL + "/RestViewer.php?mode=listpdf"
                    End If
                    ' The request body is a small XML document, XMLData with a UserID child,
                    ' posted as the form field "xml".
                    Dim data As NameValueCollection = New NameValueCollection()
                    Dim result As String
                    Dim strWriter As New StringWriter()
                    Dim docWriter As New XmlTextWriter(strWriter)

                    docWriter.WriteStartDocument()
                    docWriter.WriteStartElement("XMLData")
                    Common.writeElement(docWriter, "UserID", g_iesUserID)
                    docWriter.WriteEndElement()
                    docWriter.WriteEndDocument()
                    docWriter.Flush()
                    docWriter.Close()
                    Try
                        data.Add("xml", strWriter.ToString())
                        ' A Nothing result skips the list entirely; network and XML parse failures
                        ' are caught at the end of this Try and ignored.
                        result = HTTPSend_PostData(listurl, data, -1)
                        If Not result Is Nothing Then
                            Dim doc As XmlDocument = New XmlDocument()
                            doc.XmlResolver = Nothing
                            doc.InnerXml = result
                            Dim root As XmlElement = doc.DocumentElement
                            ' GetElementsByTagName gathers matching descendants in document order,
                            ' so item i of each list belongs to the i-th course in the reply.
                            Dim TelnonorLists As XmlNodeList = root.GetElementsByTagName("XMLData")
                            Dim courseIDLists As XmlNodeList = root.GetElementsByTagName("CourseID")
                            Dim courseNameLists As XmlNodeList = root.GetElementsByTagName("CourseName")
                            Dim startDateLists As XmlNodeList = root.GetElementsByTagName("StartDate")
                            Dim startTimeLists As XmlNodeList = root.GetElementsByTagName("StartTime")
                            Dim endTimeLists As XmlNodeList = root.GetElementsByTagName("EndTime")
                            Dim courseSchIDLists As XmlNodeList = root.GetElementsByTagName("CourseSchID")
                            Dim roomNameLists As XmlNodeList = root.GetElementsByTagName("RoomName")
                            Dim roomIDLists As XmlNodeList = root.GetElementsByTagName("RoomID")
                            Dim showcustcd As XmlNodeList = root.GetElementsByTagName("ShowCustCD")

                            ' These arrays have 1001 entries, indices 0 to 1000, and are indexed
                            ' by the running row number k stored in each row's Tag.
                            Dim startcash(1000) As String
                            Dim roomNamecash(1000) As String
                            Dim coursenamecash(1000) As String
                            Dim courseIDcash(1000) As String
                            Dim coursDatecash(1000) As String
                            Dim showcustcash(1000) As String
                            ' A reply without CourseID elements is treated as a message reply, and
                            ' its first Message text is shown instead.
                            If courseIDLists.Count > 0 Then
                                Dim FormServerList As New FormServerList
                                FormServerList.frmForm1 = Me

                                FormServerList.Text = My.Resources.TITLE_DOWN_SELECT

                                FormServerList.ListViewEx1.Items.Clear()
                                Dim i As Integer
                                Dim k As Integer = 0
                                For i = 0 To courseIDLists.Count - 1
                                    ' For server type 2 the date, time and room fields hold
                                    ' comma-separated lists, one row per schedule entry; for
                                    ' example StartDate "d1,d2" adds two rows for the same course.
                                    If g_servertype = 2 Then
                                        Dim startDateList() As String = startDateLists.Item(i).InnerText.Split(",")
                                        Dim startTimeList() As String = startTimeLists.Item(i).InnerText.Split(",")
                                        Dim endTimeList() As String = endTimeLists.Item(i).InnerText.Split(",")
                                        Dim roomNameList() As String = roomNameLists.Item(i).InnerText.Split(",")
                                        Dim roomIDList() As String = roomIDLists.Item(i).InnerText.Split(",")
                                        Dim j As Integer
                                        For j = 0 To startDateList.Length - 1

                                            ' "○" marks a course whose folder already exists in
                                            ' the kit folder while caching is on; a marked row is
                                            ' not downloaded again.
                                            If g_cashe = True And System.IO.Directory.Exists(g_ekitpath + courseIDLists.Item(i).InnerText) Then
                                                startcash(k) = "○"
                                            Else
                                                startcash(k) = ""
                                            End If

                                            coursDatecash(k) = startDateList(j)
                                            ' roomNamecash holds the room ID, not the displayed
                                            ' room name; it becomes my_room when the row is
                                            ' chosen.
                                            roomNamecash(k) = roomIDList(j)
                                            coursenamecash(k) = courseNameLists.Item(i).InnerText
                                            courseIDcash(k) = courseSchIDLists.Item(i).InnerText
                                            ' ShowCustCD may appear fewer times than CourseID;
                                            ' Item returns Nothing past the end, and the value
                                            ' falls back to an empty string.
                                            If showcustcd.Item(i) IsNot Nothing Then
                                                showcustcash(k) = showcustcd.Item(i).InnerText
                                            Else
                                                showcustcash(k) = ""
                                            End If
                                            ' Columns are course ID, course name, "date
                                            ' start～end", an empty column, room name and cache
                                            ' mark; the Tag keeps the row's k, which stays valid
                                            ' after sorting.
                                            Dim downitem As ListViewItem = New ListViewItem(New String() {courseIDLists.Item(i).InnerText, courseNameLists.Item(i).InnerText, startDateList(j) + " " + startTimeList(j) + "～" + endTimeList(j), "", roomNameList(j), startcash(k)})
                                            downitem.Tag = k
                                            k = k + 1
                                            FormServerList.ListViewEx1.Items.Add(downitem)
                                            FormServerList.ListViewEx1.Columns(2).Width = 150
                                            FormServerList.ListViewEx1.Columns(3).Width = 0
                                            FormServerList.ListViewEx1.Columns(4).Width = 100
                                            FormServerList.ListViewEx1.Columns(5).Width = 80
                                            ' Widths are set again for every row; column 1 gets
                                            ' the list width minus the other five columns.
                                            FormServerList.ListViewEx1.Columns(1).Width = FormServerList.ListViewEx1.Width - FormServerList.ListViewEx1.Columns(0).Width - FormServerList.ListViewEx1.Columns(2).Width - FormServerList.ListViewEx1.Columns(3).Width - FormServerList.ListViewEx1.Columns(4).Width - FormServerList.ListViewEx1.Columns(5).Width
                                        Next
                                    Else
                                        ' For other server types there is one row per course and k
                                        ' equals i, so the cache arrays are indexed by i.
                                        If g_cashe = True And System.IO.Directory.Exists(g_ekitpath + courseIDLists.Item(i).InnerText) Then
                                            startcash(i) = "○"
                                        Else
                                            startcash(i) = ""
                                        End If
                                        Dim downitem As ListViewItem = New ListViewItem(New String() {courseIDLists.Item(i).InnerText, courseNameLists.Item(i).InnerText, "", "", startDateLists.Item(i).InnerText, startcash(i)})
                                        downitem.Tag = k
                                        k = k + 1
                                        FormServerList.ListViewEx1.Items.Add(downitem)
                                        ' Column 1 takes the widths of columns 2 and 3 before
                                        ' those are zeroed, so the first row widens it and later
                                        ' rows add nothing.
                                        FormServerList.ListViewEx1.Columns(1).Width = FormServerList.ListViewEx1.Columns(1).Width + FormServerList.ListViewEx1.Columns(2).Width + FormServerList.ListViewEx1.Columns(3).Width
                                        FormServerList.ListViewEx1.Columns(2).Width = 0
                                        FormServerList.ListViewEx1.Columns(3).Width = 0
                                        FormServerList.ListViewEx1.Columns(5).Width = 80
                                    End If

                                Next
                                LabelItem_Status.Text = My.Resources.STATUS_OPEN_EKIT
                                If g_servertype = 2 Then
                                    FormServerList.ColumnHeader3.Text = My.Resources.TEXT_STARTDATE
                                    FormServerList.ColumnHeader5.Text = My.Resources.LABEL_ROOM
                                    FormServerList.ColumnHeader6.Text = My.Resources.TEXT_LOCAL
                                    ' Only the type 2 list gets a sorter, so there the displayed
                                    ' order can differ from k and the Tag is used to read the
                                    ' arrays.
                                    FormServerList.ListViewEx1.ListViewItemSorter = New ListViewItemComparer(2, 0)
                                Else
                                    FormServerList.ColumnHeader5.Text = My.Resources.TEXT_STARTDATE
                                    FormServerList.ColumnHeader6.Text = My.Resources.TEXT_LOCAL
                                End If
                                ' The dialog result is not used; selected_CourseID, set by the
                                ' dialog, decides whether a course was picked.
                                Dim dlgret As DialogResult = FormServerList.ShowDialog(Me)
                                LabelItem_Status.Text = ""
                                System.Windows.Forms.Application.DoEvents()
                                ' The chosen ID must resolve to a folder inside the kit folder; an
                                ' ID such as "..\x" resolves outside it and nothing is opened.
                                If Not FormServerList.selected_CourseID Is Nothing AndAlso IsInsideEkitFolder(g_ekitpath + FormServerList.selected_CourseID + "\") Then
                                    Cursor.Current = Cursors.WaitCursor

                                    g_courseid = FormServerList.selected_CourseID
                                    If g_servertype = 2 Then
                                        ' Type 2 reads the cached values through the row's Tag;
                                        ' other types index the reply's node lists by the selected
                                        ' row index.
                                        g_coursename = coursenamecash(FormServerList.ListViewEx1.Items(FormServerList.selected_index).Tag)
                                        g_courseschid = courseIDcash(FormServerList.ListViewEx1.Items(FormServerList.selected_index).Tag)
                                        my_room = roomNamecash(FormServerList.ListViewEx1.Items(FormServerList.selected_index).Tag)
                                    Else
                                        g_coursename = courseNameLists.Item(FormServerList.selected_index).InnerText
                                        g_courseschid = courseSchIDLists.Item(FormServerList.selected_index).InnerText
                                    End If

                                    ' Enrolment needs an enrolment server, for both course viewers.
                                    If enroll_server <> "" And (g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy) Then

                                        ' The enrolment dialog gets this course's IDs, name, date
                                        ' and customer-code flag from the row chosen above.
                                        dlgEnroll.frmForm1 = Me
                                        dlgEnroll.g_courseid = g_courseid
                                        dlgEnroll.g_courseschid = g_courseschid

                                        dlgEnroll.g_coursename = g_coursename
                                        dlgEnroll.g_coursdate = coursDatecash(FormServerList.ListViewEx1.Items(FormServerList.selected_index).Tag)

                                        dlgEnroll.g_showcustcd = showcustcash(FormServerList.ListViewEx1.Items(FormServerList.selected_index).Tag)
                                        g_coursedate = dlgEnroll.g_coursdate


                                        ' The dialog appears only when the course date equals
                                        ' today's date formatted "yyyy/MM/dd" and Init_Dialog
                                        ' returns True.
                                        If dlgEnroll.g_coursdate = Now.ToString("yyyy/MM/dd") Then

                                            If dlgEnroll.Init_Dialog Then
                                                dlgEnroll.ShowDialog(Me)
                                            End If
                                        End If


                                    End If

                                    ' The row's cache mark decides whether the kit is fetched; a
                                    ' marked course is opened straight from its existing folder.
                                    If startcash(FormServerList.ListViewEx1.Items(FormServerList.selected_index).Tag) = "" Then

                                        ' With linkpdf set, the kit zip is fetched by GET with the
                                        ' course ID in the "zip" query parameter; otherwise the
                                        ' request XML is posted and the reply bytes are the zip.
                                        If linkpdf = True Then
                                            Dim getlist As String
                                            getlist = server_URL + "?mode=getpdflink&zip=" + g_courseid
                                            If g_servertype = 2 Then
                                                getlist = server_URL + "/RestViewer.php?mode=getpdflink&zip=" + g_courseid

                                            End If
                                            Dim client As System.Net.WebClient = New System.Net.WebClient()
                                            ' When g_ProxySetting is False the configured g_Proxy
                                            ' is used; when True, the system default proxy is
                                            ' used.
                                            If g_ProxySetting = False Then
                                                client.Proxy = g_Proxy
                                            Else
                                                client.Proxy = WebRequest.DefaultWebProxy
                                            End If
                                            ' Without a configured locale the request asks for
                                            ' Japanese.
                                            If g_Locale = "" Then
                                                client.Headers.Add("Accept-Language", "ja")
                                            Else
                                                client.Headers.Add("Accept-Language", g_Locale)
                                            End If

                                            ' The course folder is created before the download so
                                            ' that extraction has a destination.
                                            If Not Directory.Exists(g_ekitpath + g_courseid) Then
                                                Directory.CreateDirectory(g_ekitpath + g_courseid)
                                            End If
                                            Try

                                                ' The zip is saved as "<courseid>.zip" directly in
                                                ' the kit folder, beside the course folder.
                                                client.DownloadFile(getlist, g_ekitpath + g_courseid + ".zip")
                                                If File.Exists(g_ekitpath + g_courseid + ".zip") Then
                                                    ' The licence key is assigned before the zip archive
                                                    ' is opened.
                                                    Xceed.Zip.Licenser.LicenseKey = "YOUR-XCEED-ZIP-LICENSE-KEY"
                                                    Dim archiveFile As DiskFile = New DiskFile(g_ekitpath + g_courseid + ".zip")
                                                    Dim archive As ZipArchive = New ZipArchive(archiveFile)
                                                    Dim destinationFolder As DiskFolder = New DiskFolder(g_ekitpath + "\" + g_courseid)
                                                    ' Extracts every entry into the course folder,
                                                    ' recursing into subfolders and replacing files that
                                                    ' already exist, with m_events receiving progress
                                                    ' events.
                                                    archive.CopyFilesTo(m_events, _
                                                                         "Extracting", _
                                                                         destinationFolder, _
                                                                         True, _
                                                                         True, _
                                                                         New NameFilter("*.*"))
                                                    ' The zip is deleted once its contents are
                                                    ' extracted.
                                                    File.Delete(g_ekitpath + g_courseid + ".zip")
                                                Else
                                                    ' If no zip file appeared, the empty course folder
                                                    ' made above is removed.
                                                    Directory.Delete(g_ekitpath + g_courseid)
                                                End If

                                            Catch ex As Exception
                                                ' Any failure during download or extraction shows
                                                ' the message, restores the cursor and ends the
                                                ' method before the manifest is read.
                                                MsgBox(ex.Message)
                                                Cursor.Current = Cursors.Default
                                                Exit Sub
                                            Finally
                                                ' The client is disposed on every path through this
                                                ' Try, including the early exit.
                                                client.Dispose()
                                            End Try
                                        Else
                                            Dim getlist As String
                                            getlist = server_URL + "?mode=getpdf"
                                            If g_servertype = 2 Then
                                                getlist = server_URL + "/RestViewer.php?mode=getpdf"
                                            End If
                                            Dim pdfdata As NameValueCollection = New NameValueCollection()
                                            Dim pdfresult As Byte()
                                            Dim client As System.Net.WebClient = New System.Net.WebClient()
                                            If g_ProxySetting = False Then
                                                client.Proxy = g_Proxy
                                            Else
                                                client.Proxy = WebRequest.DefaultWebProxy
                                            End If
                                            If g_Locale = "" Then
                                                client.Headers.Add("Accept-Language", "ja")
                                            Else
                                                client.Headers.Add("Accept-Language", g_Locale)
                                            End If
                                            ' The posted XML carries the user, course and schedule
                                            ' IDs so the server can return that session's kit.
                                            Dim pdfstrWriter As New StringWriter()
                                            Dim pdfdocWriter As New XmlTextWriter(pdfstrWriter)

                                            pdfdocWriter.WriteStartDocument()
                                            pdfdocWriter.WriteStartElement("XMLData")
                                            Common.writeElement(pdfdocWriter, "UserID", g_iesUserID)
                                            Common.writeElement(pdfdocWriter, "CourseID", g_courseid)
                                            Common.writeElement(pdfdocWriter, "CourseSchID", g_courseschid)
                                            pdfdocWriter.WriteEndElement()
                                            pdfdocWriter.WriteEndDocument()
                                            pdfdocWriter.Flush()
                                            pdfdocWriter.Close()
                                            If Not Directory.Exists(g_ekitpath + g_courseid) Then
                                                Directory.CreateDirectory(g_ekitpath + g_courseid)
                                            End If
                                            Try
                                                pdfdata.Add("xml", pdfstrWriter.ToString())
                                                ' UploadValues posts the collection as form data and
                                                ' returns the response body as bytes.
                                                pdfresult = client.UploadValues(getlist, pdfdata)
                                                client.Dispose()
                                                ' Only a non-empty reply is written to disk and
                                                ' extracted.
                                                If Not pdfresult Is Nothing AndAlso pdfresult.Length > 0 Then
                                                    Dim outfile As New IO.FileStream(g_ekitpath + g_courseid + ".zip", IO.FileMode.Create, IO.FileAccess.Write)
                                                    ' The reply is written one byte at a time; i here is
                                                    ' the Integer declared for the course list loop,
                                                    ' reused.
                                                    For i = 0 To pdfresult.Length - 1
                                                        outfile.WriteByte(pdfresult(i))
                                                    Next i
                                                    outfile.Close()
                                                    Xceed.Zip.Licenser.LicenseKey = "YOUR-XCEED-ZIP-LICENSE-KEY"
                                                    Dim archiveFile As DiskFile = New DiskFile(g_ekitpath + g_courseid + ".zip")
                                                    Dim archive As ZipArchive = New ZipArchive(archiveFile)
                                                    Dim destinationFolder As DiskFolder = New DiskFolder(g_ekitpath + "\" + g_courseid)
                                                    archive.CopyFilesTo(m_events, _
                                                                        "Extracting", _
                                                                        destinationFolder, _
                                                                        True, _
                                                                        True, _
                                                                        New NameFilter("*.*"))
                                                    File.Delete(g_ekitpath + g_courseid + ".zip")
                                                End If
                                            Catch ex As WebException
                                                MsgBox(ex.Message)
                                                Cursor.Current = Cursors.Default
                                                Exit Sub
                                            End Try

                                        End If
                                    End If

                                    System.Windows.Forms.Application.DoEvents()

                                    ' The manifest "<courseid>\<courseid>.xml" lists telnoNor_eKit
                                    ' entries (file, name, default) and telnoNor_vLab entries
                                    ' (name, prefix).
                                    Dim ir As New XmlTextReader(g_ekitpath + g_courseid + "\" + g_courseid + ".xml")
                                    ir.XmlResolver = Nothing
                                    ' count numbers the opened eKit entries in manifest order,
                                    ' which is also their tab order; selectnumber picks the tab
                                    ' shown first and defaults to 0.
                                    Dim count As Integer = 0
                                    Dim selectnumber As Integer = 0
                                    ' The three lists are refilled in the same order, so index i
                                    ' in each describes the same document when course.tmp is
                                    ' written.
                                    g_pdffiles.Clear()
                                    g_tempfiles.Clear()
                                    g_titles.Clear()
                                    Do While (ir.Read())
                                        If ir.NodeType = XmlNodeType.Element Then
                                            ' An eKit entry whose file attribute resolves outside
                                            ' the kit folder is skipped without opening a window.
                                            If ir.Name = "telnoNor_eKit" AndAlso IsInsideEkitFolder(g_ekitpath + g_courseid + "\" + ir.GetAttribute("file")) Then
                                                ir.ReadAttributeValue()
                                                ' With caching on, the PDF is opened in place from
                                                ' the course folder; otherwise it is copied over a
                                                ' new temp file, and the overwrite flag is needed
                                                ' because GetTempFileName has already created that
                                                ' file.
                                                If (g_cashe) Then
                                                    g_pdf_filename = ir.GetAttribute("file")
                                                    g_filename = g_ekitpath + g_courseid + "\" + ir.GetAttribute("file")
                                                    g_pdffiles.Add(ir.GetAttribute("file"))
                                                    g_tempfiles.Add(g_filename)

                                                Else
                                                    g_pdf_filename = ir.GetAttribute("file")
                                                    g_filename = System.IO.Path.GetTempFileName

                                                    File.Copy(g_ekitpath + g_courseid + "\" + ir.GetAttribute("file"), g_filename, True)
                                                    g_pdffiles.Add(ir.GetAttribute("file"))
                                                    g_tempfiles.Add(g_filename)
                                                End If
                                                g_title = ir.GetAttribute("name")
                                                g_titles.Add(g_title)
                                                If Not ir.GetAttribute("default") Is Nothing Then
                                                    If ir.GetAttribute("default") = "true" Then
                                                        ' If several entries are marked default, the last
                                                        ' one wins.
                                                        selectnumber = count
                                                    End If
                                                End If
                                                count = count + 1
                                                preview_click = False
                                                ButtonItem_New_Click(Nothing, Nothing)
                                            End If
                                            If ir.Name = "telnoNor_vLab" Then
                                                ir.ReadAttributeValue()

                                                ' g_vlabcount counts on from its current value;
                                                ' names and prefixes are stored from index 1, and
                                                ' only the first three labs get a ribbon bar.
                                                g_vlabcount = g_vlabcount + 1
                                                g_vlabname(g_vlabcount) = ir.GetAttribute("name")
                                                g_vlabprefix(g_vlabcount) = ir.GetAttribute("prefix")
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
                                    ir.Close()
                                    TabStrip1.SelectedTabIndex = selectnumber
                                    ' Without caching, every PDF now lives in a temp file, so the
                                    ' extracted course folder is deleted.
                                    If g_cashe = False Then
                                        Common.DeleteDirectory(g_ekitpath + "\" + g_courseid)
                                    End If
                                    ' Writes the recovery list read at startup, one
                                    ' "tempfile,pdfname,title" line per document, for example
                                    ' "T\a.tmp,a.pdf,Intro", plus coursex.tmp with
                                    ' "courseid,courseschid".
                                    Dim tmp_recover As StreamWriter = New StreamWriter(temp_path + username_64 + "\course.tmp", append:=False, encoding:=System.Text.Encoding.UTF8)
                                    For i = 0 To g_pdffiles.Count - 1
                                        tmp_recover.WriteLine(g_tempfiles(i) & "," & g_pdffiles(i) & "," & g_titles(i))
                                    Next
                                    tmp_recover.Close()
                                    Dim tmp_recover2 As StreamWriter = New StreamWriter(temp_path + username_64 + "\coursex.tmp", append:=False, encoding:=System.Text.Encoding.UTF8)
                                    tmp_recover2.WriteLine(g_courseid + "," + g_courseschid)
                                    tmp_recover2.Close()
                                    Cursor.Current = Cursors.Default
                                End If
                            Else
                                ' A reply without courses may carry a Message element, whose first
                                ' text is shown to the user.
                                Dim courseMessage As XmlNodeList = root.GetElementsByTagName("Message")
                                If courseMessage.Count > 0 Then
                                    Dim regmsg2 = courseMessage.Item(0).InnerText
                                    MsgBox(regmsg2, , oTitle)
                                End If
                            End If
                        End If
                    Catch ex As Net.WebException
                    Catch ex As XmlException
                    End Try

                Else
                    ' When not logged in, courses come from the subfolders of the kit folder
                    ' instead of the server.
                    Dim frmList As New FormServerList
                    frmList.frmForm1 = Me
                    frmList.Text = My.Resources.TITLE_EKIT_SELECT


                    frmList.ListViewEx1.Items.Clear()

                    Dim kit_dirs As String()
                    kit_dirs = System.IO.Directory.GetDirectories(g_ekitpath)
                    If kit_dirs.Length > 0 Then
                        ' These arrays advance once per telnoNor_Course element, but a row is
                        ' added once per folder. selected_index lines up with them only while each
                        ' manifest holds exactly one course element.
                        Dim coursenamecash(1000) As String
                        Dim courseIDcash(1000) As String
                        Dim courseSCHIDcash(1000) As String
                        Dim file_courseid As String = ""
                        Dim file_coursename As String = ""
                        Dim file_courseSchid As String = ""
                        Dim count As Integer = 0
                        For i As Integer = 0 To kit_dirs.Length - 1
                            ' A folder named K1 is listed only if it contains K1\K1.xml.
                            If File.Exists(g_ekitpath + "\" + System.IO.Path.GetFileName(kit_dirs(i)) + "\" + System.IO.Path.GetFileName(kit_dirs(i)) + ".xml") Then
                                Dim ir As New XmlTextReader(g_ekitpath + "\" + System.IO.Path.GetFileName(kit_dirs(i)) + "\" + System.IO.Path.GetFileName(kit_dirs(i)) + ".xml")
                                ir.XmlResolver = Nothing
                                ' Reset so that a folder whose manifest has no telnoNor_Course
                                ' element adds no row.
                                file_courseid = ""
                                Do While (ir.Read())
                                    If ir.NodeType = XmlNodeType.Element Then
                                        If ir.Name = "telnoNor_Course" Then
                                            ir.ReadAttributeValue()

                                            ' Every telnoNor_Course element fills the next slot of
                                            ' the arrays, and the last one in a manifest supplies
                                            ' the row's values.
                                            courseIDcash(count) = ir.GetAttribute("id")
                                            coursenamecash(count) = ir.GetAttribute("name")
                                            courseSCHIDcash(count) = ir.GetAttribute("CourseSchID")
                                            file_courseid = ir.GetAttribute("id")
                                            file_coursename = ir.GetAttribute("name")
                                            file_courseSchid = ir.GetAttribute("CourseSchID")
                                            count = count + 1
                                        End If
                                    End If
                                Loop
                                ir.Close()
                                ' A row is added only when the manifest gave a course ID.
                                If file_courseid <> "" Then

                                    Dim downitem As ListViewItem = New ListViewItem(New String() {file_courseid, file_coursename, "", "", ""})
                                    frmList.ListViewEx1.Items.Add(downitem)
                                    ' Column 1 absorbs the widths of columns 2 and 3 on the first
                                    ' row; columns 2 to 5 are then hidden.
                                    frmList.ListViewEx1.Columns(1).Width = frmList.ListViewEx1.Columns(1).Width + frmList.ListViewEx1.Columns(2).Width + frmList.ListViewEx1.Columns(3).Width
                                    frmList.ListViewEx1.Columns(2).Width = 0
                                    frmList.ListViewEx1.Columns(3).Width = 0
                                    frmList.ListViewEx1.Columns(4).Width = 0
                                    frmList.ListViewEx1.Columns(5).Width = 0

                                End If
                            End If
                        Next
                        LabelItem_Status.Text = My.Resources.STATUS_OPEN_EKIT2
                        Dim dlgret As DialogResult = frmList.ShowDialog(Me)
                        ' Nothing selected leaves selected_CourseID as Nothing, and no course is
                        ' opened.
                        If Not frmList.selected_CourseID Is Nothing Then


                            g_courseid = frmList.selected_CourseID
                            ' The dialog's selected row index is used directly as the index into
                            ' the course arrays.
                            g_coursename = coursenamecash(frmList.selected_index)
                            g_courseschid = courseSCHIDcash(frmList.selected_index)
                            Dim ir As New XmlTextReader(g_ekitpath + g_courseid + "\" + g_courseid + ".xml")
                            ir.XmlResolver = Nothing
                            Dim ekitcount As Integer = 0
                            Dim selectnumber As Integer = 0
                            g_pdffiles.Clear()
                            g_tempfiles.Clear()
                            Do While (ir.Read())
                                If ir.NodeType = XmlNodeType.Element Then
                                    If ir.Name = "telnoNor_eKit" Then
                                        ir.ReadAttributeValue()

                                        ' In this local mode every eKit file is opened in place
                                        ' from the course folder, without a temp copy.
                                        g_filename = g_ekitpath + g_courseid + "\" + ir.GetAttribute("file")
                                        g_pdffiles.Add(ir.GetAttribute("file"))
                                        g_tempfiles.Add(g_filename)
                                        g_title = ir.GetAttribute("name")
                                        If Not ir.GetAttribute("default") Is Nothing Then
                                            If ir.GetAttribute("default") = "true" Then
                                                selectnumber = ekitcount
                                            End If
                                        End If
                                        ekitcount = ekitcount + 1
                                        preview_click = False
                                        ButtonItem_New_Click(Nothing, Nothing)
                                        ' When not logged in, an annotation file beside the PDF,
                                        ' such as "a.xml" for "a.pdf", replaces the blank window:
                                        ' the new window is closed and the file is opened through
                                        ' ButtonItem_Open_Click.
                                        If g_iesSucess = False Then
                                            g_xml_filename = g_ekitpath + g_courseid + "\" + ir.GetAttribute("file")

                                            g_xml_filename = System.IO.Path.ChangeExtension(g_xml_filename, ".xml")
                                            If File.Exists(g_xml_filename) Then

                                                Dim f2 As FormDocument = Me.ActiveMdiChild
                                                f2.Close()
                                                ButtonItem_Open_Click(Nothing, Nothing)
                                            End If

                                        End If
                                    End If
                                    ' Lab entries are handled as in the server path: indices from
                                    ' 1, and ribbon bars for the first three.
                                    If ir.Name = "telnoNor_vLab" Then
                                        ir.ReadAttributeValue()

                                        g_vlabcount = g_vlabcount + 1
                                        g_vlabname(g_vlabcount) = ir.GetAttribute("name")
                                        g_vlabprefix(g_vlabcount) = ir.GetAttribute("prefix")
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
                            ir.Close()
                            ' Shows the tab of the default eKit, or the first tab when none is
                            ' marked.
                            TabStrip1.SelectedTabIndex = selectnumber
                        End If

                    End If
                End If

            Else
                ' Without g_greenoption the comment list needs a login; without one, only the
                ' optional RSS panel opens.
                If Not g_iesSucess Then
                    If g_rssshow Then
                        ButtonItem_RSS_Click(Me.ButtonItem_RSS, Nothing)
                    End If
                    Exit Sub
                End If

                Dim listurl As String

                ' The "list" mode returns uploaded comment files with course, update date, size,
                ' file name, user and user ID per entry.
                listurl = server_URL + "?mode=list"
                If g_servertype = 2 Then
                    listurl = server_URL + "/RestViewer.php?mode=list"
                End If
                Dim data As NameValueCollection = New NameValueCollection()
                Dim result As String
                Dim strWriter As New StringWriter()
                Dim docWriter As New XmlTextWriter(strWriter)

                docWriter.WriteStartDocument()
                docWriter.WriteStartElement("XMLData")
                Common.writeElement(docWriter, "UserID", g_iesUserID)
                docWriter.WriteEndElement()
                docWriter.WriteEndDocument()
                docWriter.Flush()
                docWriter.Close()
                Try

                    data.Add("xml", strWriter.ToString())
                    result = HTTPSend_PostData(listurl, data, -1)
                    If Not result Is Nothing Then
                        Dim doc As XmlDocument = New XmlDocument()
                        doc.XmlResolver = Nothing
                        doc.InnerXml = result
                        Dim root As XmlElement = doc.DocumentElement
                        ' The node lists are read in parallel by index, as in the course list
                        ' above.
                        Dim TelnonorLists As XmlNodeList = root.GetElementsByTagName("XMLData")
                        Dim courseIDLists As XmlNodeList = root.GetElementsByTagName("CourseID")
                        Dim courseNameLists As XmlNodeList = root.GetElementsByTagName("CourseName")
                        Dim updateDateLists As XmlNodeList = root.GetElementsByTagName("UpdateDate")
                        Dim updateSizeLists As XmlNodeList = root.GetElementsByTagName("Size")
                        Dim updateFilenameLists As XmlNodeList = root.GetElementsByTagName("FileName")
                        Dim updateUsernameLists As XmlNodeList = root.GetElementsByTagName("User")
                        Dim useridLists As XmlNodeList = root.GetElementsByTagName("UserID")

                        If courseIDLists.Count > 0 Then


                            Dim FormServerList As New FormServerList
                            FormServerList.Text = My.Resources.TITLE_COMMENT_LIST

                            FormServerList.frmForm1 = Me
                            FormServerList.ListViewEx1.Items.Clear()
                            Dim current_courseid As String = ""
                            For i As Integer = 0 To courseIDLists.Count - 1

                                ' Only entries whose UserID equals the logged-in user's are
                                ' listed.
                                If useridLists.Item(i).InnerText = g_iesUserID Then


                                    ' Consecutive entries with the same course ID collapse into
                                    ' one row; the sequence A, A, B, A gives the rows A, B, A.
                                    If current_courseid <> courseIDLists.Item(i).InnerText Then
                                        Dim downitem As ListViewItem = New ListViewItem(New String() {courseIDLists.Item(i).InnerText, courseNameLists.Item(i).InnerText, "", "", updateDateLists.Item(i).InnerText, updateUsernameLists.Item(i).InnerText})
                                        FormServerList.ListViewEx1.Items.Add(downitem)
                                        FormServerList.ListViewEx1.Columns(1).Width = FormServerList.ListViewEx1.Columns(1).Width + FormServerList.ListViewEx1.Columns(2).Width + FormServerList.ListViewEx1.Columns(3).Width
                                        FormServerList.ListViewEx1.Columns(2).Width = 0
                                        FormServerList.ListViewEx1.Columns(3).Width = 0
                                        current_courseid = courseIDLists.Item(i).InnerText
                                    End If
                                End If

                            Next
                            If FormServerList.ListViewEx1.Items.Count > 0 Then
                                LabelItem_Status.Text = My.Resources.STATUS_COMMENT_LIST

                                ' The first row is preselected so the dialog opens with a choice
                                ' made.
                                FormServerList.ListViewEx1.Items(0).Selected = True

                                Dim dlgret As DialogResult = FormServerList.ShowDialog(Me)
                                LabelItem_Status.Text = ""
                                System.Windows.Forms.Application.DoEvents()
                                g_courseid = FormServerList.selected_CourseID
                                ' In VB, Nothing compares equal to "", so a cancelled dialog also
                                ' skips opening.
                                If g_courseid <> "" Then
                                    For k As Integer = 0 To courseIDLists.Count - 1
                                        ' Every entry of the chosen course is opened whose file
                                        ' name resolves inside the kit folder, both directly and
                                        ' under the course folder.
                                        If g_courseid = courseIDLists.Item(k).InnerText AndAlso IsInsideEkitFolder(g_ekitpath + updateFilenameLists.Item(k).InnerText) AndAlso IsInsideEkitFolder(g_ekitpath + g_courseid + "\" + updateFilenameLists.Item(k).InnerText) Then
                                            ' The annotation XML path is the file name under the
                                            ' kit folder with an .xml extension; "C1\a.pdf" gives
                                            ' the kit folder plus "C1\a.xml".
                                            g_xml_filename = System.IO.Path.ChangeExtension(g_ekitpath + updateFilenameLists.Item(k).InnerText, ".xml")
                                            ' The PDF is taken from the course folder when it
                                            ' exists, otherwise from the kit folder directly.
                                            If System.IO.Directory.Exists(g_ekitpath + g_courseid) Then
                                                g_tempfiles.Add(g_ekitpath + g_courseid + "\" + updateFilenameLists.Item(k).InnerText)
                                                g_pdffiles.Add(System.IO.Path.GetFileName(g_ekitpath + g_courseid + "\" + updateFilenameLists.Item(k).InnerText))
                                            Else
                                                g_tempfiles.Add(g_ekitpath + updateFilenameLists.Item(k).InnerText)
                                                g_pdffiles.Add(System.IO.Path.GetFileName(g_ekitpath + updateFilenameLists.Item(k).InnerText))

                                            End If
                                            ' getServerXML fetches the annotation XML to
                                            ' g_xml_filename, and the document is opened only if
                                            ' that file then exists.
                                            getServerXML(updateFilenameLists.Item(k).InnerText, g_xml_filename)
                                            If File.Exists(g_xml_filename) Then

                                                ButtonItem_Open_Click(Nothing, Nothing)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Catch ex As Net.WebException
                    ' Web errors are written to the trace with a millisecond timestamp; XML errors
                    ' are ignored.
                    Trace.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + "err:" + ex.Message)
                Catch ex As XmlException
                End Try
            End If

        End If
        ' The RSS panel opens here only when a g_opencourse load succeeded.
        If g_rssshow And ret Then
            ButtonItem_RSS_Click(Me.ButtonItem_RSS, Nothing)
        End If
        Me.TopMost = False
        ' The connection-status button stays hidden unless message polling starts below.
        ButtonItem_httpstatus.Visible = False
        If g_opencourse Then
            If g_iesSucess = True And g_messagemode = True Then


                ' Servers below version 3 are polled by Timer2 every serverMessgae_Interval
                ' seconds, for example 30 gives 30000 ms; newer servers use a server-sent event
                ' stream started by sseStart.
                If g_serverversion < 3 Then
                    Timer2.Interval = serverMessgae_Interval * 1000
                    Timer2.Enabled = True
                Else
                    sseStart()
                End If
                ButtonItem_httpstatus.Visible = True
                ' The status button is shown but disabled, as a status display.
                ButtonItem_httpstatus.Enabled = False
            End If

        Else

            ' Outside g_opencourse, message polling is set up only for server type 2.
            If g_servertype = 2 Then
                If g_iesSucess = True And g_messagemode = True Then


                    If g_serverversion < 3 Then
                        Timer2.Interval = serverMessgae_Interval * 1000
                        Timer2.Enabled = True
                    Else
                        sseStart()
                    End If

                    ButtonItem_httpstatus.Visible = True
                    ButtonItem_httpstatus.Enabled = False
                End If
            End If
        End If
        ' Switches to the edit-hand tool with ButtonItem_EditHand2 as the sender, the last step of
        ' every path that reaches this point.
        ButtonItem_EditHand_Click(ButtonItem_EditHand2, Nothing)

    End Sub

    ''' <summary>
    ''' Returns True when target resolves to a path under the kit folder, compared by prefix after
    ''' both are made absolute.
    ''' </summary>
    Private Function IsInsideEkitFolder(target As String) As Boolean
        Try
            ' An empty g_ekitpath is taken as the current directory; a configured g_ekitpath is
            ' used as given, so its trailing separator, which the g_ekitpath + name paths in this
            ' method also need, must be part of the setting.
            Dim basePath As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(g_ekitpath), ".", g_ekitpath))
            ' In the empty case a separator is appended, so a current directory "D:\app" becomes
            ' "D:\app\" and a sibling such as "D:\app2" does not match.
            If String.IsNullOrEmpty(g_ekitpath) AndAlso Not basePath.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                basePath += System.IO.Path.DirectorySeparatorChar.ToString()
            End If
            ' GetFullPath resolves "." and ".." first, so "K1\..\..\x" resolves to its real
            ' location before the case-insensitive prefix test.
            Return System.IO.Path.GetFullPath(target).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Any failure to resolve a path, such as an empty target or invalid characters, counts
            ' as outside the folder.
            Return False
        End Try
    End Function

#End Region


End Class
