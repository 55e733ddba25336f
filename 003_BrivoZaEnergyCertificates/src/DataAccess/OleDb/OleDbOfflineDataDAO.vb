' Reads numeric settings, keyed by name, from the OfflineData table, but only when the database
' reports itself as offline. GetOfflineLockedId returns the stored number for an offline database
' and 0 otherwise. The saved-assessor loader treats that value as an Id floor.
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace DataAccess.OleDb
    Public Class OleDbOfflineDataDAO
        Implements IOfflineDataDAO

        Private _database As IDatabase

        Public Sub New(ByVal database As IDatabase)
            _database = database
        End Sub

        Public Function GetOfflineLockedId(ByVal tableName As String) As Integer Implements IOfflineDataDAO.GetOfflineLockedId
            If _database.IsOfflineDatabase = True Then
                Return GetOfflineNumberSetting(tableName)
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Opens its own connection for one scalar query and closes it in Finally, even when the
        ''' query throws. The ? placeholder is filled by position, so the parameter name plays no
        ''' part. A missing row gives Nothing, and CInt turns that into 0; a NULL NumValue would
        ''' make CInt throw.
        ''' </summary>
        Private Function GetOfflineNumberSetting(ByVal settingName As String) As Integer
            Dim dataClient As IDatabaseClient = _database.DatabaseClient
            Dim conn As IDbConnection = dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = "SELECT [NumValue] FROM [OfflineData] WHERE [Setting]=?"
            comm.CommandType = CommandType.Text

            dataClient.AddParameter(comm, "@TableName", settingName)

            Dim id As Integer
            conn.Open()
            Try
                id = CInt(comm.ExecuteScalar())
            Finally
                conn.Close()
            End Try

            Return id
        End Function
    End Class
End Namespace
