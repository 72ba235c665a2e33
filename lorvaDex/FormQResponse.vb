''' <summary>
''' A student answers a received quiz (Form1.Process_Poll fills it) within timelimit seconds.
''' One choice may be ticked. The answer goes back to request_ip as pooling_response:
''' n,choice,b64(name),seconds taken,request_ip,room,group (Form1.Process_Poll_Response).
''' </summary>
Public Class FormQResponse

    Public frmForm1 As Form1
    Public ans_count As Integer
    Public timelimit As Integer
    Public timecount As Integer
    Public request_ip As String

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub

    Private Function boxes() As DevComponents.DotNetBar.Controls.CheckBoxX()
        Return New DevComponents.DotNetBar.Controls.CheckBoxX() {CheckBoxX1, CheckBoxX2, CheckBoxX3, CheckBoxX4, CheckBoxX5, CheckBoxX6}
    End Function

    Private Sub FormQResponse_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Timer1.Enabled = True
    End Sub

    ' Ticking one choice clears the others.
    Private Sub CheckBoxX_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX1.CheckedChanged, CheckBoxX2.CheckedChanged, CheckBoxX3.CheckedChanged, CheckBoxX4.CheckedChanged, CheckBoxX5.CheckedChanged, CheckBoxX6.CheckedChanged
        If Not sender.Checked Then Exit Sub
        For Each c As DevComponents.DotNetBar.Controls.CheckBoxX In boxes()
            If Not c Is sender Then c.Checked = False
        Next
    End Sub

    ' Counts down the remaining time and closes without an answer when it runs out.
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        timecount = timecount + 1
        Dim rest As Integer = Math.Max(timelimit - timecount, 0)
        LabelX_Timer.Text = CStr(rest \ 60) & ":" & String.Format("{0,2:00}", rest Mod 60)
        If rest = 0 Then
            Timer1.Enabled = False
            MsgBox(My.Resources.TEXT_OVERTIME, , frmForm1.oTitle)
            Me.Close()
        End If
    End Sub

    Private Sub Button_Send_Click(sender As Object, e As EventArgs) Handles Button_Send.Click
        Dim sel As Integer = Array.FindIndex(boxes(), Function(c) c.Checked) + 1
        If sel = 0 Then
            MsgBox(My.Resources.MSG_REQ_CHOSE, , frmForm1.oTitle)
            Exit Sub
        End If
        Timer1.Enabled = False
        Dim name As String = frmForm1.g_iesUserName
        If name = "" Then name = Environment.MachineName
        frmForm1.sendBroadcastMessage_To(request_ip, "pooling_response", ans_count & "," & sel & "," & Common.EncodeBase64(name) & "," & timecount & "," & request_ip & "," & frmForm1.my_room & "," & frmForm1.g_group)
        Me.Close()
    End Sub
End Class
