' Stands in for htc.exe, the HTTP tunnel client: "htc -F [host:]port [-P proxy[:port]] [-A user:pass]
' host:port" listens on the local port and forwards each connection over TCP to host:port. The
' proxy options are accepted and not used.
Module Htc

    Function Main(ByVal args As String()) As Integer
        Dim listen As String = "", target As String = ""
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "-F" : i += 1 : listen = args(i)
                Case "-P", "-A" : i += 1
                Case Else : target = args(i)
            End Select
            i += 1
        End While
        If listen = "" OrElse target.LastIndexOf(":"c) < 0 Then
            Console.Error.WriteLine("usage: htc -F [host:]port [-P proxy[:port]] [-A user:pass] host:port")
            Return 1
        End If
        Dim host As String = target.Substring(0, target.LastIndexOf(":"c))
        Dim port As Integer = CInt(target.Substring(target.LastIndexOf(":"c) + 1))
        Dim at As IPAddress = IPAddress.Loopback
        If listen.Contains(":") Then
            at = Dns.GetHostAddresses(listen.Substring(0, listen.LastIndexOf(":"c)))(0)
            listen = listen.Substring(listen.LastIndexOf(":"c) + 1)
        End If
        Dim server As New TcpListener(at, CInt(listen))
        server.Start()
        Do
            Dim client As TcpClient = server.AcceptTcpClient()
            Task.Run(Sub() Forward(client, host, port))
        Loop
    End Function

    Private Sub Forward(ByVal client As TcpClient, ByVal host As String, ByVal port As Integer)
        Using client
            Try
                Using remote As New TcpClient(host, port)
                    Dim a As NetworkStream = client.GetStream(), b As NetworkStream = remote.GetStream()
                    ' Bytes are copied raw over TCP both ways until either direction ends, unlike
                    ' htc, which carries them inside HTTP requests to its hts server end.
                    Task.WaitAny(a.CopyToAsync(b), b.CopyToAsync(a))
                End Using
            Catch ex As Exception
                Console.Error.WriteLine("htc: " & ex.Message)
            End Try
        End Using
    End Sub

End Module
