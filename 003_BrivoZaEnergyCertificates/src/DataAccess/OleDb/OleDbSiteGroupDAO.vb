' Reads site groups, which are Lookup rows whose Lookup_Group is '6'. LoadSiteGroups starts from
' the list SiteGroup.GetSpecialGroups supplies and appends the stored groups sorted by name.
' LoadSiteGroup fetches a single stored group by its Lookup_Id.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess.OleDb
    Public Class OleDbSiteGroupDAO
        Implements ISiteGroupDAO

        Private _database As IDatabase
        Private _dataClient As IDatabaseClient

        Public Sub New(ByVal database As IDatabase)
            _database = database
            _dataClient = _database.DatabaseClient
        End Sub

        ''' <summary>
        ''' Fetches one stored group by Id and returns Nothing when no row matches, so callers must
        ''' handle a missing group.
        ''' </summary>
        Public Function LoadSiteGroup(ByVal groupId As Integer) As BusinessObjects.EnergyManager.SiteGroup Implements ISiteGroupDAO.LoadSiteGroup
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = "SELECT [Lookup_Id],[Lookup_Name],[Lookup_Code] FROM [Lookup] WHERE [Lookup_Group]='6' AND [Lookup_Id]=? ORDER BY [Lookup_Name]"
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@Lookup_Id", groupId)

            Dim siteGroupLoaded As SiteGroup = Nothing
            conn.Open()
            Try
                Dim reader As IDataReader = comm.ExecuteReader()
                Try
                    ' If several rows matched, each would replace the previous one and the last
                    ' would win.
                    While reader.Read()
                        siteGroupLoaded = New SiteGroup
                        siteGroupLoaded.Id = reader.GetInt32(0)
                        siteGroupLoaded.Name = ReadString(reader, 1)
                        ' Lookup_Code is optional; when it is NULL, Code keeps its default.
                        If Not reader.IsDBNull(2) Then
                            siteGroupLoaded.Code = reader.GetInt32(2)
                        End If
                    End While
                Finally
                    reader.Close()
                End Try
            Finally
                conn.Close()
            End Try

            Return siteGroupLoaded
        End Function

        Public Function LoadSiteGroups() As BindingList(Of SiteGroup) Implements ISiteGroupDAO.LoadSiteGroups
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = "SELECT [Lookup_Id],[Lookup_Name],[Lookup_Code] FROM [Lookup] WHERE [Lookup_Group]='6' ORDER BY [Lookup_Name]"
            comm.CommandType = CommandType.Text

            ' The list from GetSpecialGroups is the one filled and returned, so the special groups
            ' come first, ahead of the name-sorted stored groups.
            Dim siteGroups As BindingList(Of SiteGroup) = SiteGroup.GetSpecialGroups()
            conn.Open()
            Try
                Dim reader As IDataReader = comm.ExecuteReader()
                Try
                    While reader.Read()
                        Dim group As New SiteGroup
                        group.Id = reader.GetInt32(0)
                        group.Name = ReadString(reader, 1)
                        If Not reader.IsDBNull(2) Then
                            group.Code = reader.GetInt32(2)
                        End If

                        siteGroups.Add(group)
                    End While
                Finally
                    reader.Close()
                End Try
            Finally
                conn.Close()
            End Try

            Return siteGroups
        End Function

        ''' <summary>
        ''' Turns a NULL Lookup_Name into an empty string.
        ''' </summary>
        Protected Shared Function ReadString(ByVal reader As IDataRecord, ByVal fieldIndex As Integer) As String
            If reader.IsDBNull(fieldIndex) Then
                Return ""
            Else
                Return reader.GetString(fieldIndex)
            End If
        End Function
    End Class
End Namespace
