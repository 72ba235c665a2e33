Imports System.Text
Imports System.Xml
Imports System.Drawing.Printing
Imports VideoGrabberNET
Imports System.IO
Imports System.Web
Imports Microsoft.Win32
Imports System.Net

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Handles each server-sent event from EventSource4Net. Data is a list of comma-separated
    ''' records, and each record goes either to a message box or to SetData.
    ''' </summary>
    Private Sub eventSource_eventReceived(ByVal sender As Object, ByVal e As EventSource4Net.ServerSentEventReceivedEventArgs)
        ' Keep-alive pings carry nothing to apply and are dropped before any logging.
        If (e.Message.EventType = "ping") Then
            Return
        End If

        Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " data=[" + e.Message.Data + "]")
        '
        If (e.Message.Data <> "") Then
            ' Line feeds are removed first, so a record broken across lines joins back together
            ' before the split.
            Dim msg As String = e.Message.Data.Replace(ControlChars.Lf, "")
            ' Records are separated by the Chr(2) control character. For example, data "a,1" +
            ' Chr(2) + "message,hi" gives two records, "a,1" and "message,hi".
            Dim datas() As String = msg.Split(Chr(2))
            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " datacount=" + CStr(datas.Length))
            For i As Integer = 0 To datas.Length - 1
                Dim one As String = datas(i)
                Dim ones() As String = one.Split(",")
                ' Only the first comma field picks the route. An empty record, for example after a
                ' trailing Chr(2), has first field "" and so still goes to SetData.
                If (ones(0) = "message") Then
                    MsgBox(one, MsgBoxStyle.OkOnly, oTitle)
                Else
                    Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") + " SetData[" + one + "]")
                    ' Me.Invoke runs SetData on the thread that owns the form and waits for it to
                    ' return, so records are applied one at a time in the order they arrived.
                    Me.Invoke(New ProcBridge(AddressOf SetData), New Object() {1, one.ToString})
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Signs the user in and loads the course or room list. It returns False when sign-in fails or
    ''' a dialog is cancelled. Once the listing request starts, any exception is caught and False is
    ''' returned.
    ''' </summary>
    Private Function Download_Login() As Boolean
        Dim resp As HttpWebResponse
        Dim s As System.IO.Stream
        Dim sr As System.IO.StreamReader
        Dim xmlRdr As System.Xml.XmlReader
        ' Dialog1 is kept for the whole sign-in. It may be shown twice: once for credentials and
        ' again to confirm the course.
        Using Frm As Dialog1 = New Dialog1()
        Frm.frmForm1 = Me
        Dim room_id As String = ""
        If Not viewerlogo Is Nothing Then
            Frm.PictureBox1.Image = viewerlogo
        End If

        ' This control.xml address is kept only when g_servertype is not 2. Server type 2 always
        ' replaces it with a per-user address at the end of its branch.
        Dim url As String = control_url + "control.xml"
        If (g_servertype = 2) Then
            If Me.g_windows_auth = True Then
                ' With Windows authentication, the login ID is the local account name, qualified
                ' as user@domain when g_windows_domain is set.
                g_iesLoginID = Environment.UserName

                If Me.g_windows_domain <> "" Then
                    g_iesLoginID = Environment.UserName + "@" + Me.g_windows_domain
                End If

                ' In this mode the password field carries only a fixed mask.
                g_iesPassword = "********"
                g_iesSucess = False
                url = server_URL + "?mode=auth"
                If (g_servertype = 2) Then
                    url = server_URL + "/RestViewer.php?mode=auth"
                End If
                Dim myWebClient As New WebClient()

                ' g_ProxySetting False selects the proxy held in g_Proxy. True selects the system
                ' default proxy. The listing request below uses the same rule.
                If Me.g_ProxySetting = False Then
                    myWebClient.Proxy = Me.g_Proxy
                Else
                    myWebClient.Proxy = WebRequest.DefaultWebProxy
                End If

                ' A blank locale falls back to Japanese as the Accept-Language.
                Dim locale As String = Common.getLocale()
                If (locale = "") Then
                    myWebClient.Headers.Add("Accept-Language", "ja")
                Else
                    myWebClient.Headers.Add("Accept-Language", locale)
                End If

                Dim ReqParam As New System.Collections.Specialized.NameValueCollection()
                Dim sw As New StringWriter
                ' The credentials go as an XML document, XMLData holding LoginID and Password,
                ' inside a single form field named "xml".
                Dim w As XmlTextWriter = New XmlTextWriter(sw)

                w.WriteStartDocument()
                w.WriteStartElement("XMLData")
                Common.writeElement(w, "LoginID", g_iesLoginID)
                Common.writeElement(w, "Password", g_iesPassword)
                w.WriteEndElement()
                w.WriteEndDocument()
                w.Flush()
                w.Close()
                ReqParam.Add("xml", sw.ToString)

                Dim ResBytes As Byte() = Nothing
                Try
                    ' UploadValues sends a form-encoded POST. Any failure, network or HTTP status,
                    ' is turned into Nothing, and the WebClient is disposed either way.
                    ResBytes = myWebClient.UploadValues(url, ReqParam)
                Catch ex As Exception
                    ResBytes = Nothing
                Finally
                    myWebClient.Dispose()
                End Try

                If ResBytes Is Nothing Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox(My.Resources.MSG_ERROR_WINDOWSAUTH, MsgBoxStyle.OkOnly, oTitle)
                    Return False
                End If

                ' The reply is decoded as UTF-8 and must be well-formed XML. Parse errors give the
                ' same Windows-auth error message and return False.
                Dim body As String = Encoding.UTF8.GetString(ResBytes)

                Dim xmlDoc As XmlDocument = New XmlDocument()
                Try
                    xmlDoc.InnerXml = body
                Catch ex As Exception
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox(My.Resources.MSG_ERROR_WINDOWSAUTH, MsgBoxStyle.OkOnly, oTitle)
                    Return False
                End Try

                Dim xmlElm As XmlElement = xmlDoc.DocumentElement
                Dim UserID As XmlNodeList = xmlElm.GetElementsByTagName("UserID")
                Dim UserName As XmlNodeList = xmlElm.GetElementsByTagName("UserName")

                ' No UserID element means the server refused the account.
                If UserID.Count = 0 Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox(My.Resources.MSG_ERROR_WINDOWSAUTH, MsgBoxStyle.OkOnly, oTitle)
                    Return False
                ElseIf (UserID.Count = 1) Then
                    g_iesUserID = UserID.Item(0).InnerText
                    g_iesCustCD = xmlElm.GetElementsByTagName("CustCD").Item(0).InnerText
                    '２重ログイン制限
                    If g_username = Environment.UserName Or Not (g_username = UserName.Item(0).InnerText) Then
                        g_username = UserName.Item(0).InnerText
                        LabelItem_UserName.Text = My.Resources.TEXT_USERNAME + g_username
                    End If

                    'Roleがなかったら、設定しない
                    If xmlElm.GetElementsByTagName("Roles").Count > 0 Then
                        g_roles = xmlElm.GetElementsByTagName("Roles").Item(0).InnerText
                    Else
                        g_roles = ""
                    End If

                    ' The flag is set only after UserID and CustCD are stored. A later call reads
                    ' g_iesSucess to skip the credential dialog.
                    g_iesSucess = True
                    g_iesUserName = UserName.Item(0).InnerText
                    LabelItem_UserName.Text = My.Resources.TEXT_USERNAME + g_iesUserName

                    ' Swaps the connect button's large and small images. Doing the swap twice
                    ' restores the original pair.
                    Dim wImg As Image
                    wImg = ButtonItem_Connect.Image
                    ButtonItem_Connect.Image = ButtonItem_Connect.ImageSmall
                    ButtonItem_Connect.ImageSmall = wImg
                End If
            Else
                ' Without Windows authentication, the dialog is shown only until a sign-in
                ' succeeds. Dialog1 holds this form in frmForm1.
                Frm.TextBox_Room.Text = my_room
                If g_iesSucess = False Then

                    ' Cancelling in a meeting viewer leaves every document and page command
                    ' disabled, and the file list off.
                    If (Frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel) Then
                        If (g_viewertype = Form1.ViewerType.Meeting) Or (g_viewertype = Form1.ViewerType.Meeting_Easy) Or (g_viewertype = Form1.ViewerType.Meeting_SuperEasy) Then
                            ButtonItem_New.Enabled = False
                            ButtonItem_Open.Enabled = False
                            ButtonItem_OnlySync.Enabled = False
                            ButtonItem_RefDoc.Enabled = False
                            ButtonItem_NewSharePage.Enabled = False
                            ButtonItem_NewWhitePage.Enabled = False
                            ButtonItem_Report.Enabled = False
                            enableFileList(False)
                        End If
                        Return False
                    End If

                    ' g_iesSucess is read again after the dialog closes. The commands are enabled
                    ' only if it became True while the dialog was open.
                    If (g_iesSucess = True) Then
                        ButtonItem_New.Enabled = True
                        ButtonItem_Open.Enabled = True
                        ButtonItem_OnlySync.Enabled = True
                        ButtonItem_RefDoc.Enabled = True
                        ButtonItem_NewSharePage.Enabled = True
                        ButtonItem_NewWhitePage.Enabled = True
                        ButtonItem_Report.Enabled = True
                        enableFileList(True)
                    End If

                End If
            End If
            ' The listing is requested per user. If this call set no g_iesUserID, it keeps the
            ' value from an earlier sign-in.
            url = control_url + "?uid=" + g_iesUserID
        End If

        room_id = ""

        ' A plain GET for the course listing, with the same proxy rule as the authentication
        ' request.
        Dim request As HttpWebRequest = WebRequest.Create(url)
        If Me.g_ProxySetting = False Then
            request.Proxy = Me.g_Proxy
        Else
            request.Proxy = WebRequest.DefaultWebProxy
        End If
        If (g_Locale = "") Then
            request.Headers.Add("Accept-Language", "ja")
        Else
            request.Headers.Add("Accept-Language", g_Locale)
        End If

        ' Cleared first so that the empty-id check below can tell whether the listing held a
        ' Cource element.
        g_courseid = ""
        g_coursename = ""
        Try
            resp = request.GetResponse
            s = resp.GetResponseStream
            sr = New StreamReader(s)
            Dim response As String = sr.ReadToEnd()
            sr.Close()
            s.Close()

            xmlRdr = XmlReader.Create(New StringReader(response))
            If (g_viewertype = Form1.ViewerType.Course) Or (g_viewertype = Form1.ViewerType.Course_Easy) Then
                ' Takes the attributes of each Cource element in turn. If none matches my_room,
                ' the values of the last course are kept. For example, with rooms A, B, C and
                ' my_room B, the loop stops at B; with my_room Z, C's values stay.
                While xmlRdr.Read()
                    If xmlRdr.NodeType = XmlNodeType.Element Then
                        If xmlRdr.Name = "Cource" Then
                            xmlRdr.ReadAttributeValue()
                            room_id = xmlRdr.GetAttribute("room")
                            g_courseid = xmlRdr.GetAttribute("id")
                            g_coursename = xmlRdr.GetAttribute("name")
                            g_courseschid = xmlRdr.GetAttribute("schid")
                            If room_id = my_room Then
                                Exit While
                            End If
                        End If
                    End If
                End While
                xmlRdr.Close()
                ' No Cource element at all, or one without an id attribute, leaves the id empty
                ' (VB treats Nothing = "" as True). The main form is then closed.
                If (g_courseid = "") Then
                    MsgBox(My.Resources.MSG_NOCOURSE, MsgBoxStyle.OkOnly, oTitle)
                    Me.Close()
                    Return False
                End If

                Frm.TextBox_Cource.Text = g_coursename
                Frm.TextBox_Room.Text = my_room

                ' Centres the dialog over the main form. For example, Left 100, Width 800 and
                ' dialog width 300 give 100 + 400 - 150 = 350.
                Frm.Left = Me.Left + Me.Width / 2 - Frm.Width / 2
                Frm.Top = Me.Top + Me.Height / 2 - Frm.Height / 2

                ' The second showing confirms the chosen course. Cancel hides the progress bar and
                ' aborts the sign-in.
                If (Frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel) Then
                    Me.ProgressBarItem1.Visible = False
                    Return False
                End If

                g_Email = Frm.TextBox_Email.Text
            End If

            'Meetingのとき
            If (g_viewertype = Form1.ViewerType.Meeting) Or (g_viewertype = Form1.ViewerType.Meeting_Easy) Or (g_viewertype = Form1.ViewerType.Meeting_SuperEasy) Then
                ' Holds up to 102 rooms from restroom.php. rm_select marks rooms already put in
                ' the combo box so that each one is added once.
                Dim rm_cnt As Integer = 0
                Dim rm_name(101) As String
                Dim rm_id(101) As String
                Dim rm_select(101) As Boolean

                Using dlg As DialogCourse = New DialogCourse()
                dlg.frmForm1 = Me
                ' The room list is requested with the same login ID and password used for sign-in.
                Dim url1 As String = server_URL + "/restroom.php"
                Dim ReqParam As New System.Collections.Specialized.NameValueCollection()
                ReqParam.Add("loginid", g_iesLoginID)
                ReqParam.Add("password", g_iesPassword)
                ' The first entry is always a "none" choice whose Tag is an empty string.
                dlg.ComboBoxEx_Room.Items.Clear()
                Dim li0 As New DevComponents.DotNetBar.ComboBoxItem
                li0.Text = My.Resources.TEXT_NONE
                li0.Tag = ""
                dlg.ComboBoxEx_Room.Items.Add(li0)

                Try
                    Dim result As String = HTTPSend_PostData(url1, ReqParam, -1)
                    If Not result Is Nothing Then
                        Dim lines() As String = result.Split(ControlChars.Lf)
                        Dim tbl As String()
                        Dim target As DevComponents.DotNetBar.ComboBoxItem = Nothing
                        Dim i0 As Integer
                        ' Each non-empty line must be "id,name". A line without a comma, or more
                        ' than 102 rooms, throws here. The empty Catch then keeps the rooms read
                        ' so far.
                        For i0 = 0 To lines.Length - 1
                            If Not lines(i0) = "" Then
                                tbl = lines(i0).Split(",")
                                rm_id(rm_cnt) = tbl(0)
                                rm_name(rm_cnt) = tbl(1)
                                rm_select(rm_cnt) = False
                                rm_cnt += 1
                            End If
                        Next
                        If Not target Is Nothing Then
                            dlg.ComboBoxEx_Room.SelectedItem = target
                        End If
                    End If

                Catch ex As Exception

                End Try

                dlg.st = s  'xml file
                dlg.ListViewEx1.Items.Clear()
                dlg.program_flag = True
                dlg.tbl_cnt = 0
                Dim tbl_total As Integer = 0

                ' XmlReader reads forward only. This first pass just counts Cource elements to
                ' size the arrays, then a fresh reader over the same response string reads them
                ' again.
                While (xmlRdr.Read())
                    If xmlRdr.NodeType = XmlNodeType.Element And xmlRdr.Name = "Cource" Then
                        tbl_total += 1
                    End If
                End While
                xmlRdr.Close()
                xmlRdr = XmlReader.Create(New StringReader(response))

                ' An upper bound of tbl_total + 1 gives tbl_total + 2 slots. Filling starts at
                ' index 1, so three courses use slots 1 to 3 and slot 0 is never used.
                dlg.tbl_roomid = New String(tbl_total + 1) {}
                dlg.tbl_courseid = New String(tbl_total + 1) {}
                dlg.tbl_coursename = New String(tbl_total + 1) {}
                dlg.tbl_coursedate = New String(tbl_total + 1) {}
                dlg.tbl_coursestart = New String(tbl_total + 1) {}
                dlg.tbl_courseend = New String(tbl_total + 1) {}
                dlg.tbl_provider = New String(tbl_total + 1) {}

                While (xmlRdr.Read())

                    If xmlRdr.NodeType = XmlNodeType.Element Then
                        If xmlRdr.Name = "Cource" Then
                            xmlRdr.ReadAttributeValue()
                            room_id = xmlRdr.GetAttribute("room")
                            g_courseid = xmlRdr.GetAttribute("id")
                            g_coursename = xmlRdr.GetAttribute("name")
                            g_courseschid = xmlRdr.GetAttribute("schid")
                            ' tbl_cnt is incremented before it is used, so it is both the row
                            ' count and the 1-based index shared by all the tbl_* arrays.
                            dlg.tbl_cnt += 1
                            dlg.tbl_roomid(dlg.tbl_cnt) = room_id
                            dlg.tbl_courseid(dlg.tbl_cnt) = g_courseid
                            dlg.tbl_coursename(dlg.tbl_cnt) = g_coursename
                            dlg.tbl_coursedate(dlg.tbl_cnt) = xmlRdr.GetAttribute("date")
                            dlg.tbl_coursestart(dlg.tbl_cnt) = xmlRdr.GetAttribute("start")
                            dlg.tbl_courseend(dlg.tbl_cnt) = xmlRdr.GetAttribute("end")
                            ' A missing provider attribute returns Nothing, which VB compares as
                            ' "", so the slot is stored as "" and never left as Nothing.
                            If xmlRdr.GetAttribute("provider") <> "" Then
                                dlg.tbl_provider(dlg.tbl_cnt) = xmlRdr.GetAttribute("provider")
                            Else
                                dlg.tbl_provider(dlg.tbl_cnt) = ""
                            End If
                            dlg.DateTimeInput_Start.Value = Now

                            Dim i2 As Integer
                            ' A room goes into the combo box only when it is both in the
                            ' restroom.php list and used by a course. Rooms appear in the order
                            ' they first show up in the listing.
                            For i2 = 0 To rm_cnt - 1
                                If (room_id = rm_id(i2)) And rm_select(i2) = False Then
                                    rm_select(i2) = True
                                    Dim li As New DevComponents.DotNetBar.ComboBoxItem
                                    li.Text = rm_name(i2)
                                    li.Tag = room_id
                                    dlg.ComboBoxEx_Room.Items.Add(li)
                                End If
                            Next

                            ' Dates are compared as strings, so past courses drop out only when
                            ' the date attribute uses the same zero-padded year/month/day form as
                            ' the formatted current date. The item Tag keeps the tbl_* index.
                            If dlg.tbl_coursedate(dlg.tbl_cnt) >= Now.ToString("yyyy/MM/dd") Then
                                Dim List_Course As ListViewItem = New ListViewItem
                                List_Course.Text = g_courseid
                                List_Course.Tag = dlg.tbl_cnt
                                List_Course.SubItems.Add(g_coursename)
                                List_Course.SubItems.Add(xmlRdr.GetAttribute("date") + " " + xmlRdr.GetAttribute("start") + "～" + xmlRdr.GetAttribute("end"))
                                dlg.ListViewEx1.Items.Add(List_Course)
                            End If
                        End If
                    End If
                End While
                xmlRdr.Close()
                ' program_flag is True only while this method fills the dialog's lists, and is
                ' reset before the dialog is shown.
                dlg.program_flag = False

                ' Cancel returns before the toolbar changes and before the tables are released;
                ' the Using block still disposes the dialog.
                If (dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel) Then
                    Return False
                End If

                ' AddDoc stays hidden unless the role is exactly "admin" or g_provider is exactly
                ' "true".
                Me.ButtonItem_AddDoc.Visible = False

                If g_roles = "admin" Then
                    Me.ButtonItem_AddDoc.Visible = True
                    Me.ButtonItem_AddDoc.Enabled = True
                End If

                If g_provider = "true" Then
                    Me.ButtonItem_AddDoc.Visible = True
                    Me.ButtonItem_AddDoc.Enabled = True
                End If

                Me.ButtonItem_Minutes.Enabled = True

                ' The course tables are needed only while the dialog is open, so they are dropped
                ' once it has closed.
                dlg.tbl_roomid = Nothing
                dlg.tbl_courseid = Nothing
                dlg.tbl_coursename = Nothing
                dlg.tbl_coursedate = Nothing
                dlg.tbl_coursestart = Nothing
                dlg.tbl_courseend = Nothing
                dlg.tbl_provider = Nothing
                End Using
            End If
            Frm.Dispose()

        Catch ex As Exception
            Return False
        End Try
        End Using
        ' True is reached only after every dialog shown was confirmed and the listing was read
        ' without an exception.
        Return True
    End Function

End Class
