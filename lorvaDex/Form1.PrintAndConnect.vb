Imports System.Threading
Imports System.Xml
Imports System.IO
Imports System.Net
Imports EventSource4Net

Imports System.Net.NetworkInformation
Imports Xceed.FileSystem
Imports Xceed.Zip
Imports Xceed.Compression
Imports O2S.Components.PDFRender4NET
Imports Microsoft.Win32



Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Called once per printed sheet, this handler draws the current PDF page and its notes
    ''' according to g_printMode: 0 centres the page, 1 draws it at 70 percent with notes in a
    ''' column to its right, and 2 prints only the notes with a page-number footer. currentPage and
    ''' printDocuemnt_PrintPostion are read and advanced here and persist between calls, so one PDF
    ''' page can span several sheets when its notes overflow.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim retstr As String
        ' Set when notes text is left over after filling this sheet. It makes the next sheet
        ' continue the same PDF page instead of advancing currentPage.
        Dim page2line As Boolean = False
        Dim print_pdf As FormDocument
        print_pdf = GetFormDocument()
        ' With no active document the handler returns before setting HasMorePages, which defaults
        ' to False, so the print job ends after this sheet.
        If print_pdf Is Nothing Then
            Exit Sub
        End If

        ' VB's And binds tighter than Or, so this reads as (CurrentPage and the viewer shows
        ' currentPage) or AllPages or (SomePages and From <= currentPage+1 <= To). currentPage is
        ' zero-based and FromPage/ToPage are one-based; with From=2 and To=3, indexes 1 and 2
        ' pass. A page that fails the test draws nothing on this sheet, but currentPage still
        ' advances below.
        If e.PageSettings.PrinterSettings.PrintRange = Printing.PrintRange.CurrentPage And print_pdf.PdfPageView1.PageNumber = currentPage Or _
            e.PageSettings.PrinterSettings.PrintRange = Printing.PrintRange.AllPages Or _
            e.PageSettings.PrinterSettings.PrintRange = Printing.PrintRange.SomePages And CInt(e.PageSettings.PrinterSettings.FromPage) <= currentPage + 1 And _
            CInt(e.PageSettings.PrinterSettings.ToPage) >= currentPage + 1 Then
            Dim pdfSize As O2S.Components.PDFRender4NET.PDFSize
            Dim pageWidth As Single
            Dim pageHeight As Single

            ' The page's size in PDF units is used to centre it in mode 0 and as the left edge of
            ' the notes column in mode 1.
            pdfSize = pdfFile.GetPageSize(currentPage)

            '--pagesize
            pageWidth = 72 * (e.PageBounds.Width) / 100
            ' PageBounds is in hundredths of an inch, and multiplying by 72/100 converts to
            ' points; for example, a width of 850 becomes 612.
            pageHeight = 72 * (e.PageBounds.Height) / 100
            '--pagesize

            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            If g_printMode = 0 Then
                ' This centres the page inside the margin box. With a left margin of 100, a margin
                ' width of 650 and a PDF width of 612, the left edge is 100 + 325 - 306 = 119.
                pdfFile.RenderPage(currentPage, e.Graphics, e.MarginBounds.Left + e.MarginBounds.Width / 2 - pdfSize.Width / 2, e.MarginBounds.Top + e.MarginBounds.Height / 2 - pdfSize.Height / 2)
            End If

            If g_printMode = 1 Then
                ' Shrinking to 0.7 leaves room on the right for notes; QueryPageSettings switches
                ' mode 1 to landscape. The transform is reset right after rendering, so the notes
                ' text is drawn unscaled.
                e.Graphics.ScaleTransform(0.7, 0.7)
                pdfFile.RenderPage(currentPage, e.Graphics, 0, 0)
                e.Graphics.ResetTransform()

                ' Notes are printed only when this page has non-empty text. In VB a Nothing string
                ' compares equal to "", so both halves are evaluated without raising an error.
                If Not print_pdf.notes_text(currentPage) Is Nothing And Not (print_pdf.notes_text(currentPage) = "") Then
                    retstr = ""
                    Dim pos As Integer
                    pos = 0
                    Dim printfont As Font
                    printfont = New Font(g_printFontName, g_printFontSize)

                    retstr = print_pdf.notes_text(currentPage)
                    ' A non-zero saved offset means this sheet continues the notes that overflowed
                    ' the previous sheet.
                    If Not (printDocuemnt_PrintPostion = 0) Then
                        pos = printDocuemnt_PrintPostion
                    End If

                    If pos = 0 Then
                        ' CRLF and lone CR both become LF, so the wrapping loop only has to look
                        ' for Chr(10). For example, "a" CR LF "b" CR "c" becomes "a" LF "b" LF
                        ' "c".
                        retstr = retstr.Replace(Chr(13) & Chr(10), Chr(10))
                        retstr = retstr.Replace(Chr(13), Chr(10))

                    End If

                    ' The notes column starts 5 units to the right of the PDF page's unscaled
                    ' width.
                    Dim x As Integer = pdfSize.Width + 5
                    Dim y As Integer = e.MarginBounds.Top

                    Dim line As String
                    ' Each pass prints one line. It stops when another line would cross the bottom
                    ' margin or when the text is used up.
                    While (e.MarginBounds.Bottom > y + printfont.Height) AndAlso (pos < retstr.Length)
                        line = ""
                        ' The line is built one character at a time. An LF ends the line and is
                        ' consumed. A character that makes the line too wide is removed again
                        ' without advancing pos, so it starts the next line. Reaching the end of
                        ' the text pushes pos past Length, which also ends the outer loop.
                        While True
                            If pos < retstr.Length Then
                                If retstr(pos) = Chr(10) Then
                                    pos = pos + 1
                                    Exit While
                                End If
                                line = line + retstr(pos)
                                Dim strSize As SizeF = e.Graphics.MeasureString(line, printfont)
                                ' The available width is the page width minus the PDF width minus
                                ' 20 units.
                                If strSize.Width > (e.PageBounds.Width - pdfSize.Width - 20) Then
                                    line = line.Substring(0, line.Length - 1)
                                    Exit While
                                End If
                                pos = pos + 1
                            Else
                                pos = pos + 1
                                Exit While
                            End If
                        End While
                        e.Graphics.DrawString(line, printfont, Brushes.Black, x, y)

                        ' GetHeight gives the font's line spacing on this printer's Graphics, so
                        ' lines stack without overlapping.
                        y = y + printfont.GetHeight(e.Graphics)
                    End While

                    printfont.Dispose()
                    ' Leftover text stores its offset for the next sheet and sets page2line. The
                    ' PDF page index therefore stays the same while the notes continue.
                    If pos < retstr.Length Then
                        printDocuemnt_PrintPostion = pos
                        page2line = True
                    End If
                End If

            End If

            If g_printMode = 2 Then
                ' Mode 2 uses the same wrapping logic as mode 1, but the notes span the full
                ' margin width and the PDF itself is not drawn.
                If Not print_pdf.notes_text(currentPage) Is Nothing And Not (print_pdf.notes_text(currentPage) = "") Then

                    retstr = ""
                    Dim pos As Integer
                    pos = 0
                    Dim printfont As Font
                    printfont = New Font(g_printFontName, g_printFontSize)

                    retstr = print_pdf.notes_text(currentPage)
                    If Not (printDocuemnt_PrintPostion = 0) Then
                        pos = printDocuemnt_PrintPostion
                    End If

                    If pos = 0 Then
                        retstr = retstr.Replace(Chr(13) & Chr(10), Chr(10))
                        retstr = retstr.Replace(Chr(13), Chr(10))

                    End If

                    Dim x As Integer = e.MarginBounds.Left
                    Dim y As Integer = e.MarginBounds.Top
                    Dim yr As Integer = e.MarginBounds.Bottom
                    Dim pscstr As SizeF
                    ' The footer is measured first with GenericTypographic and the margin width as
                    ' its limit, so its height can be reserved at the bottom.
                    pscstr = e.Graphics.MeasureString(My.Resources.TEXT_PAGENO & (currentPage + 1), printfont, e.MarginBounds.Width, StringFormat.GenericTypographic)

                    ' Lowering the usable bottom by the footer height keeps the wrapped notes from
                    ' running into the page number.
                    yr = yr - pscstr.Height

                    Dim line As String
                    While (yr > y + printfont.Height) AndAlso (pos < retstr.Length)
                        line = ""
                        While True
                            If pos < retstr.Length Then
                                If retstr(pos) = Chr(10) Then
                                    pos = pos + 1
                                    Exit While
                                End If
                                line = line + retstr(pos)
                                Dim strSize As SizeF = e.Graphics.MeasureString(line, printfont)
                                ' Here the wrap limit is the margin width alone, because no PDF
                                ' image shares the sheet.
                                If strSize.Width > (e.MarginBounds.Width) Then
                                    line = line.Substring(0, line.Length - 1)
                                    Exit While
                                End If
                                pos = pos + 1
                            Else
                                pos = pos + 1
                                Exit While
                            End If
                        End While
                        e.Graphics.DrawString(line, printfont, Brushes.Black, x, y)

                        y = y + printfont.GetHeight(e.Graphics)
                    End While
                    ' The page number is right-aligned to the right margin and placed one footer
                    ' height below the bottom margin. With Bottom=1000 and a height of 18, it is
                    ' drawn at y=1018. It is repeated on every continuation sheet of the same
                    ' page.
                    e.Graphics.DrawString(My.Resources.TEXT_PAGENO & (currentPage + 1), printfont, Brushes.Black, e.MarginBounds.Right - pscstr.Width, e.MarginBounds.Bottom + pscstr.Height)
                    printfont.Dispose()
                    If pos < retstr.Length Then
                        printDocuemnt_PrintPostion = pos
                        page2line = True
                    End If
                End If
            End If


        End If

        ' On a continuation sheet, currentPage is left unchanged so the next call resumes the same
        ' page's notes from the saved offset.
        If page2line Then
            e.HasMorePages = True
        Else

            e.Graphics.ResetTransform()
            ' The next call then moves on to the following PDF page, and its notes start from
            ' offset 0.
            currentPage = currentPage + 1
            printDocuemnt_PrintPostion = 0
            ' By default printing continues until every PDF page has been visited.
            e.HasMorePages = currentPage < pdfFile.PageCount

            ' CurrentPage prints a single PDF page, plus any overflow sheets for its notes.
            If e.PageSettings.PrinterSettings.PrintRange = Printing.PrintRange.CurrentPage Then
                e.HasMorePages = False
            End If

            ' After the increment, currentPage equals the one-based number of the page just
            ' printed. With ToPage=3, printing index 2 makes currentPage 3, and printing stops.
            If e.PageSettings.PrinterSettings.PrintRange = Printing.PrintRange.SomePages And
                 CInt(e.PageSettings.PrinterSettings.ToPage) <= currentPage Then
                e.HasMorePages = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler runs before each sheet is printed and adjusts the page settings for that sheet.
    ''' </summary>
    Private Sub PrintDocument1_QueryPageSettings(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PrintDocument1.QueryPageSettings
        Dim pdfSize As O2S.Components.PDFRender4NET.PDFSize

        pdfSize = pdfFile.GetPageSize(currentPage)
        ' It only ever turns landscape on for mode 1; other modes keep whatever orientation the
        ' settings already hold.
        If g_printMode = 1 Then
            e.PageSettings.Landscape = True
        End If

        ' The colour setting follows the global g_colorMode flag for every sheet.
        If g_colorMode Then
            e.PageSettings.Color = True
        Else
            e.PageSettings.Color = False
        End If

    End Sub

    Private Sub PrintPreviewDialog1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles PrintPreviewDialog1.FormClosed
        ' Clearing this flag when the preview closes lets the print command open the preview
        ' again.
        print_click_flg = False
    End Sub

    Private Sub PrintPreviewDialog1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Load
        ' print_toolbar_flg makes the button swap happen only once, even if the dialog is loaded
        ' again.
        If print_toolbar_flg = True Then Exit Sub
        print_toolbar_flg = True

        Dim ts As ToolStrip
        ' Mono's preview dialog has a ToolBar and no ToolStrip: its own print button stays.
        ts = TryCast(PrintPreviewDialog1.Controls(1), ToolStrip)
        If ts Is Nothing Then Exit Sub
        ' The image of the first toolbar item is kept so the replacement button looks the same.
        Dim imagePrint As Image = ts.Items(0).Image

        ' The dialog's own first button is removed and replaced with one wired to the print_click
        ' handler, so printing from the preview goes through this form's code.
        ts.Items.RemoveAt(0)
        ts.Items.Add("", imagePrint, print_click)

    End Sub
    ''' <summary>
    ''' This preview-toolbar handler gets the preview toolbar and the active document's page number,
    ''' then runs the ribbon's print command with no sender or event args.
    ''' </summary>
    Private Sub print_start(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim s As String
        Dim page As Integer
        Dim print_pdf As FormDocument

        Dim ts As ToolStrip
        ts = CType(PrintPreviewDialog1.Controls(1), ToolStrip)
        s = ts.Items(9).Text
        print_pdf = GetFormDocument()
        page = print_pdf.PdfPageView1.PageNumber

        ButtonItem_Print_Click(Nothing, Nothing)

    End Sub

    Private Sub ButtonItem_Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Connect.Click
        ' For either course viewer type this command does nothing.
        If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then Exit Sub

        Dim Message As String
        Dim Msg_Title As String
        ' If not yet connected, the contents are downloaded and, if that succeeded with messaging
        ' enabled, message delivery starts.
        If g_iesSucess = False Then
            If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then
                Dim p_log As New DialogLogin
                p_log.frmForm1 = Me

                If p_log.ShowDialog(CType(Me, Windows.Forms.IWin32Window)) = Windows.Forms.DialogResult.Cancel Then
                    p_log.Dispose()
                    Exit Sub
                End If

                p_log.Dispose()
                If g_iesSucess = False Then
                    Exit Sub
                End If
                If g_opencourse Then
                    If g_iesSucess And g_messagemode Then
                        ' Servers below version 3 are polled by Timer2 every
                        ' serverMessgae_Interval seconds, so an interval of 5 gives 5000 ms.
                        ' Version 3 and later use server-sent events through sseStart.
                        If g_serverversion < 3 Then
                            Timer2.Interval = serverMessgae_Interval * 1000
                            Timer2.Enabled = True
                        Else
                            sseStart()
                        End If
                        ' While connected, the status button is shown but disabled.
                        ButtonItem_httpstatus.Visible = True
                        ButtonItem_httpstatus.Enabled = False
                    End If
                End If

            Else
                Download_Contents()
                If g_iesSucess And g_messagemode Then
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
        Else
            If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then
                ' When already connected, the user must confirm before disconnecting; pressing
                ' Cancel leaves everything as it was.
                Message = My.Resources.MSG_CONF_CONNECT
            Else
                Message = My.Resources.MSG_DISCONNECT_ALL
            End If
            Msg_Title = oTitle

            If MsgBox(Message, MsgBoxStyle.OkCancel, Msg_Title) = vbCancel Then
                Exit Sub
            End If

            ' The connected flag is cleared first, so other handlers see the disconnected state
            ' while the teardown runs.
            g_iesSucess = False

            Dim i As Image
            ' Swapping Image and ImageSmall toggles the button's icon between the connected and
            ' disconnected looks. Doing the swap twice restores the original.
            i = ButtonItem_Connect.Image
            ButtonItem_Connect.Image = ButtonItem_Connect.ImageSmall
            ButtonItem_Connect.ImageSmall = i

            ' Polling stops and the status button becomes clickable again.
            Timer2.Enabled = False
            ButtonItem_httpstatus.Visible = True
            ButtonItem_httpstatus.Enabled = True
            ' For non-course viewers, every open document window is closed and both file lists are
            ' emptied. This matches the state before contents were downloaded.
            If Not (g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy) Then
                Dim child As Form
                For Each child In Me.MdiChildren
                    child.Close()
                Next
                g_tempfiles.Clear()
                g_pdffiles.Clear()
            End If

        End If
    End Sub

    Private Sub CheckBoxItem_Sync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxItem_Sync.Click
        ' Turning sync on also disables the RStatus button. Turning it off enables the button
        ' again.
        If CheckBoxItem_Sync.Checked Then
            '同期ON
            g_syncmode = True
            ButtonItem_RStatus.Enabled = False

            ' Only server type 2 at version 2 or above is told about the change. The user, course
            ' and room go in an XML body posted as the "xml" field, and the reply is not examined.
            If g_servertype = 2 And g_serverversion >= 2 Then
                Dim serverurl_sync As String = server_URL & "/RestViewer.php?mode=syncon"

                Dim vs As New System.Collections.Specialized.NameValueCollection
                Dim xml_nv As New System.Collections.Specialized.NameValueCollection
                xml_nv.Add("UserID", g_iesUserID)
                xml_nv.Add("CourseID", g_courseid)
                xml_nv.Add("RoomID", my_room)
                vs.Add("xml", MakeRestXML(xml_nv))

                Dim retdata As String = HTTPSend_PostData(serverurl_sync, vs, -1)
                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " 同期On ")

            End If
            ' When g_synconly is set, a control-syncoff broadcast is sent. It is also added to the
            ' recording if recording is on.
            If g_synconly Then
                sendBroadcastMessage("control-syncoff", Nothing)

                If ButtonItem_recaction.Checked Then
                    ' Recorded lines have the form name,,room,group. With room R1 and group G2
                    ' this gives "control-syncoff,,R1,G2".
                    writeRecData(0, "control-syncoff,," + my_room + "," + g_group)
                End If

            End If

        Else
            '同期OFF
            g_syncmode = False
            ButtonItem_RStatus.Enabled = True
            If g_servertype = 2 And g_serverversion >= 2 Then
                Dim serverurl_sync As String = server_URL & "/RestViewer.php?mode=syncoff"

                Dim vs As New System.Collections.Specialized.NameValueCollection
                Dim xml_nv As New System.Collections.Specialized.NameValueCollection
                xml_nv.Add("UserID", g_iesUserID)
                xml_nv.Add("CourseID", g_courseid)
                xml_nv.Add("RoomID", my_room)
                vs.Add("xml", MakeRestXML(xml_nv))

                Dim retdata As String = HTTPSend_PostData(serverurl_sync, vs, -1)
                Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " 同期Off ")

            End If
        End If
    End Sub

    ''' <summary>
    ''' Locking needs a password. If the password box is empty, the checkbox is unchecked again and
    ''' nothing is sent.
    ''' </summary>
    Private Sub CheckBoxItem_Lock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxItem_Lock.Click
        If CheckBoxItem_Lock.Checked Then
            If TextBoxItem_LockPass.Text = "" Then
                MsgBox(My.Resources.MSG_LOCK_PASSWORD, , oTitle)
                CheckBoxItem_Lock.Checked = False
                Exit Sub
            End If
            g_lockmode = True
            Dim m As String = TextBoxItem_LockPass.Text
            ' The password travels Base64-encoded in the control-lockon broadcast.
            sendBroadcastMessage("control-lockon", Common.EncodeBase64(m))
            If ButtonItem_recaction.Checked Then
                writeRecData(0, "control-lockon,," + my_room + "," + g_group)
            End If

        Else
            ' Unlocking sends no password, only the control-lockoff command.
            g_lockmode = False
            sendBroadcastMessage("control-lockoff", Nothing)
            If ButtonItem_recaction.Checked Then
                writeRecData(0, "control-lockoff,," + my_room + "," + g_group)
            End If
        End If
    End Sub

    Private Sub ButtonItem_RSS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_RSS.Click
        ' With no configured feed URL, the button does nothing, and not even the registry value is
        ' written.
        If rss_url = "" Then Exit Sub

        'レジストリの書き込み
        Dim regKey As RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey( _
            "Software\System Technology i\telnoNor Viewer")
        'SubKey に値を書き込む
        regKey.SetValue("RSSShow", "1")
        '閉じる
        regKey.Close()

        ' The registry value is written before the network check, so the setting is saved even
        ' when no network is available.
        If Not NetworkInterface.GetIsNetworkAvailable Then
            MsgBox(My.Resources.MSG_NORSS, , oTitle)
            Exit Sub
        End If

        g_rssshow = True

        ' An existing RSS window is reused. A new one is created only if none exists yet or the
        ' old one has been disposed.
        If rss Is Nothing OrElse rss.IsDisposed Then
            rss = New FormRSS
            rss.frmForm1 = Me
            rss.url = rss_url
        End If

        rss.Show(CType(Me, Windows.Forms.IWin32Window))

    End Sub

    ''' <summary>
    ''' This handler logs in if needed, lists the user's courses from the server, and lets the user
    ''' pick one. It then downloads that course's zip, extracts it, and opens each document named in
    ''' the zip's XML manifest as a tab.
    ''' </summary>
    Private Sub ButtonItem_OpenSrv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_OpenSrv.Click

        If server_URL = "" Then Exit Sub
        If g_iesSucess = False Then
            Dim p_Log As DialogLogin
            p_Log = newLoginForm()
            If p_Log.ShowDialog(CType(Me, Windows.Forms.IWin32Window)) = Windows.Forms.DialogResult.Cancel Then
                p_Log.Dispose()
                Exit Sub
            End If

            p_Log.Dispose()
            If g_iesSucess = False Then
                Exit Sub
            End If
        End If

        Dim serverurl_get As String
        ' Server type 2 uses the RestViewer.php endpoint; other types send the mode query directly
        ' to server_URL.
        serverurl_get = server_URL & "?mode=listpdf"
        If g_servertype = 2 Then

            serverurl_get = server_URL & "/RestViewer.php?mode=listpdf"
        End If
        Dim vs As New System.Collections.Specialized.NameValueCollection
        Dim xml_nv As New System.Collections.Specialized.NameValueCollection
        xml_nv.Add("UserID", g_iesUserID)
        Try
            vs.Add("xml", MakeRestXML(xml_nv))
            Dim retdata As String = HTTPSend_PostData(serverurl_get, vs, -1)
            ' A Nothing reply ends the command silently.
            If retdata Is Nothing Then Exit Sub
            Dim doc As System.Xml.XmlDocument = New XmlDocument()
            ' With no resolver, the parser does not fetch external DTDs or entities named in the
            ' reply.
            doc.XmlResolver = Nothing
            doc.InnerXml = retdata

            Dim root As XmlElement = doc.DocumentElement
            Dim XMLDatas As XmlNodeList = root.GetElementsByTagName("XMLData")

            ' These four lists are matched by index, so entry i of each belongs to the same
            ' course. Every course must carry all four tags or the values shift.
            Dim CourseIDs As XmlNodeList = root.GetElementsByTagName("CourseID")
            Dim CourseNames As XmlNodeList = root.GetElementsByTagName("CourseName")
            Dim CourseDates As XmlNodeList = root.GetElementsByTagName("StartDate")
            Dim CourseSchIDs As XmlNodeList = root.GetElementsByTagName("CourseSchID")
            If CourseIDs.Count > 0 Then
                Dim fsl As New FormServerList
                fsl.frmForm1 = Me

                fsl.Text = My.Resources.TITLE_DOWN_SELECT2
                fsl.ListViewEx1.Items.Clear()

                Dim list As String = ""
                Dim i As Integer
                Dim p As ListViewItem

                For i = 0 To CourseIDs.Count - 1
                    ' The row holds the ID, the name, two empty columns and the start date.
                    Dim c1 As String() = {CourseIDs.Item(i).InnerText, CourseNames.Item(i).InnerText, "", "", CourseDates.Item(i).InnerText}
                    p = New ListViewItem(c1)
                    fsl.ListViewEx1.Items.Add(p)
                    ' This widening runs for each course, but only the first pass changes
                    ' anything. For example, widths 200, 80 and 80 make column 1 360 wide, then
                    ' columns 2 and 3 become 0, so later passes add nothing.
                    fsl.ListViewEx1.Columns.Item(1).Width = fsl.ListViewEx1.Columns.Item(1).Width + fsl.ListViewEx1.Columns.Item(2).Width + fsl.ListViewEx1.Columns.Item(3).Width
                    fsl.ListViewEx1.Columns.Item(2).Width = 0
                    fsl.ListViewEx1.Columns.Item(3).Width = 0
                    fsl.ListViewEx1.Columns.Item(5).Width = 0
                Next
                LabelItem_Status.Text = My.Resources.STATUS_COMMENT_LIST
                fsl.ColumnHeader5.Text = My.Resources.TEXT_STARTDATE
                fsl.ShowDialog(CType(Me, Windows.Forms.IWin32Window))
                LabelItem_Status.Text = ""
                Application.DoEvents()
                ' selected_CourseID stays Nothing when the user closes the list without choosing.
                If Not fsl.selected_CourseID Is Nothing Then
                    g_courseid = fsl.selected_CourseID
                    g_coursename = CourseNames.Item(fsl.selected_index).InnerText
                    g_courseschid = CourseSchIDs.Item(fsl.selected_index).InnerText

                    'download
                    Dim serverurl_getpdf As String

                    serverurl_getpdf = server_URL & "?mode=getpdf"

                    If g_servertype = 2 Then

                        serverurl_getpdf = server_URL & "/RestViewer.php?mode=getpdf"
                    End If
                    Dim vs1 As New System.Collections.Specialized.NameValueCollection
                    Dim wc As New WebClient

                    ' When g_ProxySetting is False the configured g_Proxy is used; otherwise the
                    ' system default proxy is used.
                    If Not g_ProxySetting Then
                        wc.Proxy = g_Proxy
                    Else
                        wc.Proxy = WebRequest.DefaultWebProxy
                    End If
                    ' An empty g_Locale falls back to Japanese for the server's reply language.
                    If g_Locale = "" Then
                        wc.Headers.Add("Accept-Language", "ja")
                    Else
                        wc.Headers.Add("Accept-Language", g_Locale)
                    End If

                    Dim xml_nv1 As New System.Collections.Specialized.NameValueCollection
                    xml_nv1.Add("UserID", g_iesUserID)

                    xml_nv1.Add("CourseID", g_courseid)
                    xml_nv1.Add("CourseSchID", g_courseschid)

                    ' g_ekitpath is joined to the course ID with no separator, so it must end with
                    ' one. The zip is saved beside the folder as courseid.zip.
                    If Not Directory.Exists(g_ekitpath & g_courseid) Then
                        System.IO.Directory.CreateDirectory(g_ekitpath & g_courseid)
                    End If

                    Try
                        vs1.Add("xml", MakeRestXML(xml_nv1))
                        Dim pdfData As Byte()
                        pdfData = wc.UploadValues(serverurl_getpdf, vs1)
                        ' An empty reply skips extraction and leaves the open documents as they
                        ' were.
                        If pdfData.Length > 0 Then
                            Dim fsPDF As New FileStream(g_ekitpath & g_courseid & ".zip", FileMode.Create, FileAccess.Write)
                            Dim i1 As Integer
                            For i1 = 0 To pdfData.Length - 1
                                fsPDF.WriteByte(pdfData(i1))
                            Next
                            fsPDF.Close()

                            Xceed.Zip.Licenser.LicenseKey = "YOUR-XCEED-ZIP-LICENSE-KEY"

                            Dim zipFile As DiskFile
                            Dim za As ZipArchive
                            Dim fn As DiskFolder

                            zipFile = New DiskFile(g_ekitpath & g_courseid & ".zip")
                            za = New ZipArchive(zipFile)

                            fn = New DiskFolder(g_ekitpath & g_courseid)

                            ' All files are extracted into the course folder, recursively, and
                            ' existing files are replaced. The zip is then deleted.
                            za.CopyFilesTo(m_events, "Extracting", fn, True, True, New NameFilter("*.*"))
                            File.Delete(g_ekitpath & g_courseid & ".zip")
                            Application.DoEvents()
                            ' The manifest is expected inside the extracted folder as
                            ' courseid.xml.
                            Dim reader As XmlTextReader = New XmlTextReader(g_ekitpath + g_courseid + "\" + g_courseid + ".xml")
                            reader.XmlResolver = Nothing

                            Dim c As Integer = 0
                            Dim def As Integer = 0
                            ' The file lists are cleared here, so after a download they hold only
                            ' this course's documents.
                            g_pdffiles.Clear()
                            g_tempfiles.Clear()
                            Try
                            Do While (reader.Read())
                                If reader.NodeType = XmlNodeType.Element Then
                                    ' Each manifest element of this name describes one document.
                                    ' If g_cashe is set, the file opens in place from the
                                    ' extracted folder. Otherwise it is copied to a temp file
                                    ' first, so the folder can be deleted afterwards.
                                    If reader.Name = "telnoNor_eKit" Then
                                        reader.ReadAttributeValue()
                                        If g_cashe Then
                                            g_pdf_filename = reader.GetAttribute("file")
                                            g_filename = g_ekitpath & g_courseid & "\" & reader.GetAttribute("file")
                                            g_pdffiles.Add(reader.GetAttribute("file"))
                                            g_tempfiles.Add(g_filename)
                                            g_title = reader.GetAttribute("name")
                                        Else
                                            g_pdf_filename = reader.GetAttribute("file")
                                            g_filename = System.IO.Path.GetTempFileName
                                            File.Copy(g_ekitpath & g_courseid & "\" & reader.GetAttribute("file"), g_filename, True)
                                            g_pdffiles.Add(reader.GetAttribute("file"))
                                            g_tempfiles.Add(g_filename)
                                            g_title = reader.GetAttribute("name")
                                        End If

                                        ' The element marked default="true" picks the tab to
                                        ' select. If more than one is marked, the last one wins;
                                        ' if none is, tab 0 is selected.
                                        If (Not reader.GetAttribute("default") Is Nothing) AndAlso reader.GetAttribute("default") = "true" Then
                                            def = c
                                        End If
                                        c = c + 1

                                        preview_click = False
                                        ' ButtonItem_New_Click opens the document from g_filename
                                        ' and g_title, so those globals must be set before this
                                        ' call.
                                        ButtonItem_New_Click(Nothing, Nothing)

                                    End If
                                End If
                            Loop
                            Finally
                                reader.Close()
                            End Try

                            ' The default index counts manifest elements in order, which assumes
                            ' the tabs were added in that same order.
                            TabStrip1.SelectedTabIndex = def
                            If Not g_cashe Then
                                ' Without caching, the extracted folder is removed because every
                                ' document was already copied to a temp file.
                                Common.DeleteDirectory(g_ekitpath & "\" & g_courseid)
                            End If

                        End If
                    Catch e3 As WebException

                    End Try

                    Exit Sub
                End If
            Else
                ' An empty course list shows the first Message element from the server reply, if
                ' there is one.
                Dim Messages As XmlNodeList = root.GetElementsByTagName("Message")
                If Messages.Count > 0 Then
                    Dim ms As String = Messages.Item(0).InnerText
                    MsgBox(ms, , oTitle)
                End If

            End If
        Catch e1 As WebException

        Catch e2 As XmlException

        End Try
    End Sub

    Private Sub ButtonItem_Window_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Window2.Click, ButtonItem_Window.Click

        ' With fewer than two document windows there is nothing to arrange.
        If Me.MdiChildren.Length < 2 Then
            Exit Sub
        End If

        Dim item As DevComponents.DotNetBar.ButtonItem
        item = CType(sender, DevComponents.DotNetBar.ButtonItem)
        ' A checked button means the windows are currently tiled. Both buttons are kept in the
        ' same state, so either one toggles between a maximized active window and a vertical tile.
        If item.Checked Then
            ButtonItem_Window.Checked = False
            ButtonItem_Window2.Checked = False
            Dim activeMdiChildren As Form
            activeMdiChildren = Me.ActiveMdiChild
            activeMdiChildren.WindowState = FormWindowState.Maximized

        Else
            Me.LayoutMdi(MdiLayout.TileVertical)
            ButtonItem_Window.Checked = True
            ButtonItem_Window2.Checked = True
        End If


    End Sub

    Private Sub CheckBoxItem_ToolTips_CheckedChanged(ByVal sender As System.Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles CheckBoxItem_ToolTips.CheckedChanged
        ' Change active form ToolTip
        Dim p_PDF As FormDocument
        p_PDF = GetFormDocument()
        If p_PDF Is Nothing Then
            Exit Sub
        End If
        If CheckBoxItem_ToolTips.Checked Then
            p_PDF.PdfPageView1.AnnotationToolTips = New O2S.Components.PDFView4NET.PDFAnnotationToolTip
            ' The placeholders in braces are filled from each annotation's author, subject and
            ' creation date.
            p_PDF.PdfPageView1.AnnotationToolTips.Title = "{Author} - {Subject} - {CreationDate}"
        Else
            p_PDF.PdfPageView1.AnnotationToolTips = Nothing
        End If


    End Sub

    ''' <summary>
    ''' This method only sets p_ExitFlag to record that the event was raised.
    ''' </summary>
    Private Sub p_Exited(ByVal sender As Object, ByVal e As EventArgs)
        p_ExitFlag = True
    End Sub
End Class
