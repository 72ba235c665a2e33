''' <summary>
''' frmForm1 is only held here; nothing in this class reads it.
''' </summary>
Public Class FormWebBrowser
    ' コード実装

    ' Fields
    Public frmForm1 As Form1

End Class
