#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.io
Imports System.Object
Imports System.Net
Imports System.Web
Imports System.Text
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Collections.Specialized
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Graphics.Fonts
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports O2S.Components.PDFView4NET.Interactive
Imports O2S.Components.PDFView4NET.Layers
Imports O2S.Components.PDFView4NET.NamedDestinations
Imports O2S.Components.PDFView4NET.Security
Imports O2S.Components.PDFView4NET.OCR
Imports O2S.Components.PDFView4NET.ConvertTo
Imports O2S.Components.PDFView4NET.PDFTextSelection
Imports O2S.Components.PDFView4NET.PDFTextSearch
Imports O2S.Components.PDFView4NET.Graphics
Imports System.Threading
Imports DevComponents.DotNetBar
Imports System.Net.NetworkInformation

#End Region

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    '----------------------------------------
    'クライアント
#Region "クライアント"

    '   受信した文字列を加工して設定する処理
    Private Sub SetData(type As Integer, str As String)
        ' GetFormDocument is asked first for the document form that the commands below act on.
        ' FormDoc may still be Nothing after this block, and the delegated Process_* handlers at
        ' the end receive it as it stands.
        Dim FormDoc As FormDocument = GetFormDocument()
        Dim tabind As Integer
        Dim frmDoc As Form
        Dim ss() As String
        If FormDoc Is Nothing Then
            ' When GetFormDocument returns Nothing and the active MDI child is not FormMinutes,
            ' this looks for a document form to bring forward. If there is no active MDI child at
            ' all, nothing is selected and FormDoc stays Nothing.
            If Not Me.ActiveMdiChild Is Nothing Then
                If Not Me.ActiveMdiChild.Name = "FormMinutes" Then
                    tabind = 0
                    ' The counter steps once per MDI child, and the first form named FormDocument
                    ' sets TabStrip1 to that count. The lookup therefore relies on the tab order
                    ' matching the MdiChildren order: with children [FormMinutes, FormDocument],
                    ' tab 1 is selected.
                    For Each frmDoc In Me.MdiChildren
                        If frmDoc.Name = "FormDocument" Then
                            TabStrip1.SelectedTabIndex = tabind
                            Exit For
                        End If
                        tabind = tabind + 1
                    Next
                    ' This asks again after the tab switch so that FormDoc picks up the document
                    ' whose tab was just selected.
                    FormDoc = GetFormDocument()
                End If
            End If
        Else
            ' When a document is already open, the notes box text is saved into the per-page
            ' arrays for the current page before any command runs. A later page change or document
            ' switch then does not lose what was typed. Nothing is written when the text already
            ' matches the stored note.
            If Not FormDoc.notes_text(FormDoc.PdfPageView1.PageNumber) = FormDoc.RichTextBox1.Text Then
                FormDoc.notes_text(FormDoc.PdfPageView1.PageNumber) = FormDoc.RichTextBox1.Text
                ' The creation date is filled only while it is still blank, so it records the
                ' first save of that page's note. The modified date is stamped on every change.
                If FormDoc.notes_creationDate(FormDoc.PdfPageView1.PageNumber) = "" Then
                    FormDoc.notes_creationDate(FormDoc.PdfPageView1.PageNumber) = Now.ToString(My.Resources.FORMAT_LONG_DATE)
                End If
                FormDoc.notes_modifiedDate(FormDoc.PdfPageView1.PageNumber) = Now.ToString(My.Resources.FORMAT_LONG_DATE)

            End If
        End If
        ' a1 is computed once here and used as an index into Screen.AllScreens by every branch
        ' that places a window, so all those windows land on the same monitor for this message.
        Dim a1 As Integer = getMonitorPostion()

        ' A type 1 message is a comma-separated command whose first field names the action. The If
        ' blocks below compare that field against distinct literals, so at most one branch acts
        ' per message. Room and group fields sit at positions that differ per command. Any branch
        ' that ends with Exit Sub also skips the type -1 check at the bottom.
        If type = 1 Then
            ss = str.Split(",")
            If ss(0) = "start" Then
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' Field 5 must equal my_room for the window geometry to apply. Fields 1 to 4 are
                ' left, top, width and height, converted implicitly from string to number.
                If ss(5) = my_room Then
                    Me.Left = ss(1)
                    Me.Top = ss(2)
                    ' Width and height are applied only when they fit the working area of screen
                    ' a1, while left and top are always applied. For example, with a working width
                    ' of 1920 and a requested width of 2560, the width is left unchanged.
                    If System.Windows.Forms.Screen.AllScreens(a1).WorkingArea.Width >= ss(3) Then
                        Me.Width = ss(3)
                    End If
                    If System.Windows.Forms.Screen.AllScreens(a1).WorkingArea.Height >= ss(4) Then
                        Me.Height = ss(4)
                    End If
                End If
            End If

            If ss(0) = "vnc-on" Then
                Dim mscreen() As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens
                Dim flg As Boolean = False
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1) + " " + CStr(a1)
                ' An existing VNC form is reused, and flg records that reuse so the connect call
                ' below is skipped. The window is only repositioned and shown again.
                If formVNC Is Nothing Then
                    formVNC = New FormVNC
                    formVNC.frmForm1 = Me
                Else
                    flg = True
                End If
                ' With a single monitor, Screen_No is forced to 0 and field 3 is ignored.
                ' Otherwise field 3 is converted with CInt and throws if it is not numeric.
                If mscreen.Length = 1 Then
                    formVNC.Screen_No = 0
                Else
                    formVNC.Screen_No = CInt(ss(3))
                End If
                ' Next(5) yields 0 to 4, so the thread sleeps 0, 1000, 2000, 3000 or 4000 ms
                ' before the window is laid out. This runs on the calling thread, so the form does
                ' not process input during the wait.
                Dim wRandom As Random = New Random()                ' 乱数発生オブジェクトを生成
                Dim a As Integer = wRandom.Next(5)
                System.Threading.Thread.Sleep(1000 * a)

                ' The state is set to Normal before the bounds change so that the size assignments
                ' below take effect. The window then covers the full Bounds of screen a1, not its
                ' working area, and has no border.
                formVNC.WindowState = FormWindowState.Normal
                formVNC.Bounds = System.Windows.Forms.Screen.AllScreens(a1).Bounds
                formVNC.Top = System.Windows.Forms.Screen.AllScreens(a1).Bounds.Top
                formVNC.Left = System.Windows.Forms.Screen.AllScreens(a1).Bounds.Left
                formVNC.Height = System.Windows.Forms.Screen.AllScreens(a1).Bounds.Height
                formVNC.Width = System.Windows.Forms.Screen.AllScreens(a1).Bounds.Width
                formVNC.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                If flg = False Then
                    ' When vnc_local_port is empty, the connection goes to the host in field 1 and
                    ' the port in field 2. Otherwise it goes to localhost, passing vnc_local_port
                    ' as the third argument, and field 1 is not used.
                    If vnc_local_port = "" Then
                        formVNC.connectServer(ss(1), ss(2), "") ' 接続.
                    Else
                        formVNC.connectServer("localhost", ss(2), vnc_local_port) ' 接続.
                    End If
                End If
                formVNC.Show(Me)                                    ' 表示.
            End If
            If ss(0) = "vnc-off" Then
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' The form is closed, disposed and then set to Nothing. This lets the next vnc-on
                ' build a new form and connect again, instead of taking the reuse path.
                If Not formVNC Is Nothing Then
                    formVNC.Close()
                    formVNC.Dispose()
                    formVNC = Nothing
                End If
            End If
            ' This follows the same pattern as vnc-on, without the random delay. Field 1 picks the
            ' screen number only when there are several monitors, and field 2 is passed to
            ' connectServer when the form is new.
            If ss(0) = "rdo-on" Then
                Dim mscreen() As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                Dim flg As Boolean = False
                If formRDP Is Nothing Then
                    formRDP = New FormRDP
                    formRDP.frmForm1 = Me
                Else
                    flg = True
                End If
                If mscreen.Length = 1 Then
                    formRDP.Screen_No = 0
                Else
                    formRDP.Screen_No = CInt(ss(1))
                End If
                formRDP.WindowState = FormWindowState.Normal
                formRDP.Bounds = System.Windows.Forms.Screen.AllScreens(a1).Bounds
                formRDP.Top = System.Windows.Forms.Screen.AllScreens(a1).Bounds.Top
                formRDP.Left = System.Windows.Forms.Screen.AllScreens(a1).Bounds.Left
                formRDP.Height = System.Windows.Forms.Screen.AllScreens(a1).Bounds.Height
                formRDP.Width = System.Windows.Forms.Screen.AllScreens(a1).Bounds.Width
                formRDP.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                If flg = False Then
                    formRDP.connectServer(ss(2)) ' 接続.
                End If
                formRDP.Show(Me)                                    ' 表示.
            End If
            If ss(0) = "rdp-off" Then
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' Setting formRDP to Nothing after disposal makes the next rdo-on create and
                ' connect a new remote desktop form.
                If Not formRDP Is Nothing Then
                    formRDP.Close()
                    formRDP.Dispose()
                    formRDP = Nothing
                End If
            End If
            If ss(0) = "control-page" Then
                ' Every control command below filters on room and then group. The group check
                ' passes when the group field is empty, or when it equals g_group. For example, an
                ' empty field reaches every group in the room, and field value B is ignored by a
                ' client whose g_group is A.
                If ss(3) <> my_room Then Exit Sub
                If ss(4) <> "" And ss(4) <> g_group Then Exit Sub
                ' msg_rec is set to True before the page moves, so it is already set by the time
                ' the view changes page.
                msg_rec = True
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1) + " " + ss(2)
                ' change_ActiveDocuemnt resolves field 2 to a document form. When it returns
                ' Nothing, the status bar shows the invalid-command text and the message is
                ' dropped.
                FormDoc = change_ActiveDocuemnt(ss(2))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ' SharedPageCount is called with the raw field 1 before navigation. The same field
                ' is then converted to Integer and applied to the document view and, if one is
                ' open, the full-screen view.
                SharedPageCount(FormDoc, ss(1))
                Dim page_num As Integer = ss(1)
                If Not FormDoc Is Nothing Then
                    FormDoc.PdfPageView1.PageNumber = page_num
                End If
                If Not full Is Nothing Then
                    ' The full-screen view copies the document view's page number after it has
                    ' been set, so both views show the same page.
                    full.PdfPageView1.PageNumber = FormDoc.PdfPageView1.PageNumber
                End If
            End If
            If ss(0) = "control-next" Then
                If ss(1) <> my_room Then Exit Sub
                If ss(2) <> "" And ss(2) <> g_group Then Exit Sub
                msg_rec = True
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1) + " " + ss(2)
                ' Next and previous carry no document field. They move whichever document FormDoc
                ' resolved to at the top of the method, plus the full-screen view when one is
                ' open.
                If Not FormDoc Is Nothing Then
                    FormDoc.PdfPageView1.GoToNextPage()
                End If
                If Not full Is Nothing Then
                    full.PdfPageView1.GoToNextPage()
                End If
            End If
            If ss(0) = "control-prev" Then
                If ss(1) <> my_room Then Exit Sub
                If ss(2) <> "" And ss(2) <> g_group Then Exit Sub
                msg_rec = True
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1) + " " + ss(2)
                If Not FormDoc Is Nothing Then
                    FormDoc.PdfPageView1.GoToPrevPage()
                End If
                If Not full Is Nothing Then
                    full.PdfPageView1.GoToPrevPage()
                End If
            End If
            If ss(0) = "control-tab" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1)

                ' Switching the active document is the whole effect of control-tab. No view or
                ' page is changed here.
                Dim m_FormDoc = change_ActiveDocuemnt(ss(1))

            End If
            If ss(0) = "control-zoommode" Then
                If ss(3) <> my_room Then Exit Sub
                If ss(4) <> "" And ss(4) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1)
                FormDoc = change_ActiveDocuemnt(ss(2))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ' Field 1 selects the zoom mode through implicit numeric comparison: 3 runs the
                ' 100 percent handler, 2 the page layout handler and 1 the width handler. Any
                ' other value changes nothing. The handlers are invoked directly with Nothing as
                ' event args, as if their buttons had been clicked.
                If ss(1) = 3 Then
                    ButtonItem_PageLayout_100_Click(ButtonItem_PageLayout_100, Nothing)
                End If
                If ss(1) = 2 Then
                    ButtonItem_Pagelayout_Click(ButtonItem_Pagelayout, Nothing)
                End If
                If ss(1) = 1 Then
                    ButtonItem_Pagelayout_Width_Click(ButtonItem_Pagelayout_Width, Nothing)
                End If

            End If
            If ss(0) = "control-fullscreen" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1)
                FormDoc = change_ActiveDocuemnt(ss(1))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ' FullScreen receives the same monitor index a1 used by the other windows,
                ' together with the document just made active.
                FullScreen(a1, FormDoc)
            End If
            If ss(0) = "control-normalscreen" Then
                If ss(1) <> my_room Then Exit Sub
                If ss(2) <> "" And ss(2) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                If Not full Is Nothing Then
                    ' The full-screen view's Document is cleared before the form is closed and
                    ' disposed. Setting full to Nothing afterwards lets the page, pointer and
                    ' next/prev branches detect that no full-screen view exists.
                    full.PdfPageView1.Document = Nothing
                    full.Close()
                    full.Dispose()
                    full = Nothing
                End If
            End If
            If ss(0) = "control-syncoff" Then
                If ss(1) <> my_room Then Exit Sub
                If ss(2) <> "" And ss(2) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' If the active document is a shared whiteboard file, whose name ends in
                ' _whiteshare.pdf, the command is ignored entirely. In that case sync stays on and
                ' no server call is made.
                Dim frm As Form = Me.ActiveMdiChild
                If Not frm Is Nothing AndAlso frm.Name = "FormDocument" Then
                    FormDoc = Me.ActiveMdiChild
                    If Not FormDoc Is Nothing Then
                        If FormDoc.FileName.EndsWith("_whiteshare.pdf") Then
                            Exit Sub
                        End If
                    End If
                End If

                ' A server notification is sent only for server type 2 at version 2 or later.
                ' User, course and room are packed by MakeRestXML into a single xml form field and
                ' posted to RestViewer.php with mode=syncoff. The response is stored but never
                ' read here.
                If g_servertype = 2 And g_serverversion >= 2 Then
                    Dim url As String
                    Dim Response As String
                    Dim postValues As NameValueCollection = New NameValueCollection()
                    Dim params As NameValueCollection = New NameValueCollection()
                    url = server_URL + "/RestViewer.php?mode=syncoff"
                    params.Add("UserID", g_iesUserID)
                    params.Add("CourseID", g_courseid)
                    params.Add("RoomID", my_room)
                    postValues.Add("xml", MakeRestXML(params))
                    Response = HTTPSend_PostData(url, postValues, -1)
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " 同期Off ")
                End If
                ' The local sync state is cleared in all cases that reach this point, whether or
                ' not the server was notified.
                ButtonItem_RStatus.Enabled = True
                CheckBoxItem_Sync.Checked = False
                g_syncmode = False
            End If
            If ss(0) = "control-lockoff" Then
                If ss(1) <> my_room Then Exit Sub
                If ss(2) <> "" And ss(2) <> g_group Then Exit Sub
                ' Unlocking clears the stored password and hides the unlock menu item. It closes
                ' and releases the password form if one is open, and then shows the main window
                ' again.
                g_lockpass = ""
                ToolStripMenuItem_Unlock.Visible = False
                If Not pass Is Nothing Then
                    pass.Close()
                    pass.Dispose()
                    pass = Nothing
                End If
                Me.Show()
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
            End If
            If ss(0) = "control-lockon" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                ' Locking stores the decoded field 1 as g_lockpass, exposes the unlock menu item
                ' and hides the main window. The window stays hidden until a control-lockoff
                ' message arrives or the unlock path elsewhere shows it.
                g_lockpass = Common.DecodeBase64(ss(1))
                ToolStripMenuItem_Unlock.Visible = True
                Me.Hide()
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
            End If

            If ss(0) = "control-add-document" Then
                If ss(1) <> my_room Then Exit Sub
                If ss(2) <> "" And ss(2) <> g_group Then Exit Sub
                Call AddtionalDocument_Load()
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
            End If
            If ss(0) = "control-shared-whitepage" Then
                If ss(1) <> my_room Then Exit Sub
                If ss(2) <> "" And ss(2) <> g_group Then Exit Sub
                ' A shared white page is opened by invoking the new-white-page handler with
                ' ButtonItem_NewSharePage as sender.
                ButtonItem_NewWhitePage_Click(ButtonItem_NewSharePage, Nothing)
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
            End If
            If ss(0) = "control-scroll" Then
                If ss(4) <> my_room Then Exit Sub
                If ss(5) <> "" And ss(5) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1) + " " + ss(2)
                FormDoc = change_ActiveDocuemnt(ss(3))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ' The received offsets are negated before becoming the scroll position. For
                ' example, fields 1 and 2 of 120 and 300 give Point(-120, -300). Refresh then
                ' redraws the view at the new position.
                FormDoc.PdfPageView1.ScrollPosition = New System.Drawing.Point(0 - ss(1), 0 - ss(2))
                FormDoc.PdfPageView1.Refresh()

            End If
            If ss(0) = "control-allclear" Then
                If ss(4) <> my_room Then Exit Sub
                If ss(5) <> "" And ss(5) <> g_group Then Exit Sub
                FormDoc = change_ActiveDocuemnt(ss(3))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ' The decoded field 1 becomes g_adminname, which the status text shows. The page
                ' from field 2 is selected before the clear handler runs, so the clear acts on
                ' that page.
                g_adminname = Common.DecodeBase64(ss(1))
                FormDoc.PdfPageView1.PageNumber = CType(ss(2), Integer)
                LabelItem_Status.Text = "リモートアクション:" + ss(0) + " " + g_adminname
                ButtonItem_Clear_Click(Nothing, Nothing)
                ' admin_annotation is reset to False only after the clear handler has finished.
                FormDoc.admin_annotation = False

            End If
            If ss(0) = "control-msg" Then
                Dim msg As String
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                msg = Common.DecodeBase64(ss(1))
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' A new FormMessage is created for every message, so several can be open at once.
                ' Label1 shows the local time of receipt.
                Dim formmsg As New FormMessage()
                formmsg.TextBox1.Text = msg
                formmsg.Label1.Text = Now
                formmsg.Show(Me)
                ' The form is centred in the working area of screen a1 after Show. For example,
                ' with a working area starting at left 0 and 1920 wide, and a form 400 wide, Left
                ' is 960 - 200 = 760.
                formmsg.Left = (System.Windows.Forms.Screen.AllScreens(a1).WorkingArea.Left + (System.Windows.Forms.Screen.AllScreens(a1).WorkingArea.Width / 2)) - (formmsg.Width / 2)
                formmsg.Top = (System.Windows.Forms.Screen.AllScreens(a1).WorkingArea.Top + (System.Windows.Forms.Screen.AllScreens(a1).WorkingArea.Height / 2)) - (formmsg.Height / 2)
                ' Timer1 is started last, once the message box is placed and visible.
                formmsg.Timer1.Enabled = True
            End If
            If ss(0) = "control-admin-msg" Then
                Dim title As String
                Dim from As String
                Dim dt As String
                Dim msg As String
                If ss(5) <> my_room Then Exit Sub
                If ss(6) <> "" And ss(6) <> g_group Then Exit Sub
                msg = Common.DecodeBase64(ss(1))
                from = Common.DecodeBase64(ss(2))
                ' Line breaks are stripped from the date field. If the result does not parse as a
                ' date, the current time in the long date format is used instead.
                dt = ss(3).Replace(vbCrLf, "")
                If Not IsDate(dt) Then dt = Now.ToString(My.Resources.FORMAT_LONG_DATE)
                title = ""
                ' The title is read only when the array is longer than 4 fields. Otherwise it
                ' stays empty.
                If ss.Length > 4 Then
                    title = ss(4).Replace(vbCrLf, "")
                End If
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' The post-message form is created, loaded with its message list and shown only
                ' once. After that it is reused while PostMsg_init_flag stays 1.
                If PostMsg Is Nothing Or PostMsg_init_flag = 0 Then
                    PostMsg = New FormPostMsg()
                    PostMsg.frmForm1 = Me
                    PostMsg_init_flag = 1
                    PostMsg.loadMessage() 'メッセージ一覧読込み
                    PostMsg.Show(Me)
                End If
                Dim a As Integer = 0
                ' The ComboBoxItem_AdminDisplay choice picks the monitor. Index 0 follows
                ' getMonitorPostion, 1 uses the first screen and 2 uses the second. With only one
                ' screen, Math.Min(1, 1 - 1) gives 0, so index 2 falls back to the first screen.
                If Me.ComboBoxItem_AdminDisplay.SelectedIndex = 0 Then
                    a = getMonitorPostion()
                End If
                If Me.ComboBoxItem_AdminDisplay.SelectedIndex = 1 Then
                    a = 0
                End If
                If Me.ComboBoxItem_AdminDisplay.SelectedIndex = 2 Then
                    a = Math.Min(1, System.Windows.Forms.Screen.AllScreens.Length - 1)
                End If

                PostMsg.Left = (System.Windows.Forms.Screen.AllScreens(a).WorkingArea.Left + (System.Windows.Forms.Screen.AllScreens(a).WorkingArea.Width / 2)) - (PostMsg.Width / 2)
                PostMsg.Top = (System.Windows.Forms.Screen.AllScreens(a).WorkingArea.Top + (System.Windows.Forms.Screen.AllScreens(a).WorkingArea.Height / 2)) - (PostMsg.Height / 2)
                ' DoEvents lets the newly shown or moved form process pending window messages
                ' before setPostMessage fills it.
                System.Windows.Forms.Application.DoEvents()
                PostMsg.setPostMessage(msg, from, dt, title)
            End If
            ' Unlike the other control commands, control-to-msg has no room or group filter and is
            ' handled by every client that receives it. Field 2 is decoded as the sender and field
            ' 3 as a user id.
            If ss(0) = "control-to-msg" Then
                Dim title As String
                Dim from As String
                Dim dt As String
                Dim userid As String

                from = Common.DecodeBase64(ss(2))
                userid = Common.DecodeBase64(ss(3))
                dt = ss(4).Replace(vbCrLf, "")
                title = ""
                If ss.Length > 5 Then
                    title = ss(5).Replace(vbCrLf, "")
                End If
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                If PostMsg Is Nothing Or PostMsg_init_flag = 0 Then
                    PostMsg = New FormPostMsg()
                    PostMsg.frmForm1 = Me
                    PostMsg_init_flag = 1
                    PostMsg.loadMessage() 'メッセージ一覧読込み
                    PostMsg.Show(Me)
                End If
                System.Windows.Forms.Application.DoEvents()
                ' The argument order differs from control-admin-msg: the sender goes in the first
                ' slot and the user id in the second.
                PostMsg.setPostMessage(from, userid, dt, title)
            End If
            If ss(0) = "note_text" Then
                If ss(4) <> my_room Then Exit Sub
                If ss(5) <> "" And ss(5) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                FormDoc = change_ActiveDocuemnt(ss(2))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ' The page from field 3 is applied only when it differs from the current page, so
                ' an unchanged page is not reloaded.
                If Not FormDoc.PdfPageView1.PageNumber = ss(3) Then
                    FormDoc.PdfPageView1.PageNumber = ss(3)
                End If
                ' The decoded note text in field 1 is appended on a new line when the notes box
                ' already holds text, or becomes the whole text when the box is empty.
                ' Document_Change(True, FormDoc) is then called for the updated document.
                If Not FormDoc.RichTextBox1.Text = "" Then
                    FormDoc.RichTextBox1.Text = FormDoc.RichTextBox1.Text + vbCrLf + Common.DecodeBase64(ss(1))
                Else
                    FormDoc.RichTextBox1.Text = Common.DecodeBase64(ss(1))
                End If
                Document_Change(True, FormDoc)

            End If
            If ss(0) = "note_text_s" Then
                If ss(4) <> my_room Then Exit Sub
                If ss(5) <> "" And ss(5) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                FormDoc = change_ActiveDocuemnt(ss(2))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                If Not FormDoc.PdfPageView1.PageNumber = ss(3) Then
                    FormDoc.PdfPageView1.PageNumber = ss(3)
                End If
                Dim httpObj As WebClient
                Dim Url As String
                Dim postValues As NameValueCollection = New NameValueCollection()
                ' Field 1 is used directly as the download URL for the note body, which is fetched
                ' instead of being carried inside the message.
                Url = ss(1)

                httpObj = New WebClient()
                ' When g_ProxySetting is False, the configured g_Proxy is used. When it is True,
                ' the system default proxy is used. The same rule applies to the image download in
                ' annotation-showfile.
                If g_ProxySetting = False Then
                    httpObj.Proxy = g_Proxy
                Else
                    httpObj.Proxy = WebRequest.DefaultWebProxy
                End If

                ' When g_Locale is empty, Accept-Language falls back to ja. Otherwise the
                ' configured locale is sent.
                If g_Locale = "" Then
                    httpObj.Headers.Add("Accept-Language", "ja")
                Else
                    httpObj.Headers.Add("Accept-Language", g_Locale)
                End If
                Dim httpResult As Byte()

                ' DownloadData blocks until the whole body has arrived. No exception handling
                ' surrounds it, so a network error leaves SetData and the notes box stays
                ' unchanged.
                httpResult = httpObj.DownloadData(Url)
                httpObj.Dispose()
                ' The response bytes are read as UTF-8 text and then passed through
                ' Common.DecodeBase64. The result is appended exactly as in note_text, but
                ' Document_Change is not called here.
                Dim Response As String = Common.DecodeBase64(System.Text.Encoding.UTF8.GetString(httpResult))
                If Not FormDoc.RichTextBox1.Text = "" Then
                    FormDoc.RichTextBox1.Text = FormDoc.RichTextBox1.Text + vbCrLf + Response
                Else
                    FormDoc.RichTextBox1.Text = Response
                End If

            End If
            If ss(0) = "view-tab" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' The three view commands and the two layout commands share one shape: filter on
                ' room and group, make the document in field 1 active, then invoke the matching
                ' button handler with Nothing as event args.
                FormDoc = change_ActiveDocuemnt(ss(1))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ButtonItem_ViewTab_Click(ButtonItem_ViewTab, Nothing)

            End If
            If ss(0) = "view-note" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                FormDoc = change_ActiveDocuemnt(ss(1))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ButtonItem_ViewNote_Click(ButtonItem_ViewTab, Nothing)

            End If
            If ss(0) = "view-pdf" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                FormDoc = change_ActiveDocuemnt(ss(1))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ButtonItem_ViewPdf_Click(ButtonItem_ViewTab, Nothing)

            End If
            If ss(0) = "layout_singlepage" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                FormDoc = change_ActiveDocuemnt(ss(1))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ButtonItem_Layout1_Click(ButtonItem_Layout1, Nothing)

            End If
            If ss(0) = "layout_twocolumnleft" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                FormDoc = change_ActiveDocuemnt(ss(1))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ButtonItem_Layout2_Click(ButtonItem_Layout2, Nothing)

            End If
            If ss(0) = "control-pointer-set" Then
                If ss(5) <> my_room Then Exit Sub
                If ss(6) <> "" And ss(6) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0) + " " + ss(1) + " " + ss(2)
                FormDoc = change_ActiveDocuemnt(ss(4))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ' Field 3 is the page. The notes box is loaded with that page's stored note before
                ' the view moves. The page box shows page_num + 1, so 0 is displayed as 1.
                Dim page_num As Integer = ss(3)
                If Not FormDoc Is Nothing Then
                    FormDoc.RichTextBox1.Text = FormDoc.notes_text(page_num)
                    TextBoxItem_currpage.Text = page_num + 1
                    FormDoc.PdfPageView1.PageNumber = page_num
                    ' The pointer PictureBox is created once per document view at 43 by 50 pixels,
                    ' stretched and transparent. It is added to the view's controls and reused by
                    ' later pointer messages.
                    If FormDoc.pointerimg Is Nothing Then
                        FormDoc.pointerimg = New PictureBox
                        FormDoc.pointerimg.SizeMode = PictureBoxSizeMode.StretchImage
                        FormDoc.pointerimg.Image = My.Resources.Pointing
                        FormDoc.pointerimg.Width = 43
                        FormDoc.pointerimg.Height = 50
                        FormDoc.pointerimg.BackColor = System.Drawing.Color.Transparent
                        FormDoc.PdfPageView1.Controls.Add(FormDoc.pointerimg)
                    End If
                    Dim pdonCordinates As New PDFPoint()
                    ' For 0 or 180 degree pages, X is taken as given and Y is flipped against the
                    ' page height. For example, a height of 792 with fields 1 and 2 of 100 and 200
                    ' gives (100, 592). Otherwise the two fields are swapped with no flip, giving
                    ' (200, 100).
                    If FormDoc.PdfDocument1.Pages(FormDoc.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Degrees0 Or FormDoc.PdfDocument1.Pages(FormDoc.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Degrees180 Then
                        pdonCordinates.X = ss(1)
                        pdonCordinates.Y = FormDoc.PdfDocument1.Pages(FormDoc.PdfPageView1.PageNumber).Height - ss(2)
                    Else
                        pdonCordinates.Y = ss(1)
                        pdonCordinates.X = ss(2)
                    End If
                    ' The PDF point is converted to screen coordinates for the view's current zoom
                    ' and scroll. That result places the image's top-left corner.
                    Dim imgcord As Point = FormDoc.PdfPageView1.ConvertPDFPointToScreenPoint(pdonCordinates)
                    FormDoc.pointerimg.Left = imgcord.X
                    FormDoc.pointerimg.Top = imgcord.Y
                End If
                ' The full-screen view gets its own pointer image and the same coordinate rule.
                ' Page sizes and rotation are still read from FormDoc's document.
                If Not full Is Nothing Then
                    full.PdfPageView1.PageNumber = page_num
                    If full.pointerimg Is Nothing Then
                        full.pointerimg = New PictureBox
                        full.pointerimg.SizeMode = PictureBoxSizeMode.StretchImage
                        full.pointerimg.Image = My.Resources.Pointing
                        full.pointerimg.Width = 43
                        full.pointerimg.Height = 50
                        full.pointerimg.BackColor = System.Drawing.Color.Transparent
                        full.PdfPageView1.Controls.Add(full.pointerimg)
                    End If
                    Dim pdonCordinates1 As New PDFPoint()
                    If FormDoc.PdfDocument1.Pages(full.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Degrees0 Or FormDoc.PdfDocument1.Pages(FormDoc.PdfPageView1.PageNumber).Rotation = PDFPageRotation.Degrees180 Then
                        pdonCordinates1.X = ss(1)
                        pdonCordinates1.Y = FormDoc.PdfDocument1.Pages(full.PdfPageView1.PageNumber).Height - ss(2)
                    Else
                        pdonCordinates1.Y = ss(1)
                        pdonCordinates1.X = ss(2)
                    End If
                    Dim imgcord1 As Point = full.PdfPageView1.ConvertPDFPointToScreenPoint(pdonCordinates1)
                    full.pointerimg.Left = imgcord1.X
                    full.pointerimg.Top = imgcord1.Y
                End If
            End If
            If ss(0) = "control-pointer-reset" Then
                If ss(3) <> my_room Then Exit Sub
                If ss(4) <> "" And ss(4) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                FormDoc = change_ActiveDocuemnt(ss(2))
                If FormDoc Is Nothing Then
                    LabelItem_Status.Text = My.Resources.STATUS_REMOTE_INVALID + ss(0)
                    Exit Sub
                End If
                ' Reset moves both views to the page in field 1 and reloads its note, then asks
                ' each view's resetPointer to clear the pointer.
                Dim page_num As Integer = ss(1)
                If Not FormDoc Is Nothing Then
                    FormDoc.RichTextBox1.Text = FormDoc.notes_text(page_num)
                    TextBoxItem_currpage.Text = page_num + 1
                    FormDoc.PdfPageView1.PageNumber = page_num
                    resetPointer(True, FormDoc)
                End If
                If Not full Is Nothing Then
                    full.PdfPageView1.PageNumber = page_num
                    full.resetPointer(True)
                End If
            End If
            If ss(0) = "annotation-showfile" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' The image window is built only when none exists or the previous one was
                ' disposed. It covers the full Bounds of screen a1 without a border, so repeated
                ' showfile messages reuse the open window.
                If fileshow Is Nothing OrElse fileshow.IsDisposed Then
                    Dim monitor As Integer
                    monitor = a1
                    fileshow = New FormFileShow
                    fileshow.Form1 = Me
                    fileshow.Screen_No = monitor
                    fileshow.WindowState = FormWindowState.Normal
                    fileshow.FormBorderStyle = FormBorderStyle.None
                    fileshow.Bounds = System.Windows.Forms.Screen.AllScreens(monitor).Bounds
                    fileshow.Top = System.Windows.Forms.Screen.AllScreens(monitor).Bounds.Top
                    fileshow.Left = System.Windows.Forms.Screen.AllScreens(monitor).Bounds.Left
                    fileshow.Height = System.Windows.Forms.Screen.AllScreens(monitor).Bounds.Height
                    fileshow.Width = System.Windows.Forms.Screen.AllScreens(monitor).Bounds.Width
                End If
                Dim requestFile As HttpWebRequest = WebRequest.Create(ss(1))
                If g_ProxySetting = False Then
                    requestFile.Proxy = g_Proxy
                Else
                    requestFile.Proxy = WebRequest.DefaultWebProxy
                End If

                If g_Locale = "" Then
                    requestFile.Headers.Add("Accept-Language", "ja")
                Else
                    requestFile.Headers.Add("Accept-Language", g_Locale)
                End If
                Dim myResponseFile As HttpWebResponse = requestFile.GetResponse
                ' The downloaded image is copied into a new Bitmap so that the decoded source
                ' image can be disposed and the response closed right away. The copy does not
                ' depend on the response stream.
                Dim srcImage As Image = Image.FromStream(myResponseFile.GetResponseStream)
                Dim imagefile As Image = New Bitmap(srcImage)
                srcImage.Dispose()
                myResponseFile.Close()

                fileshow.PictureBox1.Height = fileshow.Height
                ' The picture fills the window height, and its width is scaled to keep the aspect
                ' ratio. It is then centred horizontally. For example, an 800 by 600 image in a
                ' 1920 by 1080 window gives width 1080 * 800 / 600 = 1440 and left (1920 - 1440) /
                ' 2 = 240.
                fileshow.PictureBox1.Width = fileshow.Height * (imagefile.Width / imagefile.Height)
                fileshow.PictureBox1.Left = (fileshow.Width - fileshow.PictureBox1.Width) / 2
                fileshow.PictureBox1.Image = imagefile
                fileshow.PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                fileshow.Show()

            End If
            If ss(0) = "annotation-showend" Then
                If ss(2) <> my_room Then Exit Sub
                If ss(3) <> "" And ss(3) <> g_group Then Exit Sub
                LabelItem_Status.Text = My.Resources.STATUS_REMOTE_ACTION + ss(0)
                ' The image window is closed, disposed and set to Nothing, so the next showfile
                ' builds a fresh one.
                If Not fileshow Is Nothing Then
                    fileshow.Close()
                    fileshow.Dispose()
                    fileshow = Nothing
                End If
            End If
            ' The remaining polling, clear and annotation commands are handed to their Process_*
            ' routines. Each receives the full field array and FormDoc as resolved at the top of
            ' the method, which may be Nothing.
            If ss(0) = "pooling" Then
                Process_Poll(FormDoc, ss)
            End If
            If ss(0) = "pooling_response" Then
                Process_Poll_Response(FormDoc, ss)
            End If
            If ss(0) = "control-clear" Then
                Process_Control_Clear(FormDoc, ss)
            End If
            If ss(0) = "annotation-move" Then
                Process_Annotation_Move(FormDoc, ss)
            End If
            If ss(0) = "annotation-resize" Then
                Process_Annotation_Resize(FormDoc, ss)
            End If
            If ss(0) = "annotation-paint" Then
                Process_Annotation_Paint(FormDoc, ss)
            End If

            If ss(0) = "annotation-stamp" Then
                Process_Annotation_Stamp(FormDoc, ss)
            End If
            If ss(0) = "annotation-stamp-modify" Then
                Process_Annotation_Stamp_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-ink" Then
                Process_Annotation_Ink(FormDoc, ss)
            End If
            If ss(0) = "annotation-ink-file" Then
                Process_Annotation_Ink_file(FormDoc, ss)
            End If
            If ss(0) = "annotation-ink-modify" Then
                Process_Annotation_Ink_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-rectangle" Then
                Process_Annotation_Rectangle(FormDoc, ss)
            End If
            If ss(0) = "annotation-rectangle-modify" Then
                Process_Annotation_Rectangle_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-ellipse" Then
                Process_Annotation_Ellipse(FormDoc, ss)
            End If
            If ss(0) = "annotation-ellipse-modify" Then
                Process_Annotation_Ellipse_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-highlight" Then
                Process_Annotation_Highlight(FormDoc, ss)
            End If
            If ss(0) = "annotation-highlight-modify" Then
                Process_Annotation_Highlight_Modify(FormDoc, ss)
            End If

            If ss(0) = "annotation-strikeout" Then
                Process_Annotation_Strikeout(FormDoc, ss)
            End If
            If ss(0) = "annotation-strikeout-modify" Then
                Process_Annotation_Strikeout_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-underline" Then
                Process_Annotation_Underline(FormDoc, ss)
            End If
            If ss(0) = "annotation-underline-modify" Then
                Process_Annotation_Underline_Modify(FormDoc, ss)
            End If

            If ss(0) = "annotation-line" Then
                Process_Annotation_Line(FormDoc, ss)
            End If
            If ss(0) = "annotation-line-modify" Then
                Process_Annotation_Line_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-text" Then
                Process_Annotation_Text(FormDoc, ss)
            End If
            If ss(0) = "annotation-text-modify" Then
                Process_Annotation_Text_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-freetext" Then
                Process_Annotation_Freetext(FormDoc, ss)
            End If
            If ss(0) = "annotation-freetext-modify" Then
                Process_Annotation_Freetext_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-squiggly" Then
                Process_Annotation_Squiggly(FormDoc, ss)
            End If
            If ss(0) = "annotation-squiggly-modify" Then
                Process_Annotation_Squiggly_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-link" Then
                Process_Annotation_Link(FormDoc, ss)
            End If
            If ss(0) = "annotation-link-modify" Then
                Process_Annotation_Link_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-fileattachment" Then
                Process_Annotation_Fileattachment(FormDoc, ss)
            End If
            If ss(0) = "annotation-fileattachment-s" Then
                Process_Annotation_Fileattachment_s(FormDoc, ss)
            End If

            If ss(0) = "annotation-fileattachment-modify" Then
                Process_Annotation_Fileattachment_Modify(FormDoc, ss)
            End If
            If ss(0) = "annotation-picture" Then
                Process_Annotation_Picture(FormDoc, ss)
            End If
            If ss(0) = "annotation-video" Then
                Process_Annotation_Video(FormDoc, ss)
            End If
            If ss(0) = "annotation-file" Then
                Process_Annotation_File(FormDoc, ss)
            End If
            If ss(0) = "annotation-file-s" Then
                Process_Annotation_File_S(FormDoc, ss)
            End If
        End If

        ' A type -1 message waits half a second and then ends the application. Any type other than
        ' 1 or -1 only saves the current page's note and reads the monitor index before returning.
        If type = -1 Then
            Threading.Thread.Sleep(500)
            Application.Exit()
        End If
    End Sub

#End Region

End Class
