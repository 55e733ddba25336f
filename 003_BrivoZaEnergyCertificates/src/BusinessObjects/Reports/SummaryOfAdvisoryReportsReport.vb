' Builds the advisory-report summary table for a site group by filling in the hooks that
' SummaryReport.Execute calls in a fixed order. LoadDataForGroup loads every advisory report
' record for the group once into _reports. Then, for each site and building the base class walks,
' GetReportsForBuilding filters that list by building id and AddReportRows adds one row per
' matching report. The base class writes the site and building cells of each row, and
' OutputReportColumns writes the report cells.
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace BusinessObjects.Reports
    Public Class SummaryOfAdvisoryReportsReport
        Inherits SummaryReport

#Region "Member Variables"
        Private _reports As IList(Of AdvisoryReportRecord)
        ''' <summary>
        ''' Kept alongside the base class's own reference because that field is private there;
        ''' LoadDataForGroup reads advisory reports through it.
        ''' </summary>
        Private _database As IDatabase
#End Region ' Member Variables

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Summary of Advisory Reports"
            End Get
        End Property

#Region "Constructor"
        Public Sub New(ByVal group As SiteGroup, ByVal database As IDatabase)
            MyBase.New(group, database)
            _database = database
        End Sub
#End Region ' Constructor

#Region "Methods"
        Protected Overrides Sub AddReportRows(ByVal site As Site, ByVal building As Building)
            Dim reports As IList(Of AdvisoryReportRecord) = Me.GetReportsForBuilding(building)
            ' A building with no advisory reports gets no rows at all, so it is missing from the
            ' table rather than shown with blank report cells.
            For Each rep As AdvisoryReportRecord In reports
                Dim row As DataRow = Me.AddRow(site, building)
                OutputReportColumns(rep, row)
            Next
        End Sub

        Protected Overrides Sub AddReportColumns(ByVal table As DataTable)
            table.Columns.Add("AdvisoryReportId", GetType(Integer))
            table.Columns.Add("Nominated Date", GetType(Date), String.Empty)
            table.Columns.Add("Expiry Date", GetType(Date), String.Empty)
            table.Columns.Add("RRN", GetType(String), String.Empty)
            table.Columns.Add("Status", GetType(String), String.Empty)
            table.Columns.Add("Type", GetType(String), String.Empty)
        End Sub

        Private Shared Sub OutputReportColumns(ByVal rep As AdvisoryReportRecord, ByVal row As DataRow)
            row("AdvisoryReportId") = rep.Id
            row("Nominated Date") = rep.NominatedDate
            row("Expiry Date") = rep.ExpiryDate
            row("RRN") = rep.ReportReferenceNumber
            row("Status") = SummaryReport.GetStatusText(rep.Status)

            ' Any report not flagged as transitional is labelled Standard, so this column only
            ' ever holds one of these two words.
            Dim typeStr As String = "Standard"
            If rep.IsTransitional Then
                typeStr = "Transitional"
            End If

            row("Type") = typeStr
        End Sub

        Protected Overridable Function GetReportsForBuilding(ByVal building As Building) As IList(Of AdvisoryReportRecord)
            Dim reports As IList(Of AdvisoryReportRecord) = New List(Of AdvisoryReportRecord)
            ' Relies on LoadDataForGroup having already filled _reports, which Execute makes sure
            ' of by loading data before it builds rows; the whole group's list is scanned once for
            ' each building.
            For Each rep As AdvisoryReportRecord In Me._reports
                If rep.BuildingId = building.Id Then
                    reports.Add(rep)
                End If
            Next
            Return reports
        End Function

        Protected Overrides Sub LoadDataForGroup(ByVal group As SiteGroup)
            Me._reports = Me._database.AdvisoryReports.LoadAdvisoryReportRecords(group)
        End Sub
#End Region ' Methods

    End Class

End Namespace
