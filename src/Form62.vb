' The six-problem sheet of chapter 6: Form12 shows and prints it.
Public Class Form62

End Class
