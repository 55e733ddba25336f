' Reads and writes meter reading rows for the energy data tables through an IDatabaseClient, and
' turns each row into a DataItem. Invoice and direct readings live in DataElectricity, DataSolid
' or DataGeneral, which differ only in how many meter columns they hold. Profile readings live in
' DataProfile rows with Type 0. Each load builds SQL with ? placeholders, adds parameters in
' placeholder order, opens its own connection and closes it in a Finally block. Reads select
' either by one data set and a date range or by a site group, whose point ids come from a subquery
' built by ApplyFilter.
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports System.ComponentModel

Namespace DataAccess.OleDb

    Public Class OleDbDataItemDAO
        Implements IDataItemDAO

        Private _database As IDatabase
        ''' <summary>
        ''' Taken from the database once in the constructor; every query here creates its
        ''' connections, commands and parameters through this client.
        ''' </summary>
        Private _dataClient As IDatabaseClient

#Region " Constructors "

        ''' <summary>
        ''' The database must not be Nothing, since its DatabaseClient is read at once.
        ''' </summary>
        Public Sub New(ByVal database As IDatabase)
            _database = database
            _dataClient = _database.DatabaseClient
        End Sub

#End Region

#Region " Load "

        ''' <summary>
        ''' Profile rows go to the profile loader because DataProfile has a different column layout;
        ''' the other tables share GetStandardSql. The factor passed is 1, so Consumption equals
        ''' BaseUnits for group loads.
        ''' </summary>
        Public Function LoadDataItems(ByVal group As SiteGroup, ByVal table As DataItemTable) As System.ComponentModel.BindingList(Of DataItem) Implements IDataItemDAO.LoadDataItems
            If table = DataItemTable.DataProfile Then Return LoadProfileDataItems(group)
            With _dataClient
                Dim _conn As IDbConnection = .CreateConnection()
                Dim _comm As IDbCommand = _conn.CreateCommand()
                ' The {0} is left for ApplyFilter to fill with a point id subquery.
                Dim _sql As String = GetStandardSql(table) & " WHERE Point_Id IN ({0})"
                _comm.CommandText = ApplyFilter(group, _comm, _sql)
                _comm.CommandType = CommandType.Text
                Return LoadDataItems(_conn, _comm, 1)
            End With
        End Function

        ''' <summary>
        ''' Fills the {0} of sql with a subquery that yields the ids of points in the group. The
        ''' three built-in groups are matched by reference with Is, so only those shared instances
        ''' get their special rules. Any other group is looked up in the Groups table by its Id, and
        ''' that is the only case that adds a parameter. A point reached through several
        ''' certificates can appear more than once in the subquery, which IN ignores.
        ''' </summary>
        Private Function ApplyFilter(ByVal group As SiteGroup, ByVal comm As IDbCommand, ByVal sql As String) As String
            Dim subQuery As String
            ' All sites means contacts whose Type is null; hidden sites are the contacts that have
            ' a Type.
            If group Is SiteGroup.AllSites Then
                subQuery = "SELECT [Points].[Id] FROM [Contacts] INNER JOIN [Points] ON [Contacts].[Id]=[Points].[Contacts_Id] " + _
                           "WHERE [Contacts].[Type] IS NULL"
            ElseIf group Is SiteGroup.HiddenSites Then
                subQuery = "SELECT [Points].[Id] FROM [Contacts] INNER JOIN [Points] ON [Contacts].[Id]=[Points].[Contacts_Id] " + _
                           "WHERE [Contacts].[Type] IS NOT NULL"
            ElseIf group Is SiteGroup.CertificateSites Then
                subQuery = "SELECT [Points].[Id] FROM (([Contacts] INNER JOIN [Points] ON [Contacts].[Id]=[Points].[Contacts_Id]) " + _
                           "INNER JOIN [Buildings] ON [Contacts].[Id]=[Buildings].[Contacts_Id]) INNER JOIN [Certificates] ON [Buildings].[Id]=[Certificates].[Building_Id]"
            Else
                subQuery = "SELECT [Points].[Id] FROM ([Points] INNER JOIN [Contacts] ON [Points].[Contacts_Id]=[Contacts].[Id]) " + _
                           "INNER JOIN [Groups] ON [Contacts].[Id]=[Groups].[Link_Id] WHERE [Groups].[Lookup_Id]=?"
                ' OleDb binds ? placeholders by position, so this fills the single ? in the
                ' subquery; the group load adds no other parameters ahead of it.
                _dataClient.AddParameter(comm, "@SiteGroupId", group.Id)
            End If
            Return String.Format(sql, subQuery)
        End Function

        ''' <summary>
        ''' Dispatches on mode; Profile reads DataProfile whatever the utility, and any other
        ''' unlisted mode throws.
        ''' </summary>
        Public Function LoadDataItems(ByVal dataSet As DataSet, ByVal mode As DataMode, ByVal startDate As Date, ByVal endDate As Date) As BindingList(Of DataItem) Implements IDataItemDAO.LoadDataItems
            Select Case mode
                Case DataMode.Invoice, DataMode.Direct : Return LoadStandardDataItems(dataSet, mode, startDate, endDate)
                Case DataMode.Profile : Return LoadProfileDataItems(dataSet, startDate, endDate)
                Case Else : Throw New ArgumentOutOfRangeException("dataMode")
            End Select
        End Function

        ''' <summary>
        ''' The table is chosen from the utility name without regard to case: "Electricity" maps to
        ''' DataElectricity, "Solid Fuel" to DataSolid, and every other name, including an empty
        ''' one, to DataGeneral.
        ''' </summary>
        Private Function LoadStandardDataItems(ByVal dataSet As DataSet, ByVal dataMode As DataMode, ByVal startDate As Date, ByVal endDate As Date) As BindingList(Of DataItem)
            Dim _table As DataItemTable
            Select Case dataSet.Utility.ToLower()
                Case "electricity" : _table = DataItemTable.DataElectricity
                Case "solid fuel" : _table = DataItemTable.DataSolid
                Case Else : _table = DataItemTable.DataGeneral
            End Select
            Dim _directClause As String = GetDirectClause(dataMode)
            With _dataClient
                Dim _conn As IDbConnection = .CreateConnection()
                Dim _comm As IDbCommand = _conn.CreateCommand()
                ' A row is included only when its whole period lies inside the range. With start 1
                ' March and end 31 March, a reading from 25 February to 20 March fails
                ' Date_Previous>=start and is left out. Ordering by Date, then Date_Previous, then
                ' Id keeps rows with equal dates in a fixed order.
                Dim _sql As String = GetStandardSql(_table) & " WHERE Point_Id=? AND Direct" & _directClause & " AND [Date_Previous]>=? AND [Date]<=? ORDER BY [Date], [Date_Previous], [Id]"
                _comm.CommandText = _sql
                _comm.CommandType = CommandType.Text
                ' Added in the same order as the three ? placeholders in _sql: point, start date,
                ' end date.
                .AddParameter(_comm, "@DataSetId", dataSet.Id)
                .AddParameter(_comm, "@StartDate", startDate)
                .AddParameter(_comm, "@EndDate", endDate)
                Dim _factor As Double = dataSet.KWHFactor
                ' Solid fuel ignores the data set's own KWHFactor and always uses this fixed
                ' factor.
                If dataSet.Utility.ToLower() = "solid fuel" Then _factor = 277.777777777777
                Return LoadDataItems(_conn, _comm, _factor)
            End With
        End Function

        ''' <summary>
        ''' Runs the prepared command and turns each row into a DataItem with ReadDataItem, scaling
        ''' units by factor. The connection is opened here and closed in Finally, so it is released
        ''' even if a read or conversion throws. The caller must pass a connection that is not yet
        ''' open.
        ''' </summary>
        Private Function LoadDataItems(ByVal conn As IDbConnection, ByVal comm As IDbCommand, ByVal factor As Double) As BindingList(Of DataItem)
            conn.Open()
            Try
                Using _reader As IDataReader = comm.ExecuteReader()
                    Dim _items As New BindingList(Of DataItem)
                    While _reader.Read
                        _items.Add(ReadDataItem(_reader, factor))
                    End While
                    _reader.Close()
                    Return _items
                End Using
            Finally
                conn.Close()
            End Try
        End Function

        ''' <summary>
        ''' All three tables are read with the same fifteen columns in the same order, so
        ''' ReadDataItem can use fixed indexes. DataSolid has no meter columns and returns 0 for all
        ''' eight; DataGeneral has only M1 to M4 and returns 0 for M5 to M8. DataProfile would fall
        ''' to the Else branch, which is why callers send it elsewhere first.
        ''' </summary>
        Private Shared Function GetStandardSql(ByVal table As DataItemTable) As String
            Dim _table As String, _meters As String
            Select Case table
                Case DataItemTable.DataElectricity : _table = "DataElectricity"
                    _meters = ", [M1_Present], [M2_Present], [M3_Present], [M4_Present], [M5_Present], [M6_Present], [M7_Present], [M8_Present]"
                Case DataItemTable.DataSolid : _table = "DataSolid"
                    _meters = ", 0 AS [M1_Present], 0 AS [M2_Present], 0 AS [M3_Present], 0 AS [M4_Present],0 AS [M5_Present], 0 AS [M6_Present], 0 AS [M7_Present], 0 AS [M8_Present]"
                Case Else : _table = "DataGeneral"
                    _meters = ", [M1_Present], [M2_Present], [M3_Present], [M4_Present],0 AS [M5_Present], 0 AS [M6_Present], 0 AS [M7_Present], 0 AS [M8_Present]"
            End Select
            Return "SELECT [Id], [Point_Id], [Direct], [Date], [Date_Previous], [Estimate], [Units]" & _meters & " FROM " & _table
        End Function

        ''' <summary>
        ''' Completes the "AND Direct" condition: invoice rows have a null Direct column and direct
        ''' rows hold 'D'.
        ''' </summary>
        Private Shared Function GetDirectClause(ByVal mode As DataMode) As String
            Select Case mode
                Case DataMode.Invoice : Return " IS NULL"
                Case DataMode.Direct : Return "='D'"
                Case Else : Throw New ArgumentException("Invalid data mode", "dataMode")
            End Select
        End Function

        ''' <summary>
        ''' Maps the fifteen-column layout from GetStandardSql. Any non-null Direct value reads as
        ''' Direct, not only 'D'. Dates drop their time part, a null Estimate becomes an empty
        ''' ReadingCode, and null units or meter values become 0. Consumption is BaseUnits times
        ''' kWhFactor; for example, 120 units at factor 10.5 give 1260.
        ''' </summary>
        Private Shared Function ReadDataItem(ByVal reader As IDataReader, ByVal kWhFactor As Double) As DataItem
            Dim _item As New DataItem
            _item.Id = reader.GetInt32(0)
            _item.DataSetId = reader.GetInt32(1)
            If reader.IsDBNull(2) Then
                _item.DataMode = DataMode.Invoice
            Else
                _item.DataMode = DataMode.Direct
            End If
            _item.Date = reader.GetDateTime(3).Date
            _item.PreviousDate = reader.GetDateTime(4).Date
            _item.ReadingCode = ReadString(reader, 5)
            _item.BaseUnits = ReadDouble(reader, 6)
            _item.Consumption = _item.BaseUnits * kWhFactor
            _item.Meter1 = ReadMeter(reader, 1)
            _item.Meter2 = ReadMeter(reader, 2)
            _item.Meter3 = ReadMeter(reader, 3)
            _item.Meter4 = ReadMeter(reader, 4)
            _item.Meter5 = ReadMeter(reader, 5)
            _item.Meter6 = ReadMeter(reader, 6)
            _item.Meter7 = ReadMeter(reader, 7)
            _item.Meter8 = ReadMeter(reader, 8)
            Return _item
        End Function

        ''' <summary>
        ''' Meter columns start at index 7, right after Units, so meter 1 reads column 7 and meter 8
        ''' reads column 14.
        ''' </summary>
        Private Shared Function ReadMeter(ByVal reader As IDataReader, ByVal meterIndex As Int32) As Double
            Return ReadDouble(reader, 7 + meterIndex - 1)
        End Function

        ''' <summary>
        ''' Loads the Type 0 profile rows for one data set between the dates, both inclusive, in
        ''' date order. Consumption uses the data set's combined profile factor rather than its
        ''' KWHFactor.
        ''' </summary>
        Private Function LoadProfileDataItems(ByVal dataSet As DataSet, ByVal startDate As Date, ByVal endDate As Date) As BindingList(Of DataItem)
            With _dataClient
                Dim _conn As IDbConnection = .CreateConnection()
                Dim _comm As IDbCommand = _conn.CreateCommand()
                Dim _sql As String = "SELECT [Id], [Point_Id], [Date], [TotalUnits] FROM [DataProfile] " + _
                                     "WHERE [Point_Id]=? AND [Type]=0 AND [Date]>=? AND [Date]<=? ORDER BY [Date]"
                _comm.CommandText = _sql
                _comm.CommandType = CommandType.Text
                ' Bound by position in the order of the three ? markers.
                .AddParameter(_comm, "@DataSetId", dataSet.Id)
                .AddParameter(_comm, "@StartDate", startDate)
                .AddParameter(_comm, "@EndDate", endDate)
                _conn.Open()
                Try
                    Using _reader As IDataReader = _comm.ExecuteReader()
                        Dim _items As New BindingList(Of DataItem)
                        While _reader.Read
                            _items.Add(ReadProfileDataItem(_reader, dataSet.ProfileFactors.CombinedFactor))
                        End While
                        _reader.Close()
                        Return _items
                    End Using
                Finally
                    _conn.Close()
                End Try
            End With
        End Function

        ''' <summary>
        ''' Loads the Type 0 profile rows for all points in the group. The factor is 1, so
        ''' Consumption equals BaseUnits, and the rows are not ordered.
        ''' </summary>
        Private Function LoadProfileDataItems(ByVal group As SiteGroup) As BindingList(Of DataItem)
            With _dataClient
                Dim _conn As IDbConnection = .CreateConnection()
                Dim _comm As IDbCommand = _conn.CreateCommand()
                Dim _sql As String = "SELECT [Id], [Point_Id], [Date], [TotalUnits] FROM [DataProfile] " + _
                                     "WHERE [Type]=0 AND [Point_Id] IN ({0})"
                _comm.CommandText = ApplyFilter(group, _comm, _sql)
                _comm.CommandType = CommandType.Text
                _conn.Open()
                Try
                    Using _reader As IDataReader = _comm.ExecuteReader()
                        Dim _items As New BindingList(Of DataItem)
                        While _reader.Read
                            _items.Add(ReadProfileDataItem(_reader, 1))
                        End While
                        _reader.Close()
                        Return _items
                    End Using
                Finally
                    _conn.Close()
                End Try
            End With
        End Function

        ''' <summary>
        ''' Profile rows carry no previous date, so it is set to the day before Date, and each item
        ''' spans one day: a row dated 10 March gets 9 March. TotalUnits is read with GetFloat as a
        ''' single-precision value. Meters and ReadingCode are left unset.
        ''' </summary>
        Private Function ReadProfileDataItem(ByVal reader As IDataReader, ByVal kWHFactor As Double) As DataItem
            Dim _item As New DataItem
            _item.Id = reader.GetInt32(0)
            _item.DataSetId = reader.GetInt32(1)
            _item.Date = reader.GetDateTime(2).Date
            _item.PreviousDate = _item.Date.AddDays(-1).Date
            _item.BaseUnits = reader.GetFloat(3)
            _item.Consumption = _item.BaseUnits * kWHFactor
            _item.DataMode = DataMode.Profile
            Return _item
        End Function

