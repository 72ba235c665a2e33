''' <summary>
''' Window of a video annotation. There is no player inside: it names the file and hands it to the
''' program the system opens it with, or else to the stand-in player beside the program.
''' </summary>
Public Class FormVideoPlay

    Public Sub PlayVideo(ByVal video_file As String)
        Label_File.Text = IO.Path.GetFileName(video_file)
        Try
            Process.Start(video_file)
        Catch ex As Exception
            Process.Start(IO.Path.Combine(Application.StartupPath, "VideoPlayer.exe"), Chr(34) & video_file & Chr(34))
        End Try
    End Sub
End Class
