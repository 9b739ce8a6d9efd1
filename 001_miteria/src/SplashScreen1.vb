''' <summary>
''' Declares a class that cannot be inherited and adds no members of its own.
''' </summary>
Public NotInheritable Class SplashScreen1

End Class
