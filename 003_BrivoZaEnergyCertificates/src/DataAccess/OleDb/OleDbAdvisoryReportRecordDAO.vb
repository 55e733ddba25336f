' Reads and writes rows of the AdvisoryReports table through OleDb and maps each row to an
' AdvisoryReportRecord. Every public method makes its own connection and command from the shared
' database client. It binds positional ? parameters in the order the SQL text expects, then opens
' and closes the connection within that one call, so no connection outlives a method. All list
' loads pass through one private loader and a single-row reader that fixes the column order, and
' Add and Update share one parameter builder. The offline locked id splits records into locked
' ones and the ones the offline load returns.
Imports System.Data.Common
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel

Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace DataAccess.OleDb
    ''' <summary>
    ''' OleDb implementation of IAdvisoryReportRecordDAO
    ''' </summary>
    ''' <remarks></remarks>
    Public Class OleDbAdvisoryReportRecordDAO
        Implements IAdvisoryReportRecordDAO

        ''' <summary>
        ''' Kept so the offline locked id can be read through its OfflineData accessor on each call.
        ''' </summary>
        Private _database As IDatabase
        ''' <summary>
        ''' Taken from the database once, in the constructor; it creates every connection and
        ''' parameter this class uses.
        ''' </summary>
        Private _dataClient As IDatabaseClient

#Region " Constructors "
        ''' <summary>
        ''' Creates a new instance of OleDbAdvisoryReportRecordDAO with the specified 
        ''' database.
        ''' </summary>
        ''' <param name="database">The database to be used</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal database As IDatabase)
            _database = database
            ' The client is read here only once, so the database must already supply it when the
            ' DAO is built.
            _dataClient = _database.DatabaseClient
        End Sub
#End Region


