' Stands in for a video player, which this machine lacks: "VideoPlayer <file>" shows a window
' naming the video file and its size; no picture or sound is played. FormVideoPlay hands a video
' annotation's file to it when no program of the system opens the file.
Module VideoPlayer

    Function Main(ByVal args As String()) As Integer
        If args.Length = 0 OrElse Not IO.File.Exists(args(0)) Then Return 1
        Dim window As New Form With {.Text = IO.Path.GetFileName(args(0)), .Size = New Size(360, 120)}
        window.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                            .Text = IO.Path.GetFileName(args(0)) & " (" & New IO.FileInfo(args(0)).Length & " bytes)"})
        Application.Run(window)
        Return 0
    End Function

End Module
