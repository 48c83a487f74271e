''' <summary>
''' Declares the Form65 class; no members are written in this file.
''' </summary>
Public Class Form65

End Class
