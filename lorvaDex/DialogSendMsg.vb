''' <summary>
''' Asks for the text of a message. The caller sets the caption and sends TextBoxX_Msg on OK.
''' </summary>
Public Class DialogSendMsg

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub
End Class
