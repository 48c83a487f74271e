''' <summary>
''' An empty form class body that defines no fields, methods or handlers.
''' </summary>
Public Class Form34

End Class
