''' <summary>
''' Declares a class with no fields, methods or events of its own.
''' </summary>
Public Class WarningForm

End Class
