Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

Partial Public Class VerifiedCertificateWriter
    Inherits VerifiedDocumentWriter

    ''' <summary>
    ''' Generate numbers the certificate from its inspection date, turns it into XML, and hands the
    ''' XML with the assessor and output path to a document generator. On success it keeps the
    ''' lodgement file and swaps in the reference that GetDECReferenceFromFile derives from DECRRN;
    ''' on failure it keeps the generator's error message.
    ''' </summary>
    Public Property Certificate() As CertificateData

    Public ReadOnly Property ReportReferenceNumber() As String
        Get
            Return _reportReferenceNumber
        End Get
    End Property

    Private _reportReferenceNumber As String


    Public Overrides Sub Generate()
        Dim generator As New ReportReferenceNumberGenerator()
        ' Passing False makes the report type digit 1, and the inspection date supplies the
        ' date digits.
        _reportReferenceNumber = generator.GenerateNumber(Certificate.InspectionDate, False)

        Dim transform As New CertificateXmlTransform()
        transform.Certificate = Certificate
        transform.ReportReferenceNumber = _reportReferenceNumber

        Dim certificateDocument As Xml.XmlDocument
        ' The flag is True only for postcodes starting with "BT", and the cast throws if Site is
        ' not a ReportSite.
        certificateDocument = transform.GetXmlDocument( _
            CType(Certificate.Site, ReportSite).Postcode.StartsWith("BT"))

        Dim outputGenerator As New ORGenInterface.DocumentGenerator()

        Dim DECRRN As String = String.Empty

        If outputGenerator.GenerateDocuments( _
            Certificate.Assessor, _
            certificateDocument, _
            Me.OutputPath, DECRRN) Then

            Me.LodgementFile = outputGenerator.LodgementFile
            ' Replaces the generated number, so read ReportReferenceNumber only after Generate
            ' returns.
            _reportReferenceNumber = GetDECReferenceFromFile(DECRRN)
        Else
            ' On failure ReportReferenceNumber keeps the generated number and LodgementFile is not
            ' set here.
            Me.ErrorMessage = outputGenerator.ErrorMessage
        End If
    End Sub

End Class
