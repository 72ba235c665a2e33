' Switches the ribbon between three levels of annotation tooling, builds a web proxy from global
' settings, finds which monitor the form sits on, and opens a borderless full-screen viewer on a
' chosen screen. ThreadEntry runs on a worker thread and receives UDP text datagrams in a loop. It
' drops those sent from the local address or the configured VNC server address, and hands the rest
' to SetData on the UI thread through Me.Invoke. The loop ends once stopFlg becomes nonzero, and a
' single SetNoteEnd call then follows. SharedPageCount appends blank whiteboard or share pages
' until the open PDF reaches a requested page number.
Imports ViewerX
Imports Interop
Imports System.Net.Mail
Imports WinTabDotnet
Imports System.Runtime.InteropServices
Imports System.Web.HttpUtility
Imports Microsoft.Win32

Imports System.Drawing.Printing
Imports System.Drawing

Imports Xceed.Compression
Imports Xceed.Compression.Formats
Imports Xceed.Zip
Imports Xceed.FileSystem
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm



    ''' <summary>
    ''' Full mode shows every annotation, drawing, color, whiteboard and copy control and hides only
    ''' the self-test report button; the closing PerformLayout makes the ribbon panel reflow after
    ''' these visibility changes.
    ''' </summary>
    Private Sub UIMeetingMeeting()
        Me.ButtonItem_Strike.Visible = True
        Me.ButtonItem_Underline.Visible = True
        Me.ButtonItem_Link.Visible = True
        Me.ButtonItem_PaintInLine.Visible = True
        Me.ButtonItem_Paint.Visible = True
        Me.ButtonItem_Stamp.Visible = True
        Me.ButtonItem_Stamp_List.Visible = True
        Me.ButtonItem_Stamp1.Visible = True
        Me.ButtonItem_Stamp2.Visible = True
        Me.ButtonItem_Line.Visible = True
        Me.ButtonItem_Pointer.Visible = True
        Me.ButtonItem_ArrowLine.Visible = True
        Me.ButtonItem_ArrowLine2.Visible = True
        Me.ButtonItem_Rectangle.Visible = True
        Me.ButtonItem_Rectangle2.Visible = True
        Me.ButtonItem_Ellipse.Visible = True
        Me.ButtonItem_Ellipse2.Visible = True
        Me.ButtonItem_Text.Visible = True
        Me.ButtonItem_Text2.Visible = True
        Me.ButtonItem_FileAtt.Visible = True
        Me.ButtonItem_ScreenShot.Visible = True
        Me.ButtonItem_Picture.Visible = True
        Me.ButtonItem_Video.Visible = True
        Me.ButtonItem_Freetext.Visible = True

        Me.ButtonItem_HieghLight2.Visible = True
        Me.ButtonItem_HieghLight.Visible = True
        Me.ButtonItem_Pen2.Visible = True
        Me.ButtonItem_Pen.Visible = True

        Me.CheckBoxItem_Repeate.Visible = True
        Me.ColorPicker_Text.Visible = True
        Me.ColorPicker_BoxLine.Visible = True
        Me.ColorPicker_Line.Visible = True
        Me.ColorPicker_BackColor.Visible = True


        Me.ButtonItem_Delete.Visible = True
        Me.ButtonItem_Delete2.Visible = True
        Me.ButtonItem_Clear.Visible = True
        Me.ButtonItem_Clear2.Visible = True

        Me.ButtonItem_Copy.Visible = True

        Me.ButtonItem_Copy.Visible = True

        Me.RibbonBar_WhiteBoard.Visible = True

        Me.ButtonItem_ReportSelfTest.Visible = False

        Me.RibbonPanel2.PerformLayout()

    End Sub

    ''' <summary>
    ''' Easy mode hides the shape, stamp, text, media and format tools and the whiteboard bar, but
    ''' keeps highlighter, pen, repeat, the color pickers and delete/clear. It leaves
    ''' ButtonItem_Copy untouched, so Copy keeps whatever visibility the previous mode set.
    ''' </summary>
    Private Sub UIMeetingMeetingEasy()

        Me.ButtonItem_Strike.Visible = False
        Me.ButtonItem_Underline.Visible = False
        Me.ButtonItem_Link.Visible = False
        Me.ButtonItem_PaintInLine.Visible = False
        Me.ButtonItem_Paint.Visible = False
        Me.ButtonItem_Stamp.Visible = False
        Me.ButtonItem_Stamp_List.Visible = False
        Me.ButtonItem_Stamp1.Visible = False
        Me.ButtonItem_Stamp2.Visible = False
        Me.ButtonItem_Line.Visible = False
        Me.ButtonItem_Pointer.Visible = False
        Me.ButtonItem_ArrowLine.Visible = False
        Me.ButtonItem_ArrowLine2.Visible = False
        Me.ButtonItem_Rectangle.Visible = False
        Me.ButtonItem_Rectangle2.Visible = False
        Me.ButtonItem_Ellipse.Visible = False
        Me.ButtonItem_Ellipse2.Visible = False
        Me.ButtonItem_Text.Visible = False
        Me.ButtonItem_Text2.Visible = False
        Me.ButtonItem_FileAtt.Visible = False
        Me.ButtonItem_ScreenShot.Visible = False
        Me.ButtonItem_Picture.Visible = False
        Me.ButtonItem_Video.Visible = False
        Me.ButtonItem_Freetext.Visible = False

        Me.ButtonItem_HieghLight2.Visible = True
        Me.ButtonItem_HieghLight.Visible = True
        Me.ButtonItem_Pen2.Visible = True
        Me.ButtonItem_Pen.Visible = True
        Me.CheckBoxItem_Repeate.Visible = True

        Me.CheckBoxItem_Repeate.Visible = True
        Me.ColorPicker_Text.Visible = True
        Me.ColorPicker_BoxLine.Visible = True
        Me.ColorPicker_Line.Visible = True
        Me.ColorPicker_BackColor.Visible = True

        Me.ButtonItem_Delete.Visible = True
        Me.ButtonItem_Delete2.Visible = True
        Me.ButtonItem_Clear.Visible = True
        Me.ButtonItem_Clear2.Visible = True

        Me.RibbonBar_WhiteBoard.Visible = False
        Me.ButtonItem_ReportSelfTest.Visible = False

        Me.RibbonPanel2.PerformLayout()


    End Sub
    ''' <summary>
    ''' Super-easy mode hides every control the other two modes touch, Copy included, leaving no
    ''' annotation tools on the ribbon.
    ''' </summary>
    Private Sub UIMeetingMeetingSuperEasy()
        Me.ButtonItem_Strike.Visible = False
        Me.ButtonItem_Underline.Visible = False
        Me.ButtonItem_Link.Visible = False
        Me.ButtonItem_PaintInLine.Visible = False
        Me.ButtonItem_Paint.Visible = False
        Me.ButtonItem_Stamp.Visible = False
        Me.ButtonItem_Stamp_List.Visible = False
        Me.ButtonItem_Stamp1.Visible = False
        Me.ButtonItem_Stamp2.Visible = False
        Me.ButtonItem_Line.Visible = False
        Me.ButtonItem_Pointer.Visible = False
        Me.ButtonItem_ArrowLine.Visible = False
        Me.ButtonItem_ArrowLine2.Visible = False
        Me.ButtonItem_Rectangle.Visible = False
        Me.ButtonItem_Rectangle2.Visible = False
        Me.ButtonItem_Ellipse.Visible = False
        Me.ButtonItem_Ellipse2.Visible = False
        Me.ButtonItem_Text.Visible = False
        Me.ButtonItem_Text2.Visible = False
        Me.ButtonItem_FileAtt.Visible = False
        Me.ButtonItem_ScreenShot.Visible = False
        Me.ButtonItem_Picture.Visible = False
        Me.ButtonItem_Video.Visible = False
        Me.ButtonItem_Freetext.Visible = False

        Me.ButtonItem_HieghLight2.Visible = False
        Me.ButtonItem_HieghLight.Visible = False
        Me.ButtonItem_Pen2.Visible = False
        Me.ButtonItem_Pen.Visible = False
        Me.CheckBoxItem_Repeate.Visible = False

        Me.ColorPicker_Text.Visible = False
        Me.ColorPicker_BoxLine.Visible = False
        Me.ColorPicker_Line.Visible = False
        Me.ColorPicker_BackColor.Visible = False


        Me.ButtonItem_Delete.Visible = False
        Me.ButtonItem_Delete2.Visible = False
        Me.ButtonItem_Clear.Visible = False
        Me.ButtonItem_Clear2.Visible = False

        Me.ButtonItem_Copy.Visible = False

        Me.RibbonBar_WhiteBoard.Visible = False
        Me.ButtonItem_ReportSelfTest.Visible = False

        Me.RibbonPanel2.PerformLayout()

    End Sub

    ' ProxySetting
    Public Sub setProxyServer()
        ' When g_ProxySetting is True the method returns at once and g_Proxy keeps its current
        ' value.
        If (g_ProxySetting) Then Exit Sub

        ' The address is joined as "host:port", so g_ProxyAddr "proxyhost" with g_ProxyPort "8080"
        ' gives "proxyhost:8080".
        g_Proxy = New WebProxy(g_ProxyAddr & ":" & g_ProxyPort)
        ' With g_ProxyDomman set, the logged-on Windows user's default credentials are used.
        ' Otherwise an explicit user and password are attached only when the user name is
        ' non-empty, and an empty name leaves the proxy without credentials.
        If (g_ProxyDomman) Then
            g_Proxy.Credentials = CredentialCache.DefaultCredentials
        Else
            If (g_ProxyUser <> "") Then
                g_Proxy.Credentials = New NetworkCredential(g_ProxyUser, g_ProxyPass)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the Screen.AllScreens index of the first screen whose horizontal span, shifted 4
    ''' pixels left on both edges, contains the form's Left edge. It returns 0 when none matches,
    ''' and it ignores vertical position. Example: with screens at 0..1920 and 1920..3840 and Left =
    ''' 1918, screen 0 fails because 1916 &gt; 1918 is false, and screen 1 passes, so it returns 1.
    ''' </summary>
    Public Function getMonitorPostion() As Integer
        Dim i As Integer = 0
        Dim s As Screen

        For Each s In Screen.AllScreens
            Dim rec As Rectangle = s.Bounds
            If (rec.Left - 4 <= Me.Left) And (((s.Bounds.Right - 4) > Me.Left)) Then

                Return i

            End If
            i = i + 1

        Next

        Return 0
    End Function

    Private Sub ThreadEntry()
        ' Wrapping SetData in the bridge delegate lets this worker thread run UI work on the
        ' form's own thread through Me.Invoke.
        Dim bridge As New ProcBridge(AddressOf SetData)
        ' CompareExchange with the same value for both arguments reads stopFlg atomically without
        ' changing it, and the loop runs while it reads 0.
        While Interlocked.CompareExchange(stopFlg, 0, 0) = 0
            ' Each pass sleeps one second before receiving, so at most one datagram is handled per
            ' second, and a stop request is noticed only after this pause and any blocking
            ' Receive.
            System.Threading.Thread.Sleep(1000)
            ' Receive overwrites this endpoint with the sender's address and port, so the values
            ' set here do not filter which datagrams arrive.
            Dim RemoteIpEndPoint As New System.Net.IPEndPoint(System.Net.IPAddress.Any, vnc_port_admin)
            Try
                Dim receiveBytes As [Byte]() = udprecv.Receive(RemoteIpEndPoint)
                ' ASCII decoding turns any byte above 127 into '?'.
                Dim returnData As String = Encoding.ASCII.GetString(receiveBytes)
                System.Diagnostics.Trace.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " サーバから受信:" + returnData.ToString() + " from:[" + RemoteIpEndPoint.Address.ToString() + "]")

                ' chk_recv becomes True for datagrams from this machine's own address or from the
                ' configured VNC server address, compared as address text, and such datagrams are
                ' skipped without logging.
                Dim chk_recv As Boolean = False
                If (RemoteIpEndPoint.Address.ToString() = localhost_ip) Then
                    chk_recv = True
                End If
                If g_VNCServer_IPAddress <> "" Then
                    If RemoteIpEndPoint.Address.ToString() = g_VNCServer_IPAddress Then
                        chk_recv = True
                    End If
                End If

                If chk_recv = False Then
                    ' While the no-receive checkbox is unchecked, the message is recorded with
                    ' writeRecData when g_rec is on and then passed to SetData as SetNoteData.
                    ' While it is checked, the message is only traced as refused.
                    If (CheckBoxItem_NoRecive.Checked = False) Then
                        System.Diagnostics.Trace.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 受信処理:" + returnData.ToString() + " from:[" + RemoteIpEndPoint.Address.ToString() + "]")
                        If g_rec = True Then
                            writeRecData(1, returnData.ToString)
                        End If
                        ' Invoke blocks until SetData finishes on the UI thread, so messages are
                        ' processed one at a time in arrival order.
                        Me.Invoke(bridge, New Object() {ProcCategory.SetNoteData, returnData.ToString()})
                    Else
                        System.Diagnostics.Trace.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 受信拒否:" + returnData.ToString() + " from:[" + RemoteIpEndPoint.Address.ToString() + "]")
                    End If
                End If
            Catch e As SocketException
                ' Socket error 10060 is the Winsock timed-out code and is not traced, while other
                ' socket errors and all other exceptions are traced; in each case the loop goes
                ' on.
                If e.ErrorCode <> 10060 Then
                    System.Diagnostics.Trace.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 受信スレッドエラー:" & e.ErrorCode & " " + e.Message)
                End If
            Catch e As Exception
                System.Diagnostics.Trace.WriteLine(Date.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 受信スレッドエラー:" + e.Message)
            End Try
        End While

        ' Runs once after the loop ends, telling the UI that receiving has stopped.
        Me.Invoke(bridge, New Object() {ProcCategory.SetNoteEnd, ""})

    End Sub

    ''' <summary>
    ''' new_pageno goes through CInt, so text that is not numeric raises InvalidCastException. The
    ''' document changes only when its page count is at most that number and its file name ends with
    ''' one of the two exact-case suffixes.
    ''' </summary>
    Private Sub SharedPageCount(newForm As FormDocument, new_pageno As String)
        Dim cc As Integer = newForm.PdfDocument1.PageCount
        If (cc <= CInt(new_pageno)) Then
            If newForm.FileName.EndsWith("_whiteshare.pdf") Then
                ' Equal counts add a single page. A smaller count loops inclusively, so cc = 3
                ' with new_pageno "5" calls the handler for 3, 4 and 5, which is three calls.
                If (cc = CInt(new_pageno)) Then
                    ' The sender passed to the shared new-page click handler selects a share page
                    ' here and a white page below.
                    ButtonItem_NewWhitePage_Click(ButtonItem_NewSharePage, Nothing)
                Else
                    For ii As Integer = cc To CInt(new_pageno)
                        ButtonItem_NewWhitePage_Click(ButtonItem_NewSharePage, Nothing)
                    Next
                End If
            End If
            If newForm.FileName.EndsWith("_whitepage.pdf") Then
                If (cc = CInt(new_pageno)) Then
                    ButtonItem_NewWhitePage_Click(ButtonItem_NewWhitePage, Nothing)
                Else
                    For ii As Integer = cc To CInt(new_pageno)
                        ButtonItem_NewWhitePage_Click(ButtonItem_NewWhitePage, Nothing)
                    Next
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Screen.AllScreens is indexed directly, so a screen_no outside its range throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Sub FullScreen(screen_no As Integer, newForm As FormDocument)
        full = New FormFull
        full.frmForm1 = Me
        full.Screen_No = screen_no
        ' Normal state and no border let the bounds set below cover the whole target screen.
        full.WindowState = FormWindowState.Normal
        full.FormBorderStyle = FormBorderStyle.None
        full.Bounds = Screen.AllScreens(screen_no).Bounds
        full.Top = Screen.AllScreens(screen_no).Bounds.Top
        full.Left = Screen.AllScreens(screen_no).Bounds.Left
        full.Height = Screen.AllScreens(screen_no).Bounds.Height
        full.Width = Screen.AllScreens(screen_no).Bounds.Width
        full.newForm = newForm
        ' The full-screen view shows the same PdfDocument1 instance as newForm, opened at
        ' newForm's current page.
        full.PdfPageView1.Document = newForm.PdfDocument1
        full.PdfPageView1.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.FitToPageBoundaries
        full.PdfPageView1.PageDisplayLayout = O2S.Components.PDFView4NET.PDFPageDisplayLayout.Continuous
        full.PdfPageView1.PageNumber = newForm.PdfPageView1.PageNumber
        full.PdfPageView1.WorkMode = O2S.Components.PDFView4NET.UserInteractiveWorkMode.Scroll
        full.PdfPageView1.RenderingProgressDisplay = O2S.Components.PDFView4NET.PDFRenderingProgressDisplayMode.Hide
        full.PdfPageView1.CacheRenderedPages = False

        ' Passing Me as owner keeps the full-screen window above this form and ties its minimizing
        ' and closing to it.
        full.Show(Me)
        full.Activate()
    End Sub


End Class
