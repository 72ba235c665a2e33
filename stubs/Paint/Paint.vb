' Stands in for the paint program (registry value PaintPath): "Paint <image>" opens the image,
' draws a red frame and a cross on it, saves it in its own format and exits.
Module Paint

    Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then Return 1
        Dim path As String = args(0)
        Dim bmp As Bitmap
        ' The image is copied so that the file is closed before it is written again.
        Using img As Image = Image.FromFile(path)
            bmp = New Bitmap(img)
        End Using
        Dim format As Imaging.ImageFormat = Imaging.ImageFormat.Png
        Select Case IO.Path.GetExtension(path).ToLowerInvariant()
            Case ".bmp" : format = Imaging.ImageFormat.Bmp
            Case ".jpg", ".jpeg" : format = Imaging.ImageFormat.Jpeg
            Case ".gif" : format = Imaging.ImageFormat.Gif
        End Select
        Using g As Graphics = Graphics.FromImage(bmp), pen As New Pen(Color.Red, 3)
            g.DrawRectangle(pen, 10, 10, bmp.Width - 20, bmp.Height - 20)
            g.DrawLine(pen, 10, 10, bmp.Width - 10, bmp.Height - 10)
            g.DrawLine(pen, bmp.Width - 10, 10, 10, bmp.Height - 10)
        End Using
        bmp.Save(path, format)
        bmp.Dispose()
        Return 0
    End Function

End Module
