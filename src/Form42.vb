' The six-problem sheet of chapter 4: Form12 shows and prints it.
Public Class Form42

End Class
