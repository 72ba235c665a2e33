Imports Microsoft.Win32
Imports lorvaDex

''' <summary>Minutes, whiteboard, messages, quiz, self-test, participants, screen share, lab, news and capture, between a teacher's and a student's client.</summary>
<Collection("program")>
Public Class MeetingTests

    Shared ReadOnly Teacher As New Dictionary(Of String, String) From {{"viewer_admin", "1"}}
    ' A meeting (viewer type 1 from the server's meeting configuration) rather than a course.
    Shared ReadOnly Meeting As New Dictionary(Of String, String) From {{"configserver_url", Host.ServerUrl & "meeting"}}

    ''' <summary>
    ''' Used from the _Prepare methods, which run in the child before the program starts; each
    ''' dialog Host's poll finds from then on, sign-in included, is handed to ServerJobTests.SignIn
    ''' with the "teacher" account. It stays in force until a body calls Answer or sets
    ''' Host.OnDialog itself.
    ''' </summary>
    Public Shared Sub SignInTeacher(key As RegistryKey)
        Host.OnDialog = Sub(d) ServerJobTests.SignIn(d, "teacher")
    End Sub

    ''' <summary>
    ''' Same as SignInTeacher with the "student1" account; tests that run without a _Prepare get no
    ''' sign-in handler at all.
    ''' </summary>
    Public Shared Sub SignInStudent(key As RegistryKey)
        Host.OnDialog = Sub(d) ServerJobTests.SignIn(d, "student1")
    End Sub

    ' Posts msg to the message relay as user from (the other client of the meeting in room R1).
    Shared Sub Send(f As Form1, from As String, msg As String)
        ' Goes through the program's own HTTPSend_PostData with the relay's send mode, the message
        ' in the "xml" form field; every message the tests send ends with the room, ",R1," (or
        ' another room), which the receiving client compares with its own.
        f.HTTPSend_PostData(f.serverMessage_URL & "?mode=send&from=" & from & "&to=R1", New Specialized.NameValueCollection From {{"xml", msg}})
    End Sub

    ' What the relay holds for user, one message a line.
    Shared Function Queue(f As Form1, user As String, Optional mode As String = "recv") As String
        ' Returns the relay's reply as it stands; callers compare it with "" to mean nothing was
        ' held, or split it on line feeds to look at single messages.
        Using c As New Net.WebClient()
            Return c.DownloadString(f.serverMessage_URL & "?mode=" & mode & "&from=" & user & "&group=R1")
        End Using
    End Function

    ' Plays user in room R1's relay from now on; the event stream left by an earlier test's client of user ends.
    Shared Sub Join(f As Form1, user As String)
        ' The "end" request comes first; the receive after it is thrown away, so that later Queue
        ' calls for user hold only what the program sends from here on, which the checks for an
        ' empty queue rely on.
        Queue(f, user, "end")
        Queue(f, user)
    End Sub

    ' Pumps until probe returns something (10 s at most).
    Shared Function Wait(Of T)(probe As Func(Of T)) As T
        ' At most 100 probes with 100 ms of pumping after each, about 10 seconds, so a message the
        ' program handles on a timer or a posted call still gets to run.
        For i As Integer = 1 To 100
            Dim r As T = probe()
            ' A result counts when it is not Nothing and not the Boolean False: Function() asked
            ' waits for True, Function() Open(...) waits for a form, and a found "" string or an
            ' Integer 0 returns at once because neither equals False.
            If r IsNot Nothing AndAlso Not r.Equals(False) Then Return r
            Host.Pump(100)
        Next
        ' Assert.True(False, ...) throws, so the Return after it is never reached.
        Assert.True(False, "waited in vain")
        Return Nothing
    End Function

    Shared Function Open(Of T As Form)() As T
        ' LastOrDefault gives the most recently opened form of type T, or Nothing, so the same
        ' call serves to wait for a window and to check that one has closed.
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ' What message boxes said (Mono's message box keeps its text in a field); each was answered Yes.
    Shared ReadOnly said As New List(Of String)

    ' Answers each showing of a dialog of type T once with act (posted, so the dialog runs its modal loop), a message box with Yes.
    Shared Sub Answer(Of T As Form)(act As Action(Of T))
        ' A new set per Answer call: Host's poll hands every open modal form to OnDialog each 200
        ' ms, and seen.Add lets act run only on the first of those calls for a given dialog.
        Dim seen As New HashSet(Of Form)
        ' Replaces Host.OnDialog as a whole, so a sign-in handler set in _Prepare no longer
        ' answers anything after this.
        Host.OnDialog = Sub(d)
                            ' Message boxes are told apart by their runtime type name; the text
                            ' comes from the private field by reflection, and setting DialogResult
                            ' to Yes closes the box.
                            If d.GetType().Name = "MessageBoxForm" Then
                                said.Add(CStr(d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d)))
                                d.DialogResult = DialogResult.Yes
                            ElseIf TypeOf d Is T AndAlso seen.Add(d) Then
                                ' Posted to the dialog with itself as the argument, so act runs
                                ' inside the dialog's own modal loop and not within the poll
                                ' timer's tick.
                                d.BeginInvoke(act, d)
                            End If
                        End Sub
    End Sub

    ' The next VNC datagram (other clients on this machine may send theirs to the same port).
    Shared Function Datagram(udp As Net.Sockets.UdpClient) As String
        ' Receive blocks up to the socket's ReceiveTimeout (5000 ms in TeacherSharesBody) and then
        ' throws, so a missing datagram fails the test instead of hanging; datagrams not starting
        ' with "vnc-" are skipped.
        Do
            Dim d = Text.Encoding.ASCII.GetString(udp.Receive(Nothing))
            If d.StartsWith("vnc-") Then Return d
        Loop
    End Function

    Shared Function B64(s As String) As String
        ' Free text in messages (message bodies, questions, choices, display names) travels
        ' base64-encoded, so expected message strings are built with the program's own encoder.
        Return Common.EncodeBase64(s)
    End Function

#Region "Minutes"
    <Fact>
    Public Sub MinutesWrittenSavedReopened()
        Host.Run(GetType(MeetingTests), NameOf(MinutesBody), Teacher)
        Dim saved = Directory.GetFiles(Path.Combine(Host.ServerData(), "store", "T001", "C001"), "C001_Minutes.xml*").Single()
        Try
            Assert.Contains("Ship it", File.ReadAllText(saved))
            ' Meeting config with no viewer_admin key, and the student account signs in through
            ' MinutesAtStartBody_Prepare.
            Host.Run(GetType(MeetingTests), NameOf(MinutesAtStartBody), Meeting)
        Finally
            ' Other tests' meetings start without these minutes.
            File.Delete(saved)
        End Try
    End Sub

    ''' <summary>
    ''' Host.Main looks up a method named after the body with "_Prepare" appended and calls it with
    ''' the open registry key before the program's own start.
    ''' </summary>
    Public Shared Sub MinutesAtStartBody_Prepare(key As RegistryKey)
        SignInStudent(key)
    End Sub

    ' A member of the meeting gets the minutes from the server at the start.
    Public Shared Sub MinutesAtStartBody(f As Form1)
        ' The minutes window is already an MDI child when the body runs; "Weekly 2" is the last
        ' title MinutesBody saved, and its single entry is still there.
        Dim m = f.MdiChildren.OfType(Of FormMinutes)().Single()
        Assert.Equal("Weekly 2", m.TextBoxX_Title.Text)
        Assert.Equal(1, m.AdvTree1.Nodes.Count)
    End Sub

    Public Shared Sub MinutesBody_Prepare(key As RegistryKey)
        SignInTeacher(key)
    End Sub

    Public Shared Sub MinutesBody(f As Form1)
        ' Opening the minutes must add exactly one FormMinutes window, or Single throws.
        f.ButtonItem_Minutes.RaiseClick()
        Dim m = f.MdiChildren.OfType(Of FormMinutes)().Single()
        m.TextBoxX_Title.Text = "Weekly"
        m.TextBoxX_member.Text = "Guest"
        ' Registered before Add is clicked: Add shows the note dialog modally, and PerformClick
        ' returns only after the posted act has filled it and pressed its add button, so the node
        ' count can be checked at once.
        Answer(Of DialogNote)(Sub(d)
                                  d.TextBoxX_Title.Text = "Decision"
                                  d.RichTextBox1.Text = "Ship it"
                                  d.ButtonX_Title_add.PerformClick()
                              End Sub)
        m.Button_Add.PerformClick()
        Assert.Equal(1, m.AdvTree1.Nodes.Count)
        ' An entry is edited in the same dialog, filled with it.
        Dim before As String = Nothing
        Answer(Of DialogNote)(Sub(d)
                                  before = d.TextBoxX_Title.Text
                                  d.TextBoxX_Title.Text = "Decided"
                                  d.ButtonX_Title_add.PerformClick()
                              End Sub)
        ' Edit works on the selected node, so one is selected first.
        m.AdvTree1.SelectedNode = m.AdvTree1.Nodes(0)
        m.Button_Edit.PerformClick()
        Assert.Equal("Decision", before)
        Assert.Equal(1, m.AdvTree1.Nodes.Count)
        ' Entries live in arrays indexed by the number each tree node holds in its Tag; the first
        ' entry is at index 1.
        Assert.Equal("Decided", m.mdata_title(1))
        Assert.True(f.ButtonItem_Save.Enabled)
        f.ButtonItem_Save.RaiseClick()
        ' A save clears DocumentChange; QuickSaveAll is checked the same way further down.
        Assert.False(m.DocumentChange)
        ' g_ekitpath ends with a directory separator (Host.Main writes the registry paths that
        ' way), so plain concatenation gives a file inside the eKitPath folder.
        Dim saved As String = f.g_ekitpath & "C001_Minutes.xml"
        m.Close()
        ' Answer(Of Form) matches any dialog that is not a message box, here the open file dialog,
        ' which gets the saved path.
        Answer(Of Form)(Sub(d) Choose(d, saved))
        f.ButtonItem_Open.RaiseClick()
        m = f.MdiChildren.OfType(Of FormMinutes)().Single()
        Assert.Equal("Weekly", m.TextBoxX_Title.Text)
        Assert.Equal("Guest", m.TextBoxX_member.Text)
        Assert.Contains("Ship it", m.mdata_text(CInt(m.AdvTree1.Nodes(0).Tag)))
        Assert.Equal("Decided", m.mdata_title(CInt(m.AdvTree1.Nodes(0).Tag)))
        ' Save all saves the minutes too.
        m.TextBoxX_Title.Text = "Weekly 2"
        ' Save all must write the changed title too; the file then holds the Title="Weekly 2"
        ' attribute that the second run's start reads back.
        f.ButtonItem_QuickSaveAll.RaiseClick()
        Assert.False(m.DocumentChange)
        Assert.Contains("Title=""Weekly 2""", File.ReadAllText(saved))
    End Sub

    ''' <summary>Answers Mono's open or save file dialog with a path.</summary>
    Shared Sub Choose(d As Form, file As String)
        ' Mono's file dialogs keep the file name in their one ComboBox with the DropDown style;
        ' First throws if there is none, and the accept button confirms the typed path.
        d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        CType(d.AcceptButton, Button).PerformClick()
    End Sub
