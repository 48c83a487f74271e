''' <summary>
''' Declares the Form48 class with an empty body in this file.
''' </summary>
Public Class Form48

End Class
