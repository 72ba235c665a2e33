Namespace My

    ' The start of the program: Visual Basic's application framework with Form1 as the main form.
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.lorvaDex.Form1
            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Global.lorvaDex.Form1.Application_ThreadException
        End Sub

    End Class

End Namespace
