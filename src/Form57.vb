''' <summary>
''' Declares the Form57 class with an empty body in this file.
''' </summary>
Public Class Form57

End Class
