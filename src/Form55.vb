''' <summary>
''' Declares the Form55 class; no members are written in this file.
''' </summary>
Public Class Form55

End Class
