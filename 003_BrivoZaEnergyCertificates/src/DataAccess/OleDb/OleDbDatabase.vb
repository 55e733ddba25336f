' Holds one OleDb client, built from a connection string, and hands out data-access objects bound
' to this database. Every DAO property builds a new DAO around this instance, so all DAOs share
' the same client and the same offline lock ids while keeping no state between calls. The database
' counts as an offline copy when it has an OfflineData table.
Imports System.Data.OleDb

Namespace DataAccess.OleDb
    ''' <summary>
    ''' Database implementation which uses the OleDb data provider
    ''' </summary>
    ''' <remarks></remarks>
    Public Class OleDbDatabase
        Implements IDatabase

        ''' <summary>
        ''' Created once in the constructor and shared by every DAO this instance hands out.
        ''' </summary>
        Private _databaseClient As OleDbDatabaseClient

        Private _isOfflineDatabase As Boolean
        ''' <summary>
        ''' Tells whether _isOfflineDatabase has been filled in yet.
        ''' </summary>
        Private _isOfflineChecked As Boolean

        Public Sub New(ByVal connectionString As String)
            _databaseClient = New OleDbDatabaseClient(connectionString)
        End Sub

        Public ReadOnly Property DatabaseClient() As IDatabaseClient _
          Implements IDatabase.DatabaseClient
            Get
                Return _databaseClient
            End Get
        End Property

        Public ReadOnly Property IsOfflineDatabase() As Boolean _
            Implements IDatabase.IsOfflineDatabase
            Get
                ' The table check opens a connection, so it runs only on the first read and is
                ' then cached; later changes to the schema are not seen by this instance.
                If Not _isOfflineChecked Then
                    _isOfflineDatabase = _databaseClient.CheckDatabaseContainsTable("OfflineData")
                    _isOfflineChecked = True
                End If
                Return _isOfflineDatabase
            End Get
        End Property

        Public ReadOnly Property AdvisoryReports() As IAdvisoryReportRecordDAO _
            Implements IDatabase.AdvisoryReports
            Get
                ' A new DAO on every access; it takes its client from this database in its
                ' constructor.
                Return New OleDbAdvisoryReportRecordDAO(Me)
            End Get
        End Property

        Public ReadOnly Property Buildings() As IBuildingDAO _
          Implements IDatabase.Buildings

            Get
                Return New OleDbBuildingDAO(Me)
            End Get
        End Property

        Public ReadOnly Property Certificates() As ICertificateRecordDAO _
            Implements IDatabase.Certificates
            Get
                Return New OleDbCertificateRecordDAO(Me)
            End Get
        End Property

        Public ReadOnly Property DataItems() As IDataItemDAO _
          Implements IDatabase.DataItems

            Get
                Return New OleDbDataItemDAO(Me)
            End Get

        End Property

        Public ReadOnly Property DataSets() As IDataSetDAO _
          Implements IDatabase.DataSets

            Get
                Return New OleDbDataSetDAO(Me)
            End Get

        End Property

        Public ReadOnly Property OfflineData() As IOfflineDataDAO _
          Implements IDatabase.OfflineData

            Get
                Return New OleDbOfflineDataDAO(Me)
            End Get

        End Property

        Public ReadOnly Property SavedAssessors() As ISavedAssessorDAO _
          Implements IDatabase.SavedAssessors

            Get
                Return New OleDbSavedAssessorDAO(Me)
            End Get

        End Property

        Public ReadOnly Property SiteGroups() As ISiteGroupDAO _
          Implements IDatabase.SiteGroups

            Get
                Return New OleDbSiteGroupDAO(Me)
            End Get

        End Property

        Public ReadOnly Property Sites() As ISiteDAO _
          Implements IDatabase.Sites

            Get
                Return New OleDbSiteDAO(Me)
            End Get

        End Property

        Public ReadOnly Property Utilities() As IUtilityDAO _
          Implements IDatabase.Utilities

            Get
                Return New OleDbUtilityDAO(Me)
            End Get

        End Property

    End Class

End Namespace
