''' <summary>
''' Shows a remote desktop viewer filling one monitor. connectServer starts the session from a host,
''' password and optional port. Shown sizes the form to the screen picked by Screen_No. Alt+F4 or a
''' click on the tray icon closes the form, and closing disconnects any live session.
''' </summary>
Public Class FormVNC
    ' コード実装

    ' Fields

    ' 画面表示位置
    Public Screen_No As Integer

    'VNCServer
    Dim p_password As String
    Dim p_server As String

    '情報画面の保存
    Public frmForm1 As Form1

    ''' <summary>
    ''' Any exception from the control is caught and shown as an error dialog titled from frmForm1,
    ''' so frmForm1 must be set before calling.
    ''' </summary>
    Public Sub connectServer(server As String, password As String, p_port As String)
        p_password = password
        p_server = server
        Try
            AxCSC_ViewerXControl1.HostIP = p_server
            AxCSC_ViewerXControl1.Password = p_password

            ' An empty port string leaves the control's current port unchanged.
            If p_port <> "" Then
                AxCSC_ViewerXControl1.Port = p_port
            End If

            AxCSC_ViewerXControl1.Connect()

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.MSG_ERR_VNCCONNECT, ex.Message), frmForm1.oTitle,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub FormVNC_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If AxCSC_ViewerXControl1.Connected = True Then
            AxCSC_ViewerXControl1.Disconnect()
        End If
    End Sub

    Private Sub FormVNC_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '[Alt] + [F4]で閉じる
        If e.KeyCode = Keys.F4 And _
           e.Modifiers = Keys.Alt Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Screen_No is a zero-based index into Screen.AllScreens, and a value out of range throws when
    ''' the form is shown.
    ''' </summary>
    Private Sub FormVNC_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        '表示する画面を設定
        Me.Bounds = Screen.AllScreens(Screen_No).Bounds
        Me.Left = Screen.AllScreens(Screen_No).Bounds.Left()
        Me.Top = Screen.AllScreens(Screen_No).Bounds.Top()
        Me.Width = Screen.AllScreens(Screen_No).Bounds.Width()
        Me.Height = Screen.AllScreens(Screen_No).Bounds.Height()

    End Sub

    Private Sub NotifyIcon1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click

        '終了
        Me.Close()

    End Sub
End Class
