' Loads metering points from the Points table as DataSet objects through an IDatabaseClient, and
' inserts new ones. Both public loads build their query, bind parameters in ? order, and share one
' private reader that maps the ten selected columns and closes the reader and connection in
' Finally. A load selects points either for the contact that owns a building or for a site group,
' chosen by the same rules as the data item loader. An insert either keeps the caller's Id or
' reads back the identity the database assigned.
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports System.ComponentModel

Namespace DataAccess.OleDb

    Public Class OleDbDataSetDAO
        Implements IDataSetDAO

        Private _database As IDatabase
        Private _dataClient As IDatabaseClient

#Region " Constructors "

        Public Sub New(ByVal database As IDatabase)
            _database = database
            _dataClient = _database.DatabaseClient
        End Sub

#End Region

#Region " Load "

        ''' <summary>
        ''' Returns the points of the contact that owns the building, ordered by utility type and
        ''' then number; a building id with no match gives an empty list.
        ''' </summary>
        Public Function LoadDataSets(ByVal buildingId As Int32) As System.ComponentModel.BindingList(Of DataSet) Implements IDataSetDAO.LoadDataSets
            With _dataClient
                Dim _conn As IDbConnection = .CreateConnection()
                Dim _comm As IDbCommand = _conn.CreateCommand()
                Dim _sql As String = "SELECT [Points].[Id],[Points].[Contacts_Id],[Points].[Number],[Points].[Type],[Points].[M1_Code1],[Points].[Units],[Points].[kWh_Factor], [Points].[Profile_kWh_Factor], [Points].[Profile_Correction_Factor],[Points].[Profile_Calorific_Value] " + _
                                     "FROM ([Points] INNER JOIN [Contacts] ON [Points].[Contacts_Id]=[Contacts].[Id]) INNER JOIN [Buildings] ON [Contacts].[Id]=[Buildings].[Contacts_Id] " + _
                                     "WHERE [Buildings].[Id]=? ORDER BY [Points].[Type],[Points].[Number]"
                _comm.CommandText = _sql
                _comm.CommandType = CommandType.Text
                .AddParameter(_comm, "@BuildingId", buildingId)
                Return LoadDataSets(_conn, _comm)
            End With
        End Function

        ''' <summary>
        ''' The built-in groups are matched by reference. All sites are contacts with a null Type,
        ''' hidden sites are those with a Type, and certificate sites are those with a building that
        ''' has a certificate. Any other group is found through Groups.Lookup_Id and is the only
        ''' case that adds a parameter. The results are not ordered.
        ''' </summary>
        Public Function LoadDataSets(ByVal group As SiteGroup) As BindingList(Of DataSet) Implements IDataSetDAO.LoadDataSets
            With _dataClient
                Dim _conn As IDbConnection = .CreateConnection()
                Dim _comm As IDbCommand = _conn.CreateCommand()
                Dim _sql As String = "SELECT [Points].[Id],[Points].[Contacts_Id],[Points].[Number],[Points].[Type],[Points].[M1_Code1],[Points].[Units], " & _
                                     "[Points].[kWh_Factor], [Points].[Profile_kWh_Factor], [Points].[Profile_Correction_Factor], [Points].[Profile_Calorific_Value] " & _
                                     "FROM [Points] WHERE [Points].[Contacts_Id] IN ({0})"
                Dim _subSql As String
                If group Is SiteGroup.AllSites Then
                    _subSql = "SELECT [Id] FROM [Contacts] WHERE [Type] IS NULL"
                ElseIf group Is SiteGroup.HiddenSites Then
                    _subSql = "SELECT [Id] FROM [Contacts] WHERE [Type] IS NOT NULL"
                ElseIf group Is SiteGroup.CertificateSites Then
                    _subSql = "SELECT [Contacts].[Id] FROM [Contacts] " & _
                        "WHERE [Contacts].[Id] IN (SELECT [Contacts_Id] FROM [Buildings] INNER JOIN [Certificates] ON [Buildings].[Id]=[Certificates].[Building_Id])"
                Else
                    _subSql = "SELECT [Contacts].[Id] FROM [Contacts] INNER JOIN [Groups] ON [Contacts].[Id]=[Groups].[Link_Id] WHERE [Groups].[Lookup_Id]=?"
                    .AddParameter(_comm, "@SiteGroupId", group.Id)
                End If
                _comm.CommandText = String.Format(_sql, _subSql)
                _comm.CommandType = CommandType.Text
                Return LoadDataSets(_conn, _comm)
            End With
        End Function

        ''' <summary>
        ''' The caller passes an unopened connection and a command whose text and parameters are
        ''' set. Column indexes follow the shared SELECT list, so both queries must keep that order.
        ''' Null text becomes an empty string and null factors become 0. AcceptChanges is called
        ''' only after every field is set.
        ''' </summary>
        Private Function LoadDataSets(ByVal conn As IDbConnection, ByVal comm As IDbCommand) As BindingList(Of DataSet)
            conn.Open()
            Dim _reader As IDataReader = Nothing
            Dim _sets As New BindingList(Of DataSet)
            Try
            _reader = comm.ExecuteReader()
            While _reader.Read
                Dim _set As New DataSet
                _set.Id = _reader.GetInt32(0)
                _set.SiteId = _reader.GetInt32(1)
                _set.Number = ReadString(_reader, 2)
                _set.Utility = ReadString(_reader, 3)
                _set.MeterReference = ReadString(_reader, 4)
                _set.Units = ReadString(_reader, 5)
                _set.KWHFactor = ReadSingle(_reader, 6)
                _set.ProfileFactors.KWHFactor = ReadSingle(_reader, 7)
                _set.ProfileFactors.CorrectionFactor = ReadSingle(_reader, 8)
                _set.ProfileFactors.CalorificValue = ReadSingle(_reader, 9)
                _set.AcceptChanges()
                _sets.Add(_set)
            End While
            Finally
                ' The _reader variable stays Nothing if ExecuteReader throws, hence the check.
                If _reader IsNot Nothing Then _reader.Close()
                conn.Close()
            End Try
            Return _sets
        End Function

