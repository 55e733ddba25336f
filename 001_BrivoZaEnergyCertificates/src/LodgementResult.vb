''' <summary>
''' Outcome of one lodgement: a success flag and an error message, both set through the constructor.
''' LodgementProgressForm shows ErrorMessage only when Success is False, so the message may be empty
''' on success.
''' </summary>
Public Class LodgementResult

#Region " Constructor "

    Public Sub New(success As Boolean, errorMessage As String)
        Me.Success = success
        Me.ErrorMessage = errorMessage
    End Sub

#End Region

#Region " Properties "

    Private _success As Boolean
    Public Property Success As Boolean
        Get
            Return _success
        End Get
        Set(value As Boolean)
            _success = value
        End Set
    End Property

    Private _errorMessage As String
    Public Property ErrorMessage As String
        Get
            Return _errorMessage
        End Get
        Set(value As String)
            _errorMessage = value
        End Set
    End Property

#End Region

End Class
