''' <summary>
''' The type of GlobalVars.Splash. Nothing shows it in this program.
''' </summary>
Public Class SplashScreen
    Inherits System.Windows.Forms.Form
End Class
