''' <summary>
''' Declares a class whose body is empty, with no members or behavior shown.
''' </summary>
Public Class FormVNCServer

End Class
