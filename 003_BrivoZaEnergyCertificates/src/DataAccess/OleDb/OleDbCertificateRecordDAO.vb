' Reads and writes rows of the Certificates table through OleDb and maps each row to a
' CertificateRecord. Each public method creates its own connection and command from the shared
' client, binds positional ? parameters in the order the SQL text lists them, and closes the
' connection inside the same call. List loads differ only in their WHERE clause and share one
' private loader and one row reader that fixes the eight-column order. Add and Update share one
' parameter builder. The offline locked id separates locked certificates from those the offline
' load returns.
Imports System.Data.Common
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel

Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace DataAccess.OleDb
    ''' <summary>
    ''' OleDb implementation of ICertificateRecordDAO
    ''' </summary>
    ''' <remarks></remarks>
    Public Class OleDbCertificateRecordDAO
        Implements ICertificateRecordDAO

        ''' <summary>
        ''' Used only for the offline locked id of the Certificates table.
        ''' </summary>
        Private _database As IDatabase
        ''' <summary>
        ''' Creates every connection and parameter this class uses.
        ''' </summary>
        Private _databaseClient As IDatabaseClient


#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of OleDbCertificateRecordDAO with the specified 
        ''' database.
        ''' </summary>
        ''' <param name="database">The database to be used</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal database As IDatabase)
            _database = database
            _databaseClient = _database.DatabaseClient
        End Sub
#End Region


#Region " Load Methods "

        ''' <summary>
        ''' Load the certificate of the given id
        ''' </summary>
        ''' <param name="certificateId">The id of the certificate to load</param>
        ''' <remarks></remarks>
        Public Function LoadCertificateRecord(ByVal certificateId As Integer) As CertificateRecord _
            Implements ICertificateRecordDAO.LoadCertificateRecord
            Dim conn As IDbConnection = _databaseClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = "SELECT [Id],[Building_Id],[Nominated_Date],[Operational_Rating],[Operational_Rating_Grade],[SavedCertificateData],[Status], [RRN] FROM [Certificates] WHERE [Id] = ?"
            ' A single positional parameter fills the one ?; its name is only a label.
            _databaseClient.AddParameter(comm, "@CertificateId", certificateId)
            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            ' Stays Nothing when no certificate has this Id, and that Nothing is returned.
            Dim result As CertificateRecord = Nothing 'The certificate we're after
            conn.Open()
            Try
                Dim reader As IDataReader = comm.ExecuteReader()
                Try
                    'Probably only going to have one result.
                    If reader.Read() Then
                        ' Only the first matching row is read.
                        result = ReadCertificateRecord(reader)
                    End If
                Finally
                    ' Reached only when ExecuteReader succeeded, since the reader is declared
                    ' inside the outer Try after it.
                    reader.Close()
                End Try
            Finally
                conn.Close()
            End Try
            Return (result)
        End Function

        ''' <summary>
        ''' Load the certificates of the given group
        ''' </summary>
        ''' <param name="group">The group to load certificates for</param>
        ''' <remarks></remarks>
        Public Function LoadCertificateRecords(ByVal group As EnergyManager.SiteGroup) As BindingList(Of CertificateRecord) _
            Implements ICertificateRecordDAO.LoadCertificateRecords
            Dim conn As IDbConnection = _databaseClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = _
              "SELECT [Id],[Building_Id],[Nominated_Date],[Operational_Rating],[Operational_Rating_Grade],[SavedCertificateData],[Status], [RRN] " & _
              "FROM [Certificates] WHERE [Building_Id] IN ({0})"

            Dim selectString As String

            ' Groups are compared by reference with Is, so only the predefined AllSites,
            ' HiddenSites and CertificateSites instances pick the first three branches. Any other
            ' group is looked up by its Id through Groups.
            If group Is EnergyManager.SiteGroup.AllSites Then

                ' Buildings whose contact has no Type.
                selectString = _
                  "SELECT [Buildings].[Id] " & _
                  "FROM [Contacts] INNER JOIN [Buildings] " & _
                  "ON [Contacts].[Id]=[Buildings].[Contacts_Id] " & _
                  "WHERE [Contacts].[Type] IS NULL"

            ElseIf group Is EnergyManager.SiteGroup.HiddenSites Then

                ' Buildings whose contact has any Type, the complement of AllSites.
                selectString = _
                  "SELECT [Buildings].[Id] " & _
                  "FROM [Contacts] INNER JOIN [Buildings] " & _
                  "ON [Contacts].[Id]=[Buildings].[Contacts_Id] " & _
                  "WHERE [Contacts].[Type] IS NOT NULL"

            ElseIf group Is EnergyManager.SiteGroup.CertificateSites Then

                ' Every building that already has a certificate, so this group returns all
                ' certificates whose building exists in the subquery.
                selectString = _
                  "SELECT [Building_Id] FROM [Certificates]"

            Else

                ' The parentheses nest the two joins; the one ? takes the group id added just
                ' below.
                selectString = "SELECT [Buildings].[Id] FROM ([Buildings] INNER JOIN [Contacts] ON [Buildings].[Contacts_Id]=[Contacts].[Id]) " & _
                  "INNER JOIN [Groups] ON [Contacts].[Id]=[Groups].[Link_Id] WHERE [Groups].[Lookup_Id]=?"

                _databaseClient.AddParameter(comm, "@SiteGroupId", group.Id)

            End If

            ' Places the fixed subquery text inside IN ({0}); for HiddenSites the result reads
            ' WHERE [Building_Id] IN (SELECT [Buildings].[Id] ... IS NOT NULL).
            comm.CommandText = String.Format(commText, selectString)
            comm.CommandType = CommandType.Text

            Return LoadCertificateRecords(conn, comm)

        End Function

        ''' <summary>
        ''' Loads submitted certificates for the given building Id.
        ''' </summary>
        ''' <param name="buildingId">The id of the building.</param>
        ''' <remarks></remarks>
        Public Function LoadSubmittedCertificateRecords(ByVal buildingId As Integer) As BindingList(Of CertificateRecord) _
            Implements ICertificateRecordDAO.LoadSubmittedCertificateRecords
            Dim conn As IDbConnection = _databaseClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' Same columns as the other loads, limited to one building and to rows whose Status
            ' column equals 2.
            Dim commText As String = _
              "SELECT [Id],[Building_Id],[Nominated_Date],[Operational_Rating],[Operational_Rating_Grade],[SavedCertificateData],[Status], [RRN] " & _
              "FROM [Certificates] WHERE [Building_Id]=? AND [Status]=2"

            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            ' The parameter fills the Building_Id ?; its name is only a label.
            _databaseClient.AddParameter(comm, "@SiteId", buildingId)

            Return LoadCertificateRecords(conn, comm)
        End Function

        ''' <summary>
        ''' All certificates of one building, whatever their Status; no matches gives an empty list.
        ''' </summary>
        Public Function LoadCertificateRecords(ByVal buildingId As Integer) As BindingList(Of CertificateRecord) _
            Implements ICertificateRecordDAO.LoadCertificateRecords
            Dim conn As IDbConnection = _databaseClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = _
              "SELECT [Id],[Building_Id],[Nominated_Date],[Operational_Rating],[Operational_Rating_Grade],[SavedCertificateData],[Status], [RRN] " & _
              "FROM [Certificates] WHERE [Building_Id]=?"

            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            _databaseClient.AddParameter(comm, "@SiteId", buildingId)

            Return LoadCertificateRecords(conn, comm)
        End Function

        Public Function LoadOfflineCertificateRecords() As BindingList(Of CertificateRecord) _
                Implements ICertificateRecordDAO.LoadOfflineCertificateRecords

            ' Only ids above this are loaded: with locked id 30, certificates 31 and up come back.
            Dim maxId As Integer = _database.OfflineData.GetOfflineLockedId("Certificates")

            Dim conn As IDbConnection = _databaseClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = _
              "SELECT [Id],[Building_Id],[Nominated_Date],[Operational_Rating],[Operational_Rating_Grade],[SavedCertificateData],[Status], [RRN] " & _
              "FROM [Certificates] WHERE [Id]>?"

            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            _databaseClient.AddParameter(comm, "@MaxId", maxId)

            Return LoadCertificateRecords(conn, comm)
        End Function

        ''' <summary>
        ''' Shared tail of the list loads. It opens the caller's connection, reads rows in reader
        ''' order, and closes the reader and then the connection in nested Finally blocks, even on
        ''' failure. No rows gives an empty list, not Nothing.
        ''' </summary>
        Private Function LoadCertificateRecords(ByVal conn As IDbConnection, ByVal comm As IDbCommand) As BindingList(Of CertificateRecord)

            Dim certificateRecords As BindingList(Of CertificateRecord) = New BindingList(Of CertificateRecord)

            conn.Open()
            Try
                Dim reader As IDataReader = comm.ExecuteReader()
                Try
                    Dim certificateRecord As CertificateRecord
                    While reader.Read()
                        certificateRecord = ReadCertificateRecord(reader)
                        certificateRecords.Add(certificateRecord)
                    End While
                Finally
                    reader.Close()
                End Try
            Finally
                conn.Close()
            End Try

            Return certificateRecords

        End Function

        ''' <summary>
        ''' Creates a new certificate record and reads the specified values from the 
        ''' given data reader
        ''' </summary>
        ''' <param name="reader">The IDataReader to read values from</param>
        ''' <returns>The created certificate record</returns>
        ''' <remarks></remarks>
        Private Shared Function ReadCertificateRecord(ByVal reader As IDataReader) As CertificateRecord
            ' The indexes follow the SELECT lists: Id, Building_Id, Nominated_Date,
            ' Operational_Rating, Operational_Rating_Grade, SavedCertificateData, Status, RRN.
            ' Reordering a SELECT breaks this mapping.
            Dim certificateRecord As New CertificateRecord

            certificateRecord.Id = reader.GetInt32(0)
            certificateRecord.BuildingId = reader.GetInt32(1)
            certificateRecord.NominatedDate = reader.GetDateTime(2)
            ' GetInt32 throws on NULL, so Operational_Rating must hold a value in every row that
            ' is loaded, as must Id, Building_Id and Status.
            certificateRecord.OperationalRating = reader.GetInt32(3)
            ' Grade, saved data and RRN may be NULL; ReadString turns them into empty strings.
            certificateRecord.OperationalRatingGrade = ReadString(reader, 4)
            certificateRecord.SavedCertificateData = ReadString(reader, 5)
            ' The stored integer is cast to CertificateStatus without a range check.
            certificateRecord.Status = CType(reader.GetInt32(6), CertificateStatus)
            certificateRecord.ReportReferenceNumber = ReadString(reader, 7)

            ' Called last, once every field is filled; the write paths make the same call only
            ' after their command succeeds.
            certificateRecord.AcceptChanges()
            Return (certificateRecord)
        End Function

#End Region

#Region " Update Methods "
        ''' <summary>
        ''' Updates a Certificate record.
        ''' </summary>
        ''' <param name="item">The item to be updated</param>
        ''' <remarks></remarks>
        Public Sub Update(ByVal item As CertificateRecord) Implements ICertificateRecordDAO.Update
            Dim conn As IDbConnection = _databaseClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' Seven ? marks for AddAllParameters, then the Id in the WHERE clause, so the Id
            ' parameter must be added last.
            comm.CommandText = _
              "UPDATE [Certificates] SET [Building_Id]=?,[Nominated_Date]=?,[Operational_Rating]=?,[Operational_Rating_Grade]=?,[SavedCertificateData]=?,[Status]=?,[RRN]=? WHERE Id=?"
            comm.CommandType = CommandType.Text

            AddAllParameters(item, comm)
            _databaseClient.AddParameter(comm, "@Id", item.Id)

            conn.Open()
            Try
                comm.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try

            ' Skipped if ExecuteNonQuery throws. An Id with no row updates nothing and raises no
            ' error.
            item.AcceptChanges()
        End Sub
