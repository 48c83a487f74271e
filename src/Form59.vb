''' <summary>
''' Hint window of chapter 5, problem 6; closing the chapter closes it.
''' </summary>
Public Class Form59

End Class
