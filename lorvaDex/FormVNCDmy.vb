''' <summary>
''' Declares a class that defines no fields, methods or event handlers here.
''' </summary>
Public Class FormVNCDmy

End Class
