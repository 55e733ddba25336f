' Loads, saves and deletes sites stored as rows of the Contacts table, and counts sites that have
' certificates. LoadSites builds its SELECT from a fixed column list plus a FROM/WHERE clause
' chosen by the SiteGroup passed in. The three special groups are matched by reference, and any
' other group filters through the Groups link table by its Id. Each row is mapped by ReadSite, and
' writes bind values by position through AddAllParameters. Both Update and Add set the Checksum
' column to NULL.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess.OleDb
    Public Class OleDbSiteDAO
        Implements ISiteDAO

        Private _database As IDatabase
        Private _dataClient As IDatabaseClient

        Public Sub New(ByVal database As IDatabase)
            _database = database
            _dataClient = _database.DatabaseClient
        End Sub

        Function LoadSites(ByVal group As SiteGroup) As BindingList(Of Site) Implements ISiteDAO.LoadSites
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            Dim sql As String = "SELECT [Contacts].[Id],[Contacts].[Name],[Contacts].[Address1],[Contacts].[Address2],[Contacts].[Town]," & _
                "[Contacts].[County],[Contacts].[Postcode],[Contacts].[Code]"
            ' The special groups are compared with Is, so only the exact shared instances match.
            ' An equal-looking copy falls through to the Groups join.
            If group Is SiteGroup.AllSites Then
                ' All sites means Type IS NULL, and HiddenSites uses IS NOT NULL, so the two lists
                ' never overlap and together cover every row.
                sql += " FROM [Contacts] WHERE [Contacts].[Type] IS NULL"
            ElseIf group Is SiteGroup.HiddenSites Then
                sql += " FROM [Contacts] WHERE [Contacts].[Type] IS NOT NULL"
            ElseIf group Is SiteGroup.CertificateSites Then
                ' Selects sites with at least one certificate on one of their buildings. IN yields
                ' each site once, even when it has several certificates.
                sql += " FROM [Contacts] WHERE [Contacts].[Id] IN (SELECT [Contacts_Id] FROM [Buildings] INNER JOIN [Certificates] ON [Buildings].[Id]=[Certificates].[Building_Id])"
            Else
                ' This is the only branch with a ? placeholder, so only here does the query need a
                ' parameter.
                sql += " FROM [Contacts] INNER JOIN [Groups] ON [Contacts].[Id]=[Groups].[Link_Id] WHERE [Groups].[Lookup_Id]=?"
            End If
            sql += " ORDER BY [Contacts].[Name]"
            comm.CommandText = sql
            comm.CommandType = CommandType.Text

            ' The parameter count must match the placeholder. If IsSpecialGroup and the Is checks
            ' above ever disagree, the command gets a stray parameter or a missing one.
            If Not group.IsSpecialGroup Then
                _dataClient.AddParameter(comm, "@GroupId", group.Id)
            End If

            Dim sites As New BindingList(Of Site)
            conn.Open()
            Try
                Dim reader As IDataReader = comm.ExecuteReader()
                Try
                    Do While reader.Read()
                        sites.Add(ReadSite(reader))
                    Loop
                Finally
                    reader.Close()
                End Try
            Finally
                conn.Close()
            End Try

            Return sites
        End Function

        ''' <summary>
        ''' Column positions 0 to 7 follow the SELECT list in LoadSites. Only Id uses a typed
        ''' getter; every text field maps NULL to "".
        ''' </summary>
        Private Shared Function ReadSite(ByVal reader As IDataReader) As Site
            Dim site As New Site
            With site
                .Id = reader.GetInt32(0)
                .Name = ReadString(reader, 1)
                .Address1 = ReadString(reader, 2)
                .Address2 = ReadString(reader, 3)
                .Town = ReadString(reader, 4)
                .County = ReadString(reader, 5)
                .Postcode = ReadString(reader, 6)
                .Code = ReadString(reader, 7)
            End With
            site.AcceptChanges()
            Return site
        End Function

        Sub Update(ByVal item As Site) Implements ISiteDAO.Update
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            ' Seven values from AddAllParameters fill the SET list, then the Id fills the WHERE
            ' placeholder.
            comm.CommandText = "UPDATE [Contacts] SET [Name]=?,[Address1]=?,[Address2]=?,[Town]=?,[County]=?,[PostCode]=?,[Code]=?," & _
                "[Checksum]=NULL WHERE Id=?"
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

        Sub Add(ByVal item As Site) Implements ISiteDAO.Add
            Add(item, False)
        End Sub

        Public Sub Add(ByVal item As Site, ByVal preserveId As Boolean) Implements ISiteDAO.Add
            ' Here the optional Id column goes at the end of both lists, so its parameter is added
            ' after AddAllParameters. That is the reverse of the assessor insert. Example: with
            ' preserveId the statement ends with [Checksum],[Id]) VALUES (?,?,?,?,?,?,?, NULL,?),
            ' and eight parameters fill eight placeholders.
            Dim sSql As String = "INSERT INTO [Contacts] ([Name],[Address1],[Address2],[Town],[County],[PostCode],[Code],[Checksum]{0}) VALUES (?,?,?,?,?,?,?, NULL{1})"
            If preserveId Then
                sSql = String.Format(sSql, ",[Id]", ",?")
            Else
                sSql = String.Format(sSql, String.Empty, String.Empty)
            End If
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = sSql
            comm.CommandType = CommandType.Text

            AddAllParameters(item, comm)
            If preserveId Then
                _dataClient.AddParameter(comm, "Id", item.Id)
            End If

            conn.Open()
            Try
                comm.ExecuteNonQuery()

                ' The identity query must run on this same connection before Close to get the Id
                ' just generated.
                If Not preserveId Then
                    Dim comm2 As IDbCommand = conn.CreateCommand()
                    comm2.CommandText = "SELECT @@IDENTITY"
                    comm2.CommandType = CommandType.Text
                    item.Id = CInt(comm2.ExecuteScalar())
                End If
            Finally
                conn.Close()
            End Try

            item.AcceptChanges()
        End Sub

        ''' <summary>
        ''' Removes only the Contacts row. Nothing here touches Buildings or Groups rows that refer
        ''' to it.
        ''' </summary>
        Sub Delete(ByVal id As Integer) Implements ISiteDAO.Delete
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = "DELETE FROM [Contacts] WHERE [Id]=?"
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@Id", id)

            conn.Open()
            Try
                comm.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try
        End Sub

        Private Sub AddAllParameters(ByVal item As Site, ByVal comm As IDbCommand)
            _dataClient.AddParameter(comm, "@Name", item.Name)
            _dataClient.AddParameter(comm, "@Address1", item.Address1)
            _dataClient.AddParameter(comm, "@Address2", item.Address2)
            _dataClient.AddParameter(comm, "@Town", item.Town)
            _dataClient.AddParameter(comm, "@County", item.County)
            _dataClient.AddParameter(comm, "@Postcode", item.Postcode)
            _dataClient.AddParameter(comm, "@Code", item.Code)
        End Sub

        ''' <summary>
        ''' Uses the same subquery as the CertificateSites group, so the count equals the length of
        ''' that list.
        ''' </summary>
        Function GetSitesWithCertificatesCount() As Integer Implements ISiteDAO.GetSitesWithCertificatesCount
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = "SELECT COUNT(Id) FROM [Contacts] WHERE [Contacts].[Id] IN (SELECT [Contacts_Id] FROM [Buildings] INNER JOIN [Certificates] ON [Buildings].[Id]=[Certificates].[Building_Id])"
            comm.CommandType = CommandType.Text

            Dim siteCount As Integer
            conn.Open()
            Try
                siteCount = CInt(comm.ExecuteScalar())
            Finally
                conn.Close()
            End Try

            Return siteCount
        End Function

        ''' <summary>
        ''' Turns NULL into an empty string for ReadSite.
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
