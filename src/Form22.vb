' The six-problem sheet of chapter 2: Form12 shows and prints it.
Public Class Form22

End Class