#End Region

#Region " Add "

        ''' <summary>
        ''' Inserts each item into the given table over one shared connection, opened once and
        ''' closed in Finally. Each insert runs on its own, so items written before a failing one
        ''' stay in the table.
        ''' </summary>
        Public Sub Add(ByVal items As BindingList(Of DataItem), ByVal table As DataItemTable) Implements IDataItemDAO.Add
            Dim _conn As IDbConnection = _dataClient.CreateConnection()
            _conn.Open()
            Try
                For Each _item As DataItem In items
                    Me.Add(_conn, _item, table)
                Next
            Finally
                _conn.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Item ids are written as given, so the caller supplies them. The meter columns and ?
        ''' markers listed for each table must match the count passed on, because AddMeterParameter
        ''' adds exactly that many meter parameters: 8 for DataElectricity, 4 for DataGeneral and
        ''' none for DataSolid.
        ''' </summary>
        Private Sub Add(ByVal conn As IDbConnection, ByVal item As DataItem, ByVal table As DataItemTable)
            If table = DataItemTable.DataProfile Then
                AddProfileItem(conn, item)
            Else
                Dim _meterColumns As String, _meterValues As String, _meterCount As Integer, _tableName As String, _sql As String, _comm As IDbCommand
                Select Case table
                    Case DataItemTable.DataElectricity : _tableName = "DataElectricity"
                        _meterColumns = ",[M1_Present],[M2_Present],[M3_Present],[M4_Present],[M5_Present],[M6_Present],[M7_Present],[M8_Present]"
                        _meterValues = ",?,?,?,?,?,?,?,?"
                        _meterCount = 8
                    Case DataItemTable.DataSolid : _tableName = "DataSolid"
                        _meterColumns = String.Empty
                        _meterValues = String.Empty
                        _meterCount = 0
                    Case Else : _tableName = "DataGeneral"
                        _meterColumns = ",[M1_Present],[M2_Present],[M3_Present],[M4_Present]"
                        _meterValues = ",?,?,?,?"
                        _meterCount = 4
                End Select
                ' The {0} takes the meter column names and {1} the matching ? markers.
                _sql = "INSERT INTO " & _tableName & " ([Id],[Point_Id],[Direct],[Date],[Date_Previous],[Estimate],[Units]{0}) VALUES (?,?,?,?,?,?,?{1})"
                _comm = conn.CreateCommand()
                _comm.CommandText = String.Format(_sql, _meterColumns, _meterValues)
                _comm.CommandType = CommandType.Text
                AddAllParameters(item, _comm, _meterCount)
                _comm.ExecuteNonQuery()
            End If
        End Sub

        ''' <summary>
        ''' Adds parameters in the same order as the INSERT column list. Invoice items write a null
        ''' Direct and every other mode writes "D", the reverse of how ReadDataItem decodes the
        ''' column. Both dates are stored without their time part.
        ''' </summary>
        Private Sub AddAllParameters(ByVal item As DataItem, ByVal comm As IDbCommand, ByVal meterCount As Integer)
            With _dataClient
                .AddParameter(comm, "@Id", item.Id)
                .AddParameter(comm, "@PointId", item.DataSetId)
                If item.DataMode = DataMode.Invoice Then
                    .AddParameter(comm, "@DataMode", DBNull.Value)
                Else
                    .AddParameter(comm, "@DataMode", "D")
                End If
                .AddParameter(comm, "@Date", item.Date.Date)
                .AddParameter(comm, "@DatePrevious", item.PreviousDate.Date)
                .AddParameter(comm, "@Estimate", item.ReadingCode)
                .AddParameter(comm, "@Units", item.BaseUnits)
                AddMeterParameter(comm, 1, meterCount, item.Meter1)
                AddMeterParameter(comm, 2, meterCount, item.Meter2)
                AddMeterParameter(comm, 3, meterCount, item.Meter3)
                AddMeterParameter(comm, 4, meterCount, item.Meter4)
                AddMeterParameter(comm, 5, meterCount, item.Meter5)
                AddMeterParameter(comm, 6, meterCount, item.Meter6)
                AddMeterParameter(comm, 7, meterCount, item.Meter7)
                AddMeterParameter(comm, 8, meterCount, item.Meter8)
            End With
        End Sub

        Private Sub AddMeterParameter(ByVal comm As IDbCommand, ByVal meterIndex As Integer, ByVal meterCount As Integer, ByVal meterValue As Double)
            ' Meters past meterCount are skipped, so no parameter is bound without a ? to receive
            ' it.
            If meterIndex <= meterCount Then _dataClient.AddParameter(comm, "@Meter" & meterIndex, meterValue)
        End Sub

        ''' <summary>
        ''' Profile rows are always stored with Type 0, the only type the profile loaders read back.
        ''' Unlike the standard insert, the date is passed as is, with any time part.
        ''' </summary>
        Private Sub AddProfileItem(ByVal conn As IDbConnection, ByVal item As DataItem)
            Dim _sql As String = "INSERT INTO [DataProfile] ( [Id], [Point_Id], [Type], [Date], [TotalUnits]) VALUES (?,?,0,?,?)"
            Dim _comm As IDbCommand = conn.CreateCommand()
            _comm.CommandText = _sql
            _comm.CommandType = CommandType.Text
            With _dataClient
                .AddParameter(_comm, "@Id", item.Id)
                .AddParameter(_comm, "@DataSetId", item.DataSetId)
                .AddParameter(_comm, "@Date", item.Date)
                .AddParameter(_comm, "@TotalUnits", item.BaseUnits)
            End With
            _comm.ExecuteNonQuery()
        End Sub

#End Region

#Region " Util "

        ''' <summary>
        ''' Null text becomes an empty string.
        ''' </summary>
        Protected Shared Function ReadString(ByVal reader As IDataRecord, ByVal fieldIndex As Integer) As String
            Return If(reader.IsDBNull(fieldIndex), "", reader.GetString(fieldIndex))
        End Function

        ''' <summary>
        ''' CDbl over GetValue lets the same helper read integer or floating columns; null becomes
        ''' 0.
        ''' </summary>
        Protected Shared Function ReadDouble(ByVal reader As IDataRecord, ByVal fieldIndex As Integer) As Double
            Return If(reader.IsDBNull(fieldIndex), 0.0, CDbl(reader.GetValue(fieldIndex)))
        End Function

#End Region

    End Class

End Namespace
