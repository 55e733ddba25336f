' Copies one site group's records from the application's default database into a separate offline
' database file, and later merges records edited offline back into the default database. CreateNew
' writes a blank file and adds its tables. TakeDataOffline fills that file and then adds the
' offline table and data. ImportOfflineData reads the file back into the default database. During
' import, buildings go first because they fill an old-to-new building id map that certificates and
' advisory reports use to repoint their BuildingId.
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports System.ComponentModel
Imports System.IO
Imports BrivoZa.EnergyCertificates.DataAccess

''' <summary>
''' Provides utility methods for offline databases
''' </summary>
Public Class OfflineDatabase

	''' <summary>
	''' Path to the offline database file; each instance method opens a new Database on it.
	''' </summary>
	Public Property Path As String

	Public Sub New(ByVal path As String)
		Me.Path = path
	End Sub

	''' <summary>
	''' FileMode.Create overwrites any existing file at filePath, so an earlier database stored
	''' there is replaced by the blank resource copy before the required tables are added.
	''' </summary>
	Public Shared Function CreateNew(ByVal filePath As String) As OfflineDatabase
		Dim stream As New FileStream(filePath, FileMode.Create)
		stream.Write(My.Resources.ResourceFiles.BlankDatabase, 0, My.Resources.ResourceFiles.BlankDatabase.Length)
		stream.Close()

		Dim database As New Database(filePath, DataAccess.DatabaseType.Access)
		database.AddRequiredTables()

		Return New OfflineDatabase(filePath)
	End Function

	''' <summary>
	''' If any Output step throws, the sub stops before AddOfflineTable and AddOfflineData run.
	''' </summary>
	Public Sub TakeDataOffline(ByVal group As SiteGroup)
		Dim offlineDb As New Database(Path, DataAccess.DatabaseType.Access)
		OutputSites(offlineDb, group)
		OutputDataSets(offlineDb, group)
		' Utilities, and assessors at the end, are copied without the group filter that the other
		' steps use.
		OutputUtilities(offlineDb)
		' Each of the four data item tables is loaded for the group and written in one call.
		OutputDataItems(offlineDb, group, DataItemTable.DataElectricity)
		OutputDataItems(offlineDb, group, DataItemTable.DataSolid)
		OutputDataItems(offlineDb, group, DataItemTable.DataGeneral)
		OutputDataItems(offlineDb, group, DataItemTable.DataProfile)
		OutputBuildings(offlineDb, group)
		OutputCertificates(offlineDb, group)
		OutputAdvisoryReports(offlineDb, group)
		OutputAssessors(offlineDb)

		offlineDb.AddOfflineTable()
		offlineDb.AddOfflineData()
	End Sub

	Public Function CheckIsOfflineDatabase() As Boolean
		Dim offlineDb As New Database(Path, DataAccess.DatabaseType.Access)

		' AndAlso short-circuits, so the offline check is never attempted when the database does
		' not exist.
		Return (offlineDb.CheckDatabaseExists() AndAlso offlineDb.CheckIsOfflineDatabase())
	End Function

	''' <summary>
	''' Never throws: any exception becomes IsSuccess False with its message. Counts assigned before
	''' the failure stay set, and nothing here removes rows already added to the default database.
	''' </summary>
	Public Function ImportOfflineData() As OfflineDatabaseImportResults
		Dim results As New OfflineDatabaseImportResults()

		Try
			Dim offlineDb As New Database(Path, DataAccess.DatabaseType.Access)
			' Maps building ids in the offline file to the ids they get in the default database.
			' ImportBuildings must fill it before certificates and reports are imported.
			Dim map As New Dictionary(Of Integer, Integer)()

			results.BuildingsImported = ImportBuildings(offlineDb, map)
			results.CerificatesImported = ImportCertificates(offlineDb, map)
			results.AdvisoryReportsImported = ImportAdvisoryReports(offlineDb, map)
			results.AssessorsImported = ImportAssessors(offlineDb)

			results.IsSuccess = True
		Catch ex As Exception
			results.IsSuccess = False
			results.ErrorMessage = ex.Message
		End Try

		Return results
	End Function

	Private Sub OutputSites(ByVal db As Database, ByVal group As SiteGroup)

		Dim appDb = Database.DefaultDatabase.GetOleDbDatabase()
		Dim sites As BindingList(Of Site) = appDb.Sites.LoadSites(group)

		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()

		For Each s As Site In sites
			offlineDb.Sites.Add(s, True)
		Next
	End Sub

	Private Sub OutputDataSets(ByVal db As Database, ByVal group As SiteGroup)
		Dim appdb = Database.DefaultDatabase.GetOleDbDatabase()
		Dim sets As BindingList(Of DataSet) = appdb.DataSets.LoadDataSets(group)

		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()

		For Each ds As DataSet In sets
			offlineDb.DataSets.Add(ds, True)
		Next
	End Sub

	Private Sub OutputUtilities(ByVal db As Database)
		Dim appdb = Database.DefaultDatabase.GetOleDbDatabase()
		Dim utilities As UtilityCollection = appdb.Utilities.LoadUtilities()

		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()

		For Each u In utilities
			' Only custom utilities are written; the others are skipped.
			If Not u.IsCustomUtility Then
				Continue For
			End If

			offlineDb.Utilities.Add(u)
		Next
	End Sub

	Private Sub OutputDataItems(ByVal db As Database, ByVal group As SiteGroup, ByVal table As DataAccess.DataItemTable)
		Dim appdb = Database.DefaultDatabase.GetOleDbDatabase()
		Dim items As BindingList(Of DataItem) = appdb.DataItems.LoadDataItems(group, table)

		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()

		' The whole list goes in one call together with its table, unlike the row-by-row loops in
		' the other Output methods.
		offlineDb.DataItems.Add(items, table)
	End Sub

	Private Sub OutputBuildings(ByVal db As Database, ByVal group As SiteGroup)
		Dim appdb = Database.DefaultDatabase.GetOleDbDatabase()
		Dim buildings As BindingList(Of Building) = appdb.Buildings.LoadBuildings(group)

		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()

		For Each b As Building In buildings
			offlineDb.Buildings.Add(b, True)
		Next
	End Sub

	Private Sub OutputCertificates(ByVal db As Database, ByVal group As SiteGroup)
		Dim appdb = Database.DefaultDatabase.GetOleDbDatabase()
		Dim certs As BindingList(Of CertificateRecord) = appdb.Certificates.LoadCertificateRecords(group)

		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()

		For Each c As CertificateRecord In certs
			offlineDb.Certificates.Add(c, True)
		Next
	End Sub

	Private Sub OutputAdvisoryReports(ByVal db As Database, ByVal group As SiteGroup)
		Dim appdb = Database.DefaultDatabase.GetOleDbDatabase()
		Dim reports As BindingList(Of AdvisoryReportRecord) = appdb.AdvisoryReports.LoadAdvisoryReportRecords(group)

		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()

		For Each ar As AdvisoryReportRecord In reports
			offlineDb.AdvisoryReports.Add(ar, True)
		Next
	End Sub

	Private Sub OutputAssessors(ByVal db As Database)
		Dim appdb = Database.DefaultDatabase.GetOleDbDatabase()
		Dim assessors As BindingList(Of SavedAssessor) = appdb.SavedAssessors.LoadSavedAssessors()

		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()

		For Each a As SavedAssessor In assessors
			offlineDb.SavedAssessors.Add(a, True)
		Next
	End Sub

	''' <summary>
	''' Returns the number of buildings loaded from the offline file, which equals the number added
	''' when no Add throws.
	''' </summary>
	Private Shared Function ImportBuildings(ByVal db As Database, ByVal map As Dictionary(Of Integer, Integer)) As Integer
		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()
		Dim buildings As BindingList(Of Building) = offlineDb.Buildings.LoadOfflineBuildings()

		Dim db2 As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase()

		For Each b As Building In buildings
			' The old id is captured before Add, because the id read from b afterwards is stored
			' as its default-database id. For example, old id 7 read back as 152 stores 7 to 152.
			' A repeated old id makes map.Add throw, and ImportOfflineData reports that as a
			' failure.
			Dim oldId As Integer = b.Id
			db2.Buildings.Add(b)
			map.Add(oldId, b.Id)
		Next

		Return buildings.Count
	End Function

	Private Shared Function ImportCertificates(ByVal db As Database, ByVal map As Dictionary(Of Integer, Integer)) As Integer
		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()
		Dim certs As BindingList(Of CertificateRecord) = offlineDb.Certificates.LoadOfflineCertificateRecords()

		Dim db2 As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase()

		For Each c As CertificateRecord In certs
			' A certificate whose building was not imported in this run keeps its BuildingId
			' unchanged.
			If map.ContainsKey(c.BuildingId) Then
				c.BuildingId = map(c.BuildingId)
			End If

			db2.Certificates.Add(c)
		Next

		Return certs.Count
	End Function

	Private Shared Function ImportAdvisoryReports(ByVal db As Database, ByVal map As Dictionary(Of Integer, Integer)) As Integer
		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()
		Dim advisoryReports As BindingList(Of AdvisoryReportRecord) = offlineDb.AdvisoryReports.LoadOfflineAdvisoryReportRecords()

		Dim db2 As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase()

		For Each r As AdvisoryReportRecord In advisoryReports
			' Same remapping as for certificates: ids that are not in the map are left as they
			' are.
			If map.ContainsKey(r.BuildingId) Then
				r.BuildingId = map(r.BuildingId)
			End If

			db2.AdvisoryReports.Add(r)
		Next

		Return advisoryReports.Count
	End Function

	Private Shared Function ImportAssessors(ByVal db As Database) As Integer
		Dim offlineDb As DataAccess.IDatabase = db.GetOleDbDatabase()
		Dim assessors As BindingList(Of SavedAssessor) = offlineDb.SavedAssessors.LoadOfflineSavedAssessors()

		Dim db2 As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase()

		' Assessors carry no building link, so they are added without remapping.
		For Each a As SavedAssessor In assessors
			db2.SavedAssessors.Add(a)
		Next

		Return assessors.Count
	End Function

End Class
