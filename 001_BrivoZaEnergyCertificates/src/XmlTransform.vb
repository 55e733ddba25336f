' Base class for the report XML writers. WriteXml builds the document in memory, opens the Reports
' root with a namespace chosen by isNI, and lets the subclass's OutputReport write through the
' shared Writer. It then closes the root and copies the result to the caller's stream.
' GetXmlDocument reuses WriteXml and parses the bytes back, while the protected helpers write
' assessor, address and insurance blocks for subclasses while Writer is open.
Imports BrivoZa.EnergyCertificates.BusinessObjects.Assessors
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports System.IO
Imports System.Text

Public MustInherit Class XmlTransform
    Protected Const DATE_FORMAT As String = "yyyy-MM-dd"

    ''' <summary>
    ''' Writes into a MemoryStream first, so the caller's stream receives the whole document in one
    ''' copy, or nothing if OutputReport throws. The caller's stream is neither rewound nor closed
    ''' here.
    ''' </summary>
    Public Sub WriteXml(ByVal stream As Stream, ByVal isNI As Boolean)
        Dim temporyStream As New MemoryStream
        Writer = New Xml.XmlTextWriter(temporyStream, Encoding.UTF8)
        Writer.Formatting = Xml.Formatting.Indented
        Writer.WriteStartDocument()
        Writer.WriteStartElement("Reports")
        If isNI Then
            ' An xmlns prefix with no local name declares the default namespace, so every
            ' unprefixed element written afterwards, including those from OutputReport, belongs to
            ' it. The two branches differ only in the namespace value.
            Writer.WriteAttributeString("xmlns", Nothing, "https://epbr.digital.communities.gov.uk/xsd/cepc-ni")
            Writer.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            Writer.WriteAttributeString("xsi", "schemaLocation", Nothing, "https://epbr.digital.communities.gov.uk/xsd/cepc-ni  ../CEPC-8.0.0/Reports/CEPC-Reports.xsd")
            '<Reports xmlns="https://epbr.digital.communities.gov.uk/xsd/cepc-ni" 
            '         xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" 
            '         xsi:schemaLocation="https://epbr.digital.communities.gov.uk/xsd/cepc-ni  ../CEPC-8.0.0/Reports/CEPC-Reports.xsd">
        Else
            Writer.WriteAttributeString("xmlns", Nothing, "https://epbr.digital.communities.gov.uk/xsd/cepc")
            Writer.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            Writer.WriteAttributeString("xsi", "schemaLocation", Nothing, "https://epbr.digital.communities.gov.uk/xsd/cepc  ../CEPC-8.0.0/Reports/CEPC-Reports.xsd")
            '<Reports xmlns="https://epbr.digital.communities.gov.uk/xsd/cepc" 
            '         xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" 
            '         xsi:schemaLocation="https://epbr.digital.communities.gov.uk/xsd/cepc  ../CEPC-8.0.0/Reports/CEPC-Reports.xsd">
        End If

        OutputReport()

        Writer.WriteEndElement()
        Writer.WriteEndDocument()

        ' Flushing pushes the writer's buffered output into the memory stream; without it the copy
        ' below could lose the end of the document.
        Writer.Flush()
        temporyStream.Position = 0
        temporyStream.WriteTo(stream)
    End Sub

    Public Function GetXmlDocument(ByVal isNI As Boolean) As Xml.XmlDocument
        Dim temporyStream As New MemoryStream

        WriteXml(temporyStream, isNI)
        ' WriteXml leaves the position at the end of the data, so it is reset to the start before
        ' the document is parsed.
        temporyStream.Flush()
        temporyStream.Position = 0

        Dim document As New Xml.XmlDocument()
        document.Load(temporyStream)
        temporyStream.Close()

        Return document

    End Function

    Protected MustOverride Sub OutputReport()

    Private _writer As Xml.XmlTextWriter

    ''' <summary>
    ''' Shared by WriteXml and the output helpers, and only meaningful during a write. After
    ''' WriteXml returns it still refers to the last writer used.
    ''' </summary>
    Protected Property Writer() As Xml.XmlTextWriter
        Get
            Return _writer
        End Get
        Set(ByVal value As Xml.XmlTextWriter)
            _writer = value
        End Set
    End Property

    ''' <summary>
    ''' Status is always written as Registered, and only the assessor's first address line is used
    ''' as the trading address.
    ''' </summary>
    Protected Sub OutputEnergyAssessor(ByVal thisAssessor As Assessor)
        Writer.WriteStartElement("Energy-Assessor")
        Writer.WriteElementString("Certificate-Number", thisAssessor.AssessorNumber)
        Writer.WriteElementString("Name", thisAssessor.Name)
        Writer.WriteElementString("Accreditation-Scheme-Name", thisAssessor.AccreditingBody)
        Writer.WriteElementString("Trading-Address", thisAssessor.Address1)
        Writer.WriteElementString("Company-Name", thisAssessor.Employer)
        Writer.WriteElementString("Status", "Registered")
        Writer.WriteEndElement() ' Energy-Assessor
    End Sub

    ''' <summary>
    ''' Looks up the enum member's field by name and returns the display name from its first
    ''' EnumDisplayNameAttribute. When the member carries no such attribute, it falls back to the
    ''' member's own name.
    ''' </summary>
    Private Function GetAssessorText(ByVal reason As RelatedDisclosureType) As String
        Dim fInfo As Reflection.FieldInfo = GetType(RelatedDisclosureType).GetField(reason.ToString())
        Dim enumAttributes() As Object = fInfo.GetCustomAttributes(GetType(Utilities.EnumDisplayNameAttribute), False)
        For Each enumAttribute As Utilities.EnumDisplayNameAttribute In enumAttributes
            Return enumAttribute.DisplayName
        Next
        Return reason.ToString
    End Function

    Protected Sub OutputPropertyAddress(ByVal thisSite As ReportSite)
        Writer.WriteStartElement("Property-Address")
        Writer.WriteElementString("Address-Line-1", thisSite.Name)
        Writer.WriteElementString("Address-Line-2", thisSite.Address1)
        Writer.WriteElementString("Address-Line-3", thisSite.Address2)
        Writer.WriteElementString("Address-Line-4", thisSite.Address3)
        Writer.WriteElementString("Post-Town", thisSite.Address4)
        Writer.WriteElementString("Postcode", thisSite.Postcode)
        Writer.WriteEndElement() ' End Property-Address
    End Sub

    ''' <summary>
    ''' The whole Insurance-Details block is omitted when the assessor has no professional indemnity
    ''' insurance. The policy limit is rounded to a whole number by F0.
    ''' </summary>
    Protected Sub OutputInsuranceDetails(ByVal thisAssessor As Assessor)
        If thisAssessor.HasProfessionalIndemnityInsurance Then
            Writer.WriteStartElement("Insurance-Details")
            Writer.WriteElementString("Insurer", thisAssessor.InsurerName)
            Writer.WriteElementString("Policy-No", thisAssessor.PolicyNumber)
            Writer.WriteElementString("Effective-Date", thisAssessor.PolicyEffectiveDate.ToString(DATE_FORMAT))
            Writer.WriteElementString("Expiry-Date", thisAssessor.PolicyExpiryDate.ToString(DATE_FORMAT))
            Writer.WriteElementString("PI-Limit", thisAssessor.PolicyLimit.ToString("F0"))
            Writer.WriteEndElement() ' Insurance-details
        End If
    End Sub

End Class
