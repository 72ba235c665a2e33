' Stands in for EventSource4Net: a client for a server's text/event-stream, read from one HTTP GET
' on a background task.
Namespace EventSource4Net

    Public Enum EventSourceState
        CONNECTING
        OPEN
        CLOSED
    End Enum

    Public Class ServerSentEvent
        Public EventType As String
        Public Data As String
    End Class

    Public Class StateChangedEventArgs
        Inherits EventArgs
        Public ReadOnly State As EventSourceState

        Friend Sub New(ByVal state As EventSourceState)
            Me.State = state
        End Sub
    End Class

    Public Class ServerSentEventReceivedEventArgs
        Inherits EventArgs
        Public ReadOnly Message As ServerSentEvent

        Friend Sub New(ByVal message As ServerSentEvent)
            Me.Message = message
        End Sub
    End Class

    ''' <summary>
    ''' Each Start makes one connection and ends in CLOSED; the caller starts it again to reconnect,
    ''' and every start after the first waits the retry time (or the stream's "retry:") first.
    ''' StateChanged is raised only when the state changes, so a start whose token is already
    ''' cancelled raises nothing.
    ''' </summary>
    Public Class EventSource
        Public Event StateChanged As EventHandler(Of StateChangedEventArgs)
        Public Event EventReceived As EventHandler(Of ServerSentEventReceivedEventArgs)

        Private ReadOnly url As Uri
        Private retry As Integer
        Private started As Boolean
        Private state As EventSourceState = EventSourceState.CLOSED

        Public Sub New(ByVal url As Uri, ByVal timeout As Integer)
            Me.url = url
            retry = timeout
        End Sub

        Public Sub Start(ByVal token As CancellationToken)
            Dim wait As Integer = If(started, retry, 0)
            started = True
            Task.Run(Sub() Run(token, wait))
        End Sub

        Private Sub SetState(ByVal value As EventSourceState)
            If state = value Then Return
            state = value
            RaiseEvent StateChanged(Me, New StateChangedEventArgs(value))
        End Sub

        Private Sub Run(ByVal token As CancellationToken, ByVal wait As Integer)
            Try
                If wait > 0 Then Task.Delay(wait, token).Wait()
                token.ThrowIfCancellationRequested()
                SetState(EventSourceState.CONNECTING)
                Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                req.Accept = "text/event-stream"
                Using reg = token.Register(Sub() req.Abort()), resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
                    If resp.StatusCode <> HttpStatusCode.OK Then Return
                    SetState(EventSourceState.OPEN)
                    Using reader As New StreamReader(resp.GetResponseStream(), Text.Encoding.UTF8)
                        Dim type As String = "", data As New Text.StringBuilder()
                        Do
                            Dim line As String = reader.ReadLine()
                            If line Is Nothing Then Exit Do
                            If line = "" Then
                                ' A blank line ends the event; one without data is dropped.
                                If data.Length > 0 Then
                                    Dim msg As New ServerSentEvent With {.EventType = If(type = "", "message", type), .Data = data.ToString(0, data.Length - 1)}
                                    RaiseEvent EventReceived(Me, New ServerSentEventReceivedEventArgs(msg))
                                End If
                                type = ""
                                data.Clear()
                            ElseIf Not line.StartsWith(":") Then
                                Dim i As Integer = line.IndexOf(":"c)
                                Dim field As String = If(i < 0, line, line.Substring(0, i))
                                Dim value As String = If(i < 0, "", line.Substring(i + 1))
                                If value.StartsWith(" ") Then value = value.Substring(1)
                                Select Case field
                                    Case "event" : type = value
                                    Case "data" : data.Append(value).Append(ControlChars.Lf)
                                    Case "retry" : Dim ms As Integer : If Integer.TryParse(value, ms) Then retry = ms
                                End Select
                            End If
                        Loop
                    End Using
                End Using
            Catch ex As Exception
                Diagnostics.Trace.WriteLine("EventSource: " & ex.Message)
            Finally
                SetState(EventSourceState.CLOSED)
            End Try
        End Sub
    End Class

End Namespace
