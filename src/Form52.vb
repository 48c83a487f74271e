' The six-problem sheet of chapter 5: Form12 shows and prints it.
Public Class Form52

End Class
