' Maps rows of the Assessors table to SavedAssessor objects and writes them back. Both load
' methods build a command and hand it to one shared routine, which opens the connection, converts
' each row through ReadSavedAssessor and closes the reader and connection in Finally blocks.
' Inserts and updates bind values through AddAllParameters. Placeholders are positional, so that
' method's order must match the column order of each SQL statement. Each object that is loaded,
' inserted or updated has AcceptChanges called on it once the database work has succeeded.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.Assessors
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace DataAccess.OleDb
    Public Class OleDbSavedAssessorDAO
        Implements ISavedAssessorDAO

        Private _database As IDatabase
        Private _dataClient As IDatabaseClient

        Public Sub New(ByVal database As IDatabase)
            _database = database
            _dataClient = _database.DatabaseClient
        End Sub

        ''' <summary>
        ''' Loads every saved assessor. The column list must keep the index order that
        ''' ReadSavedAssessor reads, from Id at 0 through Register at 14.
        ''' </summary>
        Public Function LoadSavedAssessors() As BindingList(Of BusinessObjects.SavedAssessor) Implements ISavedAssessorDAO.LoadSavedAssessors
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            Dim sSql As String = "SELECT [Id],[Name],[Employer],[Address1],[Accrediting_Body],[Assessor_Number],[DisclosureReason]," & _
                "[Has_PII],[Insurer_Name],[Policy_Number],[Policy_Effective_Date],[Policy_Expiry_Date],[Policy_Limit], " & _
                "[Uses_Custom_Employer_Name],[Register] FROM [Assessors]"
            comm.CommandText = sSql
            comm.CommandType = CommandType.Text

            Return LoadOfflineSavedAssessors(conn, comm)
        End Function

        ''' <summary>
        ''' Loads only assessors whose Id is above the locked id for the Assessors table. Example: a
        ''' locked id of 40 returns rows 41 and up. If the lookup gives 0, as it does outside
        ''' offline mode, every row with a positive Id is returned.
        ''' </summary>
        Public Function LoadOfflineSavedAssessors() As BindingList(Of BusinessObjects.SavedAssessor) Implements ISavedAssessorDAO.LoadOfflineSavedAssessors
            Dim maxId As Integer = _database.OfflineData.GetOfflineLockedId("Assessors")

            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            ' Same fifteen columns as the full load, in the same order, with a single ? for the Id
            ' floor.
            Dim sSql As String = "SELECT [Id],[Name],[Employer],[Address1],[Accrediting_Body],[Assessor_Number],[DisclosureReason]," & _
                "[Has_PII],[Insurer_Name],[Policy_Number],[Policy_Effective_Date],[Policy_Expiry_Date],[Policy_Limit], " & _
                "[Uses_Custom_Employer_Name],[Register] FROM [Assessors] WHERE [Id]>?"
            comm.CommandText = sSql
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@MaxId", maxId)

            Return LoadOfflineSavedAssessors(conn, comm)
        End Function

        ''' <summary>
        ''' Runs whichever command it is given and turns each row into a SavedAssessor. The reader
        ''' is closed before the connection, and an error while reading still closes both. An empty
        ''' result gives an empty list, not Nothing. If Open throws, no list is returned.
        ''' </summary>
        Private Shared Function LoadOfflineSavedAssessors(ByVal conn As IDbConnection, ByVal comm As IDbCommand) As BindingList(Of BusinessObjects.SavedAssessor)
            conn.Open()
            Dim savedAssessors As New BindingList(Of BusinessObjects.SavedAssessor)
            Try
                Dim reader As IDataReader = comm.ExecuteReader()
                Try
                    Do While reader.Read()
                        savedAssessors.Add(ReadSavedAssessor(reader))
                    Loop
                Finally
                    reader.Close()
                End Try
            Finally
                conn.Close()
            End Try

            Return savedAssessors
        End Function

        ''' <summary>
        ''' Reads by column position, so it depends on the SELECT order. Text columns and the two
        ''' enum columns go through ReadString and ReadInteger, which turn NULL into "" or 0. Id,
        ''' Has_PII and the date and limit columns use typed getters, which throw on NULL.
        ''' </summary>
        Private Shared Function ReadSavedAssessor(ByVal reader As IDataReader) As BusinessObjects.SavedAssessor
            Dim savedAssessor As New BusinessObjects.SavedAssessor()
            savedAssessor.Id = reader.GetInt32(0)
            savedAssessor.Assessor.Name = ReadString(reader, 1)
            savedAssessor.Assessor.Employer = ReadString(reader, 2)
            savedAssessor.Assessor.Address1 = ReadString(reader, 3)
            savedAssessor.Assessor.AccreditingBody = ReadString(reader, 4)
            savedAssessor.Assessor.AssessorNumber = ReadString(reader, 5)
            ' A NULL or missing reason reads as 0, which is NoneMade.
            savedAssessor.Assessor.DisclosureReason = CType(ReadInteger(reader, 6), RelatedDisclosureType)
            savedAssessor.Assessor.HasProfessionalIndemnityInsurance = reader.GetBoolean(7)
            ' Insurance details are read only when Has_PII is true. Uninsured assessors keep their
            ' default values for these fields, and NULL policy columns are tolerated for them.
            If savedAssessor.Assessor.HasProfessionalIndemnityInsurance Then
                savedAssessor.Assessor.InsurerName = ReadString(reader, 8)
                savedAssessor.Assessor.PolicyNumber = ReadString(reader, 9)
                savedAssessor.Assessor.PolicyEffectiveDate = reader.GetDateTime(10)
                savedAssessor.Assessor.PolicyExpiryDate = reader.GetDateTime(11)
                savedAssessor.Assessor.PolicyLimit = reader.GetDouble(12)
            End If
            ' This column may be NULL; the property then keeps its default.
            If Not reader.IsDBNull(13) Then
                savedAssessor.Assessor.UseCustomEmployerName = reader.GetBoolean(13)
            End If
            ' A NULL Register reads as 0, which is EnglandAndWales.
            savedAssessor.Assessor.Register = CType(ReadInteger(reader, 14), Register)
            savedAssessor.AcceptChanges()

            Return savedAssessor
        End Function

        ''' <summary>
        ''' Updates the row by Id. The fourteen values from AddAllParameters fill the SET list in
        ''' order, and the Id added afterwards fills the WHERE placeholder. Changing either order
        ''' means changing both.
        ''' </summary>
        Public Sub Update(ByVal item As BusinessObjects.SavedAssessor) Implements ISavedAssessorDAO.Update
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = "UPDATE [Assessors] SET [Name]=?,[Employer]=?,[Address1]=?,[Accrediting_Body]=?,[Assessor_Number]=?," & _
                "[DisclosureReason]=?,[Has_PII]=?,[Insurer_Name]=?,[Policy_Number]=?,[Policy_Effective_Date]=?,[Policy_Expiry_Date]=?," & _
                "[Policy_Limit]=?,[Uses_Custom_Employer_Name]=?, [Register]=? WHERE Id=?"
            comm.CommandType = CommandType.Text

            AddAllParameters(item, comm)
            _dataClient.AddParameter(comm, "@Id", item.Id)

            conn.Open()
            Try
                comm.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try

            ' Reached only if the update did not throw, so a failed save leaves the object's
            ' change state as it was.
            item.AcceptChanges()
        End Sub

        ''' <summary>
        ''' Inserts with a database-assigned Id.
        ''' </summary>
        Public Sub Add(ByVal item As BusinessObjects.SavedAssessor) Implements ISavedAssessorDAO.Add
            Add(item, False)
        End Sub

        ''' <summary>
        ''' The {0} and {1} slots are filled with the Id column and its placeholder, or with
        ''' nothing. With preserveId, the Id parameter is added before AddAllParameters because [Id]
        ''' is the first column, giving 15 placeholders for 15 values. Without it there are 14 and
        ''' 14.
        ''' </summary>
        Public Sub Add(ByVal item As BusinessObjects.SavedAssessor, ByVal preserveId As Boolean) Implements ISavedAssessorDAO.Add
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            Dim sSql As String = "INSERT INTO [Assessors] ({0}[Name],[Employer],[Address1],[Accrediting_Body],[Assessor_Number],[DisclosureReason],[Has_PII],[Insurer_Name],[Policy_Number],[Policy_Effective_Date],[Policy_Expiry_Date],[Policy_Limit],[Uses_Custom_Employer_Name],[Register]) VALUES ({1}?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            If preserveId Then
                sSql = String.Format(sSql, "[Id],", "?,")
                _dataClient.AddParameter(comm, "@Id", item.Id)
            Else
                sSql = String.Format(sSql, String.Empty, String.Empty)
            End If
            comm.CommandText = sSql
            comm.CommandType = CommandType.Text

            AddAllParameters(item, comm)

            conn.Open()
            Try
                comm.ExecuteNonQuery()

                ' SELECT @@IDENTITY runs on the same open connection because it returns the last
                ' identity generated by that connection. It has to run before Close.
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
        ''' Deleting an Id that no longer exists affects no rows and raises no error.
        ''' </summary>
        Public Sub Delete(ByVal id As Integer) Implements ISavedAssessorDAO.Delete
            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = "DELETE FROM [Assessors] WHERE [Id]=?"
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@Id", id)

            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
        End Sub

        ''' <summary>
        ''' Adds the fourteen shared values in the column order used by both the UPDATE SET list and
        ''' the INSERT column list. Callers add Id before these values for a preserved-Id insert, or
        ''' after them for an update.
        ''' </summary>
        Private Sub AddAllParameters(ByVal item As BusinessObjects.SavedAssessor, ByVal comm As IDbCommand)
            _dataClient.AddParameter(comm, "@Name", item.Assessor.Name)
            _dataClient.AddParameter(comm, "@Employer", item.Assessor.Employer)
            _dataClient.AddParameter(comm, "@Address1", item.Assessor.Address1)
            _dataClient.AddParameter(comm, "@AccreditingBody", item.Assessor.AccreditingBody)
            _dataClient.AddParameter(comm, "@AssessorNumber", item.Assessor.AssessorNumber)
            _dataClient.AddParameter(comm, "@DisclosureReason", item.Assessor.DisclosureReason)
            _dataClient.AddParameter(comm, "@HasPII", item.Assessor.HasProfessionalIndemnityInsurance)
            _dataClient.AddParameter(comm, "@InsurerName", item.Assessor.InsurerName)
            _dataClient.AddParameter(comm, "@PolicyNumber", item.Assessor.PolicyNumber)
            _dataClient.AddParameter(comm, "@PolicyEffectiveDate", item.Assessor.PolicyEffectiveDate)
            _dataClient.AddParameter(comm, "@PolicyExpiryDate", item.Assessor.PolicyExpiryDate)
            _dataClient.AddParameter(comm, "@PolicyLimit", item.Assessor.PolicyLimit)
            _dataClient.AddParameter(comm, "@UseCustomEmployerName", item.Assessor.UseCustomEmployerName)
            _dataClient.AddParameter(comm, "@Register", item.Assessor.Register)
        End Sub

        ''' <summary>
        ''' Turns NULL into an empty string, so callers never receive DBNull.
        ''' </summary>
        Protected Shared Function ReadString(ByVal reader As IDataRecord, ByVal fieldIndex As Integer) As String
            If reader.IsDBNull(fieldIndex) Then
                Return ""
            Else
                Return reader.GetString(fieldIndex)
            End If
        End Function

        ''' <summary>
        ''' NULL becomes 0. Otherwise CInt converts whatever numeric type the provider returns, such
        ''' as a Short or a Byte column.
        ''' </summary>
        Protected Shared Function ReadInteger(ByVal reader As IDataRecord, ByVal fieldIndex As Integer) As Integer
            If reader.IsDBNull(fieldIndex) Then
                Return 0
            Else
                Return CInt(reader.GetValue(fieldIndex))
            End If
        End Function
    End Class
End Namespace
