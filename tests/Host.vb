Imports System.Diagnostics
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Runs a test inside the program as the program starts: a child process of this assembly reads
''' the config file from its command line, starts lorvaDex's own application (Form1_Load and
''' Form1_Shown), then calls the test's body with the main window. The server stand-in serves it.
''' </summary>
Public Module Host

    Public Const Port As Integer = 18642
    Private Const Passed As String = "-- body passed --"
    Public Const RegistryPath As String = "Software\System Technology i\telnoNor Viewer"

    ''' <summary>Called with each dialog that opens while a body runs; it answers and closes it.</summary>
    Public OnDialog As Action(Of Form)
    ''' <summary>The test's own folder: kits, saved files and captures go here.</summary>
    Public Work As String

    Private _server As Process
    Private _serverData As String

    Public ReadOnly Property Root As String
        Get
            Dim d As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until File.Exists(Path.Combine(d, "lorvaDex.sln"))
                d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Return d
        End Get
    End Property

    Public ReadOnly Property ServerUrl As String
        Get
            Return "http://127.0.0.1:" & Port & "/"
        End Get
    End Property

    ''' <summary>A server of the test's own on port 18650: each request is answered with reply(request) until it is disposed.</summary>
    Public Function Listen(reply As Func(Of Net.HttpListenerRequest, String)) As Net.HttpListener
        Dim l As New Net.HttpListener()
        l.Prefixes.Add("http://127.0.0.1:18650/")
        l.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Do
                                         Dim c = l.GetContext()
                                         Dim b = Text.Encoding.UTF8.GetBytes(reply(c.Request))
                                         c.Response.OutputStream.Write(b, 0, b.Length)
                                         c.Response.Close()
                                     Loop
                                 End Sub)
        Return l
    End Function

    ''' <summary>Starts the server stand-in once for the test run, on a copy of its data.</summary>
    Public Function ServerData() As String
        SyncLock GetType(Host)
            If _server Is Nothing Then
                Dim bin As String = Path.Combine(Root, "stubs", "Server", "bin", "Debug", "net48")
                _serverData = Path.Combine(Path.GetTempPath(), "lorvaDexTests", "server" & Process.GetCurrentProcess().Id)
                My.Computer.FileSystem.CopyDirectory(Path.Combine(bin, "data"), _serverData, True)
                _server = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(bin, "Server.exe") & """ " & Port & " """ & _serverData & """") With {.UseShellExecute = False})
                Dim ready As Boolean = False
                For i As Integer = 1 To 50
                    Try
                        Using c As New Net.WebClient()
                            c.DownloadString(ServerUrl & "version.xml")
                        End Using
                        ready = True
                        Exit For
                    Catch ex As Net.WebException
                        Threading.Thread.Sleep(200)
                    End Try
                Next
                Assert.True(ready, "the server stand-in did not start")
            End If
            Return _serverData
        End SyncLock
    End Function

    Public Sub StopServer()
        If _server IsNot Nothing AndAlso Not _server.HasExited Then _server.Kill()
        _server = Nothing
    End Sub

    ''' <summary>
    ''' Runs body (a Public Shared Sub of testClass taking Form1) in the program, with the server
    ''' stand-in's config where settings replaces or (with Nothing) removes keys. Returns what the
    ''' child printed; fails with that output when the body failed.
    ''' </summary>
    Public Function Run(ByVal testClass As Type, ByVal body As String, Optional ByVal settings As Dictionary(Of String, String) = Nothing, Optional ByVal seconds As Integer = 90) As String
        ServerData()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lorvaDexTests", body & "_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(dir)
        Dim lines As New List(Of String)
        Dim given As New Dictionary(Of String, String)(If(settings, New Dictionary(Of String, String)))
        For Each line As String In File.ReadAllLines(Path.Combine(Root, "stubs", "Server", "lorvaDex.txt"))
            Dim key As String = line.Split(","c)(0)
            If Not given.ContainsKey(key) Then lines.Add(line.Replace(":8642/", ":" & Port & "/"))
        Next
        For Each pair In given
            If pair.Value IsNot Nothing Then lines.Add(pair.Key & "," & pair.Value)
        Next
        Dim config As String = Path.Combine(dir, "lorvaDex.txt")
        File.WriteAllLines(config, lines)

        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "lorvaDex.Tests.exe") & """ """ & config & """ " & testClass.FullName & " " & body)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        start.RedirectStandardError = True
        start.WorkingDirectory = dir
        start.EnvironmentVariables("HOME") = dir
        start.EnvironmentVariables("TMPDIR") = dir
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        ' The server stand-in's data folder, for a body that looks at or changes it while the program runs.
        start.EnvironmentVariables("SERVER_DATA") = _serverData
        ' The child writes what it prints to a file: a program it starts (a player, a tunnel) may keep
        ' its pipes open after it has ended.
        Using child As Process = Process.Start(start)
            Dim finished As Boolean = child.WaitForExit(seconds * 1000)
            If Not finished Then child.Kill()
            Dim log As String = Path.Combine(dir, "output.txt")
            Dim output As String = If(File.Exists(log), File.ReadAllText(log), "")
            Assert.True(finished, body & " did not finish in " & seconds & " s" & vbLf & output)
            Assert.True(output.Contains(Passed), body & " failed" & vbLf & output)
            Return output
        End Using
    End Function

    ''' <summary>The child: settings first, then the program's own start, then the body.</summary>
    Public Function Main(ByVal args As String()) As Integer
        Work = Path.GetDirectoryName(args(0))
        Dim log As New StreamWriter(Path.Combine(Work, "output.txt")) With {.AutoFlush = True}
        Console.SetOut(log)
        Console.SetError(log)
        Dim body As MethodInfo = GetType(Host).Assembly.GetType(args(1)).GetMethod(args(2))
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath)
            For Each name As String In {"eKitPath", "savePath", "ScreenCapturePath", "CDPath"}
                Directory.CreateDirectory(Path.Combine(Work, name))
                key.SetValue(name, Path.Combine(Work, name) & Path.DirectorySeparatorChar)
            Next
            key.SetValue("PaintPath", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Paint.exe"))
            Dim prepare As MethodInfo = body.DeclaringType.GetMethod(args(2) & "_Prepare")
            If prepare IsNot Nothing Then prepare.Invoke(Nothing, {key})
        End Using

        Dim running As Boolean = False
        Dim poll As New Timer With {.Interval = 200}
        AddHandler poll.Tick,
            Sub()
                Dim window As lorvaDex.Form1 = Application.OpenForms.OfType(Of lorvaDex.Form1)().FirstOrDefault()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If f IsNot window AndAlso f.Modal AndAlso OnDialog IsNot Nothing Then OnDialog(f)
                Next
                If window Is Nothing OrElse running OrElse Not window.Visible Then Return
                ' The start is over when neither Form1_Load nor Form1_Shown is still on the stack.
                If New StackTrace().GetFrames().Any(Function(frame) frame.GetMethod().Name = "Form1_Load" Or frame.GetMethod().Name = "Form1_Shown") Then Return
                running = True
                ' Posted, not run in this tick: Mono does not fire a timer again while its tick runs,
                ' and the dialogs the body opens need this one.
                window.BeginInvoke(Sub()
                                       Try
                                           body.Invoke(Nothing, {window})
                                           Console.WriteLine(Passed)
                                       Catch ex As TargetInvocationException
                                           Console.WriteLine(ex.InnerException.ToString())
                                       End Try
                                       Console.Out.Flush()
                                       ' Ends at once: Mono's window system is not shut down cleanly under a test.
                                       Process.GetCurrentProcess().Kill()
                                   End Sub)
            End Sub
        poll.Start()
        AddHandler Application.ThreadException, Sub(sender, e) Console.WriteLine(e.Exception.ToString())
        lorvaDex.My.MyApplication.Main(New String() {args(0)})
        Console.WriteLine("the program ended before the test's body finished")
        Return 1
    End Function

    ''' <summary>Answers Mono's open or save file dialog with a path.</summary>
    Public Sub Choose(d As Form, file As String)
        d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        CType(d.AcceptButton, Button).PerformClick()
    End Sub

    ''' <summary>Lets the window's queued work (timers, posted calls, downloads) run for a while, or until done is true.</summary>
    Public Sub Pump(Optional ByVal milliseconds As Integer = 500, Optional ByVal done As Func(Of Boolean) = Nothing)
        Dim till As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < till AndAlso (done Is Nothing OrElse Not done())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

End Module

''' <summary>Every test runs in this one collection, one at a time, with one server stand-in.</summary>
<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class

Public Class ServerFixture
    Implements IDisposable

    Public Sub New()
        Host.ServerData()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.StopServer()
    End Sub
End Class
