''' <summary>
''' Declares the Form49 class; no members are written in this file.
''' </summary>
Public Class Form49

End Class
