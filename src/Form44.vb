''' <summary>
''' Declares the Form44 class with an empty body in this file.
''' </summary>
Public Class Form44

End Class
