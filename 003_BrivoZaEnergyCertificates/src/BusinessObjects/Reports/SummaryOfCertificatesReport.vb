' Builds the certificate summary table for a site group by supplying the columns, data load and
' row hooks that SummaryReport.Execute drives. LoadDataForGroup loads all certificate records for
' the group once. For each building the base class visits, GetCertificatesForBuilding filters
' those records by building id and AddReportRows adds one row per certificate. Each certificate's
' full data is also loaded through the central information point object passed to the constructor,
' because the expiry date comes from that data rather than from the record.
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Namespace BusinessObjects.Reports
    Public Class SummaryOfCertificatesReport
        Inherits SummaryReport

#Region "Member Variables"
        Private _certificates As IList(Of CertificateRecord)
        Private _database As IDatabase
        ''' <summary>
        ''' Handed to each record's LoadCertificate and not used anywhere else in this class.
        ''' </summary>
        Private _cipDao As ICentralInformationPointDAO
#End Region ' Member Variables

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Summary of Certificates"
            End Get
        End Property

#Region "Constructor"
        Public Sub New(ByVal group As SiteGroup, ByVal database As IDatabase, _
                       ByVal cipDao As ICentralInformationPointDAO)
            MyBase.New(group, database)
            Me._database = database
            Me._cipDao = cipDao
        End Sub
#End Region ' Constructor

#Region "Methods"
        Protected Overrides Sub AddReportRows(ByVal site As Site, ByVal building As Building)
            Dim certificates As IList(Of CertificateRecord) = Me.GetCertificatesForBuilding(building)
            For Each cert As CertificateRecord In certificates
                Dim row As DataRow = Me.AddRow(site, building)
                ' One full certificate load per row, so report time grows with the number of
                ' certificates. The row is already in the table at this point, so an exception
                ' here leaves it holding only site and building values.
                Dim fullCert As CertificateData = cert.LoadCertificate(Me._cipDao)
                OutputReportColumns(cert, fullCert, row)
            Next
        End Sub

        Protected Overrides Sub AddReportColumns(ByVal table As DataTable)
            table.Columns.Add("CertificateId", GetType(Integer))
            table.Columns.Add("Nominated Date", GetType(Date), String.Empty)
            table.Columns.Add("Expiry Date", GetType(Date), String.Empty)
            table.Columns.Add("Grade", GetType(String), String.Empty)
            table.Columns.Add("Rating", GetType(Integer), String.Empty)
            table.Columns.Add("RRN", GetType(String), String.Empty)
            table.Columns.Add("Status", GetType(String), String.Empty)
        End Sub

        Private Shared Sub OutputReportColumns(ByVal cert As CertificateRecord, ByVal fullCert As CertificateData, ByVal row As DataRow)
            row("CertificateId") = cert.Id
            row("Nominated Date") = cert.NominatedDate
            ' Expiry is ValidUntil from the loaded certificate, while the nominated date, grade
            ' and rating come straight from the summary record.
            row("Expiry Date") = fullCert.ValidUntil
            row("Grade") = cert.OperationalRatingGrade
            row("Rating") = cert.OperationalRating
            row("RRN") = cert.ReportReferenceNumber
            row("Status") = SummaryReport.GetStatusText(cert.Status)
        End Sub

        Protected Overridable Function GetCertificatesForBuilding(ByVal building As Building) As IList(Of CertificateRecord)
            Dim reports As IList(Of CertificateRecord) = New List(Of CertificateRecord)
            ' Depends on _certificates having been filled by LoadDataForGroup, which Execute runs
            ' before any rows are built.
            For Each rep As CertificateRecord In Me._certificates
                If rep.BuildingId = building.Id Then
                    reports.Add(rep)
                End If
            Next
            Return reports
        End Function

        Protected Overrides Sub LoadDataForGroup(ByVal group As SiteGroup)
            Me._certificates = Me._database.Certificates.LoadCertificateRecords(group)
        End Sub

#End Region ' Methods

    End Class
End Namespace
