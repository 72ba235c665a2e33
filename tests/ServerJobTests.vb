Imports Microsoft.Win32

''' <summary>Jobs 1-4, 8-11, 45: the start-up and the jobs that talk to the server, through the server stand-in.</summary>
<Collection("program")>
Public Class ServerJobTests

    Shared ReadOnly busy As New HashSet(Of Form)
    Shared ReadOnly said As New List(Of String)

    ' Clicks b once per showing of d; a dialog that opens another keeps its click on the stack meanwhile.
    Shared Sub Press(d As Form, b As Button)
        If Not busy.Add(d) Then Return
        Try
            b.PerformClick()
        Finally
            busy.Remove(d)
        End Try
    End Sub

    ' Answers the course sign-in (Dialog1, then DialogLogin as who), the server choice, and message boxes (kept in said).
    Shared Sub SignIn(d As Form, who As String, Optional pick As String = "C001")
        Console.WriteLine("DLG " & d.GetType().Name & " " & d.Text)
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
            Dim l = CType(d, lorvaDex.FormServerList).ListViewEx1
            l.Items.Cast(Of ListViewItem).First(Function(i) i.Text = pick).Selected = True
            Press(d, CType(d, lorvaDex.FormServerList).ButtonX_OK)
        ElseIf TypeOf d Is lorvaDex.DialogEnroll Then
            Dim n = CType(d, lorvaDex.DialogEnroll)
            Press(d, If(n.Button_Enter.Enabled, n.Button_Enter, n.Button_Cancel))
        ElseIf d.GetType().Name = "MessageBoxForm" Then
            said.Add(String.Join("|", d.Controls.Cast(Of Control).Select(Function(c) c.Text)))
            d.DialogResult = DialogResult.OK
        Else
            d.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ' Job 3: the course kit chosen after the login downloads, unzips into the kit folder and opens; the enrolment is recorded.
    <Fact>
    Public Sub CourseKitOpensAtStart()
        Host.Run(GetType(ServerJobTests), NameOf(CourseKitOpensAtStartBody))
        Assert.Contains("S001,C001,101," & Today.ToString("yyyy/MM/dd") & ",1,", File.ReadAllText(Path.Combine(Host.ServerData(), "store", "attendance.txt")))
    End Sub

    Public Shared Sub CourseKitOpensAtStartBody_Prepare(key As RegistryKey)
        Host.OnDialog = Sub(d) SignIn(d, "student1")
    End Sub

    Public Shared Sub CourseKitOpensAtStartBody(f As lorvaDex.Form1)
        Assert.Equal("C001", f.g_courseid)
        Assert.Equal({"Introduction", "Slides"}, f.MdiChildren.Select(Function(c) c.Text).OrderBy(Function(t) t).ToArray())
        Assert.True(File.Exists(Path.Combine(Host.Work, "eKitPath", "C001", "intro.pdf")))
        Assert.Contains("slides.pdf", File.ReadAllText(Path.Combine(Path.GetTempPath(), f.username_64, "course.tmp")))
    End Sub

End Class
