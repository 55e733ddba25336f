''' <summary>
''' Signals import files missing required data; its three constructors pass straight through to
''' Exception's.
''' </summary>
Public Class ImportParseException
    Inherits Exception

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
