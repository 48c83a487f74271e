''' <summary>
''' Declares the Form56 class with nothing inside its body here.
''' </summary>
Public Class Form56

End Class
