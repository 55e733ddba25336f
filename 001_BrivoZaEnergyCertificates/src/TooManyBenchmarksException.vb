''' <summary>
''' Subclass of ImportParseException, so handlers catching ImportParseException also catch it; its
''' constructors only forward to the base.
''' </summary>
Public Class TooManyBenchmarksException
    Inherits ImportParseException

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
