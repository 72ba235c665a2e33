Imports System.IO

''' <summary>
''' The message board. Received messages are listed newest first and kept in eKitPath's
''' PostMsg.txt, one line per message: date, then Base64 of sender, title and text, separated by
''' tabs. Send posts the typed text to the room as control-to-msg.
''' </summary>
Public Class FormPostMsg

    Public frmForm1 As Form1

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Function boardFile() As String
        Return frmForm1.g_ekitpath & "PostMsg.txt"
    End Function

    Private Sub addItem(ByVal msg As String, ByVal from As String, ByVal dt As String, ByVal title As String)
        Dim item As New ListViewItem(New String() {dt, from, title, msg.Replace(vbCrLf, " ")})
        item.Tag = msg
        ListView1.Items.Insert(0, item)
    End Sub

    ''' <summary>
    ''' Lists the messages kept in the board file.
    ''' </summary>
    Public Sub loadMessage()
        ListView1.Items.Clear()
        If Not File.Exists(boardFile()) Then Exit Sub
        For Each line As String In File.ReadAllLines(boardFile(), System.Text.Encoding.UTF8)
            Dim f() As String = line.Split(ControlChars.Tab)
            If f.Length < 4 Then Continue For
            addItem(Common.DecodeBase64(f(3)), Common.DecodeBase64(f(1)), f(0), Common.DecodeBase64(f(2)))
        Next
    End Sub

    ''' <summary>
    ''' Adds a received message to the top of the board and to the board file.
    ''' </summary>
    Public Sub setPostMessage(ByVal msg As String, ByVal from As String, ByVal dt As String, ByVal title As String)
        addItem(msg, from, dt, title)
        File.AppendAllText(boardFile(), dt & vbTab & Common.EncodeBase64(from) & vbTab & Common.EncodeBase64(title) & vbTab & Common.EncodeBase64(msg) & vbCrLf, System.Text.Encoding.UTF8)
        ListView1.Items(0).Selected = True
        Me.Activate()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count > 0 Then TextBox_Msg.Text = ListView1.SelectedItems(0).Tag
    End Sub

    ' Payload: room, Base64 text, Base64 sender, date, title (SetData control-to-msg reads them so).
    Private Sub Button_Send_Click(sender As Object, e As EventArgs) Handles Button_Send.Click
        If TextBox_Reply.Text = "" Then Exit Sub
        Dim dt As String = Now.ToString("yyyy/MM/dd HH:mm:ss")
        Dim payload As String = frmForm1.my_room & "," & Common.EncodeBase64(TextBox_Reply.Text) & "," & Common.EncodeBase64("" & frmForm1.g_iesUserName) & "," & dt & ","
        frmForm1.sendBroadcastMessage("control-to-msg", payload)
        If frmForm1.ButtonItem_recaction.Checked Then
            frmForm1.writeRecData(0, "control-to-msg," & payload & "," & frmForm1.my_room & "," & frmForm1.g_group)
        End If
        setPostMessage(TextBox_Reply.Text, "" & frmForm1.g_iesUserName, dt, "")
        TextBox_Reply.Text = ""
    End Sub

    Private Sub FormPostMsg_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frmForm1.PostMsg_init_flag = 0
    End Sub
End Class
