' Implements the form's messaging path: sending control messages over UDP broadcast or HTTP,
' polling the message server for incoming lines, and recording actions to a log and to side files.
' Timer2_Tick polls the server and hands each received line to SetData, while sendBroadcastMessage
' and sendBroadcastMessage_To choose the transport from the shared flags g_broadcast,
' viewer_admin, g_messagemode and g_iesSucess. writeRecData appends timestamped lines through
' g_recwriter, and the two writeRecData* functions save files beside g_recfile. The rest are
' ribbon handlers for pasting the clipboard into a lab window, the drawing tools, the quiz windows
' and the colour picker captions.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports DevComponents.DotNetBar

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Appends one UTF-8 record line of the form "timestamp|type|val" ending in LF, so
    ''' writeRecData(0, "control-msg,abc") writes "&lt;yyyy/MM/dd
    ''' HH:mm:ss.fff&gt;|0|control-msg,abc". Callers pass 1 for lines received from the server and 0
    ''' for locally sent actions; g_recwriter must already be open.
    ''' </summary>
    Public Sub writeRecData(ByVal type As Integer, ByVal val As String)
        Dim enc As Encoding = System.Text.Encoding.UTF8
        Dim bytes() As Byte
        bytes = enc.GetBytes(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & "|" & type & "|" & val & vbLf)
        g_recwriter.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>
    ''' Copies the given file into the folder that holds g_recfile under a name built from the
    ''' current time, and returns only that new name so the caller can refer to it from a record
    ''' line.
    ''' </summary>
    Public Function writeRecDataFile(ByVal type As Integer, ByVal fname As String) As String
        Dim newname As String = Now.ToString("yyyyMMdd_hhmmssfff.") + Path.GetExtension(fname)

        File.Copy(fname, Path.GetDirectoryName(g_recfile) + "\" + newname)
        Return newname
    End Function
    ''' <summary>
    ''' Writes the string as UTF-8 to a new time-named ".ink" file in the g_recfile folder and
    ''' returns the file name; FileMode.Create overwrites a file with the same name.
    ''' </summary>
    Public Function writeRecDataString(ByVal type As Integer, ByVal str As String) As String
        Dim newname As String = Now.ToString("yyyyMMdd_hhmmssfff.ink")
        Dim fs As New FileStream(Path.GetDirectoryName(g_recfile) + "\" + newname, FileMode.Create, FileAccess.Write)
        Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(str)
        fs.Write(bytes, 0, bytes.Length)
        fs.Close()
        Return newname
    End Function

    ''' <summary>
    ''' The timer is stopped while the poll runs so that a slow HTTP call or an open message box
    ''' cannot start a second poll. Each return path switches it back on except the two Cancel
    ''' choices, which stop polling and show the HTTP status button instead.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        ' No poll happens while no room is joined, while msg_mousedown is set, or while receiving
        ' is switched off; the timer simply rearms.
        If my_room = "" Then
            Timer2.Enabled = True
            Exit Sub
        End If
        If msg_mousedown Then
            Timer2.Enabled = True
            Exit Sub
        End If
        If CheckBoxItem_NoRecive.Checked Then
            Timer2.Enabled = True
            Exit Sub
        End If
        Dim url As String = serverMessage_URL + "?mode=recv&from=" + g_iesUserID + "&group=" + my_room.Replace("#", "%23")
        ' Only the first poll after g_messagefirst is cleared adds "reset=yes" to the query, and
        ' the flag is then set so later polls omit it.
        If g_messagefirst = False Then
            g_messagefirst = True
            url = url + "&reset=yes"
        End If
        Dim values As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection
        Dim data As String
        Try
            data = HTTPSend_PostData(url, values, -1)
            ' A Nothing reply counts as a failure. From the sixth failure in a row on, every
            ' further failure asks Retry or Cancel, because Retry leaves error_retry unreset; only
            ' a successful reply sets it back to 0.
            If (IsNothing(data)) Then
                error_retry = error_retry + 1
                If error_retry > 5 Then
                    Dim ret As MsgBoxResult = MsgBox(My.Resources.MSG_PROCESS_ERR, vbRetryCancel, oTitle)
                    If (ret = MsgBoxResult.Cancel) Then
                        ButtonItem_httpstatus.Visible = True : ButtonItem_httpstatus.Enabled = True
                        Exit Sub
                    End If
                End If
                Timer2.Enabled = True
                Exit Sub
            End If
            error_retry = 0

            ' The reply may carry several LF-separated lines, and empty ones are skipped. Each
            ' line is logged with type 1 when recording is on, then shown in a message box if its
            ' first comma field is "message", or otherwise passed to SetData.
            If (data <> "") Then
                Dim line() As String = data.Split(vbLf)
                For Each l As String In line
                    If (l.Length = 0) Then Continue For
                    If g_rec Then
                        writeRecData(1, l)
                    End If
                    Dim xc() As String = l.Split(",")
                    If (xc(0) = "message") Then
                        MsgBox(l)
                    Else
                        System.Diagnostics.Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + "data[" + l + "]")
                        SetData(1, l)
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any exception, including one thrown from SetData, lands here; Retry falls through to
            ' rearm the timer, Cancel stops polling.
            System.Diagnostics.Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + "err:" + ex.StackTrace)
            Dim ret As MsgBoxResult = MsgBox(String.Format(My.Resources.MSG_SENDERROR, ex.Message), vbRetryCancel, oTitle)
            If (ret = MsgBoxResult.Cancel) Then
                ButtonItem_httpstatus.Visible = True : ButtonItem_httpstatus.Enabled = True
                Exit Sub
            End If
        End Try
        Timer2.Enabled = True

    End Sub

    Private Sub ButtonItem_Lab_Past_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Lab_Past.Click
        Dim fvl As FormVLAB = Nothing
        ' In SDI mode the target is the last visible FormVLAB checked, so lab_form3 wins over
        ' lab_form2 and lab_form1; if none is visible, nothing is pasted.
        If (CheckBoxItem_LabSDI.Checked) Then
            If TypeOf (lab_form1) Is FormVLAB AndAlso lab_form1.Visible Then
                fvl = lab_form1
            End If
            If TypeOf (lab_form2) Is FormVLAB AndAlso lab_form2.Visible Then
                fvl = lab_form2
            End If
            If TypeOf (lab_form3) Is FormVLAB AndAlso lab_form3.Visible Then
                fvl = lab_form3
            End If
            If fvl Is Nothing Then Exit Sub
        Else
            fvl = GetFormVLAB()
            If fvl Is Nothing Then Exit Sub
        End If
        ' The lab window is activated first because SendKeys types into whichever window has
        ' focus.
        fvl.Activate()
        If Clipboard.ContainsText Then
            Dim text As String = Clipboard.GetText()
            ' LF becomes {ENTER} and CR is dropped, so a CRLF pair sends one Enter. + % ^ ~ ( ) { }
            ' have special meaning to SendKeys and are wrapped in braces so they are typed
            ' literally; { and } go first, so the braces added below are kept.
            text = System.Text.RegularExpressions.Regex.Replace(text, "[{}]", "{$0}")
            text = text.Replace(vbLf, "{ENTER}")
            text = text.Replace(vbCr, "")
            text = text.Replace("+", "{+}")
            text = text.Replace("%", "{%}")
            text = text.Replace("(", "{(}")
            text = text.Replace(")", "{)}")
            text = text.Replace("^", "{^}")
            text = text.Replace("~", "{~}")
            ' SendWait blocks until the keystrokes are processed; the status text changes only
            ' when the clipboard held text.
            SendKeys.SendWait(text)
            LabelItem_Status.Text = My.Resources.MSG_CLIPBOARD
        End If

    End Sub

    Private Sub ButtonItem_SendToAdmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_SendToAdmin.Click
        Dim dlg As DialogSendMsg = New DialogSendMsg
        If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then
            dlg.Text = My.Resources.TITLE_INS_MSGSEND
        Else
            dlg.Text = My.Resources.TITLE_MSGSEND
        End If
        ' Nothing is sent when the dialog is cancelled or the message box is left empty.
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If dlg.TextBoxX_Msg.Text <> "" Then
                Dim uid As String

                ' The sender id is left empty when messages go through the HTTP server with a
                ' successful login, and is the local IP address otherwise.
                If g_messagemode And g_iesSucess Then
                    uid = ""
                Else
                    uid = getMyIPAddress()
                End If
                ' Course viewers send "control-admin-msg" with the Base64 text, Base64 user name,
                ' user id and sender id; other viewers send "control-msg" with only the Base64
                ' text. sendBroadcastMessage then appends the room and group.
                If g_viewertype = ViewerType.Course Or g_viewertype = ViewerType.Course_Easy Then
                    sendBroadcastMessage("control-admin-msg", Common.EncodeBase64(dlg.TextBoxX_Msg.Text) & "," & Common.EncodeBase64(g_iesUserName) & "," & g_iesUserID & "," & uid)
                    LabelItem_Status.Text = My.Resources.MSG_INS_MSGSEND
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "control-admin-msg," & Common.EncodeBase64(dlg.TextBoxX_Msg.Text) & "," & Common.EncodeBase64(g_iesUserName) & "," & g_iesUserID & "," & uid & "," & my_room & "," & g_group)
                    End If

                Else
                    sendBroadcastMessage("control-msg", Common.EncodeBase64(dlg.TextBoxX_Msg.Text))
                    LabelItem_Status.Text = My.Resources.MSG_MSGSEND
                    ' Both branches record the same "control-admin-msg" line with type 0,
                    ' including the room and group, whatever message type was actually sent.
                    If ButtonItem_recaction.Checked Then
                        writeRecData(0, "control-admin-msg," & Common.EncodeBase64(dlg.TextBoxX_Msg.Text) & "," & Common.EncodeBase64(g_iesUserName) & "," & g_iesUserID & "," & uid & "," & my_room & "," & g_group)
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends "type,annotation" to one target without appending room or group, and the text is
    ''' ASCII-encoded, so non-ASCII characters do not survive. The direct UDP send happens only for
    ''' an admin with a socket and an ipaddr that holds a dot after its first character.
    ''' </summary>
    Public Sub sendBroadcastMessage_To(ByVal ipaddr As String, ByVal message_type As String, ByVal annotation_str As String)

        Dim send_bytes As [Byte]() = System.Text.ASCIIEncoding.ASCII.GetBytes(message_type & "," & annotation_str)
        If g_broadcast And viewer_admin And ipaddr.IndexOf(".") > 0 AndAlso Not (broadcast Is Nothing) Then
            broadcast.Send(send_bytes, send_bytes.Length, ipaddr, vnc_port)
        End If

        ' Message-server mode also posts the same text in the "xml" form field, so an admin can
        ' send by both UDP and HTTP. For "control-to-msg" the target is passed as uid=ipaddr, and
        ' any non-empty server reply is shown to the user.
        If g_messagemode And g_iesSucess Then
            Dim url As String
            url = serverMessage_URL + "?mode=send&from=" + g_iesUserID + "&to=" + my_room.Replace("#", "%23")
            If message_type = "control-to-msg" Then
                Dim x() As String = annotation_str.Split(",")
                url = serverMessage_URL + "?mode=send&from=" + g_iesUserID + "&to=" + my_room.Replace("#", "%23") + "&uid=" + ipaddr
            End If
            Dim values As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection
            Dim data As String
            Try
                values.Add("xml", message_type & "," & annotation_str)
                data = HTTPSend_PostData(url, values, -1)
                If (Not IsNothing(data)) Then
                    If (data <> "") Then
                        MsgBox("msg:" & data)
                    End If
                End If

            Catch ex As Exception
                MsgBox(String.Format(My.Resources.MSG_SENDERROR, ex.Message), , oTitle)
            End Try
        ElseIf g_broadcast And Not (vnc_server = "") And Not viewer_admin Then
            Try
                broadcast.Send(send_bytes, send_bytes.Length, vnc_server, vnc_port)
            Catch ex As Exception
                MsgBox(String.Format(My.Resources.MSG_SENDERROR, ex.Message), , oTitle)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds "type,annotation,room,group", or "type,room,group" when annotation_str is Nothing. An
    ''' admin with an open socket broadcasts it to g_broadcast_address, and the HTTP or non-admin
    ''' paths below follow.
    ''' </summary>
    Public Overloads Sub sendBroadcastMessage(ByVal message_type As String, ByVal annotation_str As String)
        Dim send_bytes As [Byte]()

        If Not IsNothing(annotation_str) Then
            send_bytes = System.Text.ASCIIEncoding.ASCII.GetBytes(message_type & "," & annotation_str & "," & my_room & "," & g_group)
        Else
            send_bytes = System.Text.ASCIIEncoding.ASCII.GetBytes(message_type & "," & my_room & "," & g_group)
        End If
        If g_broadcast And viewer_admin AndAlso Not broadcast Is Nothing Then
            broadcast.Send(send_bytes, send_bytes.Length, g_broadcast_address, vnc_port)
            If Not IsNothing(annotation_str) Then
                System.Diagnostics.Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " ブロードキャスト送信:" + message_type & "," & annotation_str & "," & my_room & "," & g_group)
            Else
                System.Diagnostics.Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " ブロードキャスト送信:" + message_type & "," & my_room & "," & g_group)
            End If
        End If
        If g_messagemode And g_iesSucess Then
            Dim url As String
            url = serverMessage_URL + "?mode=send&from=" + g_iesUserID + "&to=" + my_room.Replace("#", "%23")
            ' For "control-to-msg" the first comma field of annotation_str names the destination
            ' in place of the current room.
            If message_type = "control-to-msg" Then
                Dim x() As String = annotation_str.Split(",")
                url = serverMessage_URL + "?mode=send&from=" + g_iesUserID + "&to=" + x(0).Replace("#", "%23")
            End If
            Dim values As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection
            ' A "vnc-on" message is not posted at all when vnc_global is empty. Otherwise its
            ' first field is replaced by vnc_global and fields 1 and 2 are kept, so "a,b,c"
            ' becomes vnc_global & ",b,c"; at least three fields are required. send_bytes was
            ' built earlier, so the UDP payload keeps the original text.
            If message_type = "vnc-on" Then
                If vnc_global = "" Then
                    Exit Sub
                End If
                Dim x() As String = annotation_str.Split(",")
                annotation_str = vnc_global & "," & x(1) & "," & x(2)

            End If
            Dim data As String
            Try
                If Not IsNothing(annotation_str) Then
                    values.Add("xml", message_type & "," & annotation_str & "," & my_room & "," & g_group)
                Else
                    values.Add("xml", message_type & "," & my_room & "," & g_group)
                End If
                data = HTTPSend_PostData(url, values, -1)
                If (Not IsNothing(data)) Then
                    If (data <> "") Then
                        MsgBox("msg:" & data)
                    End If
                End If
                If Not IsNothing(annotation_str) Then
                    System.Diagnostics.Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " httpメッセージ送信:" + message_type & "," & annotation_str & "," & my_room & "," & g_group)
                Else
                    System.Diagnostics.Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " httpメッセージ送信:" + message_type & "," & my_room & "," & g_group)
                End If

            Catch ex As Exception
                MsgBox(String.Format(My.Resources.MSG_SENDERROR, ex.Message), , oTitle)
            End Try
        ElseIf g_broadcast And Not viewer_admin Then
            If Not (vnc_server = "") Then
                Try
                    broadcast.Send(send_bytes, send_bytes.Length, vnc_server, vnc_port)
                    System.Diagnostics.Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " メッセージ送信:" + message_type & "," & annotation_str & "," & my_room & "," & g_group)
                Catch ex As Exception
                    MsgBox(String.Format(My.Resources.MSG_SENDERROR, ex.Message), , oTitle)
                End Try

            Else
                broadcast.Send(send_bytes, send_bytes.Length, g_broadcast_address, vnc_port)
                System.Diagnostics.Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " ブロードキャスト送信:" + message_type & "," & annotation_str & "," & my_room & "," & g_group)
            End If

        End If

    End Sub

    Private Sub ButtonItem_PostMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_PostMsg.Click
        ' The post-message window is created, loaded and shown only when it does not exist or
        ' PostMsg_init_flag was cleared; otherwise the existing window is only moved.
        If PostMsg Is Nothing Or PostMsg_init_flag = 0 Then
            PostMsg = New FormPostMsg
            PostMsg.frmForm1 = Me
            PostMsg_init_flag = 1
            PostMsg.loadMessage()
            PostMsg.Show(Me)
        End If
        ' Display choice 0 uses getMonitorPostion, 1 the first screen, and 2 the second screen,
        ' clamped by Math.Min so that a single-screen system gives Min(1, 0) = 0.
        Dim monitor As Integer = 0
        If ComboBoxItem_AdminDisplay.SelectedIndex = 0 Then
            monitor = getMonitorPostion()
        End If
        If ComboBoxItem_AdminDisplay.SelectedIndex = 1 Then
            monitor = 0
        End If
        If ComboBoxItem_AdminDisplay.SelectedIndex = 2 Then
            monitor = Math.Min(1, Screen.AllScreens.Length - 1)
        End If
        ' Centres the window in the chosen working area: with Left 0, width 1920 and a form 800
        ' wide, Left = 0 + 960 - 400 = 560.
        PostMsg.Left = Screen.AllScreens(monitor).WorkingArea.Left + Screen.AllScreens(monitor).WorkingArea.Width / 2 - PostMsg.Width / 2
        PostMsg.Top = Screen.AllScreens(monitor).WorkingArea.Top + Screen.AllScreens(monitor).WorkingArea.Height / 2 - PostMsg.Height / 2

    End Sub



    ''' <summary>
    ''' Tablet.mode 0 selects the pen and 1 the text tool. Choosing either one turns off tablet-pen
    ''' mode if it was on, and the text box is enabled only in text mode.
    ''' </summary>
    Public Sub ButtonItem_Paint_Pen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Paint_Pen.Click
        Tablet.mode = 0
        Tablet.Cursor = Tablet.icon7
        ButtonItem_Paint_Pen.Checked = True
        ButtonItem_Paint_Text.Checked = False
        If ButtonItem_Paint_TabPen.Checked Then
            Tablet.TablePen(False)
            ButtonItem_Paint_TabPen.Checked = False
        End If
        TextBoxItem_Text.Enabled = False
    End Sub

    Public Sub ButtonItem_Paint_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Paint_Text.Click
        Tablet.mode = 1
        Tablet.Cursor = Tablet.icon3
        ButtonItem_Paint_Pen.Checked = False
        ButtonItem_Paint_Text.Checked = True
        If ButtonItem_Paint_TabPen.Checked Then
            Tablet.TablePen(False)
            ButtonItem_Paint_TabPen.Checked = False
        End If
        TextBoxItem_Text.Enabled = True
    End Sub

    ''' <summary>
    ''' The handler toggles the check state itself: a checked button means tablet-pen mode is on and
    ''' is switched off, otherwise it is switched on. If TablePen returns False the button is
    ''' disabled and the check state is left as it was.
    ''' </summary>
    Private Sub ButtonItem_Paint_TabPen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_Paint_TabPen.Click

        ButtonItem_Paint_Pen.Checked = False
        ButtonItem_Paint_Text.Checked = False
        If ButtonItem_Paint_TabPen.Checked Then
            If Not Tablet.TablePen(False) Then
                MsgBox("タブレットがインストールされていません", , oTitle)
                ButtonItem_Paint_TabPen.Enabled = False
                Exit Sub
            End If
            Tablet.Cursor = System.Windows.Forms.Cursors.Default
            ButtonItem_Paint_TabPen.Checked = False
        Else
            If Not Tablet.TablePen(True) Then
                MsgBox("タブレットがインストールされていません", , oTitle)
                ButtonItem_Paint_TabPen.Enabled = False
                Exit Sub
            End If
            Tablet.Cursor = Tablet.icon7
            ButtonItem_Paint_TabPen.Checked = True
        End If
        TextBoxItem_Text.Enabled = False
    End Sub
    Private Sub ButtonItem_QuizeWiz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_QuizeWiz.Click

        Dim quize As FormQuize = New FormQuize
        quize.frmForm1 = Me
        quize.ShowDialog(Me)
    End Sub

    Private Sub ButtonItem_QuizeGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem_QuizeGraph.Click

        ' On first creation the answer state is reset to six choices with no responses, and
        ' response_select(1) to (6) are cleared.
        If QGraph Is Nothing Then
            QGraph = New FormQGraph
            QGraph.frmForm1 = Me
            ans_count = 6
            response_count = 0
            QGraph.LabelX1.Text = ""
            QGraph.LabelX_Question.Text = ""
            For i As Integer = 1 To 6

                response_select(i) = 0
            Next
            QGraph_init_flag = 1
        End If

        If Not (QGraph Is Nothing) Then
            ' When QGraph_init_flag has been cleared elsewhere, a fresh window is made, but the
            ' answer counters keep their values.
            If QGraph_init_flag = 0 Then
                QGraph = New FormQGraph
                QGraph.LabelX1.Text = ""
                QGraph.LabelX_Question.Text = ""
                QGraph.frmForm1 = Me
                QGraph_init_flag = 1
            End If
        End If
        ' The answer list is emptied on every click before the window is shown or brought to front
        ' and centred like the post-message window.
        QGraph.ListViewEx1.Items.Clear()
        If QGraph.Visible = False Then
            QGraph.Show(Me)
        Else
            QGraph.Activate()
        End If

        Dim monitor As Integer = 0
        If ComboBoxItem_AdminDisplay.SelectedIndex = 0 Then
            monitor = getMonitorPostion()
        End If
        If ComboBoxItem_AdminDisplay.SelectedIndex = 1 Then
            monitor = 0
        End If
        If ComboBoxItem_AdminDisplay.SelectedIndex = 2 Then
            monitor = Math.Min(1, Screen.AllScreens.Length - 1)
        End If
        QGraph.Left = Screen.AllScreens(monitor).WorkingArea.Left + Screen.AllScreens(monitor).WorkingArea.Width / 2 - QGraph.Width / 2
        QGraph.Top = Screen.AllScreens(monitor).WorkingArea.Top + Screen.AllScreens(monitor).WorkingArea.Height / 2 - QGraph.Height / 2

    End Sub
    ''' <summary>
    ''' Each time a colour picker opens, sub-items 0, 7 and 9 get their captions from the resources;
    ''' the drop-down must have at least ten sub-items.
    ''' </summary>
    Private Sub ColorPicker_Text_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ColorPicker_Text.PopupOpen
        ColorPicker_Text.SubItems(0).Text = My.Resources.COLORPICKER_1
        ColorPicker_Text.SubItems(7).Text = My.Resources.COLORPICKER_2
        ColorPicker_Text.SubItems(9).Text = My.Resources.COLORPICKER_TEXT
    End Sub

    Private Sub ColorPicker_Paint_Line_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ColorPicker_Paint_Line.PopupOpen
        ' This picker and the font-colour picker below set the same three sub-items through the
        ' sender, so the handler does not depend on the control's field name.
        CType(sender, ColorPickerDropDown).SubItems(0).Text = My.Resources.COLORPICKER_1
        CType(sender, ColorPickerDropDown).SubItems(7).Text = My.Resources.COLORPICKER_2
        CType(sender, ColorPickerDropDown).SubItems(9).Text = My.Resources.COLORPICKER_LINE
    End Sub
    Private Sub ColorPicker_Piant_FontColor_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ColorPicker_Piant_FontColor.PopupOpen
        CType(sender, ColorPickerDropDown).SubItems(0).Text = My.Resources.COLORPICKER_1
        CType(sender, ColorPickerDropDown).SubItems(7).Text = My.Resources.COLORPICKER_2
        CType(sender, ColorPickerDropDown).SubItems(9).Text = My.Resources.COLORPICKER_TEXT
    End Sub

End Class
