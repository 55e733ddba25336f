' Provider-neutral client surface over System.Data: creates IDbConnection objects, attaches named
' parameters to IDbCommand objects, and reports whether a named table exists.
Imports System.Data

Namespace DataAccess

    ''' <summary>
    ''' Database client.
    ''' </summary>
    Public Interface IDatabaseClient

        Function CreateConnection() As IDbConnection

        Sub AddParameter(ByVal command As IDbCommand, ByVal name As String, ByVal value As Object)

        Function CheckDatabaseContainsTable(ByVal tableName As String) As Boolean

    End Interface

End Namespace
