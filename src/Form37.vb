''' <summary>
''' An empty form class body with no fields, methods or handlers.
''' </summary>
Public Class Form37

End Class
