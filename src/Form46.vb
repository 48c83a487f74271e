''' <summary>
''' Declares the Form46 class with nothing inside its body here.
''' </summary>
Public Class Form46

End Class
