Namespace BusinessObjects.Reports
	''' <summary>
	''' Variant of the certificate summary that keeps only one certificate per building, chosen by
	''' its override of GetCertificatesForBuilding.
	''' </summary>
	Public Class MostRecentCertificatesReport
		Inherits SummaryOfCertificatesReport

	#Region " Constructors "

		Public Sub New(group As EnergyManager.SiteGroup, database As DataAccess.IDatabase, cipDao As DataAccess.ICentralInformationPointDAO)

			MyBase.New(group, database, cipDao)

		End Sub

		#End Region


		#Region " Public properties " 

		Public Overrides ReadOnly Property Name As String
			Get
				Return "Summary of Most Recent Certificates"
			End Get
		End Property


		#End Region


	#Region " Private Methods "

		''' <summary>
		''' Takes the base list and returns a new one-element list holding the certificate with the
		''' latest NominatedDate. The strict comparison means ties keep the earliest in list order,
		''' e.g. dates ranked 3, 7, 7 pick the first 7. An empty base list is returned unchanged.
		''' </summary>
		Protected Overrides Function GetCertificatesForBuilding(building As Building) As IList(Of CertificateRecord)
			Dim certificates As IList(Of CertificateRecord) = MyBase.GetCertificatesForBuilding(building)
			If certificates.Count = 0 Then
				Return certificates
			End If

			Dim mostRecentCertificate As CertificateRecord = certificates(0)

			For Each certificate As CertificateRecord In certificates

				If certificate.NominatedDate > mostRecentCertificate.NominatedDate Then
					mostRecentCertificate = certificate
				End If
			Next

			Dim result As New List(Of CertificateRecord)()
			result.Add(mostRecentCertificate)

			Return result
		End Function

	#End Region

	End Class
End Namespace
