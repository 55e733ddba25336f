Imports System.Resources
Imports System.Xml
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.Assessors

''' <summary>Lodgement, the scheme configuration and the address look-up through 001's StromaServices, and generating verified files from behind the trial check, against the stand-ins.</summary>
<Collection("Stroma stand-in")>
Public Class LodgementTests

    ''' <summary>
    ''' Saves an enabled configuration for the user "assessor" with the given password, which
    ''' lodging then checks.
    ''' </summary>
    Private Shared Sub Configure(password As String)
        ' In VB, Call lets a method be invoked directly on a New expression as a statement.
        Call New StromaConfiguration() With {.IsEnabled = True, .Username = "assessor", .Password = password}.Save()
    End Sub

    Private Shared Function NewFolder() As String
        ' A random name gives each writer its own new, empty output folder.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>
    ''' Only the assessor number and register are added to the office certificate, and the register
    ''' chooses the lodgement schema, as the Northern Ireland test shows.
    ''' </summary>
    Private Shared Function Certificate(register As Register) As BusinessObjects.DECs.CertificateData
        Dim data = StandInCip.OfficeCertificate()
        data.Assessor.AssessorNumber = "STRO000101"
        data.Assessor.Register = register
        Return data
    End Function

    <Fact>
    Public Sub TheServiceAcceptsOnlyTheRightPassword()
        ' CheckUserIsAuthorised is given the credentials directly, with no saved configuration
        ' involved.
        Assert.True(New StromaServices().CheckUserIsAuthorised("assessor", "lodge-2024"))
        Assert.False(New StromaServices().CheckUserIsAuthorised("assessor", "wrong"))
    End Sub

    <Fact>
    Public Sub AGeneratedCertificateLodgesOnceThenItsErrorTitlesAreShown()
        Dim writer As New VerifiedCertificateWriter() With {.Certificate = Certificate(Register.EnglandAndWales), .OutputPath = NewFolder()}
        writer.Generate()

        Assert.Null(writer.ErrorMessage)
        ' The lodgement file is named after the report reference number.
        Assert.Equal(writer.ReportReferenceNumber & ".xml", Path.GetFileName(writer.LodgementFile))
        ' The last digit checks the others: the shuffle keeps their sum, whose remainder by 7 it is.
        Dim digits = writer.ReportReferenceNumber.Replace("-", "").Select(Function(c) AscW(c) - AscW("0"c)).ToArray()
        Assert.Equal(20, digits.Length)
        ' For example, if the first 19 digits sum to 45, the last digit must be 45 Mod 7 = 3.
        Assert.Equal(digits.Take(19).Sum() Mod 7, digits(19))

        Dim document As New XmlDocument()
        document.Load(writer.LodgementFile)
        Configure("lodge-2024")
        ' The saved setting must not contain the password as typed.
        Assert.DoesNotContain("lodge-2024", CStr(ProgramSettings.Settings()("StromaPassword")))
        ' The first lodgement of this document succeeds, and the second of the same document is
        ' refused with a message naming its reference number.
        Assert.True(New StromaServices().LodgeFile(document).Success)
        Dim again As LodgementResult = New StromaServices().LodgeFile(document)
        Assert.False(again.Success)
        Assert.Contains(writer.ReportReferenceNumber & " has already been lodged.", again.ErrorMessage)
    End Sub

    <Fact>
    Public Sub AnOutputFolderThatCantBeWrittenGivesTheGeneratorsMessage()
        ' The "missing" subfolder is never created, so the writer has nowhere to put its file.
        Dim writer As New VerifiedCertificateWriter() With {.Certificate = Certificate(Register.EnglandAndWales), .OutputPath = Path.Combine(NewFolder(), "missing")}
        writer.Generate()
        Assert.NotEmpty(writer.ErrorMessage)
    End Sub

    <Fact>
    Public Sub AJointNorthernIrelandFileGivesBothReferenceNumbers()
        Dim report As New AdvisoryReportData() With {.InspectionDate = #1/15/2026#}
        report.Site.Name = "Civic Offices"
        report.Site.Postcode = "BT1 1AA"
        Dim dec = Certificate(Register.NorthernIreland)
        ' The certificate takes the report's postcode so that both describe the same Northern
        ' Ireland site.
        dec.Site.Postcode = "BT1 1AA"
        Dim writer As New VerifiedJointDocumentWriter() With {.Certificate = dec, .Report = report, .OutputPath = NewFolder()}
        writer.Generate()

        Dim document As New XmlDocument()
        document.Load(writer.LodgementFile)
        ' The Northern Ireland register selects the cepc-ni namespace for the joint file.
        Assert.Equal("https://epbr.digital.communities.gov.uk/xsd/cepc-ni", document.DocumentElement.NamespaceURI)
        ' RRN elements are compared in document order: the certificate's first, then the advisory
        ' report's.
        Assert.Equal({writer.CertificateReportReferenceNumber, writer.AdvisoryReportReferenceNumber}, document.GetElementsByTagName("RRN").Cast(Of XmlNode).Select(Function(n) n.InnerText))
    End Sub

    <Fact>
    Public Sub AWrongConfiguredPasswordIsRefusedBeforeLodging()
        Configure("wrong")
        ' An empty XmlDocument is enough, because the wrong password is refused before anything is
        ' taken from the document.
        Dim result As LodgementResult = New StromaServices().LodgeFile(New XmlDocument())
        Assert.Equal("The configured username and password are not valid. Please check the Stroma Configuration and try again.", result.ErrorMessage)
    End Sub

    <Fact>
    Public Sub AKnownUprnGivesItsAddressAndAnUnknownOneNone()
        ' The Northern Ireland register switches to the fixed StromaNI URL, which the proxy also brings to the stand-in.
        Dim address As LandmarkAddress = New StromaServices().GetAddressForUPRN("UPRN-900000000003", Register.NorthernIreland)
        Assert.Equal({"Leisure Centre", "12 Sample Road", "Riverside", "Manchester", "M1 1ZZ"}, {address.Line1, address.Line2, address.Line3, address.Town, address.PostCode})
        ' An unknown UPRN gives Nothing rather than an exception.
        Assert.Null(New StromaServices().GetAddressForUPRN("UPRN-900000000999", Register.EnglandAndWales))
    End Sub

    <Fact>
    Public Sub GeneratingIntoAMissingFolderGivesTheProgramsErrorText()
        Dim writer As New VerifiedCertificateWriter() With {.Certificate = Certificate(Register.EnglandAndWales), .OutputPath = Path.Combine(NewFolder(), "missing")}
        writer.Generate()

        ' The expected text is read from the program's own resources, so the test follows any
        ' change of wording.
        Dim messages As New ResourceManager("BrivoZa.EnergyCertificates.ErrorMessages", GetType(StromaServices).Assembly)
        Assert.Equal(messages.GetString("Error_Message_1400"), writer.ErrorMessage)
        ' A failed generation leaves LodgementFile as Nothing.
        Assert.Null(writer.LodgementFile)
    End Sub

End Class