#End Region

#Region "Whiteboard"
    <Fact>
    Public Sub SharedWhitePageReachesStudents()
        ' Teacher config; the body also plays the student S001 in the relay.
        Host.Run(GetType(MeetingTests), NameOf(SharedWhitePageBody), Teacher)
    End Sub

    Public Shared Sub SharedWhitePageBody_Prepare(key As RegistryKey)
        SignInTeacher(key)
    End Sub

    Public Shared Sub SharedWhitePageBody(f As Form1)
        ' Joined before the click so that Queue later sees only the shared-page message.
        Join(f, "S001")
        Dim before = f.MdiChildren.Length
        f.ButtonItem_NewSharePage.RaiseClick()
        ' Gives the new document time to open before GetFormDocument reads it.
        Host.Pump(300)
        Dim doc = f.GetFormDocument()
        Assert.EndsWith("C001_whiteshare.pdf", doc.FileName)
        ' The same "control-shared-whitepage,R1," message that StudentWhitePageBody sends to a
        ' student client.
        Assert.Contains("control-shared-whitepage,R1,", Queue(f, "S001"))
        ' Once open, the board gets one more page; the private board is not sent.
        f.ButtonItem_NewSharePage.RaiseClick()
        ' The second click opens no second window: the MDI count is the earlier count plus the one
        ' board, and the board grows from 1 to 2 pages.
        Assert.Equal(before + 1, f.MdiChildren.Length)
        Assert.Equal(2, doc.PdfDocument1.PageCount)
        f.ButtonItem_NewWhitePage.RaiseClick()
        Assert.EndsWith("C001_whitepage.pdf", f.GetFormDocument().FileName)
        Assert.Equal(1, f.GetFormDocument().PdfDocument1.PageCount)
        ' The private board goes to nobody; the earlier Queue already took the shared-page
        ' message, so the relay holds "" now.
        Assert.Equal("", Queue(f, "S001"))
        ' A board of more than 101 pages, opened from its file, gets one more page as well.
        Dim board = f.GetFormDocument().FileName, big As New O2S.Components.PDF4NET.PDFDocument()
        f.GetFormDocument().Close()
        For i = 1 To 102
            big.AddPage()
        Next
        big.Save(board)
        ' Mono's file dialog, type name "DialogForm", gets the board's path; any other dialog is
        ' closed with No. With no seen set, each poll tick answers whatever is open.
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then Choose(d, board) Else d.DialogResult = DialogResult.No
                        End Sub
        f.ButtonItem_New.RaiseClick()
        Host.Pump(300)
        f.ButtonItem_NewWhitePage.RaiseClick()
        ' 102 pages from the file plus the one added: 103.
        Assert.Equal(103, f.GetFormDocument().PdfDocument1.PageCount)
    End Sub

    <Fact>
    Public Sub StudentOpensSharedWhitePage()
        Host.Run(GetType(MeetingTests), NameOf(StudentWhitePageBody))
    End Sub

    Public Shared Sub StudentWhitePageBody_Prepare(key As RegistryKey)
        SignInStudent(key)
    End Sub

    Public Shared Sub StudentWhitePageBody(f As Form1)
        ' Lets the client run for 1.5 s of its start before the first message is posted.
        Host.Pump(1500)
        Send(f, "T001", "control-shared-whitepage,R1,")
        ' Waits for the document whose file name ends in "_whiteshare.pdf"; FirstOrDefault gives
        ' Nothing until it opens.
        Dim board = Wait(Function() f.MdiChildren.OfType(Of FormDocument)().FirstOrDefault(Function(d) d.FileName.EndsWith("_whiteshare.pdf")))
        ' The teacher's rectangle on page 2 (index 1) gives the board that page.
        Dim rect = {B64("Teacher Tanaka"), "1", "#FF0000", "2026/01/01 10:00:00", "4", "", "2026/01/01 10:00:00", "1", "0", "", "100", "600", "200", "700", "", "", "", "C001_whiteshare.pdf", "1", "t1"}
        ' The annotation's fields are joined with ChrW(1), not commas, because the message itself
        ' is comma separated; they name the board file and page index 1.
        Send(f, "T001", "annotation-rectangle," & String.Join(ChrW(1), rect) & ",R1,")
        ' AndAlso keeps Pages(1) from being read until the board has two pages; the Boolean probe
        ' waits until both hold.
        Wait(Function() board.PdfDocument1.PageCount = 2 AndAlso board.PdfDocument1.Pages(1).Annotations.Count = 1)
    End Sub
    ' The meeting's shared page (kept on the server) opens at the start; what a student draws on it goes to everyone.
    <Fact>
    Public Sub StudentDrawsOnSharedPage()
        Dim store = Path.Combine(Host.ServerData(), "store", "T001", "C001")
        Directory.CreateDirectory(store)
        Dim saved = Path.Combine(store, "C001_whiteshare.xml")
        File.WriteAllText(saved, "<telnoNorView_View FileName=""C001_whiteshare.pdf"" CourseID=""C001"" CourseSchID=""101"" Title=""" & lorvaDex.My.Resources.Resources.TEXT_SHAREPAGE & """ PageCount=""1"" />")
        Try
            Host.Run(GetType(MeetingTests), NameOf(SharedPageBody), Meeting)
        Finally
            File.Delete(saved)
        End Try
    End Sub

    Public Shared Sub SharedPageBody_Prepare(key As RegistryKey)
        SignInStudent(key)
    End Sub

    Public Shared Sub SharedPageBody(f As Form1)
        Join(f, "T001")
        ' Found by its window text, which is the title from the stored XML.
        Dim doc = f.MdiChildren.OfType(Of FormDocument)().Single(Function(d) d.Text = lorvaDex.My.Resources.Resources.TEXT_SHAREPAGE)
        ' The tab index is taken as the document's position in MdiChildren, so that the rectangle
        ' tool acts on this board.
        f.TabStrip1.SelectedTabIndex = Array.IndexOf(f.MdiChildren, doc)
        f.ButtonItem_Rectangle.RaiseClick()
        Dim v = doc.PdfPageView1
        ' The two corners of the box in PDF coordinates, (100, 700) and (200, 600), turned into
        ' the view's screen points.
        Dim a = v.ConvertPDFPointToScreenPoint(New O2S.Components.PDFView4NET.PDFPoint(100, 700)), b = v.ConvertPDFPointToScreenPoint(New O2S.Components.PDFView4NET.PDFPoint(200, 600))
        ' The view's protected mouse handlers are called by reflection: down at the first corner,
        ' move and up at the second, a drag the rectangle tool turns into one annotation.
        For Each m In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
            Dim p = If(m = "OnMouseDown", a, b)
            v.GetType().GetMethod(m, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(v, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
        Next
        Assert.Equal(1, doc.PdfDocument1.Pages(0).Annotations.Count)
        Dim sent = Queue(f, "T001")
        ' The message starts with the tool and the signed-in student's base64 display name and
        ' carries the board's file name, so the other clients know which document to change.
        Assert.StartsWith("annotation-rectangle," & B64("Student Sato"), sent)
        Assert.Contains("C001_whiteshare.pdf", sent)
    End Sub
#End Region

#Region "Messages"
    <Fact>
    Public Sub StudentGetsMessageAndWritesToTeacher()
        Host.Run(GetType(MeetingTests), NameOf(StudentMessageBody))
    End Sub

    Public Shared Sub StudentMessageBody_Prepare(key As RegistryKey)
        SignInStudent(key)
    End Sub

    Public Shared Sub StudentMessageBody(f As Form1)
        ' A short run of the client before it is made to receive messages.
        Host.Pump(1500)
        Join(f, "T001")
        Send(f, "T001", "control-msg," & B64("hello all") & ",R1,")
        ' The base64 message body arrives decoded in the message window's text box.
        Assert.Equal("hello all", Wait(Function() Open(Of FormMessage)()).TextBox1.Text)
        ' The teacher's answer on the board brings the board up.
        Send(f, "T001", "control-to-msg,R1," & B64("the answer") & "," & B64("Teacher Tanaka") & ",2026/01/01 10:00:00,,R1,")
        ' The teacher's reply opens the board window by itself.
        Wait(Function() Open(Of FormPostMsg)())
        ' Registered before the click, since SendToAdmin opens the send dialog modally and returns
        ' after it is answered.
        Answer(Of DialogSendMsg)(Sub(d)
                                     d.TextBoxX_Msg.Text = "a question"
                                     d.Button_Ok.PerformClick()
                                 End Sub)
        f.ButtonItem_SendToAdmin.RaiseClick()
        ' The question reaches the teacher as "control-admin-msg", then the base64 text and name,
        ' the user ID, an empty field and the room.
        Assert.Contains("control-admin-msg," & B64("a question") & "," & B64("Student Sato") & ",S001,,R1,", Queue(f, "T001"))
    End Sub

    <Fact>
    Public Sub TeacherBoardGetsMessagesAndReplies()
        Host.Run(GetType(MeetingTests), NameOf(TeacherBoardBody), Teacher)
    End Sub

    Public Shared Sub TeacherBoardBody_Prepare(key As RegistryKey)
        SignInTeacher(key)
    End Sub

    Public Shared Sub TeacherBoardBody(f As Form1)
        Host.Pump(1500)
        Join(f, "S001")
        ' The text in the ribbon's message box is what SendMsg sends.
        f.TextBoxItem_Msg.Text = "to all"
        f.ButtonItem_SendMsg.RaiseClick()
        Assert.Contains("control-msg," & B64("to all") & ",R1,", Queue(f, "S001"))
        ' Plays the student asking a question; the board window opens for it.
        Send(f, "S001", "control-admin-msg," & B64("a question") & "," & B64("Student Sato") & ",S001,,R1,")
        Dim board = Wait(Function() Open(Of FormPostMsg)())
        ' Column 1 of the board's list is the sender's name; TextBox_Msg shows the selected
        ' question.
        Assert.Equal({"Student Sato", "a question"}, {board.ListView1.Items(0).SubItems(1).Text, board.TextBox_Msg.Text})
        board.TextBox_Reply.Text = "the answer"
        board.Button_Send.PerformClick()
        Assert.Contains("control-to-msg,R1," & B64("the answer") & "," & B64("Teacher Tanaka"), Queue(f, "S001"))
        ' The board is kept and read again when it opens.
        board.Close()
        f.ButtonItem_PostMsg.RaiseClick()
        ' Two entries after reopening: the student's question and the teacher's reply.
        Assert.Equal(2, Open(Of FormPostMsg)().ListView1.Items.Count)
    End Sub
#End Region

#Region "Quiz"
    <Fact>
    Public Sub TeacherSendsQuizAndGraphsAnswers()
        Host.Run(GetType(MeetingTests), NameOf(TeacherQuizBody), Teacher)
    End Sub

    Public Shared Sub TeacherQuizBody_Prepare(key As RegistryKey)
        SignInTeacher(key)
    End Sub

    Public Shared Sub TeacherQuizBody(f As Form1)
        Host.Pump(1500)
        Join(f, "S001")
        Answer(Of FormQuize)(Sub(d)
                                 d.TextBox_Question.Text = "Which port?"
                                 d.NumericUpDown_Time.Value = 30
                                 ' The choice boxes are every TextBox on the dialog except the
                                 ' question's, in Controls order: "80" goes into the first, "443"
                                 ' into the second.
                                 Dim boxes = d.Controls.OfType(Of TextBox)().Where(Function(b) b IsNot d.TextBox_Question).ToArray()
                                 boxes(0).Text = "80"
                                 boxes(1).Text = "443"
                                 d.Button_Send.PerformClick()
                             End Sub)
        f.ButtonItem_QuizeWiz.RaiseClick()
        Dim sent = Queue(f, "S001")
        ' A quiz message holds the question, the choice count 2, the time 30, each choice, a 0,
        ' the asker's address and name, and the room.
        Assert.Contains("pooling," & B64("Which port?") & ",2,30," & B64("80") & "," & B64("443") & ",0," & f.my_ipaddr & "," & B64("Teacher Tanaka") & ",R1,", sent)
        ' Two students answer; an answer beyond the choices the window counts is dropped.
        Send(f, "S001", "pooling_response,2,2," & B64("Student Sato") & ",5," & f.my_ipaddr & ",R1,")
        Send(f, "S002", "pooling_response,2,1," & B64("Student Suzuki") & ",7," & f.my_ipaddr & ",R1,")
        Send(f, "S002", "pooling_response,2,9," & B64("Student Suzuki") & ",8," & f.my_ipaddr & ",R1,")
        ' Answers to another asker or in another room are not counted.
        Send(f, "S002", "pooling_response,2,1," & B64("Student Suzuki") & ",8,10.0.0.9,R1,")
        ' Sent to room R2 while the teacher is in R1, so it is not counted either.
        Send(f, "S002", "pooling_response,2,1," & B64("Student Suzuki") & ",8," & f.my_ipaddr & ",R2,")
        ' The relay keeps the order: once this message shows, the answers before it are in.
        Send(f, "S002", "control-msg," & B64("done") & ",R1,")
        Wait(Function() Open(Of FormMessage)())
        Dim graph = Open(Of FormQGraph)()
        ' One vote for each choice; the label shows 2 answers, and the list has 2 rows.
        Assert.Equal({1, 1}, {f.response_select(1), f.response_select(2)})
        Assert.Equal("2", graph.LabelX1.Text)
        Assert.Equal(2, graph.ListViewEx1.Items.Count)
        ' Closed, the graph opens again from the ribbon with the answers kept.
        graph.Close()
        ' The graph window reopens from the ribbon with the question and both answers kept.
        f.ButtonItem_QuizeGraph.RaiseClick()
        Host.Pump(300)
        graph = Open(Of FormQGraph)()
        Assert.Equal({"Which port?", "2"}, {graph.LabelX_Question.Text, graph.LabelX1.Text})
        Assert.Equal(2, graph.ListViewEx1.Items.Count)
        Dim report As FormHistory = Nothing
        ' The report dialog is kept in report and closed once it has been filled.
        Answer(Of FormHistory)(Sub(d)
                                   report = d
                                   d.Close()
                               End Sub)
        f.ButtonItem_QuizReport.RaiseClick()
        Assert.Equal("Which port?", report.Label_Question.Text)
        ' The first row, leaving out its first column: the name, the chosen choice as "2. 443",
        ' and the "5" that the answer carried.
        Assert.Equal({"Student Sato", "2. 443", "5"}, report.ListView1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(s) s.Text).ToArray())
    End Sub

    <Fact>
    Public Sub StudentAnswersQuiz()
        Host.Run(GetType(MeetingTests), NameOf(StudentQuizBody))
    End Sub

    Public Shared Sub StudentQuizBody_Prepare(key As RegistryKey)
        SignInStudent(key)
    End Sub

    Public Shared Sub StudentQuizBody(f As Form1)
        Host.Pump(1500)
        Join(f, "T001")
        Dim asked As FormQResponse = Nothing
        ' The dialog is kept for the checks below; the second choice is ticked and sent.
        Answer(Of FormQResponse)(Sub(d)
                                     asked = d
                                     d.CheckBoxX2.Checked = True
                                     d.Button_Send.PerformClick()
                                 End Sub)
        Send(f, "T001", "pooling," & B64("Which port?") & ",2,30," & B64("80") & "," & B64("443") & ",0,10.0.0.9," & B64("Teacher Tanaka") & ",R1,")
        ' The receive is split into lines and only the first pooling_response is taken; until one
        ' is there FirstOrDefault gives Nothing and Wait goes on polling.
        Dim reply = Wait(Function() Queue(f, "T001").Split(CChar(vbLf)).FirstOrDefault(Function(l) l.StartsWith("pooling_response")))
        Assert.Equal({"Which port?", "443"}, {asked.Labelx_Question.Text, asked.CheckBoxX2.Text})
        ' Choice 2, any number in the next field, then the asker's address from the quiz echoed
        ' back, so the teacher's window can count it.
        Assert.Matches("^pooling_response,2,2," & B64("Student Sato") & ",\d+,10\.0\.0\.9,R1,$", reply)
    End Sub
    ' A question and two choices are needed before anything is sent.
    <Fact>
    Public Sub QuizNeedsQuestionAndTwoChoices()
        Host.Run(GetType(MeetingTests), NameOf(QuizRulesBody), Teacher)
    End Sub

    Public Shared Sub QuizRulesBody_Prepare(key As RegistryKey)
        SignInTeacher(key)
    End Sub

    ''' <summary>
    ''' Teacher config with no answers from students; only the program's own checks are tested here.
    ''' </summary>
    Public Shared Sub QuizRulesBody(f As Form1)
        Join(f, "S001")
        ' said is shared by every body; clearing it drops any message box from the start.
        said.Clear()
        Answer(Of FormQuize)(Sub(d)
                                 ' Sent with every field empty first, then with a question but
                                 ' only one choice; each refusal shows one message box, which
                                 ' Answer records and answers.
                                 d.Button_Send.PerformClick()
                                 d.TextBox_Question.Text = "Which port?"
                                 d.Controls.OfType(Of TextBox)().First(Function(b) b IsNot d.TextBox_Question).Text = "80"
                                 d.Button_Send.PerformClick()
                                 d.Close()
                             End Sub)
        f.ButtonItem_QuizeWiz.RaiseClick()
        ' Exactly two refusals: the missing question, then too few choices.
        Assert.Equal(2, said.Count)
        Assert.Contains(lorvaDex.My.Resources.Resources.MSG_TITLE_REQ, said(0))
        Assert.Contains(lorvaDex.My.Resources.Resources.MSG_ERR_ADD_MUST2, said(1))
        ' Neither refused quiz reached the student.
        Assert.Equal("", Queue(f, "S001"))
    End Sub

    ' Quizzes and messages for another room are not shown; a quiz left unanswered closes when its time is up and sends nothing.
    <Fact>
    Public Sub StudentSeesOwnRoomOnlyAndQuizTimesOut()
        Host.Run(GetType(MeetingTests), NameOf(StudentRulesBody))
    End Sub

    Public Shared Sub StudentRulesBody_Prepare(key As RegistryKey)
        SignInStudent(key)
    End Sub

    Public Shared Sub StudentRulesBody(f As Form1)
        Host.Pump(1500)
        Join(f, "T001")
        said.Clear()
        ' A quiz dialog is noted as seen but left unanswered, so only its timer can close it;
        ' message boxes are still recorded.
        Answer(Of FormQResponse)(Sub(d) Return)
        ' Both messages name room R2 while the student is in R1, so neither may open a window.
        Send(f, "T001", "control-msg," & B64("for R2") & ",R2,")
        Send(f, "T001", "pooling," & B64("R2?") & ",2,30," & B64("a") & "," & B64("b") & ",0,10.0.0.9," & B64("T") & ",R2,")
        ' A 2-second quiz for R1: once its time is up the program shows the over-time message and
        ' closes it.
        Send(f, "T001", "pooling," & B64("Quick?") & ",2,2," & B64("a") & "," & B64("b") & ",0,10.0.0.9," & B64("T") & ",R1,")
        ' said.FirstOrDefault gives Nothing until the first message box has been recorded.
        Wait(Function() said.FirstOrDefault())
        Assert.Contains(lorvaDex.My.Resources.Resources.TEXT_OVERTIME, said(0))
        Send(f, "T001", "control-msg," & B64("for R1") & ",R1,")
        Assert.Equal("for R1", Wait(Function() Open(Of FormMessage)()).TextBox1.Text)
        ' Exactly one message window, the R1 one; the R2 message opened none.
        Assert.Single(Application.OpenForms.OfType(Of FormMessage)())
        Assert.Null(Open(Of FormQResponse)())
        ' The timed-out quiz sent the teacher nothing.
        Assert.Equal("", Queue(f, "T001"))
    End Sub
#End Region

#Region "Self-test and reports"
    <Fact>
    Public Sub SelfTestAndReports()
        ' No course at the start and no server: the "server_url" key is removed from the config,
        ' since Host.Run drops a key given as Nothing, and no _Prepare means no sign-in handler.
        Host.Run(GetType(MeetingTests), NameOf(SelfTestBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}})
    End Sub

    ' The page's quiz (quiz_2.xml attached to the PDF) opens when the page is turned to; the answer is marked, kept in the history and reported.
    Public Shared Sub SelfTestBody(f As Form1)
        Dim pdf = Path.Combine(Host.Work, "eKitPath", "quiz.pdf")
        File.Copy(Path.Combine(Host.Root, "tests", "data", "quiz.pdf"), pdf)
        ' A quiz XML that declares its document type (here in place of the XML declaration, same length) is read as well.
        Dim dtd = Path.Combine(Host.Work, "eKitPath", "dtd.pdf"), latin = Text.Encoding.GetEncoding(28591)
        ' Code page 28591 maps each byte to one character and back unchanged, so the PDF's binary
        ' parts survive. The 38-character declaration becomes "<!DOCTYPE questestinterop" (25
        ' characters) plus 12 spaces and ">", also 38, so byte offsets in the PDF stay valid.
        File.WriteAllBytes(dtd, latin.GetBytes(latin.GetString(File.ReadAllBytes(pdf)).Replace("<?xml version=""1.0"" encoding=""utf-8""?>", "<!DOCTYPE questestinterop" & Space(12) & ">")))
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then Choose(d, dtd) Else d.DialogResult = DialogResult.No
                        End Sub
        f.ButtonItem_New.RaiseClick()
        Host.Pump(300)
        ' Turning to page 2 reaches the page that has the attached quiz; the handler closes that
        ' quiz dialog with No, and exam_cnt(2) shows the one question was read.
        f.ButtonItem_Right.RaiseClick()
        Assert.Equal(1, f.GetFormDocument().exam_cnt(2))
        f.GetFormDocument().Close()
        Dim rows As New List(Of String)
        Dim seen As New HashSet(Of Form)
        ' The first time the right answer (b), on the retake the wrong one (a).
        Dim choice = 2, save = DialogResult.Yes
        Host.OnDialog = Sub(d)
                            ' Each form is handled once; the results and report dialogs answer
                            ' themselves through posted calls.
                            If Not seen.Add(d) Then Return
                            If TypeOf d Is FormExam Then
                                Dim x = CType(d, FormExam)
                                d.BeginInvoke(Sub()
                                                  ' Choice 2 ticks the second box (b, right), choice 1
                                                  ' the first (a, wrong); ButtonX2 hands the answer
                                                  ' in.
                                                  CType(If(choice = 2, x.CheckBoxX2, x.CheckBoxX1), CheckBox).Checked = True
                                                  x.ButtonX2.PerformClick()
                                              End Sub)
                            ElseIf TypeOf d Is FormExamResult Or TypeOf d Is FormExamReport Then
                                d.BeginInvoke(Sub()
                                                  Dim lv = d.Controls.OfType(Of ListView)().Single()
                                                  ' Each list row becomes its columns joined with "|",
                                                  ' appended to rows.
                                                  rows.AddRange(lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(c) c.Text))))
                                                  ' rows reaches 2 when SelfTest shows the first
                                                  ' results again; choice then becomes 1, ButtonX1
                                                  ' starts the retake (answered by this same handler,
                                                  ' with the wrong choice), and the refreshed list is
                                                  ' read again as rows(2).
                                                  If rows.Count = 2 Then
                                                      choice = 1
                                                      CType(d, FormExamResult).ButtonX1.PerformClick()
                                                      rows.AddRange(lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(c) c.Text))))
                                                  ElseIf TypeOf d Is FormExamReport Then
                                                      ' The history report is read, then its Clear button
                                                      ' is pressed, which removes the history log.
                                                      CType(d, FormExamReport).ButtonX_Clear.PerformClick()
                                                  End If
                                                  d.Close()
                                              End Sub)
                            ElseIf d.GetType().Name = "MessageBoxForm" Then
                                ' save answers the prompt on closing a document: Yes, except where
                                ' the body sets No just before a Close.
                                d.DialogResult = save
                            Else
                                ' Any other dialog is the file dialog, which opens quiz.pdf.
                                Choose(d, pdf)
                            End If
                        End Sub
        f.ButtonItem_New.RaiseClick()
        Host.Pump(300)
        f.ButtonItem_Right.RaiseClick()
        Dim mark = lorvaDex.My.Resources.Resources.TEXT_MARK
        Dim log = Path.Combine(Host.Work, "eKitPath", "quiz.pdf.history.log")
        ' In the log the question's comma is a semicolon, the log itself being comma separated;
        ' the lists show the comma again.
        Assert.Contains("Q1,In short; which port does HTTPS use?,b,0,b," & mark & ",", File.ReadAllText(log))
        ' Taken once: the button shows the results again, and the test is retaken from there; then the history report, cleared.
        f.ButtonItem_SelfTest.RaiseClick()
        ' After the retake the log holds answer a with the not-marked text.
        Assert.Contains(",0,a," & lorvaDex.My.Resources.Resources.TEXT_MARK_NO & ",", File.ReadAllText(log))
        ' Closed without saving and opened again, the page's results are read back from the history.
        save = DialogResult.No
        f.GetFormDocument().Close()
        save = DialogResult.Yes
        ' Mono shows the same file dialog form again.
        seen.Clear()
        f.ButtonItem_New.RaiseClick()
        Host.Pump(300)
        f.ButtonItem_Right.RaiseClick()
        ' The page's results come back from the history, so SelfTest shows them as rows(3) and no
        ' quiz starts.
        f.ButtonItem_SelfTest.RaiseClick()
        ' Page 3's test (quiz_3.xml) joins page 2's in the history: opened again, neither page's test starts again.
        f.ButtonItem_Right.RaiseClick()
        save = DialogResult.No
        f.GetFormDocument().Close()
        save = DialogResult.Yes
        seen.Clear()
        f.ButtonItem_New.RaiseClick()
        Host.Pump(300)
        f.ButtonItem_Right.RaiseClick()
        f.ButtonItem_Right.RaiseClick()
        ' Five rows: the first result, its repeat, the retake, the read-back, and page 3's result.
        Assert.Equal(5, rows.Count)
        f.ButtonItem_ReportSelfTest.RaiseClick()
        ' The history report adds three more rows, 8 in all.
        Assert.Equal(8, rows.Count)
        ' The first result and the same result shown again by SelfTest.
        Assert.Equal(rows(0), rows(1))
        ' The history log keeps times to the second, so the Time column (the sixth) is left out.
        Dim noTime = Function(r As String) String.Join("|", r.Split("|"c).Where(Function(c, i) i <> 5))
        ' The retake's row and its read-back from the history agree once the time column is
        ' dropped.
        Assert.Equal(noTime(rows(2)), noTime(rows(3)))
        Assert.StartsWith("1|In short, which port does HTTPS use?|b|b|" & mark & "|", rows(0))
        Assert.StartsWith("1|In short, which port does HTTPS use?|a|b|" & lorvaDex.My.Resources.Resources.TEXT_MARK_NO & "|", rows(2))
        Assert.StartsWith("Q1|In short, which port does HTTPS use?|a|" & lorvaDex.My.Resources.Resources.TEXT_MARK_NO & "|", rows(6))
        Assert.StartsWith("Q3|Which port does SSH use?|a|" & lorvaDex.My.Resources.Resources.TEXT_MARK_NO & "|", rows(7))
        ' The report's Clear removed the history log.
        Assert.False(File.Exists(log))
        ' A picture question with two answer areas: two clicks in the first area find only one of them.
        Dim doc = f.GetFormDocument(), q = doc.PdfPageView1.PageNumber + 1
        ' The image's path ("eKitPath\areas.png") reaches Mono's GDI+ with its backslash, so the picture lies under both names.
        Using b As New Bitmap(80, 80)
            ' Both file names get the same 80 by 80 image, one with a leading backslash in the
            ' name.
            For Each name In {"areas.png", "\areas.png"}
                b.Save(Path.Combine(Host.Work, "eKitPath") & Path.DirectorySeparatorChar & name, Imaging.ImageFormat.Png)
            Next
        End Using
        ' One question of type 2 on this page, with two answer areas on the image.
        doc.exam_cnt(q) = 1 : doc.exam_type(q, 1) = 2 : doc.exam_anscount(q, 1) = 2 : doc.exam_imagefile(q, 1) = "areas.png"
        ' Each value is a label, "@" and a box: a is 0,0 to 20,20 and b is 40,40 to 60,60.
        doc.exam_selectvalue(q, 1, 1) = "a@0,0,20,20" : doc.exam_selectvalue(q, 1, 2) = "b@40,40,60,60"
        ' Built and shown directly on the document, without a page turn; Display_Item fills it
        ' from the arrays just set.
        Dim exam As New FormExam With {.frmDocumane = doc}
        exam.Display_Item()
        exam.Show()
        For Each p In {5, 10}
            ' The protected OnMouseDown is reached through Control by reflection; clicks at (5,5)
            ' and (10,10) both fall in area a, so b is never hit.
            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(exam.PictureBox1, {New MouseEventArgs(MouseButtons.Left, 1, p, p, 0)})
        Next
        exam.ButtonX2.PerformClick()
        ' The clicks are kept as "x,y" pairs joined with ";", and the answer is not counted as
        ' right.
        Assert.Equal("5,5;10,10", doc.exam_response_ans(q, 1))
        Assert.False(doc.exam_response_collect(q, 1))
        f.ButtonItem_CommentReport.RaiseClick()
        ' The comment report's page (Mono's browser control shows nothing).
        Assert.Equal(lorvaDex.My.Resources.Resources.TEXT_REPORT_TITLE & " - quiz.pdf", f.MdiChildren.OfType(Of FormWebBrowser)().Single().Text)
    End Sub
#End Region

#Region "Participants and cost"
    <Fact>
    Public Sub ParticipantsAndCost()
        ' A copy of the meeting config with viewer_admin added, so the client is the meeting's
        ' teacher.
        Host.Run(GetType(MeetingTests), NameOf(ParticipantsBody), New Dictionary(Of String, String)(Meeting) From {{"viewer_admin", "1"}})
    End Sub

    Public Shared Sub ParticipantsBody_Prepare(key As RegistryKey)
        SignInTeacher(key)
    End Sub

    Public Shared Sub ParticipantsBody(f As Form1)
        ' At the start the status shows the elapsed-time heading, and Timer3 keeps asking.
        Assert.StartsWith(lorvaDex.My.Resources.Resources.TEXT_HAED_ELAPSE, f.LabelItem_MeetingStatus.Text)
        Assert.True(f.Timer3.Enabled)
        ' Timer3 asks the server again.
        f.LabelItem_MeetingStatus.Text = ""
        f.Timer3.Interval = 200
        Wait(Function() f.LabelItem_MeetingStatus.Text <> "")
        Assert.StartsWith(lorvaDex.My.Resources.Resources.TEXT_HAED_ELAPSE, f.LabelItem_MeetingStatus.Text)
        ' A reply without the separator, such as an error text, is passed over and the polling goes on.
        Dim asked As Boolean = False
        ' A listener of the test's own answers each request with a text that has no separator;
        ' asked is set once a request carries mode=cost and stays set.
        Using Host.Listen(Function(r)
                              asked = asked Or r.Url.Query.Contains("mode=cost")
                              Return "Service unavailable"
                          End Function)
            Dim url = f.server_URL
            ' Pointed at the listener, without a trailing slash, until it has been asked, then set
            ' back; leaving Using stops the listener.
            f.server_URL = "http://127.0.0.1:18650"
            Wait(Function() asked)
            f.server_URL = url
        End Using
        f.LabelItem_MeetingStatus.Text = ""
        ' A new status after the bad reply shows the polling carried on.
        Wait(Function() f.LabelItem_MeetingStatus.Text <> "")
        Join(f, "S001")
        f.ButtonItem_UserList.RaiseClick()
        Dim list = Open(Of FormList)()
        ' Column 1 of the participant list holds the user IDs; the teacher and the joined student
        ' both appear.
        Dim ids = list.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToList()
        Assert.Contains("T001", ids)
        Assert.Contains("S001", ids)
    End Sub
#End Region

#Region "Screen share"
    <Fact>
    Public Sub TeacherSharesScreen()
        ' A VNC password, plus the address students reach from outside the room's network.
        Host.Run(GetType(MeetingTests), NameOf(TeacherSharesBody), New Dictionary(Of String, String)(Teacher) From {{"vnc_pass", "vncpw"}, {"vnc_global", "203.0.113.7"}})
    End Sub

    Public Shared Sub TeacherSharesBody_Prepare(key As RegistryKey)
        SignInTeacher(key)
    End Sub

    ' VNC goes out by UDP, and through the relay naming the address the students reach from outside (vnc_global); RDP's invitation through the relay.
    Public Shared Sub TeacherSharesBody(f As Form1)
        Join(f, "S001")
        ' Bound to the program's VNC port to catch its broadcasts, with a 5-second receive
        ' timeout.
        Using udp As New Net.Sockets.UdpClient(f.vnc_port)
            udp.Client.ReceiveTimeout = 5000
            f.ButtonItem_VNC.RaiseClick()
            ' The VNC server form is held in a private field, read by reflection.
            Dim server As FormVNCServer = GetType(Form1).GetField("formVNCServer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
            Assert.Equal("VNC server on", server.AxCSC_ServerXControl1.Text)
            ' The datagram names the teacher's own address, the password and the selected
            ' monitor's index.
            Assert.Equal("vnc-on," & f.my_ipaddr & ",vncpw," & f.ComboBoxItem_Monitor.SelectedIndex & ",R1,", Datagram(udp))
            ' Through the relay, the same message names the vnc_global address instead.
            Assert.Equal("vnc-on,203.0.113.7,vncpw," & f.ComboBoxItem_Monitor.SelectedIndex & ",R1,", Queue(f, "S001"))
            f.ButtonItem_VNC.RaiseClick()
            ' A second click stops sharing, disposes the server form and sends "vnc-off" both
            ' ways.
            Assert.True(server.IsDisposed)
            Assert.Equal("vnc-off,,R1,", Datagram(udp))
        End Using
        Assert.Equal("vnc-off,,R1,", Queue(f, "S001"))
        f.ButtonItem_RDP.RaiseClick()
        Assert.Matches("^rdo-on," & f.ComboBoxItem_Monitor.SelectedIndex & ",rdp://[^,]+,R1,$", Queue(f, "S001"))
        f.ButtonItem_RDP.RaiseClick()
        Assert.Equal("rdp-off,,R1,", Queue(f, "S001"))
    End Sub

    <Fact>
    Public Sub StudentViewsSharedScreen()
        Host.Run(GetType(MeetingTests), NameOf(StudentViewsBody))
    End Sub

    Public Shared Sub StudentViewsBody_Prepare(key As RegistryKey)
        SignInStudent(key)
    End Sub

    Public Shared Sub StudentViewsBody(f As Form1)
        Host.Pump(1500)
        Send(f, "T001", "vnc-on,10.0.0.9,vncpw,0,R1,")
        ' The viewer takes the host and password from the message and connects.
        Dim vnc = Wait(Function() Open(Of FormVNC)())
        Assert.Equal({"10.0.0.9", "vncpw"}, {vnc.AxCSC_ViewerXControl1.HostIP, vnc.AxCSC_ViewerXControl1.Password})
        Assert.True(vnc.AxCSC_ViewerXControl1.Connected)
        Send(f, "T001", "vnc-off,,R1,")
        ' Wait ends when the Boolean comes out True, once the viewer has closed.
        Wait(Function() Open(Of FormVNC)() Is Nothing)
        Send(f, "T001", "rdo-on,0,rdp://teacher/x,R1,")
        ' The RDP viewer's text carries the address from the message.
        Assert.Equal("RDP Viewer1: rdp://teacher/x", Wait(Function() Open(Of FormRDP)()).AxRDPViewer1.Text)
        Send(f, "T001", "rdp-off,,R1,")
        Wait(Function() Open(Of FormRDP)() Is Nothing)
    End Sub
    ' A meeting member outside the room's network reaches the shared screen through the tunnel client started with the program.
    <Fact>
    Public Sub StudentViewsScreenThroughTunnel()
        ' Meeting config with the outside address on this machine and two ports: the outside one,
        ' 18762, and the local one the tunnel opens, 18761.
        Host.Run(GetType(MeetingTests), NameOf(VncTunnelBody), New Dictionary(Of String, String)(Meeting) From {{"vnc_global", "127.0.0.1"}, {"vnc_global_port", "18762"}, {"vnc_local_port", "18761"}})
    End Sub

    Public Shared Sub VncTunnelBody_Prepare(key As RegistryKey)
        ' Prepended to PATH so the child's program finds htc.exe by name.
        SignInStudent(key)
        ' htc.exe lies beside the program, which starts it by name.
        Environment.SetEnvironmentVariable("PATH", AppDomain.CurrentDomain.BaseDirectory & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Public Shared Sub VncTunnelBody(f As Form1)
        ' The tunnel process is found by the ID the program keeps in a private field; Single fails
        ' when none matches.
        Dim htc = Process.GetProcessesByName("htc").Single(Function(p) p.Id = CInt(GetType(Form1).GetField("pid_vnc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
        Try
            Send(f, "T001", "vnc-on,127.0.0.1,vncpw,0,R1,")
            ' The viewer connects to the tunnel's local port, not to the address in the message.
            Assert.Equal("VNC localhost:18761", Wait(Function() Open(Of FormVNC)()).AxCSC_ViewerXControl1.Text)
            ' A listener plays the outside end on 18762; one byte written into 18761 must come out
            ' there.
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 18762)
            l.Start()
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", 18761), s = l.AcceptTcpClient()
                    c.GetStream().Write({42}, 0, 1)
                    Assert.Equal(42, s.GetStream().ReadByte())
                End Using
            Finally
                l.Stop()
            End Try
        Finally
            ' Killed in every case so no tunnel process outlives the test.
            htc.Kill()
        End Try
    End Sub
#End Region

#Region "Virtual lab"
    <Fact>
    Public Sub LabStartsAndStops()
        Host.Run(GetType(MeetingTests), NameOf(LabBody), Meeting)
    End Sub

    Public Shared Sub LabBody_Prepare(key As RegistryKey)
        SignInStudent(key)
    End Sub

    ' The server names the lab host of seat "*"; Ctrl+Alt+Del and paste go to the active lab window.
    Public Shared Sub LabBody(f As Form1)
        f.ButtonItem_LabStart1.RaiseClick()
        Dim lab = f.MdiChildren.OfType(Of FormVLAB)().Single()
        Assert.Equal("Network Lab", lab.Text)
        Assert.Equal("VNC 127.0.0.1:5902", lab.AxCSC_ViewerXControl1.Text)
        Assert.Equal("labpass", lab.AxCSC_ViewerXControl1.Password)
        ' And checks both buttons; Stop and Ctrl+Alt+Del are enabled only while a lab runs.
        Assert.True(f.ButtonItem_LabStop1.Enabled And f.ButtonItem_LabCAD.Enabled)
        ' The lab commands act on the active lab window.
        lab.Activate()
        f.ButtonItem_LabCAD.RaiseClick()
        Clipboard.SetText("ls -l")
        f.ButtonItem_Lab_Past.RaiseClick()
        ' The status line reports the clipboard paste.
        Assert.Equal(lorvaDex.My.Resources.Resources.MSG_CLIPBOARD, f.LabelItem_Status.Text)
        f.ButtonItem_LabStop1.RaiseClick()
        Assert.Empty(f.MdiChildren.OfType(Of FormVLAB)())
        Assert.True(f.ButtonItem_LabStart1.Enabled)
    End Sub

    <Fact>
    Public Sub LabThroughTunnel()
        Host.Run(GetType(MeetingTests), NameOf(TunnelBody), Meeting)
    End Sub

    Public Shared Sub TunnelBody_Prepare(key As RegistryKey)
        SignInStudent(key)
        key.SetValue("HTTPTunnel", "True")
        key.SetValue("HTTPTunnelPort", "18763")
        ' htc.exe lies beside the program, which starts it by name.
        Environment.SetEnvironmentVariable("PATH", AppDomain.CurrentDomain.BaseDirectory & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ' The tunnel client forwards the local port to the host the server names; Stop ends it.
    Public Shared Sub TunnelBody(f As Form1)
        ' IDs of tunnel processes already running, so that the one this start adds can be told
        ' apart.
        Dim others = Process.GetProcessesByName("htc").Select(Function(p) p.Id).ToList()
        f.ButtonItem_LabStart1.RaiseClick()
        Dim lab = f.MdiChildren.OfType(Of FormVLAB)().Single()
        ' With HTTPTunnel on, the viewer connects to the tunnel port from the registry.
        Assert.Equal("VNC localhost:18763", lab.AxCSC_ViewerXControl1.Text)
        Dim htc = Process.GetProcessesByName("htc").Single(Function(p) Not others.Contains(p.Id))
        ' Listens on 5902, the port the server names for the lab host, to receive what the tunnel
        ' forwards.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 5902)
        l.Start()
        Try
            Using c As New Net.Sockets.TcpClient("127.0.0.1", 18763), s = l.AcceptTcpClient()
                c.GetStream().Write({42}, 0, 1)
                Assert.Equal(42, s.GetStream().ReadByte())
            End Using
            f.ButtonItem_LabStop1.RaiseClick()
            ' Stop must end the tunnel within 3 seconds.
            Assert.True(htc.WaitForExit(3000))
        Finally
            l.Stop()
            If Not htc.HasExited Then htc.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub LabTunnelNeedsLogin()
        ' No server and no sign-in, with the tunnel on.
        Host.Run(GetType(MeetingTests), NameOf(LabLoginBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}})
    End Sub

    Public Shared Sub LabLoginBody_Prepare(key As RegistryKey)
        key.SetValue("HTTPTunnel", "True")
    End Sub

    Public Shared Sub LabLoginBody(f As Form1)
        said.Clear()
        ' A null act with Form: message boxes are recorded and answered Yes.
        Answer(Of Form)(Nothing)
        f.ButtonItem_LabStart1.RaiseClick()
        ' Starting a tunnelled lab without a login shows exactly one message, asking for it.
        Assert.Equal(lorvaDex.My.Resources.Resources.MSG_LOGIN_REQUIRED, said.Single())
    End Sub
#End Region

#Region "News and voice meeting"
    <Fact>
    Public Sub NewsAndVoiceMeeting()
        ' The feed is read from a local file through its file URI.
        Host.Run(GetType(MeetingTests), NameOf(NewsBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing},
                 {"rss_url", New Uri(Path.Combine(Host.Root, "tests", "data", "news.xml")).AbsoluteUri}})
    End Sub

    Public Shared Sub NewsBody_Prepare(key As RegistryKey)
        ' "0" keeps the news from opening at the start, which the first check relies on.
        key.SetValue("RSSShow", "0")
        key.SetValue("voicemeeting_url", Host.ServerUrl & "voice")
    End Sub

    ' Opening the news remembers to show it at the next start, in the key the start reads.
    Public Shared Sub NewsBody(f As Form1)
        Assert.Null(Open(Of FormRSS)())
        f.ButtonItem_RSS.RaiseClick()
        ' The probe gives the news window only once its list has items; with no window the ?.
        ' comparison gives Nothing, which If treats as False.
        Dim rss = Wait(Function() If(Open(Of FormRSS)()?.ListView1.Items.Count > 0, Open(Of FormRSS)(), Nothing))
        ' Column 1 of the list holds the item titles, newest first.
        Assert.Equal({"Newer", "Older"}, rss.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray())
        rss.ListView1.Items(1).Selected = True
        ' Selecting an item shows its title, text and link, one per line.
        Assert.Equal("Older" & vbCrLf & "Old news" & vbCrLf & "http://news.example/1", rss.TextBox1.Text)
        ' Opening the news by hand set RSSShow to "1" in the key the start reads.
        Assert.Equal("1", Registry.CurrentUser.OpenSubKey(Host.RegistryPath).GetValue("RSSShow"))
        f.ButtonItem_VoiceMeeting.RaiseClick()
        ' Mono's browser control takes the address and shows nothing.
        Assert.True(Open(Of FormVoiceMeeting)().Visible)
    End Sub
    ' The news opens by itself at the start (RSSShow); a feed that cannot be read is told.
    <Fact>
    Public Sub NewsAtStartUnreadable()
        Host.Run(GetType(MeetingTests), NameOf(NewsMissingBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing},
                 {"rss_url", New Uri(Path.Combine(Host.Root, "tests", "data", "missing.xml")).AbsoluteUri}})
    End Sub

    Public Shared Sub NewsMissingBody_Prepare(key As RegistryKey)
        ' Set up in _Prepare, not in the body, because the unreadable feed is reported while the
        ' program is still starting.
        said.Clear()
        Answer(Of Form)(Nothing)
    End Sub

    Public Shared Sub NewsMissingBody(f As Form1)
        Host.Pump(500)
        ' Exactly one message, and the news window opens with an empty list.
        Assert.StartsWith(lorvaDex.My.Resources.Resources.MSG_NORSS, said.Single())
        Assert.Empty(Open(Of FormRSS)().ListView1.Items)
    End Sub
#End Region

#Region "Screen capture"
    <Fact>
    Public Sub ScreenCaptureByButtonAndHotKey()
        Host.Run(GetType(MeetingTests), NameOf(CaptureBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"server_url", Nothing}})
    End Sub

    Public Shared Sub CaptureBody_Prepare(key As RegistryKey)
        ' The hot key and mode are read at the start, so they go into the registry before it.
        key.SetValue("ScreenCaptureKey", "ALT+F12")
        key.SetValue("ScreenCaptureMode", "3")
    End Sub

    Public Shared Sub CaptureBody(f As Form1)
        Dim folder = Path.Combine(Host.Work, "ScreenCapturePath")
        ' The capture folder as the options take it, without a separator at its end.
        Answer(Of FormOption)(Sub(d)
                                  d.Controls.Find("TextBoxDropDown_ImgPath", True)(0).Text = folder
                                  CType(d.Controls.Find("Button1", True)(0), Button).PerformClick()
                              End Sub)
        f.ButtonItem_Option.RaiseClick()
        f.ButtonItem_ScreenShot.RaiseClick()
        ' The capture button writes exactly one "capture*.png" into the folder, the same size as
        ' the main window's bounds.
        Dim shot = Directory.GetFiles(folder, "capture*.png").Single()
        Using b As New Bitmap(shot)
            Assert.Equal(f.Bounds.Size, b.Size)
        End Using
        File.Delete(shot)
        ' WM_HOTKEY with the registered key in LParam.
        Dim m = Message.Create(f.Handle, &H312, IntPtr.Zero, New IntPtr((Keys.F12 << 16) Or Form1.KeyModifiers.Alt))
        ' Form's protected WndProc is called by reflection with the message, as if the system had
        ' sent it.
        GetType(Form).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {m})
        ' The earlier capture was deleted, so the hot key's picture is the only file.
        Assert.Single(Directory.GetFiles(folder, "capture*.png"))
        ' No capture folder: the error is told.
        Directory.Delete(folder, True)
        said.Clear()
        Answer(Of Form)(Nothing)
        f.ButtonItem_ScreenShot.RaiseClick()
        Assert.StartsWith(lorvaDex.My.Resources.Resources.MSG_CAPTURE_ERR, said.Single())
    End Sub
#End Region

End Class
