' Stand-in for System.Data.OleDb with the Jet provider (PROVIDER=Microsoft.Jet.OLEDB.4.0), which Mono
' lacks (its OleDbConnection throws from the constructor and the finalizer). The types sit in the global
' namespace, so `Imports System.Data.OleDb` in the project's files binds to them. The database named by
' `Data Source=` is an SQLite file opened through Debian's Mono.Data.Sqlite; OleDbCommand translates the
' Access SQL the program sends (../../../shared/SQL.md).
Imports System.Data
Imports System.Data.Common
Imports System.IO

''' <summary>The two schema rowsets the program asks for (the OLE DB DBSCHEMA_ GUIDs).</summary>
Public NotInheritable Class OleDbSchemaGuid
    Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    Private Sub New()
    End Sub
End Class

''' <summary>An engine error, carrying the engine's message.</summary>
<Serializable>
Public Class OleDbException
    Inherits DbException
    Public Sub New(message As String, Optional inner As Exception = Nothing)
        MyBase.New(message, inner)
    End Sub
End Class

Public Class OleDbConnection
    Implements IDbConnection

    Private _engine As IDbConnection

    Public Sub New()
    End Sub

    Public Sub New(connectionString As String)
        Me.ConnectionString = connectionString
    End Sub

    Public Property ConnectionString As String = "" Implements IDbConnection.ConnectionString

    ''' <summary>The file named by Data Source (a backslash path is tried with slashes too).</summary>
    Public ReadOnly Property DataSource As String
        Get
            Dim builder As New DbConnectionStringBuilder() With {.ConnectionString = ConnectionString}
            Dim value As Object = Nothing
            If Not builder.TryGetValue("Data Source", value) Then Return ""
            Dim file As String = CStr(value)
            If Not IO.File.Exists(file) AndAlso IO.File.Exists(file.Replace("\"c, "/"c)) Then file = file.Replace("\"c, "/"c)
            Return file
        End Get
    End Property

    Public ReadOnly Property ConnectionTimeout As Integer Implements IDbConnection.ConnectionTimeout
        Get
            Return 15
        End Get
    End Property

    Public ReadOnly Property Database As String Implements IDbConnection.Database
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property State As ConnectionState Implements IDbConnection.State
        Get
            Return If(_engine Is Nothing, ConnectionState.Closed, ConnectionState.Open)
        End Get
    End Property

    ''' <summary>The open SQLite connection, or Nothing while closed.</summary>
    Friend ReadOnly Property Engine As IDbConnection
        Get
            Return _engine
        End Get
    End Property

    Public Sub Open() Implements IDbConnection.Open
        If _engine IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
        Dim file As String = DataSource
        ' Jet never creates the file: a missing one fails here.
        If file = "" OrElse Not IO.File.Exists(file) Then
            Throw New OleDbException(String.Format("Could not find file '{0}'.", file))
        End If
        Dim builder As New Mono.Data.Sqlite.SqliteConnectionStringBuilder()
        builder("Data Source") = file
        Dim engine As New Mono.Data.Sqlite.SqliteConnection(builder.ConnectionString)
        Try
            engine.Open()
            ' Foreign keys are off by default in SQLite and per connection; reading the catalogue checks
            ' that the file is an SQLite database at all.
            For Each sql As String In {"PRAGMA foreign_keys=ON", "SELECT count(*) FROM sqlite_master"}
                Using command As IDbCommand = engine.CreateCommand()
                    command.CommandText = sql
                    command.ExecuteScalar()
                End Using
            Next
        Catch ex As DbException
            engine.Close()
            Throw New OleDbException(String.Format("Unrecognized database format '{0}'.", file), ex)
        End Try
        _engine = engine
    End Sub

    Public Sub Close() Implements IDbConnection.Close
        If _engine IsNot Nothing Then _engine.Close()
        _engine = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    Public Function CreateCommand() As IDbCommand Implements IDbConnection.CreateCommand
        Return New OleDbCommand(Me)
    End Function

    Public Function BeginTransaction() As IDbTransaction Implements IDbConnection.BeginTransaction
        Throw New NotSupportedException("The stand-in has no transactions.")
    End Function

    Public Function BeginTransaction(il As IsolationLevel) As IDbTransaction Implements IDbConnection.BeginTransaction
        Throw New NotSupportedException("The stand-in has no transactions.")
    End Function

    Public Sub ChangeDatabase(databaseName As String) Implements IDbConnection.ChangeDatabase
        Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' Tables: restrictions {catalog, schema, TABLE_NAME, TABLE_TYPE}; Columns: {catalog, schema,
    ''' TABLE_NAME, COLUMN_NAME}. Names match case-insensitively, as in Jet; Nothing leaves one open.
    ''' </summary>
    Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
        If _engine Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
        Dim restriction = Function(i As Integer) If(restrictions IsNot Nothing AndAlso restrictions.Length > i, TryCast(restrictions(i), String), Nothing)
        Dim matches = Function(value As String, wanted As String) wanted Is Nothing OrElse String.Equals(value, wanted, StringComparison.OrdinalIgnoreCase)
        Dim result As New DataTable("Schema")
        result.Columns.Add("TABLE_NAME")
        If schema = OleDbSchemaGuid.Tables Then
            result.Columns.Add("TABLE_TYPE")
        ElseIf schema = OleDbSchemaGuid.Columns Then
            result.Columns.Add("COLUMN_NAME")
        Else
            Throw New ArgumentException("Only OleDbSchemaGuid.Tables and .Columns are served.", NameOf(schema))
        End If
        For Each table As String In Query("SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite%'")
            If Not matches(table, restriction(2)) Then Continue For
            If schema = OleDbSchemaGuid.Tables Then
                If matches("TABLE", restriction(3)) Then result.Rows.Add(table, "TABLE")
            Else
                For Each column As String In Query("SELECT name FROM pragma_table_info('" & table.Replace("'", "''") & "')")
                    If matches(column, restriction(3)) Then result.Rows.Add(table, column)
                Next
            End If
        Next
        Return result
    End Function

    Private Function Query(sql As String) As List(Of String)
        Dim values As New List(Of String)
        Using command As IDbCommand = _engine.CreateCommand()
            command.CommandText = sql
            Using reader As IDataReader = command.ExecuteReader()
                While reader.Read()
                    values.Add(reader.GetString(0))
                End While
            End Using
        End Using
        Return values
    End Function
End Class
