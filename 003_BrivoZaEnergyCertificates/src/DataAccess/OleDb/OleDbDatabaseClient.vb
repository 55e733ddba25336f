Imports System.Data
Imports System.Data.OleDb

Namespace DataAccess.OleDb
    ''' <summary>
    ''' Provides implementation of IDatabaseClient using an OleDb data provider.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class OleDbDatabaseClient
        Implements IDatabaseClient

        Private _connectionString As String

#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of OleDbDatabaseClient with the given 
        ''' connection string.
        ''' </summary>
        ''' <param name="connectionString">A connection string which identifies
        ''' a database to be used for communication.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
        End Sub

#End Region

        ''' <summary>
        ''' Creates a new unopened connection to the database
        ''' </summary>
        ''' <returns>A new unopened IDbConnection to the database</returns>
        ''' <remarks></remarks>
        Public Function CreateConnection() As IDbConnection _
          Implements IDatabaseClient.CreateConnection

            ' Each call returns a separate, unopened connection. The caller opens and closes it.
            Return New OleDbConnection() With {.ConnectionString = _connectionString}

        End Function

        ''' <summary>
        ''' Adds a parameter to the specified command with the given name and value.
        ''' </summary>
        ''' <param name="command">The command to add the parameter to.</param>
        ''' <param name="name">The name of the parameter.</param>
        ''' <param name="value">The value of the parameter. This may be null.</param>
        ''' <remarks></remarks>
        Public Sub AddParameter(ByVal command As IDbCommand, _
          ByVal name As String, ByVal value As Object) _
          Implements IDatabaseClient.AddParameter

            Dim parameter As IDataParameter = command.CreateParameter

            parameter.ParameterName = name
            ' The value is assigned first and replaced only when it is Nothing.
            parameter.Value = value

            'If value is null then tell db
            If value Is Nothing Then
                ' OleDb does not send a parameter whose Value is Nothing as NULL; DBNull.Value is
                ' needed for that.
                parameter.Value = DBNull.Value
            End If

            ' Parameters are appended, so call order decides which ? each one fills.
            command.Parameters.Add(parameter)

        End Sub

        ''' <summary>
        ''' Gets a value indicating if the database has a table with the
        ''' specified name.
        ''' </summary>
        ''' <param name="tableName">The name of the table for which to check.</param>
        ''' <returns>True if the database contains such a table, false if it 
        ''' does not.</returns>
        ''' <remarks></remarks>
        Public Function CheckDatabaseContainsTable( _
          ByVal tableName As String) As Boolean _
          Implements IDatabaseClient.CheckDatabaseContainsTable

            ' Restrictions for the Tables schema are catalog, schema, table name and type. Nothing
            ' leaves a column unrestricted, and TABLE leaves out views and system tables.
            Return CheckSchemaContainsRecord(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, tableName, "TABLE"})

        End Function

        ''' <summary>
        ''' Gets a value indicating if the schema table for the given schemaGuid 
        ''' contains a record with the specified restrictions.
        ''' </summary>
        ''' <param name="schemaGuid">The Guid of the schema.</param>
        ''' <param name="restrictions">The restrictions.</param>
        ''' <returns>True is there are records in the schema table which meet 
        ''' the restrictions, false if they are not.</returns>
        ''' <remarks></remarks>
        Private Function CheckSchemaContainsRecord(ByVal schemaGuid As Guid, ByVal restrictions() As Object) As Boolean

            ' Opens its own connection rather than borrowing one from a caller.
            Dim conn As OleDbConnection = CType(CreateConnection(), OleDbConnection)
            ' Defaults to False, so an empty schema table means no match.
            Dim result As Boolean
            conn.Open()
            Try
                Dim schema As DataTable = conn.GetOleDbSchemaTable(schemaGuid, restrictions)

                If schema.Rows.Count <> 0 Then
                    result = True
                End If
            Finally
                conn.Close()
            End Try

            Return (result)
        End Function

    End Class
End Namespace
