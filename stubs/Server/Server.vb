' Stands in for the course and meeting server the program talks to over HTTP: login, course and room
' lists, course documents and kits, saved annotations and minutes, the meeting session, the message
' relay and its event stream, the file relay, print orders and their payment page, and the auto-configuration replies.
' Run: mono Server.exe [port] [datadir]  (port 8642 and the data folder beside the exe by default).
Imports System.Text.RegularExpressions
Imports Ionic.Zip

Module Server
    ReadOnly utf8 As New UTF8Encoding(False)
    ReadOnly gate As New Object
    Dim dataDir As String, baseUrl As String
    ' message room -> user -> queued commands; last control command per room; "course|room" -> user -> join time
    ReadOnly rooms As New Dictionary(Of String, Dictionary(Of String, Member))
    ReadOnly lastControl As New Dictionary(Of String, String)
    ReadOnly sessions As New Dictionary(Of String, Dictionary(Of String, Date))
    ReadOnly syncOn As New Dictionary(Of String, Boolean)

    Class Member
        Public Q As New List(Of String), Ip As String = "", Gen As Integer
    End Class

    Class Part
        Public Name As String, FileName As String, Data As Byte()
    End Class

    Sub Main(args As String())
        Dim port = If(args.Length > 0, CInt(args(0)), 8642)
        dataDir = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")))
        baseUrl = "http://127.0.0.1:" & port
        Dim listener As New HttpListener
        listener.Prefixes.Add(baseUrl & "/")
        listener.Start()
        Console.WriteLine("Serving " & baseUrl & "/ from " & dataDir)
        Do
            Dim c = listener.GetContext()
            Dim t As New Thread(Sub() Serve(c)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

#Region "data files"
    ' Lines of a data file split on commas; blank lines and # comments are skipped.
    Function Rows(name As String) As List(Of String())
        Dim f = Path.Combine(dataDir, name)
        If Not File.Exists(f) Then Return New List(Of String())
        Return File.ReadAllLines(f, utf8).Where(Function(l) l.Trim <> "" AndAlso Not l.StartsWith("#")).Select(Function(l) l.Split(","c)).ToList()
    End Function

    Function Setting(key As String) As String
        Dim r = Rows("settings.txt").FirstOrDefault(Function(x) x(0) = key)
        Return If(r Is Nothing, "", String.Join(",", r.Skip(1)))
    End Function

    ' users.txt: loginid,password,userid,username,custcd,custname,roles,changepw ("*" password = Windows account)
    Function UserRow(id As String) As String()
        Return Rows("users.txt").FirstOrDefault(Function(u) u(2) = id)
    End Function

    Function LoginRows(login As String, pw As String) As List(Of String())
        Return Rows("users.txt").Where(Function(u) u(0) = login AndAlso (u(1) = pw OrElse (u(1) = "*" AndAlso pw = "********"))).ToList()
    End Function

    ' courses.txt: courseid,schid,name,room,date (or +days from today),start,end,members,providers,custcd,corp
    Function Courses(Optional user As String = Nothing) As List(Of String())
        Dim all = Rows("courses.txt")
        For Each c In all
            If c(4).StartsWith("+") Then c(4) = Today.AddDays(CInt(c(4).Substring(1))).ToString("yyyy\/MM\/dd")
        Next
        If user Is Nothing Then Return all
        Return all.Where(Function(c) InList(c(7), user) OrElse InList(c(8), user)).ToList()
    End Function

    Function InList(list As String, id As String) As Boolean
        Return list = "*" OrElse list.Split(" "c).Contains(id)
    End Function

    Function RoomName(id As String) As String
        Dim r = Rows("rooms.txt").FirstOrDefault(Function(x) x(0) = id)
        Return If(r Is Nothing, id, r(1))
    End Function

    Function Safe(s As String) As String
        Dim f = Path.GetFileName((s & "").Replace("\"c, "/"c))
        Return If(f = "" OrElse f = "." OrElse f = "..", "_", f)
    End Function

    Function DocDir(course As String) As String
        Return Path.Combine(dataDir, "docs", Safe(course))
    End Function

    ' docs/<course>/index.txt: file,title,default,zip per document; "*name,prefix" per virtual lab.
    Function Manifest(course As String, Optional kit As Boolean = False) As XElement
        Dim c = Courses().FirstOrDefault(Function(x) x(0) = course)
        Dim m As New XElement("telnoNor_Course", New XAttribute("id", course), New XAttribute("name", If(c Is Nothing, "", c(2))), New XAttribute("CourseSchID", If(c Is Nothing, "", c(1))))
        For Each d In Rows(Path.Combine("docs", Safe(course), "index.txt"))
            If d(0).StartsWith("*") Then
                m.Add(New XElement("telnoNor_vLab", New XAttribute("name", d(0).Substring(1)), New XAttribute("prefix", d(1))))
            Else
                m.Add(New XElement("telnoNor_eKit", New XAttribute("file", d(0)), New XAttribute("name", d(1)),
                    If(d.Length > 2 AndAlso d(2) = "true", New XAttribute("default", "true"), Nothing),
                    If(Not kit AndAlso d.Length > 3 AndAlso d(3) = "true", New XAttribute("zip", "true"), Nothing)))
            End If
        Next
        Return m
    End Function

    ' A saved file is kept as store/<user>/<course>/<FileName>.xml and found by its name without extension.
    Function Stored(user As String, course As String, fname As String) As String
        Dim d = Path.Combine(dataDir, "store", Safe(user), Safe(course))
        If Not Directory.Exists(d) Then Return Nothing
        Dim b = Path.GetFileNameWithoutExtension(Safe(fname))
        Return Directory.GetFiles(d, "*.xml").FirstOrDefault(Function(f) Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(f)) = b)
    End Function
#End Region

#Region "HTTP"
    Sub Serve(c As HttpListenerContext)
        Dim rq = c.Request, rs = c.Response
        Try
            Dim body As Byte()
            Using ms As New MemoryStream
                rq.InputStream.CopyTo(ms)
                body = ms.ToArray()
            End Using
            Dim q = HttpUtility.ParseQueryString(rq.Url.Query, utf8)
            Dim parts = If((rq.ContentType & "").StartsWith("multipart/"), Multipart(body, rq.ContentType), New List(Of Part))
            Dim form = If(parts.Count = 0, HttpUtility.ParseQueryString(utf8.GetString(body), utf8), New NameValueCollection)
            For Each p In parts.Where(Function(x) x.FileName Is Nothing)
                form(p.Name) = utf8.GetString(p.Data)
            Next
            Dim segs = rq.Url.Segments.Select(Function(s) Uri.UnescapeDataString(s.Trim("/"c))).Where(Function(s) s <> "").ToArray()
            Dim name = If(segs.Length = 0, "", segs.Last.ToLowerInvariant())
            Dim mode = q("mode")
            Console.WriteLine(Now.ToString("HH:mm:ss ") & rq.HttpMethod & " " & rq.RawUrl)
            If name = "eventstream.php" OrElse (mode = "recv" AndAlso q("v") = "1") Then
                Sse(c, q("from") & "", q("group") & "", q("reset") = "yes")
            ElseIf mode IsNot Nothing Then
                Send(rs, ModeReply(mode, Fields(form("xml")), q, form, parts, rq))
            ElseIf name.EndsWith(".pdf") OrElse name.EndsWith(".zip") OrElse (name.EndsWith(".xml") AndAlso Directory.Exists(DocDir(Path.GetFileNameWithoutExtension(segs.Last)))) Then
                Doc(rq, rs, segs)
            Else
                Send(rs, PathReply(name, q, form, parts, If(segs.Length > 1, segs(0), "")))
            End If
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
            Try
                rs.StatusCode = 500
                rs.Close()
            Catch
            End Try
        End Try
    End Sub

    ' Nothing answers 404; a String, Byte() or XElement is sent as it is (UTF-8, no BOM).
    Sub Send(rs As HttpListenerResponse, r As Object, Optional head As Boolean = False)
        If r Is Nothing Then
            rs.StatusCode = 404
            rs.Close()
            Return
        End If
        Dim b As Byte()
        If TypeOf r Is Byte() Then
            b = r
            If rs.ContentType Is Nothing Then rs.ContentType = "application/octet-stream"
        ElseIf TypeOf r Is XElement Then
            b = utf8.GetBytes(CType(r, XElement).ToString(SaveOptions.DisableFormatting))
            rs.ContentType = "text/xml; charset=utf-8"
        Else
            b = utf8.GetBytes(CStr(r))
            rs.ContentType = "text/plain; charset=utf-8"
        End If
        rs.ContentLength64 = b.Length
        If Not head Then rs.OutputStream.Write(b, 0, b.Length)
        rs.Close()
    End Sub

    ' The fields of the request's <XMLData> envelope (its utf-16 declaration is dropped).
    Function Fields(xml As String) As NameValueCollection
        Dim n As New NameValueCollection
        Dim i = If(xml Is Nothing, -1, xml.IndexOf("<XMLData"))
        If i < 0 Then Return n
        For Each e In XElement.Parse(xml.Substring(i)).Elements()
            n(e.Name.LocalName) = e.Value
        Next
        Return n
    End Function

    Function Multipart(body As Byte(), ct As String) As List(Of Part)
        Dim b = "--" & ct.Substring(ct.IndexOf("boundary=") + 9).Trim(""""c)
        Dim s = Encoding.GetEncoding(28591).GetString(body)
        Dim res As New List(Of Part)
        Dim i = s.IndexOf(b)
        Do While i >= 0 AndAlso i + b.Length + 2 <= s.Length AndAlso s.Substring(i + b.Length, 2) <> "--"
            Dim st = i + b.Length + 2, nx = s.IndexOf(vbCrLf & b, st), h = s.IndexOf(vbCrLf & vbCrLf, st)
            If nx < 0 OrElse h < 0 OrElse h > nx Then Exit Do
            Dim head = utf8.GetString(body, st, h - st)
            Dim p As New Part With {.Name = HeadAttr(head, "name"), .FileName = HeadAttr(head, "filename"), .Data = New Byte(nx - h - 5) {}}
            Array.Copy(body, h + 4, p.Data, 0, p.Data.Length)
            res.Add(p)
            i = nx + 2
        Loop
        Return res
    End Function

    Function HeadAttr(head As String, key As String) As String
        Dim m = Regex.Match(head, "\b" & key & "=""([^""]*)""")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    Function Xd(ParamArray content() As Object) As XElement
        Return New XElement("XMLData", content)
    End Function

    ' One record: <XMLData><k1>v1</k1>...</XMLData>
    Function Rec(ParamArray kv() As String) As XElement
        Dim r As New XElement("XMLData")
        For i = 0 To kv.Length - 2 Step 2
            r.Add(New XElement(kv(i), kv(i + 1)))
        Next
        Return r
    End Function
#End Region

#Region "documents"
    Sub Doc(rq As HttpListenerRequest, rs As HttpListenerResponse, segs As String())
        Dim head = rq.HttpMethod = "HEAD", f = segs.Last
        Dim u = Setting("docuser"), a = rq.Headers("Authorization")
        If Not head AndAlso u <> "" AndAlso Not (a IsNot Nothing AndAlso a.StartsWith("Basic ") AndAlso utf8.GetString(Convert.FromBase64String(a.Substring(6))) = u & ":" & Setting("docpassword")) Then
            rs.StatusCode = 401
            rs.AddHeader("WWW-Authenticate", "Basic realm=""documents""")
            rs.Close()
            Return
        End If
        ' What was asked for, a line each in asked.txt of the data folder (a zipped document is asked for as .zip).
        SyncLock gate
            File.AppendAllText(Path.Combine(dataDir, "asked.txt"), rq.HttpMethod & " " & rq.Url.AbsolutePath & vbLf, utf8)
        End SyncLock
        If f.ToLowerInvariant().EndsWith(".xml") Then
            Send(rs, Manifest(Path.GetFileNameWithoutExtension(f)), head)
            Return
        End If
        ' {doc_url}{course}/{file} or {doc_url}{file}; a .zip listed as zip=true is the PDF packed with the zip password
        Dim p As String = Nothing
        Dim dirs = If(segs.Length > 1, {DocDir(segs(segs.Length - 2))}, {}).Concat(Directory.GetDirectories(Path.Combine(dataDir, "docs")))
        For Each d In dirs
            Dim t = Path.Combine(d, Safe(f))
            If File.Exists(t) OrElse (t.EndsWith(".zip") AndAlso File.Exists(Path.ChangeExtension(t, ".pdf"))) Then
                p = t
                Exit For
            End If
        Next
        If p Is Nothing Then
            Send(rs, Nothing)
            Return
        End If
        Dim b As Byte()
        If File.Exists(p) Then
            b = File.ReadAllBytes(p)
        Else
            Using z As New ZipFile, ms As New MemoryStream
                If Setting("zippassword") <> "" Then z.Password = Setting("zippassword")
                z.AddFile(Path.ChangeExtension(p, ".pdf"), "")
                z.Save(ms)
                b = ms.ToArray()
            End Using
        End If
        rs.ContentType = If(p.EndsWith(".zip"), "application/zip", "application/pdf")
        rs.AddHeader("Last-Modified", File.GetLastWriteTimeUtc(If(File.Exists(p), p, Path.ChangeExtension(p, ".pdf"))).ToString("r"))
        Send(rs, b, head)
    End Sub

    ' The course kit: its manifest <course>.xml and its PDFs.
    Function Kit(course As String) As Byte()
        Using z As New ZipFile(utf8), ms As New MemoryStream
            Dim m = Manifest(course, True)
            z.AddEntry(course & ".xml", utf8.GetBytes(m.ToString()))
            For Each e In m.Elements("telnoNor_eKit")
                Dim p = Path.Combine(DocDir(course), Safe(e.@file))
                If File.Exists(p) Then z.AddFile(p, "")
            Next
            z.Save(ms)
            Return ms.ToArray()
        End Using
    End Function

    Function ListRec(g As List(Of String()), docs As Boolean) As XElement
        Dim c = g(0)
        Dim J = Function(i As Integer) String.Join(",", g.Select(Function(s) s(i)))
        Dim r = Rec("CourseID", c(0), "CourseName", c(2), "StartDate", J(4), "StartTime", J(5), "EndTime", J(6), "CourseSchID", c(1),
                    "RoomName", String.Join(",", g.Select(Function(s) RoomName(s(3)))), "RoomID", J(3), "ShowCustCD", c(9))
        If docs Then r.Add(New XElement("Documents", "", Manifest(c(0)).Elements("telnoNor_eKit").Select(Function(e) New XElement("Document", New XAttribute("file", e.@file), e.@name))))
        Return r
    End Function
#End Region

#Region "modes"
    Function ModeReply(mode As String, x As NameValueCollection, q As NameValueCollection, form As NameValueCollection, parts As List(Of Part), rq As HttpListenerRequest) As Object
        Dim uid = x("UserID") & "", course = x("CourseID") & "", fname = x("FileName") & ""
        Select Case mode
            Case "auth"
                Dim us = LoginRows(x("LoginID") & "", x("Password") & "")
                Dim change = us.Any(Function(u) u(7) = "1")
                Dim r = Xd(us.Select(Function(u) Rec("UserID", u(2), "UserName", u(3), "CustCD", u(4), "CustName", u(5), "Roles", u(6))))
                If change Then r.Add(New XElement("RequireChangePassword", "1"))
                r.Add(New XElement("Message", If(us.Count = 0, "The login ID or password is wrong.", If(change, "Please set a new password.", ""))))
                Return r
            Case "password"
                Return Xd(New XElement("Message", ChangePassword(uid, x("OldPassword") & "", x("NewPassword") & "")))
            Case "course"
                Dim u = UserRow(uid)
                Return Xd(Courses(uid).Where(Function(c) x("CustCourseOnly") <> "true" OrElse (u IsNot Nothing AndAlso c(9) = u(4))).
                    Select(Function(c) Rec("CourseID", c(0), "CourseName", c(2), "StartDate", c(4), "CourseSchID", c(1), "TrainingCorpCD", c(10))))
            Case "listpdf"
                ' RestViewer.php callers get one record per course with comma lists of its schedules
                Dim cs = Courses(uid)
                Dim groups = If(rq.Url.AbsolutePath.EndsWith("RestViewer.php"), cs.GroupBy(Function(c) c(0)).Select(Function(g) g.ToList()), cs.Select(Function(c) New List(Of String()) From {c}))
                Dim r = Xd(groups.Select(Function(g) ListRec(g, x("Documents") = "true")).ToList())
                If cs.Count = 0 Then r.Add(New XElement("Message", "No course is open to you."))
                Return r
            Case "getpdf", "getpdflink"
                If mode = "getpdflink" Then course = q("zip") & ""
                Return If(Courses(If(mode = "getpdf", uid, Nothing)).Any(Function(c) c(0) = course), Kit(course), New Byte() {})
            Case "list"
                Return ListStored(uid)
            Case "query"
                Return Xd(New XElement("Response", If(Stored(uid, course, fname) Is Nothing, "NOTFOUND", "FOUND")), New XElement("Message", ""))
            Case "save"
                Dim data = form("xmldata") & ""
                If UserRow(uid) Is Nothing OrElse course = "" OrElse data = "" Then Return Xd(New XElement("Message", "Nothing was saved: unknown user, no course or no data."))
                SyncLock gate
                    Dim old = Stored(uid, course, fname)
                    If old IsNot Nothing Then File.Delete(old)
                    Dim d = Path.Combine(dataDir, "store", Safe(uid), Safe(course))
                    Directory.CreateDirectory(d)
                    File.WriteAllText(Path.Combine(d, Safe(fname) & ".xml"), data, utf8)
                End SyncLock
                Return Xd(New XElement("Message", ""))
            Case "get"
                Dim p = Stored(uid, course, fname)
                ' meeting-wide files (<course>_Minutes, _whitepage, _whiteshare): the latest copy anyone saved
                If p Is Nothing AndAlso Safe(fname).StartsWith(course & "_") AndAlso Directory.Exists(Path.Combine(dataDir, "store")) Then
                    p = Directory.GetDirectories(Path.Combine(dataDir, "store")).Select(Function(d) Stored(Path.GetFileName(d), course, fname)).
                        Where(Function(f) f IsNot Nothing).OrderByDescending(Function(f) File.GetLastWriteTimeUtc(f)).FirstOrDefault()
                End If
                Return If(p Is Nothing, "", File.ReadAllText(p, utf8))
            Case "isjoin", "join", "exit", "syncon", "syncoff", "cost"
                Return Session(mode, uid, course, x("RoomID") & "")
            Case "userlist"
                ' participants (FormList): who joined the session or uses the room's message relay
                SyncLock gate
                    Dim room = x("RoomID") & "", s As Dictionary(Of String, Date) = Nothing
                    sessions.TryGetValue(course & "|" & room, s)
                    Dim ids As IEnumerable(Of String) = If(s Is Nothing, New List(Of String), s.Keys.ToList())
                    If rooms.ContainsKey(room) Then ids = ids.Union(rooms(room).Keys)
                    Return Xd(ids.Where(Function(u) u <> "").ToList().Select(Function(u) Rec("UserID", u, "UserName", If(UserRow(u) Is Nothing, u, UserRow(u)(3)),
                              "JoinTime", If(s IsNot Nothing AndAlso s.ContainsKey(u), s(u).ToString("HH:mm:ss"), ""))))
                End SyncLock
            Case "send"
                Return Relay(q("from") & "", q("to") & "", q("uid"), form("xml") & "")
            Case "recv"
                SyncLock gate
                    Dim m = Mem(q("group") & "", q("from") & "")
                    m.Ip = rq.RemoteEndPoint.Address.ToString()
                    If q("reset") = "yes" Then m.Q.Clear()
                    Dim s = String.Join(vbLf, m.Q)
                    m.Q.Clear()
                    Return s
                End SyncLock
            Case "end"
                SyncLock gate
                    If rooms.ContainsKey(q("group") & "") Then rooms(q("group")).Remove(q("from") & "")
                    Monitor.PulseAll(gate)
                End SyncLock
                Return ""
            Case "vlHTSHost"
                Dim lab = Setting("lab" & If(x("HostIdx"), "1")).Split(","c)
                If UserRow(uid) Is Nothing OrElse lab.Length < 3 Then Return Xd(New XElement("Message", "No lab host is registered for you."))
                Return Xd(New XElement("Host", lab(0)), New XElement("Port", lab(1)), New XElement("Password", lab(2)))
            Case "printprice"
                ' prices from the settings, delivery address from the user's last order
                Dim last As New NameValueCollection
                Dim pd = Path.Combine(dataDir, "print")
                If Directory.Exists(pd) Then
                    For Each f In Directory.GetFiles(pd, "*.xml").OrderByDescending(Function(n) n)
                        last = Fields(File.ReadAllText(f, utf8))
                        If last("UserID") = uid Then Exit For
                        last = New NameValueCollection
                    Next
                End If
                Return Xd(New XElement("MonoPrice", Setting("monoprice")), New XElement("ColorPrice", Setting("colorprice")), New XElement("BasicPrice", Setting("basicprice")),
                          New XElement("Addr1", last("Dist_Addr1") & ""), New XElement("Addr2", last("Dist_Addr2") & ""), New XElement("Company", last("Dist_Company") & ""),
                          New XElement("Tel", last("Dist_Tel") & ""), New XElement("Zip", last("Dist_Zip") & ""), New XElement("Message", If(UserRow(uid) Is Nothing, "Unknown user.", "")))
            Case "print"
                Dim up = parts.FirstOrDefault(Function(p) p.Name = "upfile")
                Dim no = ""
                If UserRow(uid) IsNot Nothing AndAlso up IsNot Nothing Then
                    SyncLock gate
                        Dim pd = Path.Combine(dataDir, "print")
                        Directory.CreateDirectory(pd)
                        no = (Directory.GetFiles(pd, "*.zip").Length + 1).ToString("D6")
                        File.WriteAllBytes(Path.Combine(pd, no & ".zip"), up.Data)
                        File.WriteAllText(Path.Combine(pd, no & ".xml"), form("xml"), utf8)
                    End SyncLock
                End If
                Return Xd(New XElement("Message", If(no = "", "The print order was refused.", "Order " & no & " accepted: " & x("TotalPage") & " pages, " & x("TotalAmount"))),
                          New XElement("order_no", no), New XElement("print_course_id", If(no = "", "", course)))
            Case "enrolledcourse"
                Return Enroll(uid, course, x("CourseSchID") & "", x("Button") & "")
        End Select
        Return Nothing
    End Function

    Function ChangePassword(uid As String, oldPw As String, newPw As String) As String
        SyncLock gate
            Dim u = UserRow(uid)
            If u Is Nothing OrElse u(1) <> oldPw Then Return "The current password is wrong."
            If newPw = "" OrElse newPw.Contains(",") OrElse newPw = "*" Then Return "This new password cannot be used."
            Dim f = Path.Combine(dataDir, "users.txt")
            Dim lines = File.ReadAllLines(f, utf8)
            For i = 0 To lines.Length - 1
                Dim r = lines(i).Split(","c)
                If r.Length > 7 AndAlso r(0) = u(0) AndAlso r(1) = oldPw Then
                    r(1) = newPw
                    r(7) = "0"
                    lines(i) = String.Join(",", r)
                End If
            Next
            File.WriteAllLines(f, lines, utf8)
        End SyncLock
        Return ""
    End Function

    ' The user's own saved files, and the files a course provider saved in the user's courses (public).
    Function ListStored(uid As String) As XElement
        Dim recs As New List(Of XElement)
        Dim sd = Path.Combine(dataDir, "store")
        Dim cs = Courses()
        If Directory.Exists(sd) Then
            For Each ud In Directory.GetDirectories(sd)
                Dim owner = Path.GetFileName(ud), ou = UserRow(owner)
                If ou Is Nothing Then Continue For
                For Each cd In Directory.GetDirectories(ud)
                    Dim c = cs.FirstOrDefault(Function(k) k(0) = Path.GetFileName(cd))
                    Dim pub = c IsNot Nothing AndAlso InList(c(8), owner) AndAlso (InList(c(7), uid) OrElse InList(c(8), uid))
                    If owner <> uid AndAlso Not pub Then Continue For
                    For Each f In Directory.GetFiles(cd, "*.xml")
                        recs.Add(Rec("CourseID", Path.GetFileName(cd), "CourseName", If(c Is Nothing, "", c(2)), "UpdateDate", File.GetLastWriteTime(f).ToString("yyyy\/MM\/dd HH:mm:ss"),
                                     "Size", New FileInfo(f).Length.ToString(), "FileName", Path.GetFileNameWithoutExtension(f), "User", ou(3), "UserID", owner, "Public", If(pub, "1", "0")))
                    Next
                Next
            Next
        End If
        Return Xd(recs.OrderBy(Function(r) r.Element("CourseID").Value).ThenBy(Function(r) r.Element("UserID").Value).ToList())
    End Function

    Function Session(mode As String, uid As String, course As String, room As String) As String
        Dim key = course & "|" & room
        SyncLock gate
            If Not sessions.ContainsKey(key) Then sessions(key) = New Dictionary(Of String, Date)
            Dim s = sessions(key)
            Select Case mode
                Case "isjoin"
                    Return If(s.ContainsKey(uid), "true", "false")
                Case "join"
                    If Not s.ContainsKey(uid) Then s(uid) = Now
                    Mem(room, uid)
                Case "exit"
                    s.Remove(uid)
                Case "syncon", "syncoff"
                    syncOn(key) = mode = "syncon"
                Case "cost"
                    ' elapsed time since the first member joined | rate per person-hour times the members' hours
                    If Not s.ContainsKey(uid) Then Return ""
                    Dim hours = s.Values.Sum(Function(t) (Now - t).TotalHours)
                    Return (Now - s.Values.Min()).ToString("hh\:mm\:ss") & "|" & Math.Round(hours * Val(Setting("costrate"))).ToString("#,0")
            End Select
        End SyncLock
        Return ""
    End Function

    ' attendance.txt: user,course,schid,date,state(1 entered, 2 left),time
    Function Enroll(uid As String, course As String, schid As String, button As String) As XElement
        Dim key = String.Join(",", uid, course, schid, Today.ToString("yyyy\/MM\/dd")) & ","
        SyncLock gate
            Dim f = Path.Combine(dataDir, "store", "attendance.txt")
            Dim cur = If(File.Exists(f), File.ReadAllLines(f, utf8).LastOrDefault(Function(l) l.StartsWith(key)), Nothing)
            Dim state = If(cur Is Nothing, "-1", cur.Split(","c)(4))
            Dim ok = Courses(uid).Any(Function(c) c(0) = course) AndAlso ((button = "1" AndAlso state <> "1") OrElse (button = "2" AndAlso state = "1"))
            If ok Then
                Directory.CreateDirectory(Path.GetDirectoryName(f))
                File.AppendAllText(f, key & button & "," & Now.ToString("HH:mm:ss") & vbLf, utf8)
                state = button
            End If
            Return Xd(New XElement("Status", state), If(button = "1", New XElement("Enroll", If(ok, "ok", "ng")), Nothing), If(button = "2", New XElement("Exit", If(ok, "ok", "ng")), Nothing))
        End SyncLock
    End Function
#End Region

#Region "messages"
    ' Call inside SyncLock gate.
    Function Mem(room As String, user As String) As Member
        If Not rooms.ContainsKey(room) Then rooms(room) = New Dictionary(Of String, Member)
        If Not rooms(room).ContainsKey(user) Then rooms(room)(user) = New Member
        Return rooms(room)(user)
    End Function

    ' Queues the command for every other member of the room (or only the one named by uid);
    ' a student's control-admin-msg goes to the room's teachers (admins and course providers) only.
    Function Relay(from As String, room As String, target As String, msg As String) As String
        If msg = "" Then Return ""
        Dim toTeachers = msg.StartsWith("control-admin-msg,"), cs = Courses()
        SyncLock gate
            If msg.StartsWith("control-") Then lastControl(room) = msg
            Mem(room, from)
            For Each kv In rooms(room)
                Dim u = If(toTeachers, UserRow(kv.Key), Nothing)
                If toTeachers AndAlso Not (u IsNot Nothing AndAlso (u(6) = "admin" OrElse cs.Any(Function(c) c(3) = room AndAlso InList(c(8), u(2))))) Then Continue For
                If kv.Key <> from AndAlso (String.IsNullOrEmpty(target) OrElse target = kv.Key OrElse target = kv.Value.Ip) Then
                    kv.Value.Q.Add(msg)
                    If kv.Value.Q.Count > 1000 Then kv.Value.Q.RemoveAt(0)
                End If
            Next
            Monitor.PulseAll(gate)
        End SyncLock
        Return ""
    End Function

    ' Server-sent events: queued commands joined by Chr(2) on one data line, a ping every 15 s.
    Sub Sse(c As HttpListenerContext, user As String, room As String, reset As Boolean)
        Dim rs = c.Response, m As Member, gen As Integer
        SyncLock gate
            m = Mem(room, user)
            m.Ip = c.Request.RemoteEndPoint.Address.ToString()
            If reset Then m.Q.Clear()
            m.Gen += 1
            gen = m.Gen
            Monitor.PulseAll(gate)
        End SyncLock
        rs.ContentType = "text/event-stream"
        rs.SendChunked = True
        rs.AddHeader("Cache-Control", "no-cache")
        Dim o = rs.OutputStream
        Try
            Dim text = ": open" & vbLf & vbLf
            Do
                Dim b = utf8.GetBytes(text)
                o.Write(b, 0, b.Length)
                o.Flush()
                text = Nothing
                Do While text Is Nothing
                    SyncLock gate
                        Dim timedOut = m.Q.Count = 0 AndAlso Not Monitor.Wait(gate, 15000)
                        If m.Gen <> gen OrElse Not rooms.ContainsKey(room) OrElse Not rooms(room).ContainsKey(user) OrElse rooms(room)(user) IsNot m Then Exit Try
                        If m.Q.Count > 0 Then
                            text = "data: " & String.Join(ChrW(2), m.Q) & vbLf & vbLf
                            m.Q.Clear()
                        ElseIf timedOut Then
                            text = "event: ping" & vbLf & "data: " & vbLf & vbLf
                        End If
                    End SyncLock
                Loop
            Loop
        Catch ex As Exception
        End Try
        Try
            rs.Close()
        Catch
        End Try
    End Sub
#End Region

    ' folder: the first folder of the path; settings.txt "autoconfig.<folder>" adds its keys to that folder's autoconfig.php,
    ' "autolist.<folder>,host/path,name" lists the servers of its autolist.php.
    Function PathReply(name As String, q As NameValueCollection, form As NameValueCollection, parts As List(Of Part), folder As String) As Object
        Select Case name
            Case "autoconfig.php"
                Dim own = Setting("autoconfig." & folder)
                Return String.Join("|", Rows("autoconfig.txt").Select(Function(r) String.Join(",", r).Replace("{base}", baseUrl))) & If(own = "", "", "|" & own)
            Case "autolist.php"
                Return String.Join("|", {"version=" & Setting("serverversion")}.Concat(Rows("settings.txt").Where(Function(r) r(0) = "autolist." & folder).Select(Function(r) r(1).Replace("{host}", baseUrl.Substring(7)) & ";" & r(2))))
            Case "clientconfig.php"
                Dim x = Fields(form("xml"))
                If UserRow(x("UserID") & "") Is Nothing Then Return ""
                Dim own = Setting("clientconfig." & x("EventID"))
                Return If(own <> "", own, Setting("clientconfig"))
            Case "restroom.php"
                If LoginRows(form("loginid") & "", form("password") & "").Count = 0 Then Return ""
                Return String.Join("", Rows("rooms.txt").Select(Function(r) r(0) & "," & r(1) & vbLf))
            Case "restupload.php"
                Return AddDocument(form, parts)
            Case "restoaboard.php"
                SyncLock gate
                    Return If(lastControl.ContainsKey(q("room") & ""), lastControl(q("room")), "")
                End SyncLock
            Case "upload.php"
                Dim up = parts.FirstOrDefault(Function(p) p.Name = "upfile" AndAlso p.FileName IsNot Nothing)
                If up Is Nothing Then Return Nothing
                Dim d = Path.Combine(dataDir, "relay", Safe(form("room")))
                Directory.CreateDirectory(d)
                File.WriteAllBytes(Path.Combine(d, Safe(up.FileName)), up.Data)
                Return "OK"
            Case "getfile.php"
                Dim f = Path.Combine(dataDir, "relay", Safe(q("room")), Safe(q("file")))
                Return If(File.Exists(f), File.ReadAllBytes(f), Nothing)
            Case "printservice.do"
                ' The payment page of an order (its fields in base64): nothing is paid here.
                Return "Order " & utf8.GetString(Convert.FromBase64String(If(form("PRINT_ORDER"), q("PRINT_ORDER")) & "")) & ": not paid."
            Case "version.xml"
                Return New XElement("modules", New XElement("module", New XAttribute("name", "lorvaDex.exe"), New XAttribute("version", Setting("version"))))
            Case "control.xml"
                Return Control(Nothing)
        End Select
        If q("uid") IsNot Nothing Then Return Control(q("uid"))
        Return Nothing
    End Function

    Function Control(uid As String) As XElement
        Return New XElement("Cources", Courses(uid).Select(Function(c) New XElement("Cource", New XAttribute("id", c(0)), New XAttribute("name", c(2)), New XAttribute("room", c(3)),
            New XAttribute("schid", c(1)), New XAttribute("date", c(4)), New XAttribute("start", c(5)), New XAttribute("end", c(6)),
            If(uid IsNot Nothing AndAlso InList(c(8), uid), New XAttribute("provider", "true"), Nothing))))
    End Function

    ' restupload.php: a provider of the course (or an admin) adds documents; they join the course manifest.
    Function AddDocument(form As NameValueCollection, parts As List(Of Part)) As String
        Dim course = form("eventid") & ""
        Dim c = Courses().FirstOrDefault(Function(k) k(0) = course)
        Dim us = LoginRows(form("loginid") & "", form("password") & "")
        Dim files = parts.Where(Function(p) p.Name = "upfile[]" AndAlso p.FileName <> "").ToList()
        Dim titles = parts.Where(Function(p) p.Name = "docname[]").Select(Function(p) utf8.GetString(p.Data)).ToList()
        If c Is Nothing OrElse files.Count = 0 OrElse Not us.Any(Function(u) u(6) = "admin" OrElse InList(c(8), u(2))) Then Return "E004"
        SyncLock gate
            Directory.CreateDirectory(DocDir(course))
            For i = 0 To files.Count - 1
                Dim f = Safe(files(i).FileName)
                Dim known = Manifest(course).Elements("telnoNor_eKit").Any(Function(e) e.@file = f)
                File.WriteAllBytes(Path.Combine(DocDir(course), f), files(i).Data)
                If Not known Then File.AppendAllText(Path.Combine(DocDir(course), "index.txt"), f & "," & If(i < titles.Count, titles(i), f).Replace(","c, " "c) & vbLf, utf8)
            Next
        End SyncLock
        Return "OK"
    End Function
End Module
