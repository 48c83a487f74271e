''' <summary>
''' Declares the Form54 class with an empty body in this file.
''' </summary>
Public Class Form54

End Class
