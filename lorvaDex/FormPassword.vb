''' <summary>
''' Asks for the password of an encrypted PDF: OK with TextBoxX1, or No (Cancel) to give up.
''' </summary>
Public Class FormPassword

    Public Sub New()
        Common.setLocale()
        InitializeComponent()
    End Sub
End Class
