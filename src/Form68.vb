''' <summary>
''' Declares the Form68 class; no members are written in this file.
''' </summary>
Public Class Form68

End Class
