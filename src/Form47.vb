''' <summary>
''' Hint window of chapter 4, problem 4; closing the chapter closes it.
''' </summary>
Public Class Form47

End Class
