''' <summary>
''' Progress window of the downloads and the text search; the caller shows the picture and label
''' of its job and closes the window when done.
''' </summary>
Public Class DownloadScreen

    Public frmForm1 As Form1

    ''' <summary>
    ''' Centres the window over frmForm1.
    ''' </summary>
    Public Sub setPosition()
        Me.Left = frmForm1.Left + (frmForm1.Width - Me.Width) \ 2
        Me.Top = frmForm1.Top + (frmForm1.Height - Me.Height) \ 2
    End Sub
End Class
