' Stand-in for System.Data.OleDb's command, parameters and reader (Jet provider): runs the program's
' Access SQL on the SQLite file of an OleDbConnection. `?` placeholders bind by position; dates are
' stored as 'yyyy-MM-dd HH:mm:ss' text (compared by value, read back by GetDateTime). Translations, only
' of what the code sends (../../../shared/SQL.md):
'   INTEGER IDENTITY(1,1) PRIMARY KEY      -> INTEGER PRIMARY KEY AUTOINCREMENT (never reused)
'   VARCHAR(n) / NTEXT in CREATE / ALTER   -> ... COLLATE NOCASE (Jet compares and sorts text without case)
'   SELECT @@IDENTITY                      -> SELECT last_insert_rowid()
'   ALTER TABLE t ADD a X, b Y             -> one ALTER TABLE t ADD COLUMN per column
'   UPDATE a INNER JOIN b ON c SET s       -> UPDATE a SET s FROM b WHERE c
'   ALTER TABLE t ADD CONSTRAINT ... FOREIGN KEY ... ON DELETE CASCADE -> t rebuilt with the constraint
' Engine errors surface as OleDbException.
Imports System.Data
Imports System.Data.Common
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Public Class OleDbParameter
    Implements IDbDataParameter
    Public Property DbType As DbType Implements IDataParameter.DbType
    Public Property Direction As ParameterDirection = ParameterDirection.Input Implements IDataParameter.Direction
    ''' <summary>
    ''' This is read-only and always True here, while the real OleDbParameter lets it be set.
    ''' </summary>
    Public ReadOnly Property IsNullable As Boolean = True Implements IDataParameter.IsNullable
    Public Property ParameterName As String Implements IDataParameter.ParameterName
    Public Property SourceColumn As String Implements IDataParameter.SourceColumn
    Public Property SourceVersion As DataRowVersion = DataRowVersion.Current Implements IDataParameter.SourceVersion
    Public Property Value As Object Implements IDataParameter.Value
    ''' <summary>
    ''' Precision, Scale and Size, like DbType, are kept but never read by Bind, so values reach
    ''' SQLite unconverted. The real provider converts a value to the parameter's declared type.
    ''' </summary>
    Public Property Precision As Byte Implements IDbDataParameter.Precision
    Public Property Scale As Byte Implements IDbDataParameter.Scale
    Public Property Size As Integer Implements IDbDataParameter.Size
End Class

''' <summary>
''' This is a plain ArrayList here, so Add takes any object and there is no AddWithValue. The real
''' OleDbParameterCollection accepts only OleDbParameter, and the real command's Parameters is typed
''' as that collection rather than IDataParameterCollection.
''' </summary>
Public Class OleDbParameterCollection
    Inherits ArrayList
    Implements IDataParameterCollection

    Default Public Overloads Property Item(parameterName As String) As Object Implements IDataParameterCollection.Item
        Get
            Return MyBase.Item(IndexOf(parameterName))
        End Get
        Set(value As Object)
            MyBase.Item(IndexOf(parameterName)) = value
        End Set
    End Property

    Public Overloads Function Contains(parameterName As String) As Boolean Implements IDataParameterCollection.Contains
        Return IndexOf(parameterName) >= 0
    End Function

    Public Overloads Function IndexOf(parameterName As String) As Integer Implements IDataParameterCollection.IndexOf
        For i As Integer = 0 To Count - 1
            If String.Equals(CType(MyBase.Item(i), IDataParameter).ParameterName, parameterName, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Public Overloads Sub RemoveAt(parameterName As String) Implements IDataParameterCollection.RemoveAt
        MyBase.RemoveAt(IndexOf(parameterName))
    End Sub
End Class

Public Class OleDbCommand
    Implements IDbCommand

    Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
    Private Const Opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
    Private Shared ReadOnly Identity As New Regex("\bIDENTITY\s*\(\s*1\s*,\s*1\s*\)\s*PRIMARY\s+KEY", Opts)
    Private Shared ReadOnly TextType As New Regex("\b(VARCHAR\s*\(\s*\d+\s*\)|NTEXT)", Opts)
    Private Shared ReadOnly AddConstraint As New Regex("^ALTER\s+TABLE\s+\[?(\w+)\]?\s+ADD\s+(CONSTRAINT\s.+)$", Opts)
    Private Shared ReadOnly AddColumns As New Regex("^(ALTER\s+TABLE\s+\S+)\s+ADD\s+(?!COLUMN\s)(.+)$", Opts)
    Private Shared ReadOnly UpdateJoin As New Regex("^UPDATE\s+(\S+)\s+INNER\s+JOIN\s+(\S+)\s+ON\s+(.+?)\s+SET\s+(.+)$", Opts)

    Private ReadOnly _parameters As New OleDbParameterCollection()

    Public Sub New()
    End Sub

    Public Sub New(connection As OleDbConnection)
        Me.Connection = connection
    End Sub

    ''' <summary>
    ''' This is typed IDbConnection here but OleDbConnection on the real command. Run still casts it
    ''' back and throws unless it is an OleDbConnection with an Engine.
    ''' </summary>
    Public Property Connection As IDbConnection Implements IDbCommand.Connection
    Public Property CommandText As String = "" Implements IDbCommand.CommandText
    Public Property CommandTimeout As Integer = 30 Implements IDbCommand.CommandTimeout
    ''' <summary>
    ''' CommandType is never read, so the text always runs as SQL. The real command treats
    ''' StoredProcedure and TableDirect text as a stored query or a table name.
    ''' </summary>
    Public Property CommandType As CommandType = CommandType.Text Implements IDbCommand.CommandType
    ''' <summary>
    ''' Run never reads Transaction, while the real command throws when it is not set and its
    ''' connection has a pending transaction.
    ''' </summary>
    Public Property Transaction As IDbTransaction Implements IDbCommand.Transaction
    Public Property UpdatedRowSource As UpdateRowSource Implements IDbCommand.UpdatedRowSource

    Public ReadOnly Property Parameters As IDataParameterCollection Implements IDbCommand.Parameters
        Get
            Return _parameters
        End Get
    End Property

    Public Function CreateParameter() As IDbDataParameter Implements IDbCommand.CreateParameter
        Return New OleDbParameter()
    End Function

    Public Sub Cancel() Implements IDbCommand.Cancel
    End Sub

    Public Sub Prepare() Implements IDbCommand.Prepare
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    Public Function ExecuteNonQuery() As Integer Implements IDbCommand.ExecuteNonQuery
        Return CInt(Run(Function(c)
                            Using c
                                Return c.ExecuteNonQuery()
                            End Using
                        End Function))
    End Function

    Public Function ExecuteScalar() As Object Implements IDbCommand.ExecuteScalar
        Return Run(Function(c)
                       Using c
                           Return c.ExecuteScalar()
                       End Using
                   End Function)
    End Function

    Public Function ExecuteReader() As IDataReader Implements IDbCommand.ExecuteReader
        Return ExecuteReader(CommandBehavior.Default)
    End Function

    Public Function ExecuteReader(behavior As CommandBehavior) As IDataReader Implements IDbCommand.ExecuteReader
        Return CType(Run(Function(c) New OleDbDataReader(c, c.ExecuteReader(behavior))), IDataReader)
    End Function

    ''' <summary>Translates CommandText, binds the parameters and runs each resulting statement.</summary>
    Private Function Run(execute As Func(Of IDbCommand, Object)) As Object
        Dim connection As OleDbConnection = TryCast(Me.Connection, OleDbConnection)
        If connection Is Nothing OrElse connection.Engine Is Nothing Then
            Throw New InvalidOperationException("The command requires an open and available Connection.")
        End If
        Dim engine As IDbConnection = connection.Engine
        Try
            Dim sql As String = CommandText.Trim()
            Dim constraint As Match = AddConstraint.Match(sql)
            If constraint.Success Then
                RebuildWithConstraint(engine, constraint.Groups(1).Value, constraint.Groups(2).Value)
                Return 0
            End If
            Dim result As Object = Nothing, position As Integer = 0
            For Each statement As String In Translate(sql)
                Dim command As IDbCommand = engine.CreateCommand()
                command.CommandText = Bind(statement, command, position)
                result = execute(command)
            Next
            Return result
        Catch ex As DbException When Not TypeOf ex Is OleDbException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function

    Private Shared Function Translate(sql As String) As List(Of String)
        sql = Regex.Replace(sql, "@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase)
        If Regex.IsMatch(sql, "^(CREATE|ALTER)\s+TABLE\s", Opts) Then
            sql = Identity.Replace(sql, "PRIMARY KEY AUTOINCREMENT")
            sql = TextType.Replace(sql, "$1 COLLATE NOCASE")
        End If
        Dim statements As New List(Of String)
        Dim m As Match = AddColumns.Match(sql)
        If m.Success Then
            For Each column As String In SplitTopLevel(m.Groups(2).Value)
                statements.Add(m.Groups(1).Value & " ADD COLUMN " & column.Trim())
            Next
            Return statements
        End If
        m = UpdateJoin.Match(sql)
        If m.Success Then
            Dim target As String = m.Groups(1).Value
            Dim assignments As String = m.Groups(4).Value.Replace(target & ".", "")
            sql = String.Format("UPDATE {0} SET {1} FROM {2} WHERE {3}", target, assignments, m.Groups(2).Value, m.Groups(3).Value)
        End If
        statements.Add(sql)
        Return statements
    End Function

    ''' <summary>Splits on commas outside parentheses ("VARCHAR(255)" keeps its own).</summary>
    Private Shared Function SplitTopLevel(text As String) As List(Of String)
        Dim parts As New List(Of String), depth As Integer = 0, start As Integer = 0
        For i As Integer = 0 To text.Length - 1
            Select Case text(i)
                Case "("c : depth += 1
                Case ")"c : depth -= 1
                Case ","c
                    If depth = 0 Then parts.Add(text.Substring(start, i - start)) : start = i + 1
            End Select
        Next
        parts.Add(text.Substring(start))
        Return parts
    End Function

    ''' <summary>
    ''' Replaces each ? outside quotes and brackets by @pN and adds the Nth parameter's value to the
    ''' engine command; Access binds by position, whatever the names.
    ''' </summary>
    Private Function Bind(sql As String, command As IDbCommand, ByRef position As Integer) As String
        Dim text As New StringBuilder()
        Dim closing As Char = Nothing
        For Each c As Char In sql
            If closing <> Nothing Then
                If c = closing Then closing = Nothing
            ElseIf c = "'"c OrElse c = """"c Then
                closing = c
            ElseIf c = "["c Then
                closing = "]"c
            ElseIf c = "?"c Then
                If position >= _parameters.Count Then Throw New OleDbException("No value given for one or more required parameters.")
                Dim parameter As IDbDataParameter = command.CreateParameter()
                parameter.ParameterName = "@p" & position
                parameter.Value = ToEngine(CType(_parameters(position), IDataParameter).Value)
                command.Parameters.Add(parameter)
                text.Append(parameter.ParameterName)
                position += 1
                Continue For
            End If
            text.Append(c)
        Next
        Return text.ToString()
    End Function

    Private Shared Function ToEngine(value As Object) As Object
        ' Nothing becomes NULL here. The real provider takes a parameter whose Value is Nothing as
        ' having no value and the command fails, so only DBNull.Value means NULL there.
        If value Is Nothing Then Return DBNull.Value
        If TypeOf value Is Date Then Return CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture)
        If TypeOf value Is Boolean Then Return If(CBool(value), 1L, 0L)
        If TypeOf value Is [Enum] Then Return Convert.ToInt64(value)
        Return value
    End Function

    ''' <summary>
    ''' SQLite cannot add a constraint to a table: the table is made again from its stored CREATE
    ''' statement with the constraint appended, its rows and its AUTOINCREMENT counter carried over.
    ''' </summary>
    Private Shared Sub RebuildWithConstraint(engine As IDbConnection, table As String, constraint As String)
        Dim create As Object = Scalar(engine, "SELECT sql FROM sqlite_master WHERE type='table' AND name=@p0 COLLATE NOCASE", table)
        If create Is Nothing OrElse create Is DBNull.Value Then
            Throw New OleDbException(String.Format("The Microsoft Jet database engine cannot find the input table or query '{0}'.", table))
        End If
        Dim definition As String = CStr(create)
        definition = definition.Substring(0, definition.LastIndexOf(")"c)) & ", " & constraint & ")"
        definition = Regex.Replace(definition, "^CREATE\s+TABLE\s+(\[[^\]]+\]|""[^""]+""|\S+)", "CREATE TABLE [_rebuild]", Opts)
        Dim counter As Object = Scalar(engine, "SELECT seq FROM sqlite_sequence WHERE name=@p0 COLLATE NOCASE", table)
        Scalar(engine, "PRAGMA foreign_keys=OFF")
        Try
            Scalar(engine, "BEGIN")
            Try
                Scalar(engine, definition)
                Scalar(engine, "INSERT INTO [_rebuild] SELECT * FROM [" & table & "]")
                Scalar(engine, "DROP TABLE [" & table & "]")
                Scalar(engine, "ALTER TABLE [_rebuild] RENAME TO [" & table & "]")
                If counter IsNot Nothing AndAlso counter IsNot DBNull.Value Then
                    Scalar(engine, "DELETE FROM sqlite_sequence WHERE name=@p0", table)
                    Scalar(engine, "INSERT INTO sqlite_sequence (name, seq) VALUES (@p0, @p1)", table, counter)
                End If
                Scalar(engine, "COMMIT")
            Catch
                Scalar(engine, "ROLLBACK")
                Throw
            End Try
        Finally
            Scalar(engine, "PRAGMA foreign_keys=ON")
        End Try
    End Sub

    Private Shared Function Scalar(engine As IDbConnection, sql As String, ParamArray values As Object()) As Object
        Using command As IDbCommand = engine.CreateCommand()
            command.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                Dim parameter As IDbDataParameter = command.CreateParameter()
                parameter.ParameterName = "@p" & i
                parameter.Value = values(i)
                command.Parameters.Add(parameter)
            Next
            Return command.ExecuteScalar()
        End Using
    End Function
End Class

''' <summary>
''' Wraps the engine's reader: typed getters convert from what SQLite stores (INTEGER for Jet's Long,
''' Yes/No and enums, REAL for Single, text for dates), as Jet's typed columns would give them.
''' </summary>
Public Class OleDbDataReader
    Implements IDataReader

    Private ReadOnly _command As IDbCommand
    Private ReadOnly _reader As IDataReader

    Friend Sub New(command As IDbCommand, reader As IDataReader)
        _command = command
        _reader = reader
    End Sub

    Public Function Read() As Boolean Implements IDataReader.Read
        Try
            Return _reader.Read()
        Catch ex As DbException
            Throw New OleDbException(ex.Message, ex)
        End Try
    End Function

    Public Sub Close() Implements IDataReader.Close
        _reader.Close()
        _command.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    ''' <summary>
    ''' This gives what the engine stores, so a date column returns its text and a Yes/No column a
    ''' number, where the real reader returns Date and Boolean. Both Item indexers pass through
    ''' here.
    ''' </summary>
    Public Function GetValue(i As Integer) As Object Implements IDataRecord.GetValue
        Return _reader.GetValue(i)
    End Function

    Public Function IsDBNull(i As Integer) As Boolean Implements IDataRecord.IsDBNull
        Return _reader.IsDBNull(i)
    End Function

    Public Function GetDateTime(i As Integer) As Date Implements IDataRecord.GetDateTime
        Dim value As Object = GetValue(i)
        If TypeOf value Is Date Then Return CDate(value)
        Return Date.ParseExact(CStr(value), {OleDbCommand.DateFormat, "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
    End Function

    ''' <summary>
    ''' The typed getters convert with Convert, so GetInt32 on text or GetString on a number
    ''' succeeds. The real reader's getters throw InvalidCastException unless the column already
    ''' holds that type.
    ''' </summary>
    Public Function GetBoolean(i As Integer) As Boolean Implements IDataRecord.GetBoolean
        Return Convert.ToBoolean(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetByte(i As Integer) As Byte Implements IDataRecord.GetByte
        Return Convert.ToByte(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetChar(i As Integer) As Char Implements IDataRecord.GetChar
        Return Convert.ToChar(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetDecimal(i As Integer) As Decimal Implements IDataRecord.GetDecimal
        Return Convert.ToDecimal(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetDouble(i As Integer) As Double Implements IDataRecord.GetDouble
        Return Convert.ToDouble(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetFloat(i As Integer) As Single Implements IDataRecord.GetFloat
        Return Convert.ToSingle(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetInt16(i As Integer) As Short Implements IDataRecord.GetInt16
        Return Convert.ToInt16(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetInt32(i As Integer) As Integer Implements IDataRecord.GetInt32
        Return Convert.ToInt32(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetInt64(i As Integer) As Long Implements IDataRecord.GetInt64
        Return Convert.ToInt64(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetString(i As Integer) As String Implements IDataRecord.GetString
        Return Convert.ToString(GetValue(i), CultureInfo.InvariantCulture)
    End Function

    Public Function GetGuid(i As Integer) As Guid Implements IDataRecord.GetGuid
        Return _reader.GetGuid(i)
    End Function

    Public Function GetBytes(i As Integer, fieldOffset As Long, buffer() As Byte, bufferoffset As Integer, length As Integer) As Long Implements IDataRecord.GetBytes
        Return _reader.GetBytes(i, fieldOffset, buffer, bufferoffset, length)
    End Function

    Public Function GetChars(i As Integer, fieldoffset As Long, buffer() As Char, bufferoffset As Integer, length As Integer) As Long Implements IDataRecord.GetChars
        Return _reader.GetChars(i, fieldoffset, buffer, bufferoffset, length)
    End Function

    Public Function GetData(i As Integer) As IDataReader Implements IDataRecord.GetData
        Return _reader.GetData(i)
    End Function

    ''' <summary>
    ''' Type names and field types come from SQLite, not the DBTYPE_ names and Jet column types the
    ''' real reader reports.
    ''' </summary>
    Public Function GetDataTypeName(i As Integer) As String Implements IDataRecord.GetDataTypeName
        Return _reader.GetDataTypeName(i)
    End Function

    Public Function GetFieldType(i As Integer) As Type Implements IDataRecord.GetFieldType
        Return _reader.GetFieldType(i)
    End Function

    Public Function GetName(i As Integer) As String Implements IDataRecord.GetName
        Return _reader.GetName(i)
    End Function

    Public Function GetOrdinal(name As String) As Integer Implements IDataRecord.GetOrdinal
        Return _reader.GetOrdinal(name)
    End Function

    Public Function GetValues(values() As Object) As Integer Implements IDataRecord.GetValues
        Return _reader.GetValues(values)
    End Function

    Public ReadOnly Property FieldCount As Integer Implements IDataRecord.FieldCount
        Get
            Return _reader.FieldCount
        End Get
    End Property

    Default Public ReadOnly Property Item(i As Integer) As Object Implements IDataRecord.Item
        Get
            Return GetValue(i)
        End Get
    End Property

    Default Public ReadOnly Property Item(name As String) As Object Implements IDataRecord.Item
        Get
            Return GetValue(GetOrdinal(name))
        End Get
    End Property

    Public ReadOnly Property Depth As Integer Implements IDataReader.Depth
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property IsClosed As Boolean Implements IDataReader.IsClosed
        Get
            Return _reader.IsClosed
        End Get
    End Property

    Public ReadOnly Property RecordsAffected As Integer Implements IDataReader.RecordsAffected
        Get
            Return _reader.RecordsAffected
        End Get
    End Property

    Public Function GetSchemaTable() As DataTable Implements IDataReader.GetSchemaTable
        Return _reader.GetSchemaTable()
    End Function

    Public Function NextResult() As Boolean Implements IDataReader.NextResult
        Return _reader.NextResult()
    End Function
End Class
