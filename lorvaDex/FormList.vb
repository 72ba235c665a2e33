Imports System.Xml

''' <summary>
''' The participants of the meeting as the server knows them: REST mode=userlist with UserID,
''' CourseID and RoomID; the reply lists UserName, UserID and JoinTime per participant, read in
''' parallel by index like the other list replies.
''' </summary>
Public Class FormList

    Public frmForm1 As Form1

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
        Me.Text = My.Resources.TEXT_ATTENDEE
    End Sub

    Public Sub LoadData()
        ListView1.Items.Clear()
        Dim url As String = frmForm1.server_URL & "?mode=userlist"
        ' Servers of type 2 take the list request at RestViewer.php under server_URL; any other
        ' type gets the query appended to server_URL itself.
        If frmForm1.g_servertype = 2 Then url = frmForm1.server_URL & "/RestViewer.php?mode=userlist"
        ' The request is an XML document whose XMLData root holds the user, course and room, sent
        ' as the single form field "xml".
        Dim sw As New IO.StringWriter
        Dim w As New XmlTextWriter(sw)
        w.WriteStartDocument()
        w.WriteStartElement("XMLData")
        writeElement(w, "UserID", frmForm1.g_iesUserID)
        writeElement(w, "CourseID", frmForm1.g_courseid)
        writeElement(w, "RoomID", frmForm1.my_room)
        w.WriteEndElement()
        w.WriteEndDocument()
        w.Close()
        Dim nv As New Collections.Specialized.NameValueCollection
        nv.Add("xml", sw.ToString)
        Dim res As String = frmForm1.HTTPSend_PostData(url, nv, -1)
        ' A missing or empty reply shows the server error and leaves the list empty, because it
        ' was cleared above.
        If res Is Nothing OrElse res = "" Then
            Label1.Text = My.Resources.MSG_ERR_SERVER1
            Exit Sub
        End If
        Dim doc As New XmlDocument()
        ' With no resolver, the reply's DTDs and external entities are never fetched.
        doc.XmlResolver = Nothing
        doc.LoadXml(res)
        Dim names As XmlNodeList = doc.DocumentElement.GetElementsByTagName("UserName")
        Dim ids As XmlNodeList = doc.DocumentElement.GetElementsByTagName("UserID")
        Dim times As XmlNodeList = doc.DocumentElement.GetElementsByTagName("JoinTime")
        ' UserName sets the row count. The other lists are matched by position, and a missing
        ' entry gives an empty cell.
        For i As Integer = 0 To names.Count - 1
            ListView1.Items.Add(New ListViewItem(New String() {names(i).InnerText, If(i < ids.Count, ids(i).InnerText, ""), If(i < times.Count, times(i).InnerText, "")}))
        Next
        Label1.Text = CStr(names.Count)
    End Sub

    Private Sub Button_Reload_Click(sender As Object, e As EventArgs) Handles Button_Reload.Click
        LoadData()
    End Sub
End Class
