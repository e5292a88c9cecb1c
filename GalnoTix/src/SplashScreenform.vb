''' <summary>
''' Shown while the program connects at start; the login form disposes it when it loads.
''' </summary>
Public Class SplashScreenform

End Class
