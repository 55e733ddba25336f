' Builds the list of utilities: five built-in ones made in code, followed by custom ones read from
' the PointTypes table. Only custom utilities are stored here, and Add inserts one row into
' PointTypes. This class writes nothing for the built-ins.
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess.OleDb
    Public Class OleDbUtilityDAO
        Implements IUtilityDAO

        Private _database As IDatabase
        Private _dataClient As IDatabaseClient

        Public Sub New(ByVal database As IDatabase)
            _database = database
            _dataClient = _database.DatabaseClient
        End Sub

        Public Function LoadUtilities() As BusinessObjects.EnergyManager.UtilityCollection Implements IUtilityDAO.LoadUtilities
            Dim utilities As New UtilityCollection()
            ' The five built-ins are fixed in code, so they come first and in this order on every
            ' call. They get no AcceptChanges call, unlike the rows read below.
            utilities.Add(New Utility(False, "Electricity", "kWh", True))
            utilities.Add(New Utility(False, "Gas", "kWh", True))
            utilities.Add(New Utility(False, "Water", "Cubic Metres", False))
            utilities.Add(New Utility(False, "Oil", "Litres", True))
            utilities.Add(New Utility(False, "Solid Fuel", "GJ's", True))

            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = "SELECT [Type], [Units], [Energy] FROM [PointTypes]"
            comm.CommandType = CommandType.Text

            conn.Open()
            Try
                Dim reader As IDataReader = comm.ExecuteReader()
                Try
                    While reader.Read()
                        Dim utility As New Utility()
                        ' Every row read from PointTypes is flagged as custom, which sets it apart
                        ' from the five built-ins.
                        utility.IsCustomUtility = True
                        utility.Name = ReadString(reader, 0)
                        utility.Units = ReadString(reader, 1)
                        ' Energy is read with GetBoolean, so a NULL there throws instead of
                        ' defaulting.
                        utility.IsEnergyUtility = reader.GetBoolean(2)

                        utility.AcceptChanges()
                        utilities.Add(utility)
                    End While
                Finally
                    reader.Close()
                End Try
            Finally
                conn.Close()
            End Try

            Return utilities
        End Function

        ''' <summary>
        ''' Writes name, units and the energy flag in placeholder order. No Id is read back and no
        ''' duplicate name is checked, so any duplicate rule is left to the table.
        ''' </summary>
        Public Sub Add(ByVal item As Utility) Implements IUtilityDAO.Add
            Dim sSql As String = "INSERT INTO [PointTypes] ([Type],[Units],[Energy]) VALUES (?,?,?)"

            Dim conn As IDbConnection = _dataClient.CreateConnection()
            Dim comm As IDbCommand = conn.CreateCommand()
            comm.CommandText = sSql
            comm.CommandType = CommandType.Text

            _dataClient.AddParameter(comm, "@Type", item.Name)
            _dataClient.AddParameter(comm, "@Units", item.Units)
            _dataClient.AddParameter(comm, "@Energy", item.IsEnergyUtility)

            conn.Open()
            Try
                comm.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try

            item.AcceptChanges()
        End Sub

        Protected Shared Function ReadString(ByVal reader As IDataRecord, ByVal fieldIndex As Integer) As String
            If reader.IsDBNull(fieldIndex) Then
                Return ""
            Else
                Return reader.GetString(fieldIndex)
            End If
        End Function
    End Class
End Namespace
