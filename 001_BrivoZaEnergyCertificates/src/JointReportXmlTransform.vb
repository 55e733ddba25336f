' Writes a joint document with a DEC section followed by an advisory report section, both inside
' the single Reports root that the base WriteXml opens. Each section is delegated to its own
' transform, which is handed this transform's Writer, so both write into one stream in sequence.
' The two reference numbers are cross-wired, with each section's own number serving as the other's
' related number. All four properties should be set before writing.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

Public Class JointReportXmlTransform
    Inherits XmlTransform

    Protected Overrides Sub OutputReport()
        OutputDecSection()
        OutputAdvisoryReportSection()
    End Sub

    Private Sub OutputDecSection()
        Dim certificateTransform As New CertificateXmlTransform()
        certificateTransform.Certificate = _certificate
        certificateTransform.ReportReferenceNumber = _decReportReferenceNumber
        ' The advisory report's number becomes the certificate's related reference, and the
        ' advisory section below makes the mirror assignment.
        certificateTransform.RelatedReferenceNumber = _arReportReferenceNumber
        certificateTransform.OutputReportSection(Writer)
    End Sub

    Private Sub OutputAdvisoryReportSection()
        Dim reportTransform As New AdvisoryReportXmlTransform()
        reportTransform.Report = _report
        reportTransform.ReportReferenceNumber = _arReportReferenceNumber
        reportTransform.RelatedReferenceNumber = _decReportReferenceNumber
        reportTransform.OutputReportSection(Writer)
    End Sub

    Public Property Report() As AdvisoryReportData
        Get
            Return _report
        End Get
        Set(ByVal value As AdvisoryReportData)
            _report = value
        End Set
    End Property
    Private _report As AdvisoryReportData

    Public Property Certificate() As CertificateData
        Get
            Return _certificate
        End Get
        Set(ByVal value As CertificateData)
            _certificate = value
        End Set
    End Property
    Private _certificate As CertificateData

    Public Property DecReportReferenceNumber() As String
        Get
            Return _decReportReferenceNumber
        End Get
        Set(ByVal value As String)
            _decReportReferenceNumber = value
        End Set
    End Property
    Private _decReportReferenceNumber As String

    Public Property ARReportReferenceNumber() As String
        Get
            Return _arReportReferenceNumber
        End Get
        Set(ByVal value As String)
            _arReportReferenceNumber = value
        End Set
    End Property
    Private _arReportReferenceNumber As String

End Class
