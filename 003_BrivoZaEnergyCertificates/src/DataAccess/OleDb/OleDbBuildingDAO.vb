' Maps rows of the Buildings table to Building objects over OleDb. Each public call creates its
' own connection and command, binds positional ? parameters in SQL order, and closes the
' connection before it returns. Group loads choose contacts with a subquery placed inside an IN
' clause, site loads filter on one contact id and sort by name, and offline loads take ids above
' the locked id. A building's SiteId is stored in the Contacts_Id column.
Imports System.Data.Common
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel

Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace DataAccess.OleDb

    ''' <summary>
    ''' OleDb implementation of IBuildingDAO
    ''' </summary>
    ''' <remarks></remarks>
    Public Class OleDbBuildingDAO
        Implements IBuildingDAO

        ''' <summary>
        ''' Used only for the offline locked id of the Buildings table.
        ''' </summary>
        Private _database As IDatabase
        ''' <summary>
        ''' Creates every connection and parameter this class uses.
        ''' </summary>
        Private _dataClient As IDatabaseClient


#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of OleDbBuildingDAO with the specified 
        ''' database.
        ''' </summary>
        ''' <param name="database">The database to be used</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal database As IDatabase)
            _database = database
            _dataClient = _database.DatabaseClient
        End Sub

#End Region


#Region " Load Methods "

        ''' <summary>
        ''' Load the buildings of the given group
        ''' </summary>
        ''' <param name="group">The group to load buildings for</param>
        ''' <returns>A binding list of the loaded buildings</returns>
        ''' <remarks></remarks>
        Public Function LoadBuildings(ByVal group As EnergyManager.SiteGroup) As BindingList(Of Building) _
          Implements IBuildingDAO.LoadBuildings

            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = _
              "SELECT [Buildings].[Id],[Buildings].[Contacts_Id],[Buildings].[Name] FROM [Buildings] WHERE [Contacts_Id] IN ({0})"

            Dim selectString As String
            ' Groups are compared by reference with Is, so only the predefined instances reach the
            ' first three branches. Each subquery returns contact ids, not building ids, because
            ' the outer query filters Buildings on Contacts_Id.
            If group Is EnergyManager.SiteGroup.AllSites Then

                selectString = "SELECT [Id] FROM [Contacts] WHERE [Type] IS NULL"

            ElseIf group Is EnergyManager.SiteGroup.HiddenSites Then

                selectString = "SELECT [Id] FROM [Contacts] WHERE [Type] IS NOT NULL"

            ElseIf group Is EnergyManager.SiteGroup.CertificateSites Then
                'Certificate sites can be of any type
                selectString = "SELECT [Contacts].[Id] FROM [Contacts] " & _
                  "WHERE [Contacts].[Id] IN (SELECT [Contacts_Id] FROM [Buildings] INNER JOIN [Certificates] ON [Buildings].[Id]=[Certificates].[Building_Id])"
            Else

                ' Contacts linked through Groups to the group's lookup id; this is the only branch
                ' that adds a parameter.
                selectString = "SELECT [Contacts].[Id] FROM [Contacts] " & _
                  "INNER JOIN [Groups] ON [Contacts].[Id]=[Groups].[Link_Id] WHERE [Groups].[Lookup_Id]=?"

                _dataClient.AddParameter(comm, "@SiteGroupId", group.Id)

            End If

            comm.CommandText = String.Format(commText, selectString)
            comm.CommandType = CommandType.Text

            Return LoadBuildings(conn, comm)

        End Function

        ''' <summary>
        ''' Loads all buildings related to the specified site.
        ''' </summary>
        ''' <param name="siteId">The id of the site.</param>
        ''' <returns>A binding list of the loaded buildings</returns>
        ''' <remarks></remarks>
        Public Function LoadBuildings(ByVal siteId As Integer) As BindingList(Of Building) _
          Implements IBuildingDAO.LoadBuildings

            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' Only this load sorts by Name; the other loads return rows in whatever order the
            ' database gives.
            Dim commText As String = _
              "SELECT [Buildings].[Id],[Buildings].[Contacts_Id],[Buildings].[Name] FROM [Buildings] WHERE [Contacts_Id]=? ORDER BY [Name]"

            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@SiteId", siteId)

            Return LoadBuildings(conn, comm)

        End Function

        Public Function LoadOfflineBuildings() As BindingList(Of Building) _
          Implements IBuildingDAO.LoadOfflineBuildings

            ' Only ids above the locked id are returned: with locked id 12, buildings 13 and up.
            Dim maxId As Integer = _database.OfflineData.GetOfflineLockedId("Buildings")

            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = _
              "SELECT [Buildings].[Id],[Buildings].[Contacts_Id],[Buildings].[Name] FROM [Buildings] WHERE [Id]>?"

            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@Id", maxId)

            Return LoadBuildings(conn, comm)

        End Function

        ''' <summary>
        ''' Opens the caller's connection, reads all rows, then closes the reader and the connection
        ''' in nested Finally blocks, so both are closed even when a read throws. Because the reader
        ''' is declared after ExecuteReader succeeds, it needs no Nothing check. No rows gives an
        ''' empty list.
        ''' </summary>
        Private Function LoadBuildings(ByVal conn As IDbConnection, ByVal comm As IDbCommand) As BindingList(Of Building)

            Dim buildings As BindingList(Of Building) = New BindingList(Of Building)

            conn.Open()
            Try
                Dim reader As IDataReader = comm.ExecuteReader()
                Try
                    Dim building As Building
                    While reader.Read()
                        building = ReadBuilding(reader)
                        buildings.Add(building)
                    End While
                Finally
                    reader.Close()
                End Try
            Finally
                conn.Close()
            End Try

            Return buildings

        End Function

        Private Shared Function ReadBuilding(ByVal reader As IDataReader) As Building
            Dim building As New Building

            ' Columns follow the SELECT lists: Id, Contacts_Id, Name. The first two must not be
            ' NULL, because GetInt32 throws on NULL.
            building.Id = reader.GetInt32(0)
            building.SiteId = reader.GetInt32(1)
            building.Name = ReadString(reader, 2)

            building.AcceptChanges()

            Return building
        End Function

#End Region

#Region " Update Methods "

        Public Sub Update(ByVal item As Building) Implements IBuildingDAO.Update
            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' Two values from AddAllParameters, then the Id, matching the order of the ? marks.
            comm.CommandText = "UPDATE [Buildings] SET [Contacts_Id]=?,[Name]=? WHERE [Id]=?"
            comm.CommandType = CommandType.Text

            AddAllParameters(item, comm)
            _dataClient.AddParameter(comm, "@Id", item.Id)

            conn.Open()
            Try
                comm.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try

            item.AcceptChanges()
        End Sub

#End Region

#Region " Add Methods "

        Public Sub Add(ByVal item As Building) Implements IBuildingDAO.Add
            Me.Add(item, False)
        End Sub

        Public Sub Add(ByVal item As Building, ByVal preserveId As Boolean) Implements IBuildingDAO.Add
            ' With preserveId, the format inserts [Id], and ?, so the Id parameter must be added
            ' first.
            Dim commText As String = "INSERT INTO [Buildings] ({0}[Contacts_Id],[Name]) VALUES ({1}?,?)"

            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            If preserveId Then
                commText = String.Format(commText, "[Id],", "?,")
                _dataClient.AddParameter(comm, "@Id", item.Id)
            Else
                commText = String.Format(commText, String.Empty, String.Empty)
            End If

            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            AddAllParameters(item, comm)

            conn.Open()
            Try
                comm.ExecuteNonQuery()

                If Not preserveId Then
                    Dim comm2 As IDbCommand = conn.CreateCommand
                    ' Read on the same open connection before it closes, because @@IDENTITY
                    ' reports the identity from the connection that did the insert.
                    comm2.CommandText = "SELECT @@IDENTITY"
                    comm2.CommandType = CommandType.Text

                    Dim result As Integer = CType(comm2.ExecuteScalar, Integer)
                    item.Id = result

                End If
            Finally
                conn.Close()
            End Try

            ' Skipped if the insert or the identity read throws.
            item.AcceptChanges()
        End Sub

#End Region

#Region " Delete Methods "

        Public Sub Delete(ByVal id As Integer) Implements IBuildingDAO.Delete
            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            comm.CommandText = "DELETE FROM [Buildings] WHERE [Id]=?"
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@Id", id)

            conn.Open()
            Try
                comm.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' The order must stay Contacts_Id then Name to match both the INSERT and the UPDATE text.
        ''' </summary>
        Private Sub AddAllParameters(ByVal item As Building, ByVal comm As IDbCommand)
            _dataClient.AddParameter(comm, "@SiteId", item.SiteId)
            _dataClient.AddParameter(comm, "@Name", item.Name)
        End Sub

        Public Function IsLockedRecord(ByVal id As Integer) As Boolean _
          Implements IBuildingDAO.IsLockedRecord

            ' Ids at or below the locked id count as locked, the exact complement of
            ' LoadOfflineBuildings.
            Return id <= _database.OfflineData.GetOfflineLockedId("Buildings")

        End Function

        ''' <summary>
        ''' NULL names come back as an empty string.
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
