' Base of the stand-ins for the ActiveX controls (VNC viewer and server, RDP viewer): a plain
' panel that shows in text what the control is connected to. The designers wrap it in
' BeginInit/EndInit and set OcxState from their resources.
Namespace Hosts

    Public Class AxPanel
        Inherits Label
        Implements ComponentModel.ISupportInitialize

        Public Property OcxState As AxHost.State

        Public Sub New()
            TextAlign = Drawing.ContentAlignment.MiddleCenter
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

' The program's files import these interop namespaces; one type makes each of them exist.
Namespace Interop.ViewerX
    Friend Class Marker
    End Class
End Namespace

Namespace AxInterop.ViewerX
    Friend Class Marker
    End Class
End Namespace

Namespace Interop.ServerX
    Friend Class Marker
    End Class
End Namespace