#End Region

#Region " Add Methods "

        ''' <summary>
        ''' Adds a new certificate record (allowing database to allocate the Id)
        ''' </summary>
        ''' <param name="item">The item to be added</param>
        ''' <remarks></remarks>
        Public Sub Add(ByVal item As CertificateRecord) Implements ICertificateRecordDAO.Add
            ' Lets the database allocate the Id.
            Me.Add(item, False)
        End Sub

        ''' <summary>
        ''' Adds a new certificate record
        ''' </summary>
        ''' <param name="item">The item to be added</param>
        ''' <param name="preserveId">Set to True to preserve the Id of item, or False 
        ''' to allow the database to allocate an Id.</param>
        ''' <remarks></remarks>
        Public Sub Add(ByVal item As CertificateRecord, ByVal preserveId As Boolean) Implements ICertificateRecordDAO.Add
            Dim conn As IDbConnection = _databaseClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' {0} and {1} receive [Id], and ?, only when preserveId is set, which gives eight
            ' placeholders instead of seven.
            Dim commText As String = _
              "INSERT INTO [Certificates] ({0}" & _
              "[Building_Id],[Nominated_Date],[Operational_Rating],[Operational_Rating_Grade],[SavedCertificateData],[Status],[RRN]) VALUES ({1}?,?,?,?,?,?,?)"

            If preserveId Then
                commText = String.Format(commText, "[Id],", "?,")
                ' Added before AddAllParameters because the Id's ? comes first in VALUES.
                _databaseClient.AddParameter(comm, "@Id", item.Id)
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
                    'Problem! We need to get the identity of the inserted row.
                    Dim comm2 As IDbCommand = conn.CreateCommand
                    ' Runs on the connection that did the insert, before it closes, because
                    ' @@IDENTITY reports the identity generated on that connection.
                    comm2.CommandText = "SELECT @@IDENTITY"
                    comm2.CommandType = CommandType.Text

                    ' The first column of the first result row is converted to Integer and
                    ' replaces the item's Id.
                    Dim result As Integer = CType(comm2.ExecuteScalar, Integer)
                    item.Id = result

                End If
            Finally
                conn.Close()
            End Try

            ' Reached only when the insert, and the identity read if there was one, did not throw.
            item.AcceptChanges()
        End Sub

