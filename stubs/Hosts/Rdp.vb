' Stands in for the Windows desktop sharing API (RDPCOMAPILib, AxRDPCOMAPILib): a sharing session
' that opens, hands out invitations naming this machine and closes, and a plain viewer panel that
' names the invitation it joined. No attendee ever connects, so the attendee events stay silent.
Namespace RDPCOMAPILib

    Public Enum CTRL_LEVEL
        CTRL_LEVEL_NONE = 1
        CTRL_LEVEL_VIEW = 2
        CTRL_LEVEL_INTERACTIVE = 3
    End Enum

    Public Interface IRDPSRAPIAttendee
        Property ControlLevel As CTRL_LEVEL
        ReadOnly Property RemoteName As String
    End Interface

    Public Interface IRDPSRAPIAttendeeDisconnectInfo
        ReadOnly Property Attendee As IRDPSRAPIAttendee
    End Interface

    Public Interface IRDPSRAPIInvitation
        ReadOnly Property ConnectionString As String
    End Interface

    Public Interface IRDPSRAPISharingSession
        Sub Open()
        Sub Close()
    End Interface

    Public Class RDPSRAPIInvitationManager
        Private ReadOnly session As RDPSession

        Friend Sub New(ByVal session As RDPSession)
            Me.session = session
        End Sub

        Public Function CreateInvitation(ByVal authString As String, ByVal groupName As String, ByVal password As String, ByVal attendeeLimit As Integer) As IRDPSRAPIInvitation
            If Not session.IsOpen Then Throw New InvalidOperationException("The session is not open.")
            Return New Invitation("rdp://" & Net.Dns.GetHostName() & "/" & Uri.EscapeDataString(authString))
        End Function

        Private Class Invitation
            Implements IRDPSRAPIInvitation
            Private ReadOnly text As String

            Public Sub New(ByVal text As String)
                Me.text = text
            End Sub

            Public ReadOnly Property ConnectionString As String Implements IRDPSRAPIInvitation.ConnectionString
                Get
                    Return text
                End Get
            End Property
        End Class
    End Class

    Public Class RDPSession
        Implements IRDPSRAPISharingSession

        Public Event OnAttendeeConnected(ByVal pObjAttendee As Object)
        Public Event OnAttendeeDisconnected(ByVal pDisconnectInfo As Object)
        Public Event OnControlLevelChangeRequest(ByVal pObjAttendee As Object, ByVal RequestedLevel As CTRL_LEVEL)

        Public ReadOnly Invitations As RDPSRAPIInvitationManager
        Friend IsOpen As Boolean

        Public Sub New()
            Invitations = New RDPSRAPIInvitationManager(Me)
        End Sub

        Public Sub Open() Implements IRDPSRAPISharingSession.Open
            IsOpen = True
        End Sub

        Public Sub Close() Implements IRDPSRAPISharingSession.Close
            IsOpen = False
        End Sub
    End Class

End Namespace

Namespace AxRDPCOMAPILib

    Public Class AxRDPViewer
        Inherits Hosts.AxPanel

        Public Sub Connect(ByVal connectionString As String, ByVal name As String, ByVal password As String)
            ' The password is not checked here, while a real viewer is refused by the sharer when
            ' it does not match the invitation's password.
            Text = "RDP " & name & ": " & connectionString
        End Sub

        Public Sub Disconnect()
            Text = ""
        End Sub
    End Class

End Namespace
