''' <summary>
''' Holds the outcome of an offline database import: a success flag, an error message and per-table
''' counts for buildings, certificates (exposed as CerificatesImported), advisory reports and
''' assessors. Each property reads or writes its backing field directly, with no checks. Until
''' something sets them, the counts are 0, IsSuccess is False and ErrorMessage is Nothing.
''' </summary>
Public Class OfflineDatabaseImportResults
    Private _isSuccess As Boolean
    Private _errorMessage As String
    Private _buildingsImported As Integer
    Private _certificatesImported As Integer
    Private _advisoryReportsImported As Integer
    Private _assessorsImported As Integer

    Public Property IsSuccess() As Boolean
        Get
            Return Me._isSuccess
        End Get
        Set(ByVal value As Boolean)
            Me._isSuccess = value
        End Set
    End Property

    Public Property ErrorMessage() As String
        Get
            Return Me._errorMessage
        End Get
        Set(ByVal value As String)
            Me._errorMessage = value
        End Set
    End Property

    Public Property BuildingsImported() As Integer
        Get
            Return Me._buildingsImported
        End Get
        Set(ByVal value As Integer)
            Me._buildingsImported = value
        End Set
    End Property

    Public Property CerificatesImported() As Integer
        Get
            Return Me._certificatesImported
        End Get
        Set(ByVal value As Integer)
            Me._certificatesImported = value
        End Set
    End Property

    Public Property AdvisoryReportsImported() As Integer
        Get
            Return Me._advisoryReportsImported
        End Get
        Set(ByVal value As Integer)
            Me._advisoryReportsImported = value
        End Set
    End Property

    Public Property AssessorsImported() As Integer
        Get
            Return Me._assessorsImported
        End Get
        Set(ByVal value As Integer)
            Me._assessorsImported = value
        End Set
    End Property
End Class
