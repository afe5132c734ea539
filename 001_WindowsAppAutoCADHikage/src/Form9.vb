''' <summary>
''' A Form9 class that declares no fields, methods or event handlers.
''' </summary>
Public Class Form9

End Class
