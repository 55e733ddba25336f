Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.DataAccess.OleDb

''' <summary>
''' A private copy of the Energy Manager stand-in database (stubs/EnergyManager, copied to the test output),
''' opened as the program opens it: 001's Database (which first adds its own tables, as on start) and
''' 003's OleDbDatabase. Disposing deletes the copy.
''' </summary>
Friend Class EnergyManagerCopy
    Implements IDisposable

    Public ReadOnly Property File As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
    Public ReadOnly Property Program As Database
    Public ReadOnly Property Dao As OleDbDatabase

    Public Sub New(Optional source As String = "EM.mdb", Optional addRequiredTables As Boolean = True)
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EnergyManager", source), File)
        Program = New Database(File, DatabaseType.Access)
        If addRequiredTables Then Assert.True(Program.AddRequiredTables(), Program.ErrorMessage)
        Dao = Program.GetOleDbDatabase()
    End Sub

    ''' <summary>Every table's CREATE statement, as the stand-in keeps it.</summary>
    Public Function Schema() As String
        Dim connection = CType(Program.GetConnection(), OleDbConnection)
        Dim command = connection.CreateCommand()
        command.CommandText = "SELECT [name], [sql] FROM [sqlite_master] WHERE [type]='table' ORDER BY [name]"
        connection.Open()
        Dim reader = command.ExecuteReader()
        Dim text As New Text.StringBuilder()
        While reader.Read()
            text.AppendLine(reader.GetString(1))
        End While
        reader.Close()
        connection.Close()
        Return text.ToString()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.Delete(File)
    End Sub
End Class
