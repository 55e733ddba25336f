' Builds verified certificate and advisory report documents. Each writer generates reference
' numbers, turns its data into an XmlDocument through a transform, and passes it with the assessor
' and OutputPath to DocumentGenerator. On success it reads the reference numbers back from the
' lodgement file produced. The base class holds the shared output, error and lodgement-file
' properties and the XML helpers. Callers set the data properties and OutputPath, call Generate,
' then check ErrorMessage.
Imports System.IO
Imports System.Xml
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.ORGenInterface

Public MustInherit Class VerifiedDocumentWriter

	Public Property OutputPath As String
	''' <summary>
	''' Set by Generate only when DocumentGenerator fails; success does not clear it.
	''' </summary>
	Public Property ErrorMessage As String
	Public Property LodgementFile As String

	Public MustOverride Sub Generate()

	''' <summary>
	''' GetDECReferenceFromFile asks for Report-Type 1 and GetARReferenceFromFile asks for
	''' Report-Type 2 from the same lodgement file.
	''' </summary>
	Protected Function GetDECReferenceFromFile(ByVal xmlPath As String) As String
		Return GetReferenceFromFile(xmlPath, "1")
	End Function

	Protected Function GetARReferenceFromFile(ByVal xmlPath As String) As String
		Return GetReferenceFromFile(xmlPath, "2")
	End Function

	''' <summary>
	''' Returns the RRN of the first Report whose Report-Type text exactly equals desiredReportType.
	''' It returns an empty string when no report matches or the Reports root is absent.
	''' </summary>
	Private Function GetReferenceFromFile(ByVal xmlPath As String, desiredReportType As String) As String
		Dim fileContents As String = File.ReadAllText(xmlPath)
		' A plain substring test on the raw text decides which namespace the dec prefix is bound
		' to, so the XPath queries follow the NI or the non-NI schema.
		Dim isNI As Boolean = fileContents.Contains("cepc-ni")

		Dim doc As New XmlDocument()
		doc.Load(xmlPath)

		Dim nsmgr As New XmlNamespaceManager(doc.NameTable)
		nsmgr.LookupNamespace("xmlns")

		If isNI Then
			nsmgr.AddNamespace("dec", "https://epbr.digital.communities.gov.uk/xsd/cepc-ni")
		Else
			nsmgr.AddNamespace("dec", "https://epbr.digital.communities.gov.uk/xsd/cepc")
		End If

		Dim reports As XmlNodeList = doc.SelectNodes("/dec:Reports/dec:Report", nsmgr)

		For Each report As XmlNode In reports
			Dim reportType As String = report.SelectSingleNode("dec:Report-Header/dec:Report-Type", nsmgr).InnerText

			If reportType = desiredReportType Then
				Return report.SelectSingleNode("dec:Report-Header/dec:RRN", nsmgr).InnerText
			End If
		Next

		Return String.Empty
	End Function

	''' <summary>
	''' Position must be reset to 0 after writing, or Load would start at the end of the stream and
	''' find no content.
	''' </summary>
	Protected Shared Function GetXmlDoc(ByVal trans As XmlTransform, ByVal isNI As Boolean) As XmlDocument
		Dim stream As New MemoryStream()
		trans.WriteXml(stream, isNI)

		stream.Flush()
		stream.Position = 0

		Dim xmlDoc As New XmlDocument()
		xmlDoc.Load(stream)
		stream.Close()

		Return xmlDoc
	End Function

End Class

Public Class VerifiedJointDocumentWriter
	Inherits VerifiedDocumentWriter

	Private _certificate As CertificateData
	Private _report As AdvisoryReportData

	Private _reportRRN As String
	Private _certificateRRN As String

	Public Property Certificate As CertificateData
		Get
			Return _certificate
		End Get
		Set(ByVal value As CertificateData)
			_certificate = value
		End Set
	End Property

	Public Property Report() As AdvisoryReportData
		Get
			Return _report
		End Get
		Set(ByVal value As AdvisoryReportData)
			_report = value
		End Set
	End Property

	Public ReadOnly Property CertificateReportReferenceNumber As String
		Get
			Return _certificateRRN
		End Get
	End Property

	Public ReadOnly Property AdvisoryReportReferenceNumber As String
		Get
			Return _reportRRN
		End Get
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	Public Overrides Sub Generate()
		Dim generator As New ReportReferenceNumberGenerator()
		' These numbers are provisional. On success both are replaced by the values read back from
		' the lodgement file; on failure they keep the generated values.
		_certificateRRN = generator.GenerateNumber(_certificate.InspectionDate, False)
		_reportRRN = generator.GenerateNumber(_report.InspectionDate, True)

		Dim xmlTransform As New JointReportXmlTransform()
		xmlTransform.Certificate = _certificate
		xmlTransform.Report = _report
		xmlTransform.DecReportReferenceNumber = _certificateRRN
		xmlTransform.ARReportReferenceNumber = _reportRRN
		' Site must be a ReportSite, or DirectCast throws. The postcode test is case-sensitive, so
		' only an uppercase "BT" prefix passes True.
		Dim xmlDoc As XmlDocument = xmlTransform.GetXmlDocument(DirectCast(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).Postcode.StartsWith("BT"))

		Dim docGen As New DocumentGenerator()
		Dim lodgementPath As String = String.Empty

		' lodgementPath starts empty and is read only on the success branch, after
		' GenerateDocuments returns True.
		If docGen.GenerateDocuments(_certificate.Assessor, xmlDoc, OutputPath, lodgementPath) Then
			LodgementFile = docGen.LodgementFile
			_certificateRRN = GetDECReferenceFromFile(lodgementPath)
			_reportRRN = GetARReferenceFromFile(lodgementPath)
		Else
			ErrorMessage = docGen.ErrorMessage
		End If
	End Sub

End Class

Public Class VerifiedReportWriter
	Inherits VerifiedDocumentWriter

	Private _report As AdvisoryReportData
	Private _reportReferenceNumber As String

	Public Property Report() As AdvisoryReportData
		Get
			Return _report
		End Get
		Set(ByVal value As AdvisoryReportData)
			_report = value
		End Set
	End Property

	Public ReadOnly Property ReportReferenceNumber As String
		Get
			Return _reportReferenceNumber
		End Get
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	Public Overrides Sub Generate()
		Dim generator As New ReportReferenceNumberGenerator()
		_reportReferenceNumber = generator.GenerateNumber(_report.InspectionDate, True)

		Dim xmlTransform As New AdvisoryReportXmlTransform()
		xmlTransform.Report = _report
		xmlTransform.ReportReferenceNumber = _reportReferenceNumber
		' Same flow as the joint writer but with a single reference number; the BT test reads the
		' postcode directly from the report's site.
		Dim xmlDoc As XmlDocument = xmlTransform.GetXmlDocument(_report.Site.Postcode.StartsWith("BT"))

		Dim docGen As New DocumentGenerator()
		Dim lodgementPath As String = String.Empty

		If docGen.GenerateDocuments(_report.Assessor, xmlDoc, OutputPath, lodgementPath) Then
			LodgementFile = docGen.LodgementFile
			_reportReferenceNumber = GetARReferenceFromFile(lodgementPath)
		Else
			ErrorMessage = docGen.ErrorMessage
		End If
	End Sub

End Class
