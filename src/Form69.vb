''' <summary>
''' Declares the Form69 class with nothing inside its body here.
''' </summary>
Public Class Form69

End Class