#Region " Load Methods "

        ''' <summary>
        ''' Load the Advisory Reports of the given id
        ''' </summary>
        ''' <param name="advisoryReportId">The id of the advisory report to load</param>
        ''' <remarks></remarks>
        Public Function LoadAdvisoryReportRecord(ByVal advisoryReportId As Integer) As AdvisoryReportRecord _
            Implements IAdvisoryReportRecordDAO.LoadAdvisoryReportRecord

            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = "SELECT [Id],[Building_Id],[Nominated_Date],[SavedReportData],[Status],[RRN],[Is_Transitional] FROM [AdvisoryReports] WHERE [Id] = ?"
            ' The OleDb provider binds parameters by position, so this value fills the single ?
            ' whatever its name is; adding it before the text is set does no harm.
            _dataClient.AddParameter(comm, "@Id", advisoryReportId)
            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            ' Open sits outside the Try, so if it throws there is no open connection for the
            ' Finally to close.
            conn.Open()

            Dim reader As IDataReader = Nothing
            ' Stays Nothing when no row has this Id, and the caller then receives Nothing.
            Dim result As AdvisoryReportRecord = Nothing 'The report we're after
            Try
                reader = comm.ExecuteReader()
                'Probably only going to have one result.
                If reader.Read() Then
                    ' Only the first row is read; any further rows with the same Id are ignored.
                    result = ReadAdvisoryReportRecord(reader)
                End If
            Finally
                ' reader is still Nothing if ExecuteReader threw, which is why it is checked
                ' before closing.
                If reader IsNot Nothing Then reader.Close()
                conn.Close()
            End Try
            Return (result)
        End Function

        ''' <summary>
        ''' Load the advisory reports of the given group
        ''' </summary>
        ''' <param name="group">The group to load Advisory Reports for</param>
        ''' <remarks></remarks>
        Public Function LoadAdvisoryReportRecords(ByVal group As EnergyManager.SiteGroup) As BindingList(Of AdvisoryReportRecord) _
            Implements IAdvisoryReportRecordDAO.LoadAdvisoryReportRecords

            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = _
              "SELECT [Id],[Building_Id],[Nominated_Date],[SavedReportData],[Status],[RRN],[Is_Transitional] " & _
              "FROM [AdvisoryReports] WHERE [Building_Id] IN ({0})"

            Dim selectString As String

            ' Groups are compared by reference with Is, so only the predefined AllSites,
            ' HiddenSites and CertificateSites instances select the first three branches. Any
            ' other instance, even one equal to them, falls to the last branch and is looked up by
            ' its Id.
            If group Is EnergyManager.SiteGroup.AllSites Then

                ' Buildings whose owning contact has no Type.
                selectString = _
                  "SELECT [Buildings].[Id] " & _
                  "FROM [Contacts] INNER JOIN [Buildings] " & _
                  "ON [Contacts].[Id]=[Buildings].[Contacts_Id] " & _
                  "WHERE [Contacts].[Type] IS NULL"

            ElseIf group Is EnergyManager.SiteGroup.HiddenSites Then

                ' The complement of AllSites: buildings whose contact has any Type.
                selectString = _
                  "SELECT [Buildings].[Id] " & _
                  "FROM [Contacts] INNER JOIN [Buildings] " & _
                  "ON [Contacts].[Id]=[Buildings].[Contacts_Id] " & _
                  "WHERE [Contacts].[Type] IS NOT NULL"

            ElseIf group Is EnergyManager.SiteGroup.CertificateSites Then

                ' Every building with at least one certificate, whatever its contact's Type.
                selectString = _
                  "SELECT [Building_Id] FROM [Certificates]"

            Else

                ' Buildings whose contact is linked through Groups to this group's lookup id; the
                ' parentheses nest the two joins.
                selectString = "SELECT [Buildings].[Id] FROM ([Buildings] INNER JOIN [Contacts] ON [Buildings].[Contacts_Id]=[Contacts].[Id]) " & _
                  "INNER JOIN [Groups] ON [Contacts].[Id]=[Groups].[Link_Id] WHERE [Groups].[Lookup_Id]=?"

                ' After formatting, this is the query's only ?, so this is the only branch that
                ' adds a parameter.
                _dataClient.AddParameter(comm, "@SiteGroupId", group.Id)

            End If

            ' The fixed subquery text is placed inside IN ({0}). For AllSites the result reads
            ' WHERE [Building_Id] IN (SELECT [Buildings].[Id] FROM [Contacts] INNER JOIN ...); the
            ' group id still travels as a parameter.
            comm.CommandText = String.Format(commText, selectString)
            comm.CommandType = CommandType.Text

            Return LoadAdvisoryReportRecords(conn, comm)

        End Function

        ''' <summary>
        ''' Returns every advisory report of one building in no stated order; a building with no
        ''' reports gives an empty list.
        ''' </summary>
        Public Function LoadAdvisoryReportRecords(ByVal buildingId As Integer) As BindingList(Of AdvisoryReportRecord) _
            Implements IAdvisoryReportRecordDAO.LoadAdvisoryReportRecords

            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = _
              "SELECT [Id],[Building_Id],[Nominated_Date],[SavedReportData],[Status],[RRN],[Is_Transitional] " & _
              "FROM [AdvisoryReports] WHERE [Building_Id]=?"

            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@BuildingId", buildingId)

            Return LoadAdvisoryReportRecords(conn, comm)

        End Function

        ''' <summary>
        ''' Returns reports created after the offline lock point. With a locked id of 50, rows 51
        ''' and up come back, while 50 and below count as locked in IsLockedRecord.
        ''' </summary>
        Public Function LoadOfflineAdvisoryReportRecords() As System.ComponentModel.BindingList(Of AdvisoryReportRecord) _
                Implements IAdvisoryReportRecordDAO.LoadOfflineAdvisoryReportRecords
            Dim maxId As Integer = _database.OfflineData.GetOfflineLockedId("AdvisoryReports")
            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            Dim commText As String = _
              "SELECT [Id],[Building_Id],[Nominated_Date],[SavedReportData],[Status],[RRN],[Is_Transitional] FROM [AdvisoryReports] WHERE [Id]>?"

            comm.CommandText = commText
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@Id", maxId)

            Return LoadAdvisoryReportRecords(conn, comm)
        End Function

        ''' <summary>
        ''' Shared tail of the list loads. The caller passes an unopened connection and a ready
        ''' command; this method opens the connection, reads every row in reader order, and closes
        ''' the reader and connection even if reading fails. No rows gives an empty list, not
        ''' Nothing.
        ''' </summary>
        Private Function LoadAdvisoryReportRecords(ByVal conn As IDbConnection, ByVal comm As IDbCommand) As BindingList(Of AdvisoryReportRecord)
            conn.Open()

            Dim reader As IDataReader = Nothing

            Dim advisoryReportRecords As BindingList(Of AdvisoryReportRecord) = _
              New BindingList(Of AdvisoryReportRecord)

            Dim advisoryReportRecord As AdvisoryReportRecord
            Try
                reader = comm.ExecuteReader()
                While reader.Read()
                    advisoryReportRecord = ReadAdvisoryReportRecord(reader)
                    advisoryReportRecords.Add(advisoryReportRecord)
                End While
            Finally
                If reader IsNot Nothing Then reader.Close()
                conn.Close()
            End Try

            Return advisoryReportRecords
        End Function

        ''' <summary>
        ''' Creates a new Advisory Report record and reads the specified values from the 
        ''' given data reader
        ''' </summary>
        ''' <param name="reader">The IDataReader to read values from</param>
        ''' <returns>The created Advisory Report record</returns>
        ''' <remarks></remarks>
        Private Function ReadAdvisoryReportRecord(ByVal reader As IDataReader) As AdvisoryReportRecord
            ' The indexes below follow the SELECT lists of every load: Id, Building_Id,
            ' Nominated_Date, SavedReportData, Status, RRN, Is_Transitional. Reordering a SELECT
            ' breaks this mapping.
            Dim advisoryReportRecord As New AdvisoryReportRecord

            ' GetInt32 and GetDateTime throw on NULL, so Id, Building_Id, Nominated_Date and
            ' Status must hold values in stored rows.
            advisoryReportRecord.Id = reader.GetInt32(0)
            advisoryReportRecord.BuildingId = reader.GetInt32(1)
            advisoryReportRecord.NominatedDate = reader.GetDateTime(2)
            ' Text columns go through ReadString, so a NULL becomes an empty string.
            advisoryReportRecord.SavedReportData = ReadString(reader, 3)
            ' The stored integer is cast straight to CertificateStatus with no range check.
            advisoryReportRecord.Status = CType(reader.GetInt32(4), CertificateStatus)
            advisoryReportRecord.ReportReferenceNumber = ReadString(reader, 5)
            ' Is_Transitional may be NULL; the property then keeps the value a new record starts
            ' with.
            If Not reader.IsDBNull(6) Then
                advisoryReportRecord.IsTransitional = reader.GetBoolean(6)
            End If

            ' Called only after every field is set; the write paths also end with it, but only
            ' after their command succeeds.
            advisoryReportRecord.AcceptChanges()
            Return (advisoryReportRecord)
        End Function

#End Region

#Region " Update Methods "
        ''' <summary>
        ''' Updates an Advisory Report record.
        ''' </summary>
        ''' <param name="item">The item to be updated</param>
        ''' <remarks></remarks>
        Public Sub Update(ByVal item As AdvisoryReportRecord) Implements IAdvisoryReportRecordDAO.Update
            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' The seven ? marks take the six values from AddAllParameters and then the Id, so the
            ' Id must be added after them.
            comm.CommandText = _
              "UPDATE [AdvisoryReports] SET [Building_Id]=?,[Nominated_Date]=?,[SavedReportData]=?,[Status]=?,[RRN]=?,[Is_Transitional]=? WHERE Id=?"
            comm.CommandType = CommandType.Text

            AddAllParameters(item, comm)
            _dataClient.AddParameter(comm, "@Id", item.Id)

            conn.Open()

            Try
                comm.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try

            ' Skipped when ExecuteNonQuery throws. If no row has this Id, the UPDATE affects zero
            ' rows and no error is raised.
            item.AcceptChanges()
        End Sub
