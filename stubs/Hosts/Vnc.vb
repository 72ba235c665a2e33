' Stands in for the VNC ActiveX controls ViewerX (AxViewerX, ViewerX) and ServerX (AxServerX):
' plain panels that keep the connection settings and name the connection; no screen is shared.
Namespace ViewerX

    Public Enum ConnectionProxyType
        VPT_NONE
        VPT_HTTP
    End Enum

    Public Enum ScreenStretchMode
        SSM_NONE
        SSM_FREE
        SSM_ASPECT
    End Enum

End Namespace

Namespace AxViewerX

    Public Class AxCSC_ViewerXControl
        Inherits Hosts.AxPanel

        Public Property HostIP As String
        Public Property Port As Integer = 5900
        Public Property Password As String
        Public Property ProxyType As ViewerX.ConnectionProxyType
        Public Property ProxyIP As String
        Public Property ProxyPort As Integer
        Public Property ProxyUser As String
        Public Property ProxyPassword As String
        Public Property StretchMode As ViewerX.ScreenStretchMode
        Public Property DisableClipboard As Boolean
        Public ReadOnly Property Connected As Boolean

        Public Sub Connect()
            _Connected = True
            Text = "VNC " & HostIP & ":" & Port & If(ProxyType = ViewerX.ConnectionProxyType.VPT_HTTP, " via " & ProxyIP & ":" & ProxyPort, "")
        End Sub

        Public Sub Disconnect()
            _Connected = False
            Text = ""
        End Sub

        ''' <summary>
        ''' Ctrl+Alt+Del has no remote screen to go to.
        ''' </summary>
        Public Sub SendCAD()
        End Sub
    End Class

End Namespace

Namespace AxServerX

    Public Class AxCSC_ServerXControl
        Inherits Hosts.AxPanel

        Public Property Password As String

        Public Sub Start()
            Text = "VNC server on"
        End Sub

        Public Sub [Stop]()
            Text = "VNC server off"
        End Sub
    End Class

End Namespace
