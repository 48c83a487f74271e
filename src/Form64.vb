''' <summary>
''' Declares the Form64 class with an empty body in this file.
''' </summary>
Public Class Form64

End Class
