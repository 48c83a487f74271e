' The six-problem sheet of chapter 3: Form12 shows and prints it.
Public Class Form32

End Class
