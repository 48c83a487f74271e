''' <summary>
''' Declares the Form58 class; no members are written in this file.
''' </summary>
Public Class Form58

End Class
