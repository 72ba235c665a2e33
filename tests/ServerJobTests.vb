Imports Microsoft.Win32

''' <summary>The start-up and the jobs that talk to the server, through the server stand-in.</summary>
<Collection("program")>
Public Class ServerJobTests

    Shared ReadOnly busy As New HashSet(Of Form)
    Shared ReadOnly script As New Queue(Of Action(Of lorvaDex.DialogLogin))
    Shared ReadOnly seen As New List(Of Object)
    Shared ReadOnly said As New List(Of String)
    Shared ReadOnly Meeting As New Dictionary(Of String, String) From {{"configserver_url", Host.ServerUrl & "meeting"}}
    ' A plain course server (type 0) with no course at the start: OpenSrv and List are shown.
    Shared ReadOnly Plain As New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}}

    ' Clicks b once per showing of d, posted: a dialog that the click opens is answered meanwhile.
    Shared Sub Press(d As Form, b As Control)
        If busy.Add(d) Then d.BeginInvoke(Sub()
                                              Try
                                                  If TypeOf b Is Button Then CType(b, Button).PerformClick() Else GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
                                              Finally
                                                  busy.Remove(d)
                                              End Try
                                          End Sub)
    End Sub

    ' Posts a REST call to the server stand-in as the program does; returns its answer.
    Shared Function Rest(mode As String, ParamArray kv() As String) As String
        Dim x As New XElement("XMLData")
        For i = 0 To kv.Length - 2 Step 2
            x.Add(New XElement(kv(i), kv(i + 1)))
        Next
        Using c As New Net.WebClient()
            Return Text.Encoding.UTF8.GetString(c.UploadValues(Host.ServerUrl & "ivserver/RestViewer.php?mode=" & mode, New Specialized.NameValueCollection From {{"xml", x.ToString()}}))
        End Using
    End Function

    ' Chooses file in a file dialog.
    Shared Sub PickFile(d As Form, file As String)
        d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        Press(d, CType(d.AcceptButton, Button))
    End Sub

    ' Answers the sign-in dialogs (Dialog1, then DialogLogin as who), the server choice, the lists (the row pick), the
    ' enrolment (enter) and message boxes (Yes or OK, their text kept in said); cancels any other dialog.
    Shared Sub SignIn(d As Form, who As String, Optional pick As String = "C001")
        If TypeOf d Is lorvaDex.DialogServer Then
            CType(d, lorvaDex.DialogServer).ListBox1.SelectedIndex = 0
            d.DialogResult = DialogResult.OK
        ElseIf TypeOf d Is lorvaDex.Dialog1 Then
            Dim s = CType(d, lorvaDex.Dialog1)
            s.TextBox_Email.Text = who
            Press(d, s.ButtonX_OK)
        ElseIf TypeOf d Is lorvaDex.DialogLogin Then
            Dim l = CType(d, lorvaDex.DialogLogin)
            l.TextBox_LoginID.Text = who
            l.TextBox_Password.Text = who
            Press(d, l.Button1)
        ElseIf TypeOf d Is lorvaDex.FormServerList Then
            Dim row = CType(d, lorvaDex.FormServerList).ListViewEx1.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = pick OrElse i.SubItems(1).Text = pick)
            If row Is Nothing Then
                d.DialogResult = DialogResult.Cancel
            Else
                row.Selected = True
                Press(d, CType(d, lorvaDex.FormServerList).ButtonX_OK)
            End If
        ElseIf TypeOf d Is lorvaDex.DialogCourse Then
            Dim l = CType(d, lorvaDex.DialogCourse).ListViewEx1
            l.Items.Cast(Of ListViewItem).First(Function(i) i.Text = pick).Selected = True
            Press(d, l)
        ElseIf TypeOf d Is lorvaDex.DialogEnroll Then
            Dim n = CType(d, lorvaDex.DialogEnroll)
            Press(d, If(n.Button_Enter.Enabled, n.Button_Enter, n.Button_Cancel))
        ElseIf d.GetType().Name = "MessageBoxForm" Then
            If Not busy.Contains(d) Then said.Add(CStr(d.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(d)))
            Press(d, d.Controls.OfType(Of Button).OrderBy(Function(b) If(b.Text = "Yes", 0, 1)).First())
        Else
            d.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ' The course kit chosen after the login downloads, unzips into the kit folder and opens; the enrolment is recorded, and the exit withdraws it.
    <Fact>
    Public Sub CourseKitOpensAtStart()
        Host.Run(GetType(ServerJobTests), NameOf(CourseKitOpensAtStartBody))
        Dim att = File.ReadAllText(Path.Combine(Host.ServerData(), "store", "attendance.txt"))
        Assert.Contains("S001,C001,101," & Today.ToString("yyyy/MM/dd") & ",1,", att)
        Assert.Contains("S001,C001,101," & Today.ToString("yyyy/MM/dd") & ",2,", att)
        ' A kit the server fails to send (a document listed twice) is reported, and the start opens nothing.
        Dim index = Path.Combine(Host.ServerData(), "docs", "C003", "index.txt"), kept = File.ReadAllText(index)
        File.AppendAllText(index, kept)
        Try
            Host.Run(GetType(ServerJobTests), NameOf(KitNotSentBody))
        Finally
            File.WriteAllText(index, kept)
        End Try
    End Sub

    Public Shared Sub KitNotSentBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student1", "C003")
    End Sub

    Public Shared Sub KitNotSentBody(f As lorvaDex.Form1)
        Assert.Single(said)
        Assert.Empty(f.MdiChildren)
    End Sub

    Public Shared Sub CourseKitOpensAtStartBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student1")
    End Sub

    Public Shared Sub CourseKitOpensAtStartBody(f As lorvaDex.Form1)
        Assert.Equal("C001", f.g_courseid)
        Assert.Equal({"Introduction", "Slides"}, f.MdiChildren.Select(Function(c) c.Text).OrderBy(Function(t) t).ToArray())
        Assert.True(File.Exists(Path.Combine(Host.Work, "eKitPath", "C001", "intro.pdf")))
        Assert.Equal({"intro.pdf,Introduction", "slides.pdf,Slides"}, File.ReadAllLines(Path.Combine(Path.GetTempPath(), f.username_64, "course.tmp")).Select(Function(l) l.Substring(l.IndexOf(","c) + 1)))
        Host.OnDialog = Sub(d) Press(d, CType(d, lorvaDex.DialogEnroll).Button_Exit)
        f.ButtonItem_Exit.RaiseClick()
    End Sub

    ' An unhandled error (Help under Mono, passed on as the message loop does) ends the program through its error handler, which keeps, as the normal close does,
    ' the course's kit files opened in place and a PDF opened with New.
    <Fact>
    Public Sub ErrorKeepsOwnFiles()
        Host.Run(GetType(ServerJobTests), NameOf(ErrorKeepsOwnFilesBody))
    End Sub

    Public Shared Sub ErrorKeepsOwnFilesBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student1")
    End Sub

    Public Shared Sub ErrorKeepsOwnFilesBody(f As lorvaDex.Form1)
        Dim own = Path.Combine(Host.Work, "own.pdf"), kit = Path.Combine(Host.Work, "eKitPath", "C001")
        File.Copy(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C002", "agenda.pdf"), own)
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then PickFile(d, own) Else SignIn(d, "student1")
                        End Sub
        f.ButtonItem_New.RaiseClick()
        Assert.Contains(own, f.g_tempfiles.Cast(Of String))
        Application.OnThreadException(Assert.Throws(Of ComponentModel.Win32Exception)(Sub() f.ButtonItem_Help.RaiseClick()))
        Assert.StartsWith("例外が発生しました", said.Last())
        Assert.True(File.Exists(own))
        Assert.True(File.Exists(Path.Combine(kit, "intro.pdf")) And File.Exists(Path.Combine(kit, "slides.pdf")))
    End Sub

    ' The meeting chosen at the start opens; Connect logs out and closes it, Connect again logs in and reopens it.
    <Fact>
    Public Sub ConnectLogsOutAndIn()
        Host.Run(GetType(ServerJobTests), NameOf(ConnectLogsOutAndInBody), Meeting)
    End Sub

    Public Shared Sub ConnectLogsOutAndInBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student2", "C002")
    End Sub

    Public Shared Sub ConnectLogsOutAndInBody(f As lorvaDex.Form1)
        Assert.Equal(lorvaDex.My.Resources.Resources.TEXT_MEETING, f.RibbonTabItem_Admin.Text)
        Assert.Equal({"S002", "C002", "R2"}, {f.g_iesUserID, f.g_courseid, f.my_room})
        Assert.Equal("Agenda", f.MdiChildren.Single().Text)
        f.ButtonItem_Connect.RaiseClick()
        Assert.False(f.g_iesSucess)
        Assert.Empty(f.MdiChildren)
        ' A double-click on the course list with no row selected leaves the dialog open.
        Dim emptyClick As Exception = Nothing, tried As Boolean = False
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.DialogCourse AndAlso Not tried Then
                                tried = True
                                CType(d, lorvaDex.DialogCourse).ListViewEx1.SelectedItems.Clear()
                                Try
                                    GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(CType(d, lorvaDex.DialogCourse).ListViewEx1, {EventArgs.Empty})
                                Catch ex As Reflection.TargetInvocationException
                                    emptyClick = ex.InnerException
                                End Try
                            End If
                            SignIn(d, "student2", "C002")
                        End Sub
        f.ButtonItem_Connect.RaiseClick()
        Assert.True(tried)
        Assert.Null(emptyClick)
        Assert.True(f.g_iesSucess)
        Assert.Equal("Agenda", f.MdiChildren.Single().Text)
    End Sub

    ' After a meeting start with its start page, Exit leaves the meeting on the server, keeps the window place in the key the start reads, and deletes course.tmp and the autosaved copy.
    <Fact>
    Public Sub ExitLeavesAndKeepsState()
        Host.Run(GetType(ServerJobTests), NameOf(ExitLeavesAndKeepsStateBody), New Dictionary(Of String, String)(Meeting) From {{"startpage_url", Host.ServerUrl & "start.html"}})
        Assert.Equal("false", Rest("isjoin", "UserID", "S001", "CourseID", "C002", "RoomID", "R2"))
    End Sub

    Public Shared Sub ExitLeavesAndKeepsStateBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student1", "C002")
    End Sub

    Public Shared Sub ExitLeavesAndKeepsStateBody(f As lorvaDex.Form1)
        Dim tmp = Path.Combine(Path.GetTempPath(), f.username_64, "course.tmp")
        Assert.IsType(Of lorvaDex.FormWebBrowser)(f.MdiChildren(0))
        Assert.True(File.Exists(tmp))
        Assert.Equal("true", Rest("isjoin", "UserID", "S001", "CourseID", "C002", "RoomID", "R2"))
        Dim doc = f.MdiChildren.OfType(Of lorvaDex.FormDocument).Single()
        doc.RichTextBox1.Text = "autosaved"
        doc.Timer1.Interval = 50
        Host.Pump(300)
        Assert.NotEmpty(Directory.GetFiles(Path.GetDirectoryName(tmp), "*.sav"))
        f.WindowState = FormWindowState.Normal
        f.Left = 37
        f.ButtonItem_Exit.RaiseClick()
        Assert.False(File.Exists(tmp))
        Assert.Empty(Directory.GetFiles(Path.GetDirectoryName(tmp), "*.sav"))
        Using key = Registry.CurrentUser.OpenSubKey(Host.RegistryPath)
            Assert.Equal(37, key.GetValue("Left"))
        End Using
    End Sub

    ' Save stores the page note on the server and Share brings it back (replacing the newer annotation, as DialogSync was told); on a plain server a student's List
    ' shows the course provider's public set and restores it into the same course document.
    <Fact>
    Public Sub SavedNoteComesBackFromServer()
        Host.Run(GetType(ServerJobTests), NameOf(SavedNoteComesBackFromServerBody))
        Assert.Contains("Check the cable", File.ReadAllText(Directory.GetFiles(Path.Combine(Host.ServerData(), "store", "T001", "C001")).Single()))
        Host.Run(GetType(ServerJobTests), NameOf(TeacherNoteReachesStudentBody), Plain)
    End Sub

    Public Shared Sub TeacherNoteReachesStudentBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student1")
    End Sub

    Public Shared Sub TeacherNoteReachesStudentBody(f As lorvaDex.Form1)
        f.ButtonItem_OpenSrv.RaiseClick()
        Dim doc = CType(f.MdiChildren.First(Function(c) c.Text = "Introduction"), lorvaDex.FormDocument)
        doc.Activate()
        Host.OnDialog = Sub(d)
                            Dim l = CType(d, lorvaDex.FormServerList)
                            If l.node_UserID IsNot Nothing AndAlso busy.Add(d) Then
                                l.ListViewEx1.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(5).Text = "Teacher Tanaka").Selected = True
                                l.ToolStripMenuItem_Restore.PerformClick()
                                busy.Remove(d)
                            End If
                            d.DialogResult = DialogResult.Cancel
                        End Sub
        f.ButtonItem_List.RaiseClick()
        Assert.Equal("Check the cable", doc.notes_text(0))
    End Sub

    Public Shared Sub SavedNoteComesBackFromServerBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "teacher")
    End Sub

    Public Shared Sub SavedNoteComesBackFromServerBody(f As lorvaDex.Form1)
        Dim doc = CType(f.ActiveMdiChild, lorvaDex.FormDocument)
        doc.RichTextBox1.Text = "Check the cable"
        f.ButtonItem_Save.RaiseClick()
        doc.RichTextBox1.Text = ""
        doc.notes_text(0) = ""
        doc.PdfDocument1.Pages(0).Annotations.Add(New O2S.Components.PDFView4NET.Annotations.PDFTextAnnotation With {.Author = "Teacher Tanaka"})
        Host.OnDialog = Sub(d)
                            Dim k = CType(d, lorvaDex.DialogSync)
                            k.CheckBoxX1.Checked = False
                            Press(d, k.ButtonX_OK)
                        End Sub
        f.ButtonItem_Share.RaiseClick()
        Assert.Equal("Check the cable", doc.RichTextBox1.Text)
        Assert.Empty(doc.PdfDocument1.Pages(0).Annotations)
    End Sub

    ' On a plain server, after a start without login, RefDoc logs in and opens the one document picked; OpenSrv opens
    ' another course's kit. In a meeting, RefDoc adds the picked document.
    <Fact>
    Public Sub ServerDocumentsDownload()
        Host.Run(GetType(ServerJobTests), NameOf(ServerDocumentsDownloadBody), Plain)
        Host.Run(GetType(ServerJobTests), NameOf(MeetingReferenceOpensBody), Meeting)
        Assert.Contains(Directory.GetFiles(Path.Combine(Host.ServerData(), "store", "S002", "C002")), Function(p) File.ReadAllText(p).Contains("Meeting note"))
    End Sub

    Public Shared Sub MeetingReferenceOpensBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student2", "C002")
    End Sub

    ' A meeting's RefDoc downloads the picked document of another course from the document server.
    Public Shared Sub MeetingReferenceOpensBody(f As lorvaDex.Form1)
        Host.OnDialog = Sub(d) SignIn(d, "student2", "Safety Rules")
        f.ButtonItem_RefDoc.RaiseClick()
        Assert.Equal({"Agenda", "Safety Rules"}, f.MdiChildren.Select(Function(c) c.Text).OrderBy(Function(t) t).ToArray())
        ' A whole course with a zipped document (C001's Slides); the meeting's next save stays with its course.
        Host.OnDialog = Sub(d) SignIn(d, "student2", "C001")
        f.ButtonItem_RefDoc.RaiseClick()
        Assert.Equal({"Agenda", "Introduction", "Safety Rules", "Slides"}, f.MdiChildren.Select(Function(c) c.Text).OrderBy(Function(t) t).ToArray())
        Dim agenda = CType(f.MdiChildren.First(Function(c) c.Text = "Agenda"), lorvaDex.FormDocument)
        agenda.Activate()
        agenda.RichTextBox1.Text = "Meeting note"
        f.ButtonItem_Save.RaiseClick()
    End Sub

    Public Shared Sub ServerDocumentsDownloadBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) d.DialogResult = DialogResult.Cancel
    End Sub

    Public Shared Sub ServerDocumentsDownloadBody(f As lorvaDex.Form1)
        Assert.False(f.g_iesSucess)
        Host.OnDialog = Sub(d) SignIn(d, "student2", "Slides")
        f.ButtonItem_RefDoc.RaiseClick()
        Assert.Equal("Slides", f.MdiChildren.Single().Text)
        Host.OnDialog = Sub(d) SignIn(d, "student2", "C003")
        f.ButtonItem_OpenSrv.RaiseClick()
        Assert.Equal("C003", f.g_courseid)
        Assert.Contains("Safety Rules", f.MdiChildren.Select(Function(c) c.Text))
        Assert.True(File.Exists(Path.Combine(Host.Work, "eKitPath", "C003", "safety.pdf")))
    End Sub

    ' The course provider adds a document to the meeting (it opens, joins the course on the server and the recovery list); Reload opens the meeting again with it, the autosaved copies gone.
    <Fact>
    Public Sub AddedDocumentJoinsMeeting()
        Host.Run(GetType(ServerJobTests), NameOf(AddedDocumentJoinsMeetingBody), Meeting)
        ' C001's document list is left as it was.
        Dim index = Path.Combine(Host.ServerData(), "docs", "C001", "index.txt"), kept = File.ReadAllText(index)
        Try
            Host.Run(GetType(ServerJobTests), NameOf(AddedDocumentAskedAsListedBody), New Dictionary(Of String, String)(Meeting) From {{"localpdf_path", "localpdf"}})
        Finally
            File.WriteAllText(index, kept)
        End Try
        Dim asked = File.ReadAllText(Path.Combine(Host.ServerData(), "asked.txt"))
        Assert.Contains("GET /member/C001/plain.pdf", asked)
        Assert.Contains("GET /member/C001/packed.zip", asked)
    End Sub

    Public Shared Sub AddedDocumentAskedAsListedBody_Prepare(key As RegistryKey)
        Directory.CreateDirectory(Path.Combine(Host.Work, "localpdf"))
        Host.OnDialog = Sub(d) SignIn(d, "teacher")
    End Sub

    ' In C001, whose Slides are zipped, each added document is asked for as it is listed: a plain PDF as .pdf, and with a
    ' whiteboard open, a document the server lists as zipped as .zip. Each one downloaded is kept in the local PDF folder, unpacked.
    Public Shared Sub AddedDocumentAskedAsListedBody(f As lorvaDex.Form1)
        Dim pick = Path.Combine(Host.Work, "plain.pdf")
        File.Copy(Path.Combine(Host.Root, "tests", "data", "book.pdf"), pick)
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then PickFile(d, pick) Else SignIn(d, "teacher")
                        End Sub
        f.ButtonItem_AddDoc.RaiseClick()
        f.ButtonItem_NewWhitePage.RaiseClick()
        pick = Path.Combine(Host.Work, "packed.pdf")
        File.Copy(Path.Combine(Host.Root, "tests", "data", "book.pdf"), pick)
        File.AppendAllText(Path.Combine(Environment.GetEnvironmentVariable("SERVER_DATA"), "docs", "C001", "index.txt"), "packed.pdf,Packed,,true" & vbLf)
        f.ButtonItem_AddDoc.RaiseClick()
        Assert.Equal({"Introduction", "Slides", "plain.pdf", lorvaDex.My.Resources.Resources.TEXT_WHITEBOARD, "Packed"}, f.MdiChildren.Select(Function(c) c.Text).ToArray())
        Assert.Equal(File.ReadAllBytes(pick), File.ReadAllBytes(Path.Combine(Host.Work, "localpdf", "packed.pdf")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C001", "slides.pdf")), File.ReadAllBytes(Path.Combine(Host.Work, "localpdf", "slides.pdf")))
    End Sub

    Public Shared Sub AddedDocumentJoinsMeetingBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "teacher", "C003")
    End Sub

    Public Shared Sub AddedDocumentJoinsMeetingBody(f As lorvaDex.Form1)
        Dim extra = Path.Combine(Host.Work, "extra.pdf")
        File.Copy(Directory.GetFiles(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C002"), "*.pdf")(0), extra)
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then PickFile(d, extra) Else SignIn(d, "teacher", "C003")
                        End Sub
        f.ButtonItem_AddDoc.RaiseClick()
        Assert.Equal({"extra.pdf", "Safety Rules"}, f.MdiChildren.Select(Function(c) c.Text).OrderBy(Function(t) t).ToArray())
        Assert.Equal(2, File.ReadAllLines(Path.Combine(Path.GetTempPath(), f.username_64, "course.tmp")).Length)
        For Each doc In f.MdiChildren.OfType(Of lorvaDex.FormDocument)()
            doc.RichTextBox1.Text = "autosaved"
            doc.Timer1.Interval = 50
        Next
        Host.Pump(300)
        Dim saved = Directory.GetFiles(Path.Combine(Path.GetTempPath(), f.username_64), "*.sav").Concat(Directory.GetFiles(Path.Combine(Path.GetTempPath(), f.username_64), "*.note")).ToArray()
        Assert.Equal(4, saved.Length)
        f.ButtonItem_ReloadDoc.RaiseClick()
        Assert.Equal({"extra.pdf", "Safety Rules"}, f.MdiChildren.Select(Function(c) c.Text).OrderBy(Function(t) t).ToArray())
        Assert.DoesNotContain(saved, AddressOf File.Exists)
    End Sub

    ' The on-demand print order, priced for colour two pages a sheet, needs a postcode; it zips the open documents and
    ' uploads them with the address; the payment page follows.
    <Fact>
    Public Sub PrintOrderUploads()
        Host.Run(GetType(ServerJobTests), NameOf(PrintOrderUploadsBody))
        Dim order = Path.Combine(Host.ServerData(), "print", "000001")
        Assert.Contains("<Dist_Zip>100-0001</Dist_Zip>", File.ReadAllText(order & ".xml"))
        Assert.Contains("<TotalAmount>530</TotalAmount>", File.ReadAllText(order & ".xml"))
        Assert.Contains("slides.pdf", File.ReadAllText(order & ".zip"))
        Assert.DoesNotContain("stale.pdf", File.ReadAllText(order & ".zip"))
    End Sub

    Public Shared Sub PrintOrderUploadsBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student2")
    End Sub

    Public Shared Sub PrintOrderUploadsBody(f As lorvaDex.Form1)
        Dim paid As Boolean
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.FormOnPrint Then
                                Dim p = CType(d, lorvaDex.FormOnPrint)
                                If busy.Contains(d) Then Return
                                p.CheckBoxX_Color.Checked = True
                                p.CheckBox_Page2.Checked = True
                                p.TextBoxX_Zip.Text = If(said.Count = 0, "", "100-0001")
                                p.TextBoxX_Addr1.Text = "1 Main St"
                                p.TextBoxX_Tel.Text = "03-0000"
                                p.DateTimeInput_Deliver.Value = Today.AddDays(3)
                                Press(d, p.ButtonX1)
                            Else
                                paid = paid OrElse TypeOf d Is lorvaDex.FormWebBrowser
                                SignIn(d, "student2")
                            End If
                        End Sub
        ' A file left in the order folder by an earlier order that failed is not sent with this one.
        Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), f.username_64, "ondemand"))
        File.WriteAllText(Path.Combine(Path.GetTempPath(), f.username_64, "ondemand", "stale.pdf"), "old order")
        f.ButtonItem_OnDemandPrint.RaiseClick()
        Assert.True(paid)
        Assert.StartsWith("郵便番号", said(0))
    End Sub

    ' From a kit folder (doc_url "cddrive"): the encrypted .iekit in CDPath is unpacked, its course file read, the
    ' user's name asked (Dialog1) and each eKit opened in its tab.
    <Fact>
    Public Sub KitFolderLoadsCourse()
        Host.Run(GetType(ServerJobTests), NameOf(KitFolderLoadsCourseBody), New Dictionary(Of String, String) From {{"doc_url", "cddrive"}, {"autoconfig", "0"}})
    End Sub

    Public Shared Sub KitFolderLoadsCourseBody_Prepare(key As RegistryKey)
        Dim content = Path.Combine(Host.Work, "kit"), zip = Path.Combine(Host.Work, "kit.zip")
        Directory.CreateDirectory(content)
        File.Copy(Path.Combine(Host.Root, "tests", "data", "book.pdf"), Path.Combine(content, "book.pdf"))
        File.WriteAllText(Path.Combine(content, "C900.xml"), "<telnoNor_Course name=""Kit course""><telnoNor_eKit file=""book.pdf"" name=""Book"" default=""true""/></telnoNor_Course>")
        IO.Compression.ZipFile.CreateFromDirectory(content, zip)
        ' Encrypted as DecryptFile reads it: DES, with key and IV both made from the course file key.
        Dim keyBytes = CType(GetType(lorvaDex.Form1).GetMethod("ResizeBytesArray", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {Text.Encoding.UTF8.GetBytes("YOUR_COURSE_FILE_KEY"), 8}), Byte())
        Using des As New Security.Cryptography.DESCryptoServiceProvider With {.Key = keyBytes, .IV = keyBytes},
              kit As New Security.Cryptography.CryptoStream(File.Create(Path.Combine(Host.Work, "CDPath", "C900.iekit")), des.CreateEncryptor(), Security.Cryptography.CryptoStreamMode.Write)
            Dim data = File.ReadAllBytes(zip)
            kit.Write(data, 0, data.Length)
        End Using
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.Dialog1 Then CType(d, lorvaDex.Dialog1).TextBox_Name.Text = "Reader Kato"
                            SignIn(d, "student1")
                        End Sub
    End Sub

    Public Shared Sub KitFolderLoadsCourseBody(f As lorvaDex.Form1)
        Assert.Equal("Book", f.MdiChildren.Single().Text)
        Assert.Equal(3, CType(f.MdiChildren(0), lorvaDex.FormDocument).PdfDocument1.PageCount)
        Assert.Equal({"C900", "Kit course"}, {f.g_courseid, f.g_coursename})
    End Sub

    ' Crash recovery: the .sav copies of an interrupted session (a temp copy, and a kit file opened in place, which stays clean)
    ' reopen after the login with their annotations, page notes and titles.
    <Fact>
    Public Sub InterruptedSessionRecovers()
        Host.Run(GetType(ServerJobTests), NameOf(InterruptedSessionRecoversBody))
    End Sub

    Public Shared Sub InterruptedSessionRecoversBody_Prepare(key As RegistryKey)
        Interrupted("Student Sato", "C001", "intro.pdf")
        Dim d = Path.Combine(Host.Work, Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Student Sato"))), kit = Path.Combine(Host.Work, "eKitPath", "C001", "slides.pdf")
        File.WriteAllText(Path.Combine(d, "coursex.tmp"), "C001,101")
        Directory.CreateDirectory(Path.GetDirectoryName(kit))
        File.Copy(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C001", "slides.pdf"), kit)
        Dim sav As New O2S.Components.PDFView4NET.PDFDocument With {.FilePath = kit}
        sav.Pages(0).Annotations.Add(New O2S.Components.PDFView4NET.Annotations.PDFTextAnnotation With {.Author = "Student Sato"})
        sav.Save(Path.Combine(d, "slides.sav"))
        File.WriteAllText(Path.Combine(d, "slides.note"), "<telnoNorView_View><telnoNorView_Page page=""1""><telnoNorView_Notes>Kit note</telnoNorView_Notes></telnoNorView_Page></telnoNorView_View>")
        File.AppendAllText(Path.Combine(d, "course.tmp"), vbLf & kit & ",slides.pdf,Slides")
        Host.OnDialog = Sub(x) SignIn(x, "student1")
    End Sub

    ' Leaves what an interrupted session of user leaves in the temp folder: the autosaved copy, its notes and the recovery list.
    Shared Sub Interrupted(user As String, course As String, pdf As String)
        Dim d = Path.Combine(Host.Work, Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(user)))
        Directory.CreateDirectory(d)
        File.Copy(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", course, pdf), Path.Combine(d, "rec.sav"))
        File.WriteAllText(Path.Combine(d, "rec.note"), "<telnoNorView_View><telnoNorView_Page page=""1""><telnoNorView_Notes>Half done</telnoNorView_Notes></telnoNorView_Page></telnoNorView_View>")
        File.WriteAllText(Path.Combine(d, "course.tmp"), Path.Combine(d, "rec.tmp") & "," & pdf & ",Recovered")
    End Sub

    ' The same for a meeting: the recovery comes after the meeting is chosen.
    <Fact>
    Public Sub InterruptedMeetingRecovers()
        Host.Run(GetType(ServerJobTests), NameOf(InterruptedMeetingRecoversBody), Meeting)
    End Sub

    Public Shared Sub InterruptedMeetingRecoversBody_Prepare(key As RegistryKey)
        Interrupted("Student Suzuki", "C002", "agenda.pdf")
        Host.OnDialog = Sub(x) SignIn(x, "student2", "C002")
    End Sub

    Public Shared Sub InterruptedMeetingRecoversBody(f As lorvaDex.Form1)
        Assert.Equal("Recovered", f.MdiChildren.Single().Text)
        Assert.Equal("Half done", CType(f.MdiChildren(0), lorvaDex.FormDocument).RichTextBox1.Text)
    End Sub

    Public Shared Sub InterruptedSessionRecoversBody(f As lorvaDex.Form1)
        Dim docs = f.MdiChildren.Cast(Of lorvaDex.FormDocument).OrderBy(Function(c) c.Text).ToArray()
        Assert.Equal({"Recovered", "Slides"}, docs.Select(Function(c) c.Text))
        Assert.Equal({"Half done", "Kit note"}, docs.Select(Function(c) c.notes_text(0)))
        Assert.Equal(1, docs(1).PdfDocument1.Pages(0).Annotations.Count)
        ' The restored annotation counts in the total, so Enter in the annotation filter lists it.
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(docs(1).TextBoxX_Fillter, {New KeyEventArgs(Keys.Enter)})
        Host.Pump(300)
        Assert.Equal(1, docs(1).ListViewEx_Annotation.VirtualListSize)
        Assert.Equal(0, New O2S.Components.PDFView4NET.PDFDocument With {.FilePath = Path.Combine(Host.Work, "eKitPath", "C001", "slides.pdf")}.Pages(0).Annotations.Count)
        Assert.Equal({"C001", "101"}, {f.g_courseid, f.g_courseschid})
        Assert.Empty(Directory.GetFiles(Path.Combine(Path.GetTempPath(), f.username_64), "*.sav"))
    End Sub

    ' The login dialog's rules: a wrong password keeps it open with the server's message; several organisations ask for one;
    ' the login ID is remembered for the next dialog; a required new password must be confirmed, then the server keeps it; working offline turns the server sync off.
    <Fact>
    Public Sub LoginRules()
        Host.Run(GetType(ServerJobTests), NameOf(LoginRulesBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}, {"loginid_remain", "1"}})
        Assert.Contains("newuser,fresh1,N001", File.ReadAllText(Path.Combine(Host.ServerData(), "users.txt")))
    End Sub

    Shared Sub Answer(d As lorvaDex.DialogLogin, look As Object, Optional id As String = Nothing, Optional pw As String = Nothing, Optional new1 As String = Nothing, Optional new2 As String = Nothing)
        seen.Add(look)
        If id IsNot Nothing Then d.TextBox_LoginID.Text = id
        If pw IsNot Nothing Then d.TextBox_Password.Text = pw
        If new1 IsNot Nothing Then d.TextBox_Password_New.Text = new1
        If new2 IsNot Nothing Then d.TextBox_Password_New2.Text = new2
        Press(d, d.Button1)
    End Sub

    Public Shared Sub LoginRulesBody_Prepare(key As RegistryKey)
        Registry.CurrentUser.CreateSubKey("Software\PririLix\telnoNor Viewer").Close()
        script.Enqueue(Sub(d) Answer(d, Nothing, "multi", "wrong"))
        script.Enqueue(Sub(d) Answer(d, d.Label_Message.Text, pw:="multi"))
        script.Enqueue(Sub(d)
                           d.ComboBox_CustCD.SelectedIndex = 1
                           Answer(d, d.ComboBox_CustCD.Items.Count)
                       End Sub)
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.DialogLogin Then
                                If Not busy.Contains(d) AndAlso script.Count > 0 Then script.Dequeue()(d)
                            ElseIf TypeOf d Is lorvaDex.FormServerList Then
                                d.DialogResult = DialogResult.Cancel
                            Else
                                SignIn(d, "")
                            End If
                        End Sub
    End Sub

    Public Shared Sub LoginRulesBody(f As lorvaDex.Form1)
        Assert.Equal({"The login ID or password is wrong.", 2}, seen.Skip(1))
        Assert.Equal({"M002", "C02"}, {f.g_iesUserID, f.g_iesCustCD})
        f.g_iesSucess = False
        script.Enqueue(Sub(d) Answer(d, d.TextBox_LoginID.Text, "newuser", "newuser"))
        script.Enqueue(Sub(d) Answer(d, d.TextBox_Password_New.Visible, new1:="fresh1", new2:="other"))
        script.Enqueue(Sub(d) Answer(d, d.TextBox_Password_New.Visible, new2:="fresh1"))
        f.ButtonItem_OpenSrv.RaiseClick()
        Assert.Equal(New Object() {"multi", True, True}, seen.Skip(3))
        Assert.Equal("N001", f.g_iesUserID)
        Assert.True(f.g_iesSucess)
        Assert.True(f.g_Open_ServerSync And f.g_Save_ServerSync)
        f.g_iesSucess = False
        script.Enqueue(Sub(d)
                           d.CheckBoxX1.Checked = True
                           Press(d, d.Button2)
                       End Sub)
        f.ButtonItem_OpenSrv.RaiseClick()
        Assert.False(f.g_iesSucess Or f.g_Open_ServerSync Or f.g_Save_ServerSync)
        ' On a server of type 2 the new password goes to its script too, also for one organisation when only its courses count.
        Dim url = f.server_URL, asked As String = Nothing
        f.g_servertype = 2
        f.g_CustCourseOnly = True
        Using Host.Listen(Function(r)
                              If r.Url.Query.Contains("mode=password") Then asked = r.Url.AbsolutePath
                              Return If(r.Url.Query.Contains("mode=auth"), "<XMLData><UserID>N001</UserID><UserName>New</UserName><CustCD>C02</CustCD><RequireChangePassword>1</RequireChangePassword><Message>Set</Message></XMLData>", "<XMLData/>")
                          End Function)
            f.server_URL = "http://127.0.0.1:18650/srv"
            script.Enqueue(Sub(d) Answer(d, Nothing, "newuser", "fresh1"))
            script.Enqueue(Sub(d) Answer(d, Nothing, new1:="fresh2", new2:="fresh2"))
            f.ButtonItem_OpenSrv.RaiseClick()
            f.server_URL = url
        End Using
        Assert.Equal("/srv/RestViewer.php", asked)
    End Sub

    ' The required new password serves the rest of the session: the meeting's room list is asked for with it. The user is
    ' the test's own (LoginRules changes newuser's password), and the server's users are left as they were.
    <Fact>
    Public Sub NewPasswordServesTheSession()
        Dim users = Path.Combine(Host.ServerData(), "users.txt"), kept = File.ReadAllText(users)
        File.AppendAllText(users, "renew,renew,N027,New Niimi,C02,Beta Corp,,1" & vbLf)
        Try
            Host.Run(GetType(ServerJobTests), NameOf(NewPasswordServesTheSessionBody), Meeting)
        Finally
            File.WriteAllText(users, kept)
        End Try
    End Sub

    Public Shared Sub NewPasswordServesTheSessionBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.DialogLogin AndAlso CType(d, lorvaDex.DialogLogin).TextBox_Password_New.Visible Then
                                Answer(d, Nothing, new1:="renewed", new2:="renewed")
                            Else
                                If TypeOf d Is lorvaDex.DialogCourse Then seen.AddRange(CType(d, lorvaDex.DialogCourse).ComboBoxEx_Room.Items.Cast(Of DevComponents.DotNetBar.ComboBoxItem)().Select(Function(i) i.Text))
                                SignIn(d, "renew")
                            End If
                        End Sub
    End Sub

    Public Shared Sub NewPasswordServesTheSessionBody(f As lorvaDex.Form1)
        Assert.Contains("Room 1", seen)
    End Sub

    ' Without a course, saving a PDF from disk asks for the training company and the course, then stores the note under that course.
    <Fact>
    Public Sub SaveAsksForCourse()
        Host.Run(GetType(ServerJobTests), NameOf(SaveAsksForCourseBody), New Dictionary(Of String, String) From {{"OpenCourse", "0"}, {"autoconfig", "0"}})
        Assert.Contains("Before the meeting", File.ReadAllText(Path.Combine(Host.ServerData(), "store", "T001", "C003", "agenda.pdf.xml")))
    End Sub

    Public Shared Sub SaveAsksForCourseBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.DialogLogin Then SignIn(d, "teacher") Else d.DialogResult = DialogResult.Cancel
                        End Sub
    End Sub

    Public Shared Sub SaveAsksForCourseBody(f As lorvaDex.Form1)
        Dim pdf = Path.Combine(Host.Work, "eKitPath", "agenda.pdf")
        File.Copy(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C002", "agenda.pdf"), pdf)
        Host.OnDialog = Sub(d)
                            If d.GetType().Name = "DialogForm" Then
                                PickFile(d, pdf)
                            ElseIf TypeOf d Is lorvaDex.FormSelTrCorp Then
                                Press(d, CType(d, lorvaDex.FormSelTrCorp).ButtonX2)
                            Else
                                If TypeOf d Is lorvaDex.FormServerList Then seen.Add(CType(d, lorvaDex.FormServerList).ListViewEx1.Items.Count)
                                SignIn(d, "teacher", "C003")
                            End If
                        End Sub
        f.ButtonItem_New.RaiseClick()
        CType(f.ActiveMdiChild, lorvaDex.FormDocument).RichTextBox1.Text = "Before the meeting"
        f.ButtonItem_Save.RaiseClick()
        Assert.Equal(New Object() {4}, seen)
        Assert.Equal("C003", f.g_courseid)
    End Sub

    ' On a plain course server: the room's course from control.xml, the sign-in with a name (a blank one is refused), the zipped PDFs unpacked with the kit password; the login comes with the first document.
    <Fact>
    Public Sub RoomCourseDownloads()
        Host.Run(GetType(ServerJobTests), NameOf(RoomCourseDownloadsBody), New Dictionary(Of String, String) From {{"autoconfig", "0"}})
        Host.Run(GetType(ServerJobTests), NameOf(StaleCacheRenewedBody), New Dictionary(Of String, String) From {{"autoconfig", "0"}, {"localcash", "1"}})
        Host.Run(GetType(ServerJobTests), NameOf(LocalCopiesOpenBody), New Dictionary(Of String, String) From {{"autoconfig", "0"}, {"localpdf_path", "localpdf"}})
    End Sub

    ' With a cache kept one day, copies cached ten days ago (a plain and a zipped one) are fetched again and the cache renewed.
    Public Shared Sub StaleCacheRenewedBody_Prepare(key As RegistryKey)
        Dim d = Path.Combine(Host.Work, Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Guest Ito"))), old = Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C002", "agenda.pdf")
        Directory.CreateDirectory(d)
        File.Copy(old, Path.Combine(d, "intro.cash"))
        Using z = IO.Compression.ZipFile.Open(Path.Combine(d, "slides.zcash"), IO.Compression.ZipArchiveMode.Create)
            IO.Compression.ZipFileExtensions.CreateEntryFromFile(z, old, "slides.pdf")
        End Using
        For Each c In Directory.GetFiles(d)
            File.SetLastWriteTime(c, Now.AddDays(-10))
        Next
        Host.OnDialog = Sub(x)
                            If TypeOf x Is lorvaDex.Dialog1 AndAlso Not busy.Contains(x) Then CType(x, lorvaDex.Dialog1).TextBox_Name.Text = "Guest Ito"
                            SignIn(x, "student1")
                        End Sub
    End Sub

    ' With a local PDF folder (relative to the working folder) whose copies are newer than the server's, the copies open, the zipped one too.
    Public Shared Sub LocalCopiesOpenBody_Prepare(key As RegistryKey)
        Directory.CreateDirectory(Path.Combine(Host.Work, "localpdf"))
        For Each pdf In {"intro.pdf", "slides.pdf"}
            File.Copy(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C001", pdf), Path.Combine(Host.Work, "localpdf", pdf))
        Next
        RoomCourseDownloadsBody_Prepare(key)
    End Sub

    Public Shared Sub LocalCopiesOpenBody(f As lorvaDex.Form1)
        Assert.Equal({"Introduction", "Slides"}, f.MdiChildren.Select(Function(c) c.Text).OrderBy(Function(t) t).ToArray())
        Assert.All(f.MdiChildren.OfType(Of lorvaDex.FormDocument), Sub(c) Assert.Equal(File.ReadAllBytes(Path.Combine(Host.Work, "localpdf", c.PdfFileName)), File.ReadAllBytes(c.FileName)))
    End Sub

    Public Shared Sub StaleCacheRenewedBody(f As lorvaDex.Form1)
        Dim docs = Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C001")
        Assert.Equal({"intro.pdf", "slides.pdf"}, f.MdiChildren.OfType(Of lorvaDex.FormDocument).Select(Function(c) c.PdfFileName).OrderBy(Function(n) n).ToArray())
        For Each doc In f.MdiChildren.OfType(Of lorvaDex.FormDocument)()
            Assert.Equal(File.ReadAllBytes(Path.Combine(docs, doc.PdfFileName)), File.ReadAllBytes(doc.FileName))
        Next
        Assert.Equal(File.ReadAllBytes(Path.Combine(docs, "intro.pdf")), File.ReadAllBytes(Path.Combine(Path.GetTempPath(), f.username_64, "intro.cash")))
    End Sub

    Public Shared Sub RoomCourseDownloadsBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d)
                            If TypeOf d Is lorvaDex.Dialog1 AndAlso Not busy.Contains(d) Then
                                CType(d, lorvaDex.Dialog1).TextBox_Name.Text = If(said.Count = 0, " ", "Guest Ito")
                            End If
                            SignIn(d, "student1")
                        End Sub
    End Sub

    Public Shared Sub RoomCourseDownloadsBody(f As lorvaDex.Form1)
        Assert.Single(said)
        Assert.Equal({"C001", "R1", "S001"}, {f.g_courseid, f.my_room, f.g_iesUserID})
        Assert.Equal({"Introduction", "Slides"}, f.MdiChildren.Select(Function(c) c.Text).OrderBy(Function(t) t).ToArray())
    End Sub

    ' Sign-in errors: a meeting sign-in cancelled locks the document tools; a refused document server says why, opens nothing and closes its progress window.
    <Fact>
    Public Sub SignInErrors()
        Host.Run(GetType(ServerJobTests), NameOf(SignInCancelledBody), Meeting)
        Host.Run(GetType(ServerJobTests), NameOf(DocumentServerRefusesBody), New Dictionary(Of String, String) From {{"autoconfig", "0"}, {"password", "wrong"}})
    End Sub

    Public Shared Sub SignInCancelledBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) d.DialogResult = DialogResult.Cancel
    End Sub

    Public Shared Sub SignInCancelledBody(f As lorvaDex.Form1)
        Assert.False(f.ButtonItem_New.Enabled Or f.ButtonItem_RefDoc.Enabled Or f.g_iesSucess)
        Assert.Empty(f.MdiChildren)
    End Sub

    Public Shared Sub DocumentServerRefusesBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student1")
    End Sub

    Public Shared Sub DocumentServerRefusesBody(f As lorvaDex.Form1)
        Assert.StartsWith(lorvaDex.My.Resources.Resources.MSG_ERR_EKITSERVER1, said.Single())
        Assert.Empty(Application.OpenForms.OfType(Of lorvaDex.DownloadScreen)())
        Assert.Empty(f.MdiChildren)
    End Sub

    ' With Windows authentication, the meeting viewer signs in as the Windows account, without a dialog.
    <Fact>
    Public Sub WindowsAccountSignsIn()
        File.AppendAllText(Path.Combine(Host.ServerData(), "users.txt"), Environment.UserName & "@lab,*,W001,Windows Watanabe,C01,Alpha Corp,,0" & vbLf)
        Host.Run(GetType(ServerJobTests), NameOf(WindowsAccountSignsInBody), Meeting)
    End Sub

    Public Shared Sub WindowsAccountSignsInBody_Prepare(key As RegistryKey)
        key.SetValue("windows_auth", "True")
        key.SetValue("windows_domain", "lab")
        Host.OnDialog = Sub(d)
                            seen.Add(d.GetType().Name)
                            SignIn(d, "", "C003")
                        End Sub
    End Sub

    Public Shared Sub WindowsAccountSignsInBody(f As lorvaDex.Form1)
        Assert.Equal({"W001", "C003"}, {f.g_iesUserID, f.g_courseid})
        Assert.Equal({"DialogCourse"}, seen.Distinct())
    End Sub

    ' On a plain server, the next start lists the user's saved sets and reopens the chosen course's document with its note.
    <Fact>
    Public Sub SavedSetReopensAtStart()
        Host.Run(GetType(ServerJobTests), NameOf(KitNoteSavedBody), Plain)
        Host.Run(GetType(ServerJobTests), NameOf(SavedSetReopensAtStartBody), Plain)
    End Sub

    Public Shared Sub KitNoteSavedBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student2")
    End Sub

    Public Shared Sub KitNoteSavedBody(f As lorvaDex.Form1)
        f.ButtonItem_OpenSrv.RaiseClick()
        Dim doc = CType(f.MdiChildren.First(Function(c) c.Text = "Introduction"), lorvaDex.FormDocument)
        doc.Activate()
        doc.RichTextBox1.Text = "Read chapter 2"
        f.ButtonItem_Save.RaiseClick()
    End Sub

    Public Shared Sub SavedSetReopensAtStartBody_Prepare(key As RegistryKey)
        My.Computer.FileSystem.CopyDirectory(Path.Combine(Host.Root, "stubs", "Server", "data", "docs", "C001"), Path.Combine(Host.Work, "eKitPath", "C001"))
        KitNoteSavedBody_Prepare(key)
    End Sub

    Public Shared Sub SavedSetReopensAtStartBody(f As lorvaDex.Form1)
        Dim doc = CType(f.MdiChildren.Single(), lorvaDex.FormDocument)
        Assert.Equal("Read chapter 2", doc.notes_text(0))
    End Sub

    ' For a simple course viewer without an enrolment server: the kit opens with no enrolment asked.
    <Fact>
    Public Sub EasyCourseOpensWithoutEnrolment()
        Host.Run(GetType(ServerJobTests), NameOf(EasyCourseOpensWithoutEnrolmentBody), New Dictionary(Of String, String) From {{"configserver_url", Host.ServerUrl & "easy"}, {"enroll_server", Nothing}})
    End Sub

    Public Shared Sub EasyCourseOpensWithoutEnrolmentBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d)
                            seen.Add(d.GetType().Name)
                            SignIn(d, "student2")
                        End Sub
    End Sub

    Public Shared Sub EasyCourseOpensWithoutEnrolmentBody(f As lorvaDex.Form1)
        Assert.Equal(lorvaDex.Form1.ViewerType.Course_Easy, f.g_viewertype)
        Assert.Equal(2, f.MdiChildren.Length)
        Assert.DoesNotContain("DialogEnroll", seen)
    End Sub

End Class
