''' <summary>
''' Window of a video annotation. There is no player inside: it names the file and hands it to the
''' program the system opens it with, if any.
''' </summary>
Public Class FormVideoPlay

    Public Sub PlayVideo(ByVal video_file As String)
        Label_File.Text = IO.Path.GetFileName(video_file)
        Try
            Process.Start(video_file)
        Catch ex As Exception
            ' No program plays this file here; the window keeps showing its name.
        End Try
    End Sub
End Class
