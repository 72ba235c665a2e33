Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

End Class
