''' <summary>
''' Declares the Form45 class; no members are written in this file.
''' </summary>
Public Class Form45

End Class
