''' <summary>
''' An empty class declaration that adds no fields, methods or event handlers.
''' </summary>
Public Class Dialog3

End Class
