''' <summary>
''' Declares the Form67 class with an empty body in this file.
''' </summary>
Public Class Form67

End Class