#End Region

#Region " Add Methods "

        ''' <summary>
        ''' Adds a new advisory report record (allowing database to allocate the Id)
        ''' </summary>
        ''' <param name="item">The item to be added</param>
        ''' <remarks></remarks>
        Public Sub Add(ByVal item As AdvisoryReportRecord) Implements IAdvisoryReportRecordDAO.Add
            ' Lets the database allocate the Id.
            Me.Add(item, False)
        End Sub

        ''' <summary>
        ''' Adds a new advisory report record
        ''' </summary>
        ''' <param name="item">The item to be added</param>
        ''' <param name="preserveId">Set to True to preserve the Id of item, or False 
        ''' to allow the database to allocate an Id.</param>
        ''' <remarks></remarks>
        Public Sub Add(ByVal item As AdvisoryReportRecord, ByVal preserveId As Boolean) Implements IAdvisoryReportRecordDAO.Add
            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' {0} and {1} receive the Id column and its ? only when preserveId is set, which gives
            ' seven placeholders instead of six.
            Dim commText As String = _
              "INSERT INTO [AdvisoryReports] ({0}" & _
              "[Building_Id],[Nominated_Date],[SavedReportData],[Status],[RRN],[Is_Transitional])" & _
              " VALUES ({1}?,?,?,?,?,?)"

            If preserveId Then
                commText = String.Format(commText, "[Id],", "?,")
                ' Added before AddAllParameters because the Id's ? comes first in the VALUES list.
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
                    'Problem! We need to get the identity of the inserted row.
                    Dim comm2 As IDbCommand = conn.CreateCommand
                    ' Runs on the same connection, still open, straight after the insert, because
                    ' @@IDENTITY reports the identity generated on that connection; closing first
                    ' would lose it.
                    comm2.CommandText = "SELECT @@IDENTITY"
                    comm2.CommandType = CommandType.Text

                    ' ExecuteScalar returns the first column of the first row; CType converts it
                    ' to Integer, and it replaces the item's Id.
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
        ''' Deletes an Advisory Report record.
        ''' </summary>
        ''' <param name="id">The id of the item to be deleted</param>
        ''' <remarks></remarks>
        Public Sub Delete(ByVal id As Integer) Implements IAdvisoryReportRecordDAO.Delete
            Dim conn As IDbConnection = _dataClient.CreateConnection
            Dim comm As IDbCommand = conn.CreateCommand

            ' Deleting an Id that does not exist affects no rows and raises no error.
            comm.CommandText = "DELETE FROM [AdvisoryReports] WHERE [Id]=?"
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
        ''' Adds the six shared values in the exact column order of the INSERT and UPDATE texts.
        ''' OleDb binds by position, so the names are only labels, and reordering these calls would
        ''' store values in the wrong columns.
        ''' </summary>
        Private Sub AddAllParameters(ByVal item As AdvisoryReportRecord, ByVal comm As IDbCommand)
            _dataClient.AddParameter(comm, "@BuildingId", item.BuildingId)
            _dataClient.AddParameter(comm, "@NominatedDate", item.NominatedDate)
            _dataClient.AddParameter(comm, "@SavedReportData", item.SavedReportData)
            _dataClient.AddParameter(comm, "@Status", item.Status)
            _dataClient.AddParameter(comm, "@RRN", item.ReportReferenceNumber)
            _dataClient.AddParameter(comm, "@IsTransitional", item.IsTransitional)
        End Sub

        Public Function IsLockedRecord(ByVal id As Integer) As Boolean _
          Implements IAdvisoryReportRecordDAO.IsLockedRecord

            ' A record counts as locked when its id is at or below the offline locked id. With 50,
            ' ids up to 50 are locked and 51 is not, which is exactly the split
            ' LoadOfflineAdvisoryReportRecords uses.
            Return id <= _database.OfflineData.GetOfflineLockedId("AdvisoryReports")
        End Function

        ''' <summary>
        ''' Turns a NULL text column into an empty string; a non-NULL value that is not a string
        ''' makes GetString throw.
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
