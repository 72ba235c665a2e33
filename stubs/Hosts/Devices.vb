' Stands in for the UPnP device finder (UPNPLib) and the WinTab pen tablet API (WinTabDotnet):
' this machine has neither UPnP devices to find nor a tablet, so the finder finds none and the
' tablet context opens without delivering packets.
Namespace UPNPLib

    Public Class UPnPDevice
        Public ReadOnly FriendlyName As String
        Public ReadOnly PresentationURL As String
    End Class

    Public Class UPnPDevices
        Inherits List(Of UPnPDevice)
    End Class

    Public Class UPnPDeviceFinder
        Public Function FindByType(ByVal typeUri As String, ByVal flags As Integer) As UPnPDevices
            Return New UPnPDevices()
        End Function
    End Class

End Namespace

Namespace WinTabDotnet

    Public Enum ContextOption
        CXO_MESSAGES = 4
    End Enum

    Public Enum RelativeField
        wtCursor
    End Enum

    Public Class WinTabPacket
        Public pkX, pkY, pkNormalPressure, pkStatus As Integer
    End Class

    Public Class PacketEventArgs
        Inherits EventArgs
        Public ReadOnly pkts As New WinTabPacket
    End Class

    Public Class WinTabContext
        Public Sub Open(ByVal hWnd As IntPtr, ByVal enable As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal options As ContextOption, ByVal relative As RelativeField)
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class WinTabMessenger
        ''' <summary>
        ''' No tablet sends packets, so no window message is one of its own.
        ''' </summary>
        Public Function WndProc(ByRef m As Message) As Boolean
            Return False
        End Function
    End Class

End Namespace
