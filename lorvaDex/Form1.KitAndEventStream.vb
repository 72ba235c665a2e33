' Loads a course kit and opens its PDFs as document windows, and runs the message event stream for
' this form. Load_Contents finds the kit on the first CD-ROM drive or on g_cdPath, decrypts and
' unzips it, and reads the course XML into g_pdffiles, g_titles and the vLab ribbon. It then
' either restores a saved session from .sav copies and course.tmp, or hands each PDF to Load_PDF
' and records it in course.tmp for a later restore. sseStart, sseStop and the sseReceive pair
' attach and detach the EventSource handlers, and eventSource_stateChaged restarts the stream
' while a token source is still held.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFRender4NET
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports System.Web

Imports System.Text
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices
Imports Xceed.FileSystem
Imports Xceed.Zip
Imports Xceed.Compression
Imports Xceed.Compression.Formats
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports EventSource4Net
Imports System.Diagnostics
Imports DevComponents.DotNetBar


Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Returns False after showing a message and closing the form when no kit or no eKit entries
    ''' are found, when a PDF fails to load or when anything throws. It returns False without
    ''' closing when the login dialog is cancelled. It returns True after either a session restore
    ''' or a fresh load.
    ''' </summary>
    Private Function Load_Contents() As Boolean
        '**----------------------------------------------
        '**     CDROM上のファイルを読み込む
        '**----------------------------------------------
        Dim tp As String
        Dim DrivesList() As String
        Dim f_cd As Boolean
        Dim di As IO.DriveInfo
        Dim drv As String
        Dim tempfile As String

        ' GetTempPath ends with a separator, so tp & UserB64 joins directly into a path under the
        ' temp folder.
        tp = System.IO.Path.GetTempPath()

        '*** ドライブ情報を得る
        DrivesList = System.IO.Directory.GetLogicalDrives()
        ' f_cd only becomes True when the drive search runs and finds a drive, so a preset
        ' g_cdPath shows the "read file" text on the progress screen.
        f_cd = False

        '*** CD-ROMを検索する
        If g_cdPath = "" Then
            ' The first CD-ROM in GetLogicalDrives order wins; if none is found g_cdPath stays
            ' empty and the later GetFiles call throws into the outer Catch.
            For Each drv In DrivesList
                di = New IO.DriveInfo(drv)
                If di.DriveType = IO.DriveType.CDRom Then
                    g_cdPath = drv
                    f_cd = True
                    Exit For
                End If
            Next
        End If

        Dim dialog As New Dialog1
        dialog.frmForm1 = Me

        If viewerlogo IsNot Nothing Then
            dialog.PictureBox1.Image = viewerlogo
        End If

        Dim [cType] As String
        ' These arrays hold one entry per telnoNor_eKit element in document order, from index 0;
        ' they grow past 100 as needed. The same index is used for g_pdffiles and g_titles.
        Dim filename(100) As String
        ' Index i holds the "default" attribute of the i-th eKit, or Nothing when it is absent.
        Dim degault_file(100) As String
        ' Index i holds the "zip" attribute of the i-th eKit; only the exact text "true" marks a
        ' zipped entry.
        Dim zip_file(100) As String
        Dim loop1 As Integer

        [cType] = ""
        loop1 = 0
        g_courseid = ""
        g_coursename = ""

        ' GetTempFileName creates an empty file that receives the decrypted kit; the extraction
        ' folder is that path plus "unzip", e.g. "tmpA1.tmp" gives "tmpA1.tmpunzip".
        tempfile = IO.Path.GetTempFileName()

        '***Cursor Hourglass
        ProgressBarItem1.ProgressType = eProgressItemType.Marquee

        ' Lets the marquee start drawing before the blocking decrypt and extract.
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        Try

            '*** 種類ファイル名を調べる

            Dim files() As String = Directory.GetFiles(g_cdPath, "*.iekit")

            ' Only the first .iekit is used; its base name becomes the course id and also names
            ' the XML read from the extracted kit.
            If files.Length > 0 Then
                g_courseid = System.IO.Path.GetFileNameWithoutExtension(files(0))
                DecryptFile(files(0), tempfile, "YOUR_COURSE_FILE_KEY")
                If Not Directory.Exists(tempfile & "unzip") Then
                    System.IO.Directory.CreateDirectory(tempfile & "unzip")
                End If

                ' The license key is set before any ZipArchive is built from the decrypted file.
                Xceed.Zip.Licenser.LicenseKey = "YOUR_XCEED_LICENSE_KEY"

                '//Create ZipArchive object
                Dim zipfile As New Xceed.FileSystem.DiskFile(tempfile)

                Dim za As New ZipArchive(zipfile)
                ' A password is applied only when one is configured; otherwise the archive is
                ' opened without one.
                If zippassword <> "" Then
                    za.DefaultDecryptionPassword = zippassword
                End If

                Dim targetFolder As New Xceed.FileSystem.DiskFolder(tempfile & "unzip")
                '*** UNZIP
                za.CopyFilesTo(m_events, "Extracting", targetFolder, True, True, New NameFilter("*.*"))


            Else
                ' The form is closed before the cursor and progress bar are reset, and the caller
                ' gets False.
                MsgBox(My.Resources.MSG_NOCOURSE, MsgBoxStyle.OkOnly, oTitle)
                Me.Close()
                Cursor.Current = Cursors.Default
                ProgressBarItem1.Visible = False

                Return False

            End If
            ' The course XML sits in the extraction folder and is named after the .iekit file,
            ' e.g. "c01.iekit" gives "c01.xml".
            Using sr As New System.IO.StreamReader(tempfile & "unzip\" & g_courseid & ".xml", System.Text.Encoding.UTF8)
            Using xr As XmlReader = XmlReader.Create(sr)
            Do While (xr.Read())
                If xr.NodeType = System.Xml.XmlNodeType.Element Then
                    ' ノードタイプが要素だったら
                    If xr.Name = "telnoNor_Course" Then
                        xr.ReadAttributeValue()
                        ' If several telnoNor_Course elements exist, the last name read is kept.
                        g_coursename = xr.GetAttribute("name")

                    End If
                    If xr.Name = "telnoNor_eKit" Then
                        xr.ReadAttributeValue()
                        ' g_pdffiles and g_titles gain one entry per eKit, so their index matches
                        ' loop1 and the two attribute arrays.
                        g_pdffiles.Add(xr.GetAttribute("file"))
                        g_titles.Add(xr.GetAttribute("name"))
                        ' Arrays start with upper bound 100; the 102nd eKit (loop1 = 101) resizes
                        ' both to bound 101, so they grow by one per extra element.
                        If loop1 > UBound(zip_file) Then ReDim Preserve degault_file(loop1), zip_file(loop1)
                        If xr.GetAttribute("default") IsNot Nothing Then
                            degault_file(loop1) = xr.GetAttribute("default")
                        End If
                        If xr.GetAttribute("zip") IsNot Nothing Then
                            zip_file(loop1) = xr.GetAttribute("zip")
                        End If
                        loop1 += 1
                    End If
                    If xr.Name = "telnoNor_vLab" Then
                        xr.ReadAttributeValue()

                        ' The count is raised before storing, so names start at index 1; it is not
                        ' reset here and continues from its current value.
                        g_vlabcount = g_vlabcount + 1
                        g_vlabname(g_vlabcount) = xr.GetAttribute("name")
                        g_vlabprefix(g_vlabcount) = xr.GetAttribute("prefix")
                        RibbonTabItem_Lab.Visible = True
                        ' Only the first three labs get a ribbon bar; later ones are stored but
                        ' shown nowhere by this code.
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
            End Using
            End Using
            ' An XML with no eKit elements is treated like a missing kit: message, close, False.
            If g_pdffiles.Count = 0 Then
                MsgBox(My.Resources.MSG_NOEKIT, MsgBoxStyle.OkOnly, oTitle)

                Me.Close()
                Cursor.Current = Cursors.Default
                ProgressBarItem1.Visible = False
                Return False

            End If
            dialog.TextBox_Cource.Text = g_coursename
            dialog.TextBox_Room.Visible = False
            dialog.LabelX5.Visible = False
            ' Centres the dialog over this form.
            dialog.Left = Me.Left + (Me.Width / 2) - (dialog.Width / 2)
            dialog.Top = Me.Top + (Me.Height / 2) - (dialog.Height / 2)
            ' On cancel the form stays open and no documents are loaded.
            If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                Cursor.Current = Cursors.Default
                ProgressBarItem1.Visible = False
                Return False
            End If


            LabelItem_UserName.Text = My.Resources.TEXT_USERNAME + dialog.TextBox_Name.Text

            dialog.Dispose()


            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor

            Dim d_load As DownloadScreen

            ' The progress screen shows only PictureBox3 and LabelX3, whose text depends on
            ' whether a CD was found.
            d_load = New DownloadScreen
            d_load.frmForm1 = Me
            d_load.PictureBox1.Visible = False
            d_load.PictureBox2.Visible = False

            d_load.PictureBox3.Visible = True
            d_load.LabelX2.Visible = False
            '*** Label1 非表示 2011/04/08
            d_load.LabelX1.Visible = False
            d_load.LabelX3.Visible = True
            If f_cd Then
                d_load.LabelX3.Text = My.Resources.TEXT_READ_CD
            Else
                d_load.LabelX3.Text = My.Resources.TEXT_READ_FILE
            End If
            d_load.setPosition()
            d_load.Show(Me)

            d_load.Activate()
            Application.DoEvents()

            '*** UserDir作成
            Dim UserB64 As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(g_username))

            ' The per-user folder is named with the Base64 of the UTF-8 user name, e.g. "abc"
            ' gives "YWJj". It holds the working PDFs and .sav files.
            If Not Directory.Exists(tp & UserB64) Then
                MkDir(tp & UserB64)
            End If

            '*** 起動スタート画面
            If startpage_url <> "" Then
                ' The start page opens as a maximized MDI child before any document window.
                Dim fr As New FormWebBrowser
                ' A failed MDI parent assignment is ignored, so the page still shows as its own
                ' window.
                Try
                    fr.MdiParent = Me
                Catch ex As Exception

                End Try

                fr.frmForm1 = Me

                fr.WebBrowser1.Navigate(startpage_url)
                fr.Text = My.Resources.TITLE_STARTPAGE
                fr.Show()
                fr.WindowState = FormWindowState.Maximized
                Application.DoEvents()

            End If

            '*** PDF開く
            Dim files2() As String = Directory.GetFiles(tp & UserB64, "*.sav")

            ' Answering No falls through to a fresh load, which rewrites course.tmp.
            If files2.Length > 0 Then
                If MsgBox(My.Resources.MSG_CONF_RECOV, MsgBoxStyle.YesNo, oTitle) = MsgBoxResult.Yes Then
                    Dim ix As Integer
                    Dim attributes As FileAttributes
                    Dim pdf2 As String
                    Dim sw As StreamReader
                    Dim annotation As FormDocument

                    '*** Note/Bookmark DATA
                    Dim reader As System.Xml.XmlTextReader

                    Dim page As Integer

                    ' The flag stays set for the whole restore and is cleared just before
                    ' returning.
                    g_recovert_mode = True

                    '**  Tempディレクトリーに保存された ekitファイル（.sav)を復帰
                    For ix = 0 To files2.Length - 1
                        ' Each "name.sav" is copied back to "name"; Replace strips every ".sav",
                        ' e.g. "ab.tmp.sav" gives "ab.tmp". The old file is deleted first because
                        ' File.Copy will not overwrite it.
                        pdf2 = files2(ix).Replace(".sav", "")
                        File.Delete(pdf2)

                        File.Copy(files2(ix), pdf2)
                        '*** 属性変更　隠し属性・システム属性
                        attributes = File.GetAttributes(pdf2)
                        ' The restored copy gets the same hidden, system and not-indexed
                        ' attributes that Load_PDF sets.
                        File.SetAttributes(pdf2, attributes Or FileAttributes.Hidden Or FileAttributes.NotContentIndexed Or FileAttributes.System)
                    Next

                    ' There is no separator before "course.tmp", so the file sits beside the user
                    ' folder, e.g. "…\Temp\YWJjcourse.tmp"; the writer further down uses the same
                    ' expression.
                    sw = New StreamReader(tp & UserB64 & "course.tmp", System.Text.Encoding.UTF8)
                    Try

                    ' The list from the XML is replaced by the order recorded in course.tmp.
                    g_pdffiles.Clear()

                    '*** ファイル情報から各ファイルを読み込む
                    Do While (sw.Peek() > -1)
                        Dim strbuff As String
                        Dim sdata() As String

                        strbuff = sw.ReadLine()
                        ' Each line holds "temp file,pdf name,title". The split stops at the
                        ' title, so a title containing a comma is kept whole.
                        sdata = strbuff.Split(New Char() {","c}, 3)

                        ' A line with fewer than three fields makes sdata(2) throw, which ends the
                        ' restore in the outer Catch.
                        g_tempfiles.Add(sdata(0))
                        g_pdffiles.Add(sdata(1))

                        g_filename = sdata(0)

                        'ファイル名の設定 TAB タイトル

                        g_title = sdata(2)
                        preview_click = False
                        ' The window created here is expected to become the active MDI child,
                        ' which the next line reads as the FormDocument to fill.
                        ButtonItem_New_Click(Nothing, Nothing)
                        annotation = Me.ActiveMdiChild

                        '***Note, Bookmark
                        If File.Exists(sdata(0) & ".note") Then
                            ' The .note file sits beside the temp PDF; clearing XmlResolver stops
                            ' external entities from being resolved.
                            reader = New XmlTextReader(sdata(0) & ".note")
                            reader.XmlResolver = Nothing

                            Do While (reader.Read())
                                If reader.NodeType = System.Xml.XmlNodeType.Element Then
                                    ' ノードタイプが要素だったら
                                    If reader.Name = "telnoNorView_Page" Then
                                        reader.ReadAttributeValue()
                                        ' Page numbers are 1-based and the note arrays 0-based,
                                        ' hence page - 1. page keeps its last value, also across
                                        ' files, so a Notes element uses the nearest preceding
                                        ' Page element.
                                        page = CInt(reader.GetAttribute("page"))
                                    End If

                                    If reader.Name = "telnoNorView_Notes" Then
                                        reader.ReadAttributeValue()
                                        '*** note
                                        If reader.GetAttribute("CreationDate") <> "" Then
                                            annotation.notes_creationDate(page - 1) = reader.GetAttribute("CreationDate")
                                        End If
                                        If reader.GetAttribute("ModifiedDate") <> "" Then
                                            annotation.notes_modifiedDate(page - 1) = reader.GetAttribute("ModifiedDate")
                                        End If
                                        annotation.notes_text(page - 1) = reader.ReadString()

                                    End If

                                End If
                            Loop
                            reader.Close()
                        End If
                        '***

                        annotation.ha_annotation.Clear()
                        annotation.ha_fontname.Clear()
                        annotation.ha_fontsize.Clear()

                        ' The annotation tables are rebuilt from the stamp annotations saved in
                        ' the PDF, keyed by stamp ID.
                        For Each p As O2S.Components.PDFView4NET.PDFPage In annotation.PdfDocument1.Pages
                            ' A nonzero count converts to True.
                            If p.Annotations.Count Then
                                For Each pa As O2S.Components.PDFView4NET.Annotations.PDFAnnotation In p.Annotations
                                    If pa.Type = O2S.Components.PDFView4NET.Annotations.PDFAnnotationType.Stamp Then
                                        Dim s As O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation
                                        s = CType(pa, O2S.Components.PDFView4NET.Annotations.PDFStampAnnotation)
                                        ' FreeText stamps become editable annotations with black
                                        ' text, no border and empty font name and size entries.
                                        If s.IconName = "FreeText" Then
                                            Dim hap As New iViewerPDFFreeTextAnnotation
                                            hap.Author = s.Author
                                            hap.Contents = s.Contents
                                            hap.Subject = s.Subject
                                            hap.BorderWidth = 0
                                            hap.Color = s.Color
                                            hap.TextColor = Common.convertColorToPDFRgbColor(System.Drawing.Color.Black)
                                            hap.BorderColor = Common.convertColorToPDFRgbColor(System.Drawing.Color.Empty)
                                            hap.ModifiedDate = s.ModifiedDate

                                            hap.Rotation = s.Rotation
                                            hap.PDFRectangle = s.PDFRectangle
                                            annotation.ha_annotation.Add(s.ID, hap)

                                            annotation.ha_fontname.Add(s.ID, "")
                                            annotation.ha_fontsize.Add(s.ID, "")

                                        ElseIf s.IconName = "Picture" Then
                                            annotation.ha_annotation.Add(s.ID, "")

                                        ElseIf s.IconName = "VideoFile" Then
                                            annotation.ha_annotation.Add(s.ID, "")
                                        End If
                                    End If
                                Next
                            End If
                        Next

                        annotation.BuildBookmarkIcon()

                        ' The note panel starts with the first page's note.
                        annotation.RichTextBox1.Text = annotation.notes_text(0)

                        enableDocumentWindow(annotation)

                    Loop
                    Finally
                        ' The reader is closed even when a line fails; the exception then reaches
                        ' the outer Catch.
                        sw.Close()
                    End Try
                    d_load.Close()
                    d_load.Dispose()

                    LabelItem_Status.Text = My.Resources.STATUS_RECOV

                    g_recovert_mode = False
                    ProgressBarItem1.Visible = False

                    ' A restore returns here, so the fresh-load section below does not run.
                    Return True

                End If
            End If

            '*** -----------------------------------------------------
            '***       Tempディレクトリーに保存
            '*** -----------------------------------------------------

            Dim sw2 As New StreamWriter(tp & UserB64 & "course.tmp", False, System.Text.Encoding.UTF8)
            Try

            ' Stays -1 when no eKit has default="true", leaving tab selection unchanged.
            Dim activetab_id As Integer = -1
            Dim pdf_file_url As String
            Dim local_file_name As String

            For loop2 As Integer = 0 To g_pdffiles.Count - 1
                ' A zipped entry is listed with a .pdf name but stored as .zip, e.g. "ch1.pdf"
                ' becomes "ch1.zip". The random local name ends in .zip so Load_PDF takes its
                ' extract branch.
                If zip_file(loop2) IsNot Nothing And zip_file(loop2) = "true" Then
                    '*** 拡張子変更
                    pdf_file_url = tempfile & "unzip\" & g_pdffiles(loop2)
                    pdf_file_url = pdf_file_url.Replace(".pdf", ".zip")
                    local_file_name = tp & UserB64 & "\" & System.IO.Path.GetRandomFileName & ".zip"
                Else
                    pdf_file_url = tempfile & "unzip\" & g_pdffiles(loop2)
                    local_file_name = tp & UserB64 & "\" & System.IO.Path.GetRandomFileName & ".tmp"
                End If
                ' A failed copy closes the form; Load_PDF has already shown the error.
                If Load_PDF(pdf_file_url, local_file_name) = False Then
                    Me.Close()
                    Return False
                End If

                'ファイル名の設定 TAB タイトル
                g_filename = System.IO.Path.ChangeExtension(local_file_name, ".tmp")

                ' g_filename, set just above as the .tmp form of the local name, matches the name
                ' Load_PDF finally leaves on disk.
                g_title = g_titles(loop2)
                g_pdf_filename = g_pdffiles(loop2)
                preview_click = False
                ButtonItem_New_Click(Nothing, Nothing)

                ' When several entries are marked default, the last one wins.
                If degault_file(loop2) = "true" Then
                    activetab_id = loop2
                End If

                ' Writes "temp file,pdf name,title", the format the restore branch splits; the
                ' title comes last so commas in it survive.
                sw2.WriteLine(g_filename & "," & g_pdffiles(loop2) & "," & g_title)

            Next

            If activetab_id >= 0 Then
                ' The tab index is the eKit index.
                Me.TabStrip1.SelectedTabIndex = activetab_id

            End If

            d_load.Close()
            d_load.Dispose()

            Finally
                sw2.Close()
            End Try

            ProgressBarItem1.Visible = False
        Catch ex As Exception
            ' Any failure in the steps above ends here with one generic message, a closed form and
            ' False.
            MsgBox(My.Resources.MSG_ERR_EKIT, MsgBoxStyle.OkOnly, oTitle)
            Me.Close()
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Copies or extracts url_pdf into pdf_fileName, hides the result and adds its final path to
    ''' g_tempfiles. It returns False after a message if any step throws.
    ''' </summary>
    Private Function Load_PDF(ByVal url_pdf As String, ByVal pdf_fileName As String) As Boolean
        Dim attributes As FileAttributes

        Try

            ' Load_Contents signals a zipped entry only through a destination name containing
            ' ".zip".
            If pdf_fileName.IndexOf(".zip") > 0 Then


                Xceed.Zip.Licenser.LicenseKey = "YOUR_XCEED_LICENSE_KEY"

                '//Create ZipArchive object
                Dim zipfile As New Xceed.FileSystem.DiskFile(url_pdf)

                Dim za As New ZipArchive(zipfile)
                If zippassword <> "" Then
                    za.DefaultDecryptionPassword = zippassword
                End If

                ' The PDF entries are listed before extraction so their names can be used for the
                ' rename below.
                Dim afs() As AbstractFile = za.GetFiles(True, New NameFilter("*.pdf"))
                Dim targetFolder As New Xceed.FileSystem.DiskFolder(Path.GetDirectoryName(pdf_fileName))

                ' PDFs are extracted under their archive names into the folder of the destination
                ' file.
                za.CopyFilesTo(m_events, "Extracting", targetFolder, True, True, New NameFilter("*.pdf"))

                '*** rename

                File.Delete(pdf_fileName)
                ' The destination becomes the .tmp form, e.g. "x.zip" gives "x.tmp", matching
                ' g_filename in Load_Contents.
                pdf_fileName = System.IO.Path.ChangeExtension(pdf_fileName, ".tmp")

                ' Each extracted PDF is renamed to that single .tmp name; a second PDF would
                ' target an existing file, throw and land in the Catch.
                For Each af As AbstractFile In afs
                    Rename(Path.GetDirectoryName(pdf_fileName) & "\" & Path.GetFileName(af.FullName), pdf_fileName)

                Next

            Else
                ' Plain PDFs are copied out and then removed from the extraction folder.
                File.Copy(url_pdf, pdf_fileName)
                File.Delete(url_pdf)
            End If

            attributes = File.GetAttributes(pdf_fileName)
            ' Hidden, system and not-indexed attributes keep the working copy out of casual view
            ' and out of search.
            File.SetAttributes(pdf_fileName, attributes Or FileAttributes.Hidden Or FileAttributes.NotContentIndexed Or FileAttributes.System)
            g_tempfiles.Add(pdf_fileName)
            Return True
        Catch ex As Exception
            MsgBox(My.Resources.MSG_ERR_EKIT, MsgBoxStyle.OkOnly, oTitle)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' True enables each of the four file buttons only when it has text; False disables all four.
    ''' </summary>
    Private Sub enableFileList(ByVal flg As Boolean)
        If flg Then
            If ButtonItem_File1.Text <> "" Then
                Me.ButtonItem_File1.Enabled = True
            Else
                Me.ButtonItem_File1.Enabled = False
            End If
            If ButtonItem_File2.Text <> "" Then
                Me.ButtonItem_File2.Enabled = True
            Else
                Me.ButtonItem_File2.Enabled = False
            End If
            If ButtonItem_File3.Text <> "" Then
                Me.ButtonItem_File3.Enabled = True
            Else
                Me.ButtonItem_File3.Enabled = False
            End If
            If ButtonItem_File4.Text <> "" Then
                Me.ButtonItem_File4.Enabled = True
            Else
                Me.ButtonItem_File4.Enabled = False
            End If

        Else
            Me.ButtonItem_File1.Enabled = False
            Me.ButtonItem_File2.Enabled = False
            Me.ButtonItem_File3.Enabled = False
            Me.ButtonItem_File4.Enabled = False

        End If
    End Sub

    Private Sub sseStart()
        ' A new token source on each start; sseStop cancels it and stateChaged restarts only while
        ' it exists.
        cts = New CancellationTokenSource

        Dim url As String

        ' The stream URL is built from the message URL; "#" in the room is sent as "%23", e.g.
        ' "#a1" becomes "%23a1", since a raw "#" would start a URL fragment.
        url = serverMessage_URL.Replace("restmessage.php", "eventstream.php") & "?mode=recv&v=1&from=" & g_iesUserID & "&group=" & my_room.Replace("#", "%23")
        ' Only the first start in the session adds reset=yes.
        If g_messagefirst = False Then
            g_messagefirst = True
            url = url & "&reset=yes"
        End If

        eventSource = New EventSource(New Uri(url), 1000)
        AddHandler eventSource.StateChanged, AddressOf eventSource_stateChaged
        AddHandler eventSource.EventReceived, AddressOf eventSource_eventReceived
        eventSource.Start(cts.Token)
        System.Diagnostics.Trace.WriteLine("EventSource started")
    End Sub
    ''' <summary>
    ''' Reattaches the handlers to the running source without restarting it; call it only after
    ''' sseReceiveStop, because each AddHandler adds another subscription.
    ''' </summary>
    Private Sub sseReceiveStart()
        AddHandler eventSource.StateChanged, AddressOf eventSource_stateChaged
        AddHandler eventSource.EventReceived, AddressOf eventSource_eventReceived
        System.Diagnostics.Trace.WriteLine("EventSource started Receive")
    End Sub
    ''' <summary>
    ''' Detaches the handlers while the stream keeps running, so events that arrive meanwhile are
    ''' not handled.
    ''' </summary>
    Private Sub sseReceiveStop()
        RemoveHandler eventSource.StateChanged, AddressOf eventSource_stateChaged
        RemoveHandler eventSource.EventReceived, AddressOf eventSource_eventReceived
        System.Diagnostics.Trace.WriteLine("EventSource stopped Receive")
    End Sub


    ''' <summary>
    ''' Cancels and drops the token source first, so a later CLOSED state does not restart the
    ''' stream; then detaches and releases the source.
    ''' </summary>
    Private Sub sseStop()
        If cts IsNot Nothing Then
            Try
                ' If cancellation was already requested, it returns at once and keeps the handlers
                ' and source.
                If cts.IsCancellationRequested Then
                    Return
                End If
                cts.Cancel()
                cts = Nothing
                System.Diagnostics.Trace.WriteLine("EventSource stoped")
            Catch ex As Exception
                System.Diagnostics.Trace.WriteLine("EventSource stoped Error " + ex.Message)
            End Try
            RemoveHandler eventSource.StateChanged, AddressOf eventSource_stateChaged
            RemoveHandler eventSource.EventReceived, AddressOf eventSource_eventReceived
            eventSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' On CLOSED the source is restarted with the same token while cts is set. The status button is
    ''' enabled unless receiving is turned off, and it is disabled again when the state is OPEN.
    ''' </summary>
    Private Sub eventSource_stateChaged(sender As Object, e As EventSource4Net.StateChangedEventArgs)
        System.Diagnostics.Trace.WriteLine("state=" + CStr(e.State))
        If e.State = EventSourceState.CLOSED Then
            If cts IsNot Nothing Then
                eventSource.Start(cts.Token)

            End If
            If CheckBoxItem_NoRecive.Checked = False Then
                ButtonItem_httpstatus.Enabled = True
            End If
        ElseIf e.State = EventSourceState.OPEN Then
            ButtonItem_httpstatus.Enabled = False
        End If
    End Sub

End Class
