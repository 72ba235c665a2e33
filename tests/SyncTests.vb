Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>A teacher's actions mirrored to a student's client (server messages, event stream, UDP).</summary>
<Collection("program")>
Public Class SyncTests

    Private Shared ReadOnly Kinds As String() = {"control-page", "control-zoommode", "layout_twocolumnleft", "view-note", "view-tab", "control-scroll", "annotation-rectangle", "annotation-move", "annotation-rectangle-modify", "annotation-resize", "annotation-ellipse", "annotation-line", "annotation-ink", "annotation-stamp", "annotation-highlight", "annotation-strikeout", "annotation-underline", "annotation-text", "control-clear", "control-allclear", "annotation-strikeout-modify", "annotation-line-modify", "annotation-ellipse-modify", "annotation-highlight-modify", "annotation-ink-modify", "annotation-text-modify", "annotation-underline-modify", "annotation-picture", "annotation-freetext", "annotation-ink-file", "annotation-paint", "annotation-video", "control-pointer-set", "control-pointer-reset", "layout_singlepage", "view-pdf", "control-fullscreen", "control-normalscreen", "control-tab", "note_text", "note_text_s", "control-msg", "control-syncoff", "control-lockon", "control-lockoff"}
    Private Shared ReadOnly Teacher As New Dictionary(Of String, String) From {{"viewer_admin", "1"}}

    ''' <summary>Answers the start's sign-in dialogs as user/password and takes the first course document.</summary>
    Private Shared Sub SignIn(user As String)
        Dim seen As New HashSet(Of Form)
        Host.OnDialog = Sub(d)
                            If Not seen.Add(d) Then Return
                            If TypeOf d Is lorvaDex.DialogLogin Then
                                CType(d, lorvaDex.DialogLogin).TextBox_LoginID.Text = user
                                CType(d, lorvaDex.DialogLogin).TextBox_Password.Text = user
                                d.BeginInvoke(New Action(AddressOf CType(d, lorvaDex.DialogLogin).Button1.PerformClick))
                            ElseIf TypeOf d Is lorvaDex.FormServerList Then
                                CType(d, lorvaDex.FormServerList).ListViewEx1.Items(0).Selected = True
                                d.BeginInvoke(New Action(AddressOf CType(d, lorvaDex.FormServerList).ButtonX_OK.PerformClick))
                            Else
                                d.DialogResult = If(TypeOf d Is lorvaDex.DialogEnroll, DialogResult.Cancel, DialogResult.Yes)
                            End If
                        End Sub
    End Sub

    ''' <summary>What the server holds for a listener of room R1 (reset empties it first).</summary>
    Private Shared Function Recv(url As String, user As String, Optional reset As Boolean = False) As String()
        Using c As New WebClient()
            Return c.UploadString(url & "?mode=recv&from=" & user & "&group=R1" & If(reset, "&reset=yes", ""), "").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    ''' <summary>Posts a line to room R1 as the teacher's client does (mode=send).</summary>
    Private Shared Sub Send(f As lorvaDex.Form1, line As String, Optional from As String = "T001")
        Using c As New WebClient()
            c.UploadValues(f.serverMessage_URL & "?mode=send&from=" & from & "&to=R1", New Specialized.NameValueCollection From {{"xml", line}})
        End Using
    End Sub

    ''' <summary>Opens a two-page PDF (two.pdf in the test's folder) as a recent-file button does; returns its window.</summary>
    Private Shared Function OpenTwoPages(f As lorvaDex.Form1) As lorvaDex.FormDocument
        Dim objs = {"<</Type/Catalog/Pages 2 0 R>>", "<</Type/Pages/Kids[3 0 R 4 0 R]/Count 2>>", "<</Type/Page/Parent 2 0 R/MediaBox[0 0 612 792]>>", "<</Type/Page/Parent 2 0 R/MediaBox[0 0 612 792]>>"}
        Dim pdf As New Text.StringBuilder("%PDF-1.4" & vbLf), offs As New List(Of Integer)
        For i = 0 To objs.Length - 1
            offs.Add(pdf.Length)
            pdf.Append(i + 1 & " 0 obj" & objs(i) & "endobj" & vbLf)
        Next
        Dim xref = pdf.Length
        pdf.Append("xref" & vbLf & "0 5" & vbLf & "0000000000 65535 f " & vbLf)
        offs.ForEach(Sub(o) pdf.Append(o.ToString("D10") & " 00000 n " & vbLf))
        pdf.Append("trailer<</Size 5/Root 1 0 R>>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF")
        Dim p = Path.Combine(Host.Work, "two.pdf")
        File.WriteAllText(p, pdf.ToString())
        f.ButtonItem_New_Click(New DevComponents.DotNetBar.ButtonItem With {.Name = "ButtonItem_File1", .Tag = p}, Nothing)
        Host.Pump(300)
        Return CType(f.ActiveMdiChild, lorvaDex.FormDocument)
    End Function

    ''' <summary>A mouse drag on the page view, from one client point to another.</summary>
    Private Shared Sub Drag(v As Control, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, Optional steps As Integer = 2)
        Dim path = Enumerable.Range(1, steps).Select(Function(i) ("OnMouseMove", x1 + (x2 - x1) * i \ steps, y1 + (y2 - y1) * i \ steps))
        For Each m In {("OnMouseDown", x1, y1)}.Concat(path).Concat({("OnMouseUp", x2, y2)})
            GetType(Control).GetMethod(m.Item1, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(v, {New MouseEventArgs(MouseButtons.Left, 1, m.Item2, m.Item3, 0)})
            Host.Pump(50)
        Next
    End Sub

    ''' <summary>The teacher's client acts in sync mode (a listener of the room gets what it sends; its record lists it); then a student's client, given those lines over the event stream, follows each.</summary>
    <Fact>
    Public Sub TeacherActionsMirrorToStudent()
        Recv(Host.ServerUrl & "ivserver/restmessage.php", "W1", True)
        Host.Run(GetType(SyncTests), NameOf(TeacherActsBody), Teacher)
        Host.Run(GetType(SyncTests), NameOf(StudentFollowsBody))
    End Sub

    Public Shared Sub TeacherActsBody_Prepare(key As Microsoft.Win32.RegistryKey)
        SignIn("teacher")
        key.SetValue("SyncScroll", "0")
        key.SetValue("recfile", Path.Combine(Host.Work, "rec.txt"))
    End Sub

    Public Shared Sub TeacherActsBody(f As lorvaDex.Form1)
        Dim d = OpenTwoPages(f), v = d.PdfPageView1
        f.CheckBoxItem_Sync.Checked = True
        f.CheckBoxItem_Sync.RaiseClick()
        f.ButtonItem_recaction.RaiseClick()
        v.PageNumber = 1
        f.ButtonItem_Pagelayout_Width.RaiseClick()
        f.ButtonItem_Layout2.RaiseClick()
        f.ButtonItem_ViewNote.RaiseClick()
        f.ButtonItem_ViewTab.RaiseClick()
        GetType(Control).GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(v, {New MouseEventArgs(MouseButtons.None, 0, 100, 100, -120)})
        ' Draw a rectangle, move it, colour it, resize it; then each other tool; delete the rectangle, clear the page.
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(v, 100, 100, 200, 160)
        f.ButtonItem_EditHand.RaiseClick()
        Drag(v, 150, 130, 180, 150)
        f.ColorPicker_BoxLine.SelectedColor = Color.Blue
        Dim box = v.ConvertPDFRectangleToScreenRectangle(d.PdfDocument1.Pages(0).Annotations(0).PDFRectangle)
        Drag(v, box.Right - 2, box.Bottom - 2, box.Right + 30, box.Bottom + 30)
        Dim tools = {f.ButtonItem_Ellipse, f.ButtonItem_Line, f.ButtonItem_Pen, f.ButtonItem_Stamp1, f.ButtonItem_HieghLight, f.ButtonItem_Strike, f.ButtonItem_Underline, f.ButtonItem_ArrowLine, f.ButtonItem_Text}
        For i = 0 To tools.Length - 1
            tools(i).RaiseClick()
            Drag(v, 20, 20 + i * 4, 90, 70 + i * 4)
        Next
        f.ButtonItem_EditHand.RaiseClick()
        Drag(v, box.Left + 5, box.Top + 5, box.Left + 5, box.Top + 5)
        f.ButtonItem_Delete.RaiseClick()
        f.ButtonItem_Clear.RaiseClick()
        ' On the cleared page: a strikeout, a line, an ellipse, a highlight, a stroke, a note and an underline, each selected and recoloured.
        Dim pickers = {f.ColorPicker_Line, f.ColorPicker_Line, f.ColorPicker_BoxLine, f.ColorPicker_BackColor, f.ColorPicker_Line, f.ColorPicker_BackColor, f.ColorPicker_Line}
        tools = {f.ButtonItem_Strike, f.ButtonItem_Line, f.ButtonItem_Ellipse, f.ButtonItem_HieghLight, f.ButtonItem_Pen, f.ButtonItem_Text, f.ButtonItem_Underline}
        For i = 0 To tools.Length - 1
            tools(i).RaiseClick()
            Drag(v, 30, 20 + i * 24, 130, 40 + i * 24)
            f.ButtonItem_EditHand.RaiseClick()
            Drag(v, 80, 30 + i * 24, 80, 30 + i * 24)
            pickers(i).SelectedColor = If(i Mod 2 = 0, Color.Green, Color.Blue)
        Next
        ' A picture as the picture button leaves it once a file is chosen; it goes through the file relay.
        Dim pic = Path.Combine(Host.Work, "pic.png")
        Using b As New Bitmap(16, 16)
            b.Save(pic, Imaging.ImageFormat.Png)
        End Using
        f.pic_filename = pic
        f.g_picturemode = True
        Drag(v, 200, 30, 200, 30)
        ' A free text: drawn as a box, typed, ended with Escape.
        f.ButtonItem_Freetext.RaiseClick()
        Drag(v, 260, 100, 330, 140)
        Dim typing As TextBox = v.Controls.OfType(Of TextBox)().Last()
        typing.Text = "free text"
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(typing, {New KeyEventArgs(Keys.Escape)})
        ' The line moved; a long stroke goes through the file relay.
        Drag(v, 80, 54, 100, 64)
        f.ButtonItem_Pen.RaiseClick()
        Drag(v, 150, 20, 250, 180, 150)
        ' A painting on the in-line overlay; a video (its click sends nothing: it goes with the page below).
        f.ButtonItem_PaintInLine.RaiseClick()
        Drag(Application.OpenForms.OfType(Of lorvaDex.FormTablet)().Single().PictureBox1, 300, 300, 340, 330)
        f.ButtonItem_Paint_Close.RaiseClick()
        Dim vid = Path.Combine(Host.Work, "clip.mp4")
        File.WriteAllText(vid, "clip")
        f.video_filename = vid
        f.g_videomode = True
        Drag(v, 250, 30, 250, 30)
        ' "Send page" sends every annotation of the page again (a student who came late gets them; one who has them keeps one copy).
        f.ButtonItem_SendPage.RaiseClick()
        f.ButtonItem_Pointer.RaiseClick()
        Drag(v, 300, 300, 300, 300)
        f.ButtonItem_EditHand.RaiseClick()
        ' The other zoom, layout and view buttons; full screen (left with Escape); another tab.
        f.ButtonItem_Pagelayout.RaiseClick()
        f.ButtonItem_PageLayout_100.RaiseClick()
        f.ButtonItem_Layout1.RaiseClick()
        f.ButtonItem_ViewPdf.RaiseClick()
        Dim escaped = False
        Host.OnDialog = Sub(full)
                            If escaped Or Not TypeOf full Is lorvaDex.FormFull Then Return
                            escaped = True
                            full.BeginInvoke(New Action(Sub() GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(full, {New KeyEventArgs(Keys.Escape)})))
                        End Sub
        f.ButtonItem_FullScreen.RaiseClick()
        f.TabStrip1.SelectedTabIndex = 0
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.TabStrip1, {EventArgs.Empty})
        ' Page notes (a long one goes through the file relay), a message, "only sync", lock and unlock.
        Dim intro = CType(f.ActiveMdiChild, lorvaDex.FormDocument)
        For Each note In {"read page 1", New String("x"c, 3000)}
            intro.RichTextBox1.Text = note
            intro.ToolStripMenuItem_NoteSendTo.PerformClick()
        Next
        f.TextBoxItem_Msg.Text = "hello"
        f.ButtonItem_SendMsg.RaiseClick()
        f.ButtonItem_OnlySync.RaiseClick()
        f.TextBoxItem_LockPass.Text = "pw"
        For Each locked In {True, False}
            f.CheckBoxItem_Lock.Checked = locked
            f.CheckBoxItem_Lock.RaiseClick()
        Next
        f.ButtonItem_recaction.RaiseClick()
        ' The record holds each sent line (the lock without its password, a long note as its text; the full-screen window records nothing).
        Dim rec = File.ReadAllLines(Path.Combine(Host.Work, "rec.txt")).Select(Function(l) l.Split("|"c)).ToArray()
        Assert.All(rec, Sub(r) Assert.Equal("0", r(1)))
        Assert.Equal(Kinds.Where(Function(k) k <> "control-normalscreen" And k <> "note_text_s"), rec.Select(Function(r) r(2).Split(","c)(0)).Distinct())
    End Sub

    Private Shared Sub WaitFor(cond As Func(Of Boolean), what As String)
        Host.Pump(10000, cond)
        Assert.True(cond(), what)
    End Sub

    ''' <summary>A student's client with vnc_connect receives over UDP on vnc_port (zoom, page, next, previous, window placement): not its own datagrams, not another room's, none while "no receive" is checked.</summary>
    <Fact>
    Public Sub StudentReceivesOverUdp()
        Host.Run(GetType(SyncTests), NameOf(StudentUdpBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}, {"vnc_connect", "127.0.0.2"}})
    End Sub

    Public Shared Sub StudentUdpBody(f As lorvaDex.Form1)
        ' A page change while no window is open: the status tells it is for no open document.
        Using early As New UdpClient(New IPEndPoint(IPAddress.Parse("127.0.0.2"), 0))
            early.Send(Text.Encoding.ASCII.GetBytes("control-page,1,two.pdf,R1,"), 26, "127.0.0.1", f.vnc_port)
        End Using
        WaitFor(Function() f.LabelItem_Status.Text = lorvaDex.My.Resources.Resources.STATUS_REMOTE_INVALID & "control-page", "a remote action with no window open")
        Dim v = OpenTwoPages(f).PdfPageView1
        Using other As New UdpClient(New IPEndPoint(IPAddress.Parse("127.0.0.2"), 0)), own As New UdpClient(New IPEndPoint(IPAddress.Parse(f.localhost_ip), 0))
            Dim send = Sub(c As UdpClient, line As String) c.Send(Text.Encoding.ASCII.GetBytes(line), line.Length, "127.0.0.1", f.vnc_port)
            f.CheckBoxItem_NoRecive.Checked = True
            send(other, "control-page,1,two.pdf,R1,")
            Host.Pump(3500)
            f.CheckBoxItem_NoRecive.Checked = False
            send(own, "control-page,1,two.pdf,R1,")
            send(other, "control-page,1,two.pdf,R2,")
            send(other, "control-zoommode,1,two.pdf,R1,")
            WaitFor(Function() v.ZoomMode = O2S.Components.PDFView4NET.PDFZoomMode.FitWidth, "zoom over UDP")
            Assert.Equal(0, v.PageNumber)
            send(other, "control-page,1,two.pdf,R1,")
            WaitFor(Function() v.PageNumber = 1, "page over UDP")
            send(other, "control-prev,R1,")
            WaitFor(Function() v.PageNumber = 0, "previous page")
            send(other, "control-next,R1,")
            WaitFor(Function() v.PageNumber = 1, "next page")
            send(other, "start,10,20,640,480,R1")
            WaitFor(Function() f.Bounds = New Rectangle(10, 20, 640, 480), "window placed")
            ' Sync-off with no document window open still turns sync off.
            v.FindForm().Close()
            f.CheckBoxItem_Sync.Checked = True
            send(other, "control-syncoff,R1,")
            WaitFor(Function() Not f.CheckBoxItem_Sync.Checked, "sync off without a document")
        End Using
    End Sub

    ''' <summary>Two program processes: the teacher's client (its UDP address and ports from the config) and a student's client.</summary>
    <Fact>
    Public Sub TeacherMirrorsToStudentOverUdp()
        Dim local = Function(extra As String(,))
                        Dim s As New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}}
                        For i = 0 To extra.GetLength(0) - 1
                            s(extra(i, 0)) = extra(i, 1)
                        Next
                        Return s
                    End Function
        File.Delete(Path.Combine(Path.GetTempPath(), "lorvaDexTests", "udp_student_ready"))
        Dim student = Task.Run(Function() Host.Run(GetType(SyncTests), NameOf(UdpStudentBody), local({{"vnc_connect", "127.0.0.2"}})))
        Host.Run(GetType(SyncTests), NameOf(UdpTeacherBody), local({{"viewer_admin", "1"}, {"broadcast_address", "127.0.0.2"}, {"room_info1", """R1," & Environment.MachineName & ",11001,,11201"""}}))
        student.Wait()
    End Sub

    Private Shared ReadOnly Property Ready As String
        Get
            Return Path.Combine(Path.GetDirectoryName(Host.Work), "udp_student_ready")
        End Get
    End Property

    Public Shared Sub UdpTeacherBody(f As lorvaDex.Form1)
        Dim v = OpenTwoPages(f).PdfPageView1
        WaitFor(Function() File.Exists(Ready), "the student's start")
        File.Delete(Ready)
        f.CheckBoxItem_Sync.Checked = True
        f.CheckBoxItem_Sync.RaiseClick()
        v.PageNumber = 1
        f.ButtonItem_Rectangle.RaiseClick()
        Drag(v, 100, 100, 200, 160)
    End Sub

    Public Shared Sub UdpStudentBody(f As lorvaDex.Form1)
        Dim d = OpenTwoPages(f)
        File.WriteAllText(Ready, "")
        WaitFor(Function() d.PdfPageView1.PageNumber = 1 And d.PdfDocument1.Pages(1).Annotations.Count = 1, "page and rectangle from the teacher")
    End Sub

    ''' <summary>A server before version 3: the student polls (Timer2); tab, full screen, note, lock and unlock, server message.</summary>
    <Fact>
    Public Sub StudentPollsOlderServer()
        ' The auto-configuration comes from a stand-in here that answers as the server does, but version 2.
        Dim reply As String
        Using c As New WebClient()
            reply = c.UploadString(Host.ServerUrl & "ivserver3/autoconfig.php", "").Replace("version=3", "version=2")
        End Using
        Using l As New HttpListener()
            l.Prefixes.Add("http://127.0.0.1:18649/")
            l.Start()
            Task.Run(Sub()
                         Do
                             Dim c = l.GetContext()
                             Dim b = Text.Encoding.UTF8.GetBytes(If(c.Request.Url.AbsolutePath.EndsWith("autoconfig.php"), reply, ""))
                             c.Response.OutputStream.Write(b, 0, b.Length)
                             c.Response.Close()
                         Loop
                     End Sub)
            Host.Run(GetType(SyncTests), NameOf(StudentPollsBody), New Dictionary(Of String, String) From {{"configserver_url", "http://127.0.0.1:18649/old"}})
        End Using
    End Sub

    Public Shared Sub StudentPollsBody_Prepare(key As Microsoft.Win32.RegistryKey)
        SignIn("student2")
        key.SetValue("rec", "True")
        key.SetValue("recfile", Path.Combine(Host.Work, "rec.txt"))
    End Sub

    Public Shared Sub StudentPollsBody(f As lorvaDex.Form1)
        Assert.True(f.Timer2.Enabled)
        WaitFor(Function() f.g_messagefirst, "the first poll (it resets the queue)")
        Dim docs = f.MdiChildren.OfType(Of lorvaDex.FormDocument)().ToArray(), other = docs.First(Function(x) x IsNot f.ActiveMdiChild)
        Send(f, "control-tab," & other.PdfFileName & ",R1,")
        WaitFor(Function() f.ActiveMdiChild Is other, "tab")
        Send(f, "control-fullscreen," & other.PdfFileName & ",R1,")
        WaitFor(Function() Application.OpenForms.OfType(Of lorvaDex.FormFull)().Any(), "full screen")
        Send(f, "control-normalscreen,R1,")
        WaitFor(Function() Not Application.OpenForms.OfType(Of lorvaDex.FormFull)().Any(), "normal screen")
        Send(f, "note_text," & lorvaDex.Common.EncodeBase64("<<teacher>>" & vbCrLf & "read page 1") & "," & other.PdfFileName & ",0,R1,")
        WaitFor(Function() other.RichTextBox1.Text.Contains("read page 1"), "note")
        ' A document attachment (no sender in the program: the layout its receiver reads).
        Send(f, "annotation-file," & String.Join(ChrW(1), lorvaDex.Common.EncodeBase64("notes.txt"), lorvaDex.Common.EncodeBase64("class notes"), lorvaDex.Common.compressData(Text.Encoding.ASCII.GetBytes("see page 2")), other.PdfFileName) & ",R1,")
        WaitFor(Function() other.PdfDocument1.FileAttachments.Cast(Of O2S.Components.PDFView4NET.PDFFileAttachment)().Any(Function(a) a.FileName = "notes.txt" AndAlso Text.Encoding.ASCII.GetString(a.Data) = "see page 2"), "attachment")
        Send(f, "control-lockon," & lorvaDex.Common.EncodeBase64("pw") & ",R1,")
        WaitFor(Function() Not f.Visible, "lock")
        ' The tray icon's menu offers unlock: it asks for the teacher's password; a wrong one leaves the window hidden.
        Assert.True(f.NotifyIcon1.Visible And f.NotifyIcon1.ContextMenuStrip.Items.Contains(f.ToolStripMenuItem_Unlock) And f.ToolStripMenuItem_Unlock.Available)
        For Each pw In {"x", "pw"}
            f.ToolStripMenuItem_Unlock.PerformClick()
            Dim dlg = Application.OpenForms.OfType(Of lorvaDex.DialogLockPass)().Single()
            dlg.TextBoxX_Password.Text = pw
            dlg.Button_Ok.PerformClick()
            Host.Pump(200)
            Assert.Equal(pw = "pw", f.Visible)
        Next
        Dim shown As String = Nothing
        Host.OnDialog = Sub(d)
                            shown = CStr(d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d))
                            d.DialogResult = DialogResult.OK
                        End Sub
        Send(f, "message,class starts")
        WaitFor(Function() shown = "message,class starts", "server message")
        ' With "no receive" checked nothing is polled; the OA board button fetches the room's last control.
        f.CheckBoxItem_NoRecive.Checked = True
        Dim first = docs.First(Function(x) x IsNot other)
        Send(f, "control-tab," & first.PdfFileName & ",R1,")
        Host.Pump(2500)
        Assert.Same(other, f.ActiveMdiChild)
        f.ButtonItem_OABoard.RaiseClick()
        Assert.Same(first, f.ActiveMdiChild)
        ' With "rec" set at the start, each polled line is recorded as received (1).
        f.g_recwriter.Close()
        Assert.Contains("|1|control-tab," & other.PdfFileName & ",R1,", File.ReadAllText(Path.Combine(Host.Work, "rec.txt")))
    End Sub

    ''' <summary>A student's message reaches the teacher's message board (the server passes it to the room's teachers); the reply goes to the room.</summary>
    <Fact>
    Public Sub TeacherReceivesStudentMessage()
        Host.Run(GetType(SyncTests), NameOf(TeacherBoardBody), Teacher)
    End Sub

    Public Shared Sub TeacherBoardBody_Prepare(key As Microsoft.Win32.RegistryKey)
        SignIn("teacher")
    End Sub

    Public Shared Sub TeacherBoardBody(f As lorvaDex.Form1)
        Recv(f.serverMessage_URL, "W2", True)
        ' As a student's client sends it: text, name, user id, uid (empty in HTTP mode), room, group.
        Send(f, "control-admin-msg," & lorvaDex.Common.EncodeBase64("a question") & "," & lorvaDex.Common.EncodeBase64("Student One") & ",S001,,R1,", "S001")
        WaitFor(Function() Application.OpenForms.OfType(Of lorvaDex.FormPostMsg)().Any(Function(b) b.TextBox_Msg.Text = "a question"), "the message board")
        Dim board = Application.OpenForms.OfType(Of lorvaDex.FormPostMsg)().Single()
        Assert.Equal("Student One", board.ListView1.Items(0).SubItems(1).Text)
        board.TextBox_Reply.Text = "an answer"
        board.Button_Send.PerformClick()
        Assert.StartsWith("control-to-msg,R1," & lorvaDex.Common.EncodeBase64("an answer") & ",", Recv(f.serverMessage_URL, "W2").Single())
    End Sub

    Public Shared Sub StudentFollowsBody_Prepare(key As Microsoft.Win32.RegistryKey)
        SignIn("student1")
    End Sub

    ''' <summary>Each line the teacher's client sent, posted in turn: the student's window follows over the event stream.</summary>
    Public Shared Sub StudentFollowsBody(f As lorvaDex.Form1)
        Dim d = OpenTwoPages(f), v = d.PdfPageView1, annots = d.PdfDocument1.Pages(0).Annotations
        Dim n As Integer, sent1 As Boolean, again As Boolean, firsts As New HashSet(Of String)
        Dim done = Function(ss As String())
                       Dim q = ss(1).Split(ChrW(1))
                       Select Case ss(0)
                           Case "control-page" : Return v.PageNumber = CInt(ss(1))
                           Case "control-zoommode" : Return v.ZoomMode = {O2S.Components.PDFView4NET.PDFZoomMode.FitWidth, O2S.Components.PDFView4NET.PDFZoomMode.FitPage, O2S.Components.PDFView4NET.PDFZoomMode.ActualSize}(CInt(ss(1)) - 1)
                           Case "layout_twocolumnleft" : Return v.PageDisplayLayout = CType(3, O2S.Components.PDFView4NET.PDFPageDisplayLayout)
                           Case "layout_singlepage" : Return v.PageDisplayLayout = CType(2, O2S.Components.PDFView4NET.PDFPageDisplayLayout)
                           Case "view-pdf" : Return f.ButtonItem_ViewPdf.Checked And d.ViewMode = "viewpdf"
                           Case "control-fullscreen" : Return Application.OpenForms.OfType(Of lorvaDex.FormFull)().Any()
                           Case "control-normalscreen" : Return Not Application.OpenForms.OfType(Of lorvaDex.FormFull)().Any()
                           Case "control-tab" : Return CType(f.ActiveMdiChild, lorvaDex.FormDocument).PdfFileName = ss(1)
                           Case "view-note" : Return f.ButtonItem_ViewNote.Checked And d.ViewMode = "viewnote"
                           Case "view-tab" : Return f.ButtonItem_ViewTab.Checked And d.ViewMode = "viewtab"
                           Case "control-scroll" : Return v.ScrollPosition.Y = CInt(ss(2))
                           Case "annotation-move", "annotation-resize" : Return annots.Cast(Of O2S.Components.PDFView4NET.Annotations.PDFAnnotation)().Any(Function(a) Math.Abs(a.PDFRectangle.URX - CDbl(q(8))) < 0.01)
                           Case "annotation-rectangle-modify", "annotation-strikeout-modify", "annotation-line-modify", "annotation-ellipse-modify", "annotation-highlight-modify", "annotation-ink-modify", "annotation-text-modify", "annotation-underline-modify"
                               Dim col = CType(CType(annots(n - 1), O2S.Components.PDFView4NET.Annotations.PDFMarkupAnnotation).Color, O2S.Components.PDFView4NET.Graphics.PDFRgbColor)
                               Return q.Contains(String.Format("#{0:X2}{1:X2}{2:X2}", col.R, col.G, col.B))
                           Case "control-clear" : Return annots.Count = n - 1
                           Case "control-allclear" : Return annots.Count = 0
                           Case "control-pointer-set" : Return d.pointerimg IsNot Nothing
                           Case "control-pointer-reset" : Return d.pointerimg Is Nothing
                           Case "control-msg" : Return Application.OpenForms.OfType(Of lorvaDex.FormMessage)().Any(Function(m) m.TextBox1.Text = "hello")
                           Case "control-lockon" : Return Not f.Visible
                           Case "control-lockoff" : Return f.Visible
                           Case "control-syncoff" : Return f.LabelItem_Status.Text.EndsWith("control-syncoff")
                           Case "note_text", "note_text_s" : Return CType(f.ActiveMdiChild, lorvaDex.FormDocument).RichTextBox1.Text.Contains(If(ss(0) = "note_text", "read page 1", "xxxx"))
                       End Select
                       Return annots.Count = n + If(again, 0, 1)
                   End Function
        ' The lines the teacher's client sent, as a listener of the room received them.
        Dim sent = Recv(f.serverMessage_URL, "W1").Where(Function(l) Kinds.Contains(l.Split(","c)(0))).ToArray()
        Assert.Equal(Kinds, sent.Select(Function(l) l.Split(","c)(0)).Distinct())
        Host.Pump(1000)
        For Each line In sent
            Dim ss = line.Split(","c)
            n = annots.Count
            again = sent1 And Not firsts.Add(ss(0))
            Send(f, line)
            Host.Pump(5000, Function() done(ss))
            Assert.True(done(ss), line)
            ' After the painting the page is sent again: a kind seen before is then a copy.
            sent1 = sent1 Or ss(0) = "annotation-paint"
        Next
        Assert.Equal(12, annots.Count)
        Assert.All(annots.OfType(Of O2S.Components.PDFView4NET.Annotations.PDFTextMarkupAnnotation)(), Sub(a) Assert.Equal(8, a.QuadPoints.Length))
        ' An image shown full screen (no sender in the program: the layout its receiver reads), here the teacher's picture.
        Dim picUrl = sent.First(Function(l) l.StartsWith("annotation-picture,")).Split(","c)(1).Split(ChrW(1))(19)
        Send(f, "annotation-showfile," & picUrl & ",R1,")
        WaitFor(Function() Application.OpenForms.OfType(Of lorvaDex.FormFileShow)().Any(Function(s) s.PictureBox1.Image IsNot Nothing), "image shown")
        Send(f, "annotation-showend,,R1,")
        WaitFor(Function() Not Application.OpenForms.OfType(Of lorvaDex.FormFileShow)().Any(), "image closed")
        ' Over the event stream a server message shows in a box; with "no receive" checked nothing is applied.
        Dim shown As String = Nothing
        Host.OnDialog = Sub(m)
                            shown = CStr(m.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m))
                            m.DialogResult = DialogResult.OK
                        End Sub
        Send(f, "message,class ends")
        WaitFor(Function() shown = "message,class ends", "server message")
        ' The server ends the stream (mode=end); the client connects again and goes on receiving.
        Using c As New WebClient()
            c.UploadString(f.serverMessage_URL & "?mode=end&from=S001&group=R1", "")
        End Using
        Host.Pump(3000)
        Send(f, "message,once more")
        WaitFor(Function() shown = "message,once more", "after reconnecting")
        f.CheckBoxItem_NoRecive.Checked = True
        Send(f, "control-page," & (1 - v.PageNumber) & ",two.pdf,R1,")
        Dim page = v.PageNumber
        Host.Pump(2500)
        Assert.Equal(page, v.PageNumber)
    End Sub

End Class
