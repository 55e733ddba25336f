' Base class for summary reports that turn a site group's sites, buildings and per-building
' records into one flat DataTable. Execute is the only entry point and it fixes the order of work.
' It loads sites and buildings for the group, lets the subclass load its own data, adds the site,
' building and subclass columns, then visits each site and each of its buildings so the subclass
' can add rows. Subclasses add rows through AddRow, which fills in the site and building cells
' first, and use GetStatusText for their status column.
Imports System.Data
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace BusinessObjects.Reports
    Public MustInherit Class SummaryReport

#Region "Member Variables"
        Private _sites As IList(Of Site)
        Private _buildings As IList(Of Building)
        Private _group As SiteGroup
        ''' <summary>
        ''' A new table is created by each Execute call. AddRow writes into it, so AddRow only works
        ''' once Execute has reached the row-building stage.
        ''' </summary>
        Private _table As DataTable
        Private _database As IDatabase
#End Region ' Member Variables

#Region "Properties"
        Public MustOverride ReadOnly Property Name As String
#End Region ' Properties

#Region "Constructor"
        Protected Sub New(ByVal group As SiteGroup, ByVal database As IDatabase)
            ' Only the group is checked here; the database is first used when Execute loads sites.
            If group Is Nothing Then
                Throw New ArgumentNullException("group")
            End If

            Me._group = group
            Me._database = database
        End Sub
#End Region ' Constructor

#Region "Methods"
        Public Function Execute() As DataTable
            ' Load data
            LoadSites()
            LoadBuildings()
            ' Subclass data must be loaded before the row loop below, because the subclasses
            ' filter that data per building inside AddReportRows.
            LoadDataForGroup(Me._group)

            ' Create columns
            Me._table = New DataTable()
            AddSiteColumns(Me._table)
            AddBuildingColumns(Me._table)
            AddReportColumns(Me._table)

            ' Create the rows
            For Each site As Site In GetSitesForReport()
                ' Buildings are matched to sites by SiteId. A building whose site is not in the
                ' loaded site list therefore never appears, and a site with no buildings adds no
                ' rows.
                Dim buildings As IList(Of Building) = Me.GetBuildingsForSite(site)
                For Each building As Building In buildings
                    AddReportRows(site, building)
                Next
            Next
            Return Me._table
        End Function

        Private Sub LoadSites()
            Me._sites = Me._database.Sites.LoadSites(Me._group)
        End Sub

        Private Function GetSitesForReport() As IList(Of Site)
            Return Me._sites
        End Function

        Private Sub LoadBuildings()
            Me._buildings = Me._database.Buildings.LoadBuildings(Me._group)
        End Sub

        Private Function GetBuildingsForSite(ByVal site As Site) As IList(Of Building)
            Dim buildings As IList(Of Building) = New List(Of Building)
            For Each building As Building In Me._buildings
                If building.SiteId = site.Id Then
                    buildings.Add(building)
                End If
            Next
            Return buildings
        End Function

        Private Shared Sub AddSiteColumns(ByVal table As DataTable)
            table.Columns.Add("SiteId", GetType(Integer))
            ' Passing String.Empty as the expression leaves these as ordinary data columns rather
            ' than computed ones.
            table.Columns.Add("Site Name", GetType(String), String.Empty)
            table.Columns.Add("Site Code", GetType(String), String.Empty)
        End Sub

        Private Shared Sub AddBuildingColumns(ByVal table As DataTable)
            table.Columns.Add("Building Name", GetType(String), String.Empty)
        End Sub

        Private Shared Sub OutputSiteColumns(ByVal site As Site, ByVal row As DataRow)
            row("SiteId") = site.Id
            row("Site Name") = site.Name
            row("Site Code") = site.Code
        End Sub

        Private Shared Sub OutputBuildingColumns(ByVal building As Building, ByVal row As DataRow)
            row("Building Name") = building.Name
        End Sub

        Protected Function AddRow(ByVal site As Site, ByVal building As Building) As DataRow
            ' The row is added to the table before its cells are written, so the caller receives a
            ' row that is already part of the result.
            Dim row As DataRow = Me._table.NewRow()
            Me._table.Rows.Add(row)
            OutputSiteColumns(site, row)
            OutputBuildingColumns(building, row)
            Return row
        End Function

        Protected Shared Function GetStatusText(ByVal status As CertificateStatus) As String
            Select Case status
                Case CertificateStatus.Completed
                    Return "Completed"
                Case CertificateStatus.InProgress
                    Return "In Progress"
                Case CertificateStatus.Submitted
                    Return "Submitted"

                ' Any status other than these three shows as an empty cell rather than raising an
                ' error.
                Case Else
                    Return String.Empty
            End Select
        End Function


        Protected MustOverride Sub AddReportRows(ByVal site As Site, ByVal building As Building)
        Protected MustOverride Sub LoadDataForGroup(ByVal group As SiteGroup)
        Protected MustOverride Sub AddReportColumns(ByVal table As DataTable)
#End Region ' Methods

    End Class
End Namespace
