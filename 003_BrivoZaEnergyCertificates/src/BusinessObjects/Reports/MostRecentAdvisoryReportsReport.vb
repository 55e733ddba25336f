Namespace BusinessObjects.Reports
	''' <summary>
	''' Variant of the advisory report summary that keeps only one report per building, chosen by
	''' its override of GetReportsForBuilding.
	''' </summary>
	Public Class MostRecentAdvisoryReportsReport
		Inherits SummaryOfAdvisoryReportsReport

	#Region " Constructors "

        Public Sub New(group As EnergyManager.SiteGroup, database As DataAccess.IDatabase)

            MyBase.New(group, database)

        End Sub

		#End Region


		#Region " Public properties " 

		Public Overrides ReadOnly Property Name As String
			Get
				Return "Summary of Most Recent Advisory Reports"
			End Get
		End Property

	#End Region


	#Region " Private Methods "

		''' <summary>
		''' Takes the base list and returns a new one-element list holding the report with the
		''' latest NominatedDate. Because the comparison is strict, ties keep the earliest in list
		''' order, e.g. dates ranked 5, 9, 9 pick the first 9. An empty base list is returned
		''' unchanged.
		''' </summary>
		Protected Overrides Function GetReportsForBuilding(building As Building) As IList(Of AdvisoryReportRecord)
			Dim reports As IList(Of AdvisoryReportRecord) = MyBase.GetReportsForBuilding(building)
			If reports.Count = 0 Then
				Return reports
			End If

			Dim mostRecentReport As AdvisoryReportRecord = reports(0)

			For Each report As AdvisoryReportRecord In reports

				If report.NominatedDate > mostRecentReport.NominatedDate Then
					mostRecentReport = report
				End If
			Next

			Dim result As New List(Of AdvisoryReportRecord)()
			result.Add(mostRecentReport)

			Return result
		End Function

	#End Region

	End Class
End Namespace
