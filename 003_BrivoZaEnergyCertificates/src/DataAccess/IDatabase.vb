' Single entry point to storage: exposes the database client, whether this database is the offline
' one, and one DAO per record kind, so callers obtain each DAO through one object rather than
' constructing it themselves.
Namespace DataAccess

    ''' <summary>
    ''' Database access object.
    ''' </summary>
    Public Interface IDatabase

        ReadOnly Property DatabaseClient() As IDatabaseClient

        ReadOnly Property IsOfflineDatabase() As Boolean

        ReadOnly Property AdvisoryReports() As IAdvisoryReportRecordDAO

        ReadOnly Property Buildings() As IBuildingDAO

        ReadOnly Property Certificates() As ICertificateRecordDAO

        ReadOnly Property DataItems() As IDataItemDAO

        ReadOnly Property DataSets() As IDataSetDAO

        ReadOnly Property OfflineData() As IOfflineDataDAO

        ReadOnly Property SavedAssessors() As ISavedAssessorDAO

        ReadOnly Property SiteGroups() As ISiteGroupDAO

        ReadOnly Property Sites() As ISiteDAO

        ReadOnly Property Utilities() As IUtilityDAO

    End Interface

End Namespace
