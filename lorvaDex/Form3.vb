''' <summary>
''' Preview of an image attachment, centred on screen Screen_NO and as large as the picture, up to
''' that screen's working area (scrolling beyond it).
''' </summary>
Public Class Form3

    Public frmForm1 As Form1
    Public Screen_NO As Integer

    Private Sub Form3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim area As Rectangle = Screen.AllScreens(Screen_NO).WorkingArea
        Me.ClientSize = New Size(Math.Min(PictureBox1.Width, area.Width - 40), Math.Min(PictureBox1.Height, area.Height - 60))
        Me.Location = New Point(area.Left + (area.Width - Me.Width) \ 2, area.Top + (area.Height - Me.Height) \ 2)
    End Sub
End Class
