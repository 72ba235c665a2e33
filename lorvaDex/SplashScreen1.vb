''' <summary>
''' Start-up splash; Form1_Load may replace MainLayoutPanel's picture and closes the splash.
''' </summary>
Public NotInheritable Class SplashScreen1
End Class
