''' <summary>
''' Declares the Form66 class with nothing inside its body here.
''' </summary>
Public Class Form66

End Class