#End Region

#Region " Add "

        ''' <summary>
        ''' With preserveId the caller's Id is inserted as an extra column; otherwise the database
        ''' assigns one and it is copied back to item.Id. Checksum is always written as NULL.
        ''' </summary>
        Public Sub Add(ByVal item As DataSet, ByVal preserveId As Boolean) Implements IDataSetDAO.Add
            Dim _sql As String = "INSERT INTO [Points] ([Contacts_Id],[Number],[Type],[M1_Code1],[Units],[kWh_Factor],[Profile_kWh_Factor],[Profile_Correction_Factor],[Profile_Calorific_Value],[Checksum]{0}) VALUES (?,?,?,?,?,?,?,?,?,NULL{1})"
            If preserveId Then
                _sql = String.Format(_sql, ",[Id]", ",?")
            Else
                _sql = String.Format(_sql, String.Empty, String.Empty)
            End If
            Dim _conn As IDbConnection = _dataClient.CreateConnection()
            Dim _comm As IDbCommand = _conn.CreateCommand()
            _comm.CommandText = _sql
            _comm.CommandType = CommandType.Text
            AddAllParameters(item, _comm)
            ' Added after the nine values from AddAllParameters because the Id ? comes last in the
            ' VALUES list.
            If preserveId Then _dataClient.AddParameter(_comm, "Id", item.Id)
            _conn.Open()
            Try
            _comm.ExecuteNonQuery()
            If Not preserveId Then
                Dim _getIdComm As IDbCommand = _conn.CreateCommand()
                ' @@IDENTITY reports the last identity created on this connection, so it must run
                ' on the same connection right after the insert and before Close.
                _getIdComm.CommandText = "SELECT @@IDENTITY"
                _getIdComm.CommandType = CommandType.Text
                item.Id = CInt(_getIdComm.ExecuteScalar())
            End If
            Finally
                _conn.Close()
            End Try
            ' Reached only when the insert succeeds, since an exception leaves the method once the
            ' Finally has run.
            item.AcceptChanges()
        End Sub

        ''' <summary>
        ''' The order matches the first nine columns of the INSERT in Add.
        ''' </summary>
        Private Sub AddAllParameters(ByVal item As DataSet, ByVal comm As IDbCommand)
            With _dataClient
                .AddParameter(comm, "@SiteId", item.SiteId)
                .AddParameter(comm, "@Number", item.Number)
                .AddParameter(comm, "@Type", item.Utility)
                .AddParameter(comm, "@M1_Code1", item.MeterReference)
                .AddParameter(comm, "@Units", item.Units)
                .AddParameter(comm, "@kWhFactor", item.KWHFactor)
                .AddParameter(comm, "@ProfilekWhFactor", item.ProfileFactors.KWHFactor)
                .AddParameter(comm, "@ProfileCorrectionFactor", item.ProfileFactors.CorrectionFactor)
                .AddParameter(comm, "@ProfileCalorificValue", item.ProfileFactors.CalorificValue)
            End With
        End Sub

#End Region

#Region " Util "
        ''' <summary>
        ''' Null becomes 0; otherwise GetFloat reads the column as single precision.
        ''' </summary>
        Private Shared Function ReadSingle(ByVal record As IDataRecord, ByVal index As Int32) As Single
            If record.IsDBNull(index) Then Return 0
            Return record.GetFloat(index)
        End Function

        Protected Shared Function ReadString(ByVal reader As IDataRecord, ByVal fieldIndex As Integer) As String
            Return If(reader.IsDBNull(fieldIndex), "", reader.GetString(fieldIndex))
        End Function

#End Region

    End Class

End Namespace
