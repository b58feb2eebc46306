''' <summary>
''' Warning class; its body declares no fields, methods or handlers.
''' </summary>
Public Class Warning

End Class