#End Region

#Region " Delete Methods "

        ''' <summary>
        ''' Deletes a Certificate record.
        ''' </summary>
        ''' <param name="id">The id of the item to be deleted</param>
        ''' <remarks></remarks>
        Public Sub Delete(ByVal id As Integer) Implements ICertificateRecordDAO.Delete
            Dim conn As IDbConnection = _databaseClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' An Id with no row deletes nothing and raises no error.
            comm.CommandText = "DELETE FROM [Certificates] WHERE [Id]=?"
            comm.CommandType = CommandType.Text

            _databaseClient.AddParameter(comm, "@Id", id)

            conn.Open()
            Try
                comm.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try

        End Sub

#End Region

        ''' <summary>
        ''' Adds the seven shared values in the column order of both the INSERT and UPDATE texts.
        ''' Because OleDb binds by position, reordering these calls would write values into the
        ''' wrong columns.
        ''' </summary>
        Private Sub AddAllParameters(ByVal item As CertificateRecord, ByVal comm As IDbCommand)
            _databaseClient.AddParameter(comm, "@BuildingId", item.BuildingId)
            _databaseClient.AddParameter(comm, "@NominatedDate", item.NominatedDate)
            _databaseClient.AddParameter(comm, "@OperationalRating", item.OperationalRating)
            _databaseClient.AddParameter(comm, "@OperationalRatingGrade", item.OperationalRatingGrade)
            _databaseClient.AddParameter(comm, "@SavedCertificateData", item.SavedCertificateData)
            _databaseClient.AddParameter(comm, "@Status", item.Status)
            _databaseClient.AddParameter(comm, "@RRN", item.ReportReferenceNumber)
        End Sub

        Public Function IsLockedRecord(ByVal id As Integer) As Boolean _
          Implements ICertificateRecordDAO.IsLockedRecord

            ' Ids at or below the locked id are locked: with 30, certificate 30 is locked and 31
            ' is not, which mirrors LoadOfflineCertificateRecords.
            Return id <= _database.OfflineData.GetOfflineLockedId("Certificates")
        End Function

        ''' <summary>
        ''' NULL text comes back as an empty string; GetString throws if the column is not a string.
        ''' </summary>
        Private Shared Function ReadString(ByVal reader As IDataRecord, ByVal fieldIndex As Integer) As String
            If reader.IsDBNull(fieldIndex) Then
                Return ""
            Else
                Return reader.GetString(fieldIndex)
            End If
        End Function

    End Class
End Namespace
