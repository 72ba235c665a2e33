''' <summary>
''' Shows a remote desktop sharing viewer filling one chosen monitor, and closes it on Alt+F4 or a
''' tray-icon click; RssItem and testCompare sort feed items newest first by publish date. Callers
''' set Screen_No and frmForm1 before showing the form, then call connectServer. Closing the form
''' always disconnects the viewer.
''' </summary>
Public Class FormRDP
    Public Screen_No As Integer
    Public frmForm1 As Form1

    Public Sub connectServer(ByVal ConnectionString As String)
        Try
            ' Connection failures are caught and shown in a message box built from a resource
            ' format string, so callers never see the exception; frmForm1 must already be assigned
            ' for that message box to get its title.
            Me.AxRDPViewer1.Connect(ConnectionString, _
                "Viewer1", _
                "")

        Catch ex As Exception

            MessageBox.Show(String.Format(My.Resources.MSG_ERR_VNCCONNECT, ex.Message), _
               frmForm1.oTitle, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub FormRDP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.AxRDPViewer1.Disconnect()

    End Sub


    Private Sub FormRDP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Modifiers must equal Alt alone, so Ctrl+Alt+F4 does not close the form.
        If e.KeyCode = Keys.F4 And e.Modifiers = Keys.Alt Then
            Me.Close()
        End If
    End Sub

    Private Sub FormRDP_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Screen_No indexes Screen.AllScreens, so it must lie between zero and the monitor count
        ' minus one.
        Me.Bounds = Screen.AllScreens(Screen_No).Bounds
        Me.Left = Screen.AllScreens(Screen_No).Bounds.Left
        Me.Top = Screen.AllScreens(Screen_No).Bounds.Top
        Me.Width = Screen.AllScreens(Screen_No).Bounds.Width
        Me.Height = Screen.AllScreens(Screen_No).Bounds.Height
    End Sub

    Private Sub NotifyIcon1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click
        Me.Close()
    End Sub
End Class

''' <summary>
''' pubDate is kept as raw text and only parsed when testCompare sorts items.
''' </summary>
Public Class RssItem
    Public title As String
    Public description As String
    Public link As String
    Public guid As String
    Public category As String
    Public pubDate As String

End Class
Public Class testCompare
    Implements IComparer

    ' RssItem 登載日時降順
    Function Compare(ByVal right As Object, ByVal left As Object) As Integer Implements IComparer.Compare
        Dim dr As Date
        Dim dl As Date
        ' Accepts RFC 1123 ("r") and day-month-year forms with or without weekday, time-zone
        ' offset or two-digit time parts; text matching none of them makes ParseExact throw.
        Dim date_formats As String() = New String(6) {"ddd, d MMM yyyy HH':'mm':'ss zzz", _
                                         "ddd, d MMM yyyy H':'m':'s zzz", _
                                         "d MMM yyyy HH':'mm':'ss zzz", _
                                         "ddd, d MMM yyyy HH':'mm':'ss", _
                                         "ddd, d MMM yyyy H':'m':'s", _
                                         "d MMM yyyy HH':'mm':'ss", _
                                         "r"}

        dr = DateTime.ParseExact(CType(right, RssItem).pubDate, date_formats, Globalization.CultureInfo.GetCultureInfo("en-US"), Globalization.DateTimeStyles.None)
        dl = DateTime.ParseExact(CType(left, RssItem).pubDate, date_formats, Globalization.CultureInfo.GetCultureInfo("en-US"), Globalization.DateTimeStyles.None)
        ' Returning -1 when right is later places later items first, giving descending date order.
        If Date.Compare(dr, dl) > 0 Then
            Return -1
        ElseIf Date.Compare(dr, dl) = 0 Then
            Return 0
        ElseIf Date.Compare(dr, dl) < 0 Then
            Return 1
        End If

    End Function 'IComparer.Compare
End Class
