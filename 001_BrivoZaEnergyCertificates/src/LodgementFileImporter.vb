' Reads a lodged XML certificate file and turns its first report whose Report-Type is "1" into a
' DECs CertificateData wrapped in a CertificateRecord. CreateCertificateRecord drives a fixed
' sequence. It picks the report node and rebinds the CEPC and NULLNS prefixes to suit the file's
' layout, caches the section nodes in fields, runs the Load steps that fill the shared
' _certificate, and then builds the record from it. Two layouts are handled: an unqualified
' LodgeReportRequest root and a namespaced Reports root. Within them, benchmarks and separables
' may be numbered (Benchmark-n, SPn) or listed (Benchmarks, Specials). A missing required element
' raises ImportParseException through GetNodeText, while optional sections fall back to defaults.
Imports System.Xml

Public Class LodgementFileImporter

    ''' <summary>
    ''' Matches only the four-two-two digit shape; it does not check that the month or day is in
    ''' range, so the Date.Parse that follows (current culture) can still throw FormatException, for
    ''' example for month 13.
    ''' </summary>
    Private Const STANDARD_DATE_PATTERN As String = "^\d{4}-\d{2}-\d{2}$"
    Private _fileData As XmlDocument
    Private _nsManager As XmlNamespaceManager
    ''' <summary>
    ''' Created by ImportCertificateData and read afterwards by GetGrade, ParsePeriodEndDate and
    ''' ImportCertificateRecord, so those helpers assume it already exists.
    ''' </summary>
    Private _certificate As BusinessObjects.DECs.CertificateData
    ''' <summary>
    ''' Benchmarks of this import keyed by their index as text: "1" to "5" for numbered elements, or
    ''' the Benchmark-ID value. LoadBenchmark fills it and ImportSeparable looks separable
    ''' consumptions up in it, so benchmarks must load before energy data.
    ''' </summary>
    Private _benchMarks As Dictionary(Of String, BusinessObjects.DECs.Benchmark)

    ''' <summary>
    ''' Chosen by InitialiseReportNode; InitialiseStandardNodes reads the section fields below from
    ''' it, and every loader works relative to those fields.
    ''' </summary>
    Private _nodeReport As XmlNode
    Private _nodeReportHeader As XmlNode
    Private _nodeOperationalRating As XmlNode
    Private _nodeDisplayCertificate As XmlNode
    ''' <summary>
    ''' May stay Nothing, which LoadAssessorInsuranceDetails treats as an uninsured assessor; only
    ''' the other three section nodes are checked as required.
    ''' </summary>
    Private _nodeInsuranceDetails As XmlNode
    ''' <summary>
    ''' Picked in the constructor from isNI. InitialiseReportNode later either unbinds it from
    ''' NULLNS (old layout) or also binds CEPC to it (new layout).
    ''' </summary>
    Private _nullNs As String

    ''' <summary>
    ''' Only stores the document and binds the prefixes; no parsing happens until
    ''' CreateCertificateRecord is called.
    ''' </summary>
    Public Sub New(ByVal fileData As XmlDocument, ByVal isNI As Boolean)
        If fileData Is Nothing Then
            Throw New ArgumentNullException("fileData")
        End If
        _fileData = fileData
        If isNI Then
            _nullNs = "https://epbr.digital.communities.gov.uk/xsd/cepc-ni"
        Else
            _nullNs = "https://epbr.digital.communities.gov.uk/xsd/cepc"
        End If
        InitialiseNamespaceManager()
    End Sub

    ''' <summary>
    ''' Each prefix starts with its own URI, so the first report search can try both layouts before
    ''' either is known.
    ''' </summary>
    Private Sub InitialiseNamespaceManager()
        _nsManager = New XmlNamespaceManager(_fileData.NameTable)
        _nsManager.AddNamespace("CEPC", "DCLG-CEPC")
        _nsManager.AddNamespace("NULLNS", _nullNs)
    End Sub

    ''' <summary>
    ''' The four steps must run in this order: the section fields depend on the chosen report node,
    ''' the loaders depend on those fields, and ImportCertificateRecord reads _certificate (GetGrade
    ''' checks ProduceAssetOnlyCertificate). Any exception from a step propagates unchanged to the
    ''' caller.
    ''' </summary>
    Public Function CreateCertificateRecord() As BusinessObjects.CertificateRecord
        InitialiseReportNode()
        InitialiseStandardNodes()
        ImportCertificateData()
        Return ImportCertificateRecord()
    End Function

    Private Sub InitialiseReportNode()
        ' OLD STYLE:
        ' Determine the right report node if using old CEPC version
        _nodeReport = GetOldStyleReportNode()
        If _nodeReport IsNot Nothing Then
            ' In the old layout the section elements are unqualified, so NULLNS is rebound to the
            ' empty namespace URI for the NULLNS: paths used by the loaders.
            _nsManager.RemoveNamespace("NULLNS", _nullNs)
            _nsManager.AddNamespace("NULLNS", String.Empty)
        Else
            ' NEW STYLE:
            ' Determine the right report node if using the new NI version
            _nodeReport = GetNewStyleReportNode()
            If _nodeReport IsNot Nothing Then
                ' In the new layout the header and sections share one namespace, so CEPC is bound
                ' to the same URI as NULLNS and header paths written with CEPC: still match.
                _nsManager.RemoveNamespace("CEPC", "DCLG-CEPC")
                _nsManager.AddNamespace("CEPC", _nullNs)
            Else
                ' Reached when neither layout holds a report of type "1", including a file whose
                ' reports are all of other types.
                Throw New ImportParseException("No DEC reports found in the specified file.")
            End If
        End If
    End Sub

    Private Function GetOldStyleReportNode() As XmlNode
        ' The path has no prefix, so it matches only unqualified LodgeReportRequest and Report
        ' elements, while the header lookup uses the initial CEPC binding. Reports of any other
        ' type are skipped and the first type "1" wins.
        For Each node As XmlNode In _fileData.SelectNodes("/LodgeReportRequest/Report")
            Dim reportType As String = node.SelectSingleNode("CEPC:Report-Header/CEPC:Report-Type", _nsManager).InnerText
            If reportType = "1" Then
                Return node
            End If
        Next
        Return Nothing
    End Function

    Private Function GetNewStyleReportNode() As XmlNode
        ' Runs only when the old-layout search found nothing; both steps are qualified with
        ' NULLNS, which still carries _nullNs at this point.
        For Each node As XmlNode In _fileData.SelectNodes("/NULLNS:Reports/NULLNS:Report", _nsManager)
            Dim reportType As String = node.SelectSingleNode("NULLNS:Report-Header/NULLNS:Report-Type", _nsManager).InnerText
            If reportType = "1" Then
                Return node
            End If
        Next
        Return Nothing
    End Function

    Private Sub InitialiseStandardNodes()
        ' Insurance-Details is fetched here but left out of the check below because it is
        ' optional.
        _nodeReportHeader = _nodeReport.SelectSingleNode("CEPC:Report-Header", _nsManager)
        _nodeOperationalRating = _nodeReport.SelectSingleNode("CEPC:OR-Operational-Rating", _nsManager)
        _nodeDisplayCertificate = _nodeReport.SelectSingleNode("CEPC:Display-Certificate", _nsManager)
        _nodeInsuranceDetails = _nodeReport.SelectSingleNode("CEPC:Insurance-Details", _nsManager)
        ' If any of these three sections is missing, the import stops here, before any loader
        ' runs.
        If _nodeReportHeader Is Nothing Or _nodeOperationalRating Is Nothing Or _nodeDisplayCertificate Is Nothing Then
            Throw New ImportParseException("One or more of the the required elements is missing from the file.")
        End If
    End Sub

    Private Sub ImportCertificateData()
        ' A new CertificateData is created on each call and replaces any earlier one held in the
        ' field.
        _certificate = New BusinessObjects.DECs.CertificateData(True)
        _certificate.CentralInformationPointDAO = New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase)
        _certificate.InspectionDate = GetInspectionDate()
        ' determine version
        _certificate.SetVersion(DetermineVersionNumber())
        ' Runs first among the loaders because it can set ProduceAssetOnlyCertificate, which
        ' LoadBenchmark checks, and HasMeasuredConsumptions, which LoadEnergyData checks.
        LoadDecType()
        LoadAssessorDetails()
        LoadAssessorInsuranceDetails()
        LoadSiteDetails()
        ' Must precede LoadEnergyData, because separable consumptions are attached through
        ' _benchMarks. An index with no loaded benchmark makes that dictionary lookup throw
        ' KeyNotFoundException.
        LoadBenchmarks()
        LoadInternalEnvironmentDetails()
        LoadAssessmentPeriodAlignment()
        ' Sets ElectricitySeperatelyMeasured, which LoadEnergyData reads when it meets a thermal
        ' fuel, so this order is required.
        LoadMeasuredElectricityFlag()
        LoadEnergyData()
        LoadRenewableEnergySources()
        LoadAssetRating()
        LoadPreviousCertificateDetails()
        LoadAirConditioningData()
        LoadCertificateLanguage()
        LoadCertificateReason()
        LoadUnconditionedFloorAreas()
        ' Sums TotalUsableFloorArea over the benchmarks, so it relies on LoadBenchmarks having
        ' run.
        LoadCachedCalculations()
        ' Runs after LoadEnergyData. A version 1 file with all-zero readings is therefore only
        ' flagged here, and does not get the default heating fuel that LoadEnergyData adds when
        ' the flag is already false.
        CheckIfADefaultCertificate()
        ' GetNominatedDate is evaluated again in ImportCertificateRecord, so the same text is
        ' parsed twice.
        _certificate.NominatedDate = GetNominatedDate()
        _certificate.CertificateSource = BusinessObjects.DECs.CertificateSource.LodgementFile
    End Sub

    ''' <summary>
    ''' Only version 1 files (no Reason-Type and no AC-Questionnaire) are checked. When every
    ''' consumption is exactly 0.0, or there are none at all, the certificate is marked as having no
    ''' measured consumptions; a single non-zero reading leaves the flag untouched.
    ''' </summary>
    Private Sub CheckIfADefaultCertificate()
        If _certificate.Version > 1 Then Return

        ' Check consumptions'
        For Each fuel As BusinessObjects.DECs.FuelData In _certificate.Consumptions
            If fuel.Consumption <> 0.0 Then
                Return
            End If
        Next

        _certificate.HasMeasuredConsumptions = False
    End Sub

    ''' <summary>
    ''' DEC-Status is optional; without it the certificate keeps whatever flags its constructor set.
    ''' </summary>
    Private Sub LoadDecType()
        If Not NodeExists("NULLNS:DEC-Status", _nodeDisplayCertificate) Then
            Return
        End If

        ' "0" keeps the defaults, "1" means no measured consumptions and "2" means an asset-only
        ' certificate. Any other text, including an empty element, rejects the file.
        Select Case GetNodeText("NULLNS:DEC-Status", _nodeDisplayCertificate)
            Case "0"
                Return
            Case "1"
                _certificate.HasMeasuredConsumptions = False
            Case "2"
                _certificate.ProduceAssetOnlyCertificate = True
            Case Else
                Throw New ImportParseException("The file contains an invalid certificate type.")
        End Select
    End Sub

    Private Sub LoadAssessorDetails()
        ' The assessor section sits under the header, so CEPC: paths are used here. Each of the
        ' five fields below is required, and a missing one throws from GetNodeText.
        Dim nodeAssessorDetails As XmlNode = _nodeReportHeader.SelectSingleNode("CEPC:Energy-Assessor", _nsManager)
        If nodeAssessorDetails Is Nothing Then
            Throw New ImportParseException("The file does not contain valid assessor details.")
        End If

        With _certificate.Assessor
            .AssessorNumber = GetNodeText("CEPC:Certificate-Number", nodeAssessorDetails)
            .Name = GetNodeText("CEPC:Name", nodeAssessorDetails)
            .AccreditingBody = GetNodeText("CEPC:Accreditation-Scheme-Name", nodeAssessorDetails)
            .Address1 = GetNodeText("CEPC:Trading-Address", nodeAssessorDetails)
            .Employer = GetNodeText("CEPC:Company-Name", nodeAssessorDetails)
            ' Related party disclosure'
            If NodeExists("NULLNS:DEC-Related-Party-Disclosure", _nodeDisplayCertificate) Then
                Dim disclosureCode As String = GetNodeText("NULLNS:DEC-Related-Party-Disclosure", _nodeDisplayCertificate)
                ' An unrecognised code falls back to NoneMade inside GetRelatedPartyDisclosure
                ' rather than failing the import.
                .DisclosureReason = GetRelatedPartyDisclosure(disclosureCode)
                .Disclosures = String.Empty
            Else
                .Disclosures = GetNodeText("CEPC:Related-Party-Disclosure", nodeAssessorDetails)
            End If
        End With
    End Sub

    ''' <summary>
    ''' If there is no Insurance-Details section, the assessor is recorded as uninsured instead
    ''' of rejecting the file. When the section is present, all five fields are required. Dates
    ''' are parsed with the current culture and the limit with the invariant culture.
    ''' </summary>
    Private Sub LoadAssessorInsuranceDetails()
        If _nodeInsuranceDetails Is Nothing Then
            _certificate.Assessor.HasProfessionalIndemnityInsurance = False
            Return
        End If

        With _certificate.Assessor
            .HasProfessionalIndemnityInsurance = True
            .InsurerName = GetNodeText("CEPC:Insurer", _nodeInsuranceDetails)
            .PolicyNumber = GetNodeText("CEPC:Policy-No", _nodeInsuranceDetails)
            .PolicyEffectiveDate = Date.Parse(GetNodeText("CEPC:Effective-Date", _nodeInsuranceDetails))
            .PolicyExpiryDate = Date.Parse(GetNodeText("CEPC:Expiry-Date", _nodeInsuranceDetails))
            ' Double.Parse defaults to Float and AllowThousands styles, so "1,000,000" gives
            ' 1000000 under the invariant culture.
            .PolicyLimit = Double.Parse(GetNodeText("CEPC:PI-Limit", _nodeInsuranceDetails), System.Globalization.CultureInfo.InvariantCulture)
        End With
    End Sub

    Private Sub LoadSiteDetails()
        ' Property-Details is required; the reference below is optional.
        Dim nodePropertyDetails As XmlNode = _nodeReportHeader.SelectSingleNode("CEPC:Property-Details", _nsManager)
        If nodePropertyDetails Is Nothing Then
            Throw New ImportParseException("The file does not contain correct property details.")
        End If

        ' The reference is kept only when it starts with RRN- or UPRN-; any other value, including
        ' blank text, is dropped without error.
        If NodeExists("CEPC:UPRN", nodePropertyDetails) Then
            Dim rrn As String = GetNodeText("CEPC:UPRN", nodePropertyDetails)
            If Not String.IsNullOrWhiteSpace(rrn) AndAlso (rrn.StartsWith("RRN-") Or rrn.StartsWith("UPRN-")) Then
                ' Site is cast to ReportSite for each site field here and in LoadSiteAddress; a
                ' site object of another type makes the cast throw InvalidCastException.
                CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).PropertyReferenceNumber = rrn
            End If
        End If


        CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).Occupier = GetNodeText("CEPC:Occupier", nodePropertyDetails)
        LoadSiteAddress(nodePropertyDetails)
    End Sub

    Private Sub LoadSiteAddress(ByVal propertyDetailsNode As XmlNode)
        Dim nodePropertyAddress As XmlNode = propertyDetailsNode.SelectSingleNode("CEPC:Property-Address", _nsManager)
        If nodePropertyAddress Is Nothing Then
            Throw New ImportParseException("The file does not contain correct property address details.")
        End If

        CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).Name = GetNodeText("CEPC:Address-Line-1", nodePropertyAddress)
        CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).Address1 = GetNodeText("CEPC:Address-Line-2", nodePropertyAddress)
        CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).Address2 = GetNodeText("CEPC:Address-Line-3", nodePropertyAddress)
        CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).Address3 = GetNodeText("CEPC:Address-Line-4", nodePropertyAddress)
        CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).Address4 = GetNodeText("CEPC:Post-Town", nodePropertyAddress)
        CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).Postcode = GetNodeText("CEPC:Postcode", nodePropertyAddress)
    End Sub

    Private Sub LoadBenchmarks()
        ' Read with a NULLNS: path because benchmark data lies in the operational rating section,
        ' not the header.
        Dim nodeBenchmarks As XmlNode = _nodeOperationalRating.SelectSingleNode("NULLNS:OR-Benchmark-Data", _nsManager)
        If nodeBenchmarks Is Nothing Then
            Throw New ImportParseException("The file does not contain correct benchmark information.")
        End If

        ' Import benchmarks from single file format (default)
        _benchMarks = New Dictionary(Of String, BusinessObjects.DECs.Benchmark)

        ' Both layouts are tried on the same node. If a file holds Benchmark-n and a Benchmarks
        ' entry with the same number, the key is added twice and Dictionary.Add throws
        ' ArgumentException.
        LoadOldStyleBenchmarks(nodeBenchmarks)
        LoadNewStyleBenchmarks(nodeBenchmarks)
        ' setMainBenchmark
        Dim mainName As String = GetNodeText("NULLNS:Main-Benchmark", nodeBenchmarks)
        For Each cb As BusinessObjects.DECs.Benchmark In _certificate.Benchmarks
            If String.Compare(cb.Name, mainName, True) = 0 Then
                cb.IsMainBenchmark = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks for Benchmark-1 to Benchmark-5 and skips missing numbers, so a file with only
    ''' Benchmark-1 and Benchmark-3 loads keys "1" and "3".
    ''' </summary>
    Private Sub LoadOldStyleBenchmarks(ByVal benchmarksRootNode As XmlNode)
        LoadOldBenchmark(1, benchmarksRootNode)
        LoadOldBenchmark(2, benchmarksRootNode)
        LoadOldBenchmark(3, benchmarksRootNode)
        LoadOldBenchmark(4, benchmarksRootNode)
        LoadOldBenchmark(5, benchmarksRootNode)
    End Sub

    Private Sub LoadNewStyleBenchmarks(ByVal benchmarksRootNode As XmlNode)
        If NodeExists("NULLNS:Benchmarks", benchmarksRootNode) Then
            Dim b As XmlNode = benchmarksRootNode.SelectSingleNode("NULLNS:Benchmarks", _nsManager)
            Dim bList As XmlNodeList = b.SelectNodes("NULLNS:Benchmark", _nsManager)
            ' The same five-benchmark limit as the numbered layout applies here; six Benchmark
            ' elements stop the import before any of them is loaded.
            If bList.Count > 5 Then
                Throw New TooManyBenchmarksException("A maximum of five benchmarks are supported in OR Toolkit.")
            End If
            For Each bNode As XmlNode In bList
                LoadNewBenchmark(bNode)
            Next
        End If
    End Sub

    Private Sub LoadNewBenchmark(ByVal benchmarkNode As XmlNode)
        ' Benchmark-ID is required and is parsed with Integer.Parse in the current culture. It
        ' becomes the dictionary key that Specials entries refer to, so IDs need not run 1 to 5
        ' but must match those used in Specials.
        Dim index As Integer = Integer.Parse(GetNodeText("NULLNS:Benchmark-ID", benchmarkNode))
        LoadBenchmark(index, benchmarkNode)
    End Sub

    Private Sub LoadOldBenchmark(ByVal index As Integer, ByVal benchmarksRootNode As XmlNode)
        Dim benchmarkXPath As String = String.Format("NULLNS:Benchmark-{0}", index)
        Dim nodeBenchmark As XmlNode = benchmarksRootNode.SelectSingleNode(benchmarkXPath, _nsManager)
        If nodeBenchmark Is Nothing Then Return
        LoadBenchmark(index, nodeBenchmark)
    End Sub

    ''' <summary>
    ''' Adds a Benchmark to both the certificate and _benchMarks, then ties it to a CIP category by
    ''' name. When no category matches, it builds a new CIPBenchmark and fills it from the file
    ''' data. For asset-only certificates, reading stops after floor area and metric.
    ''' </summary>
    Private Sub LoadBenchmark(ByVal index As Integer, ByVal benchmarkNode As XmlNode)
        ' @@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        ' CIP AND IMPORT FILE DOES NOT (CURRENTLY) STORE CATEGORY NID OR SUBCATEGORY NID.
        ' THIS MEANS THAT NID'S ARE NOT PRESERVED WITH CERTIFICATE IMPORTED FROM THIS
        ' FORMAT WHICH MAY COMPLICATE SOFTWARE UPGRADE PATH.
        ' @@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        Dim benchmark As New BusinessObjects.DECs.Benchmark(_certificate)
        ' Registered before its fields are read, so a later parse failure leaves a partly filled
        ' benchmark in both collections, though the exception still ends the import.
        _certificate.Benchmarks.Add(benchmark)
        _benchMarks.Add(index.ToString, benchmark)
        ' The Benchmark element supplies the name used for CIP matching and for Main-Benchmark;
        ' the Name element supplies the subcategory text.
        benchmark.Name = GetNodeText("NULLNS:Benchmark", benchmarkNode)
        benchmark.Subcategory = GetNodeText("NULLNS:Name", benchmarkNode)
        ' Check that category exists
        Dim cipDao As DataAccess.ICentralInformationPointDAO = New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase)
        Dim categories As IList(Of BusinessObjects.CentralInformationPoint.CIPBenchmark) = cipDao.LoadBenchmarkCategories()
        ' GET APPROPRIATE CIP BENCHMARK
        For Each cb As BusinessObjects.CentralInformationPoint.CIPBenchmark In categories
            ' Matching ignores case and takes the first category with that name.
            If String.Compare(benchmark.Name, cb.Name, True) = 0 Then
                benchmark.CIPBenchmark = cb
                Exit For
            End If
        Next
        ' IF NOT MATCHED, DETERMINE IF IT NEEDS TO BE SAVED
        Dim savedBenchmark As BusinessObjects.CentralInformationPoint.CIPBenchmark = Nothing
        If benchmark.CIPBenchmark Is Nothing Then
            ' NEED TO CREATE THE BENCHMARK TO THE CIP
            savedBenchmark = New BusinessObjects.CentralInformationPoint.CIPBenchmark
            benchmark.CIPBenchmark = savedBenchmark
            savedBenchmark.Name = benchmark.Name
            ' The subcategory text is split on "::" with empty pieces dropped. "Offices::General"
            ' gives two subcategories, "A::::B" also gives two, and text without "::" gives one.
            Dim subCats() As String = benchmark.Subcategory.Split(New String() {"::"}, StringSplitOptions.RemoveEmptyEntries)
            savedBenchmark.Subcategories.AddRange(subCats)
        End If
        ' GET OTHER DATA AFTER CIP IS SORTED
        benchmark.FloorArea = Double.Parse(GetNodeText("NULLNS:Floor-Area", benchmarkNode), System.Globalization.CultureInfo.InvariantCulture)
        benchmark.AreaMetric = GetNodeText("NULLNS:Area-Metric", benchmarkNode)
        ' Asset-only certificates skip occupancy, special uses and the metric and hours updates
        ' below, so a newly built CIPBenchmark keeps only its name and subcategories.
        If _certificate.ProduceAssetOnlyCertificate Then Exit Sub
        Dim occupancyText As String = GetNodeText("NULLNS:Occupancy-Level", benchmarkNode)
        ' For text other than the two occupancy wordings, GetOccupancyType throws
        ' ArgumentException rather than ImportParseException.
        benchmark.OccupancyType = GetOccupancyType(occupancyText)
        If NodeExists("NULLNS:Total-Equivalent", benchmarkNode) Then
            benchmark.Occupancy = Double.Parse(GetNodeText("NULLNS:Total-Equivalent", benchmarkNode), System.Globalization.CultureInfo.InvariantCulture)
        End If
        ' DETERMINE SEPARABLE AREA MODE.
        If NodeExists("NULLNS:Special-Uses-Area", benchmarkNode) Then
            Dim specialUsesText As String = GetNodeText("NULLNS:Special-Uses-Area", benchmarkNode)
            Dim specialUsesArea As Double
            ' Accepts thousands separators and exponents under the invariant culture, so "1,250.5"
            ' gives 1250.5. Unparseable, zero or negative text leaves SeperableFloorArea unset
            ' without failing.
            If Double.TryParse(specialUsesText, System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, specialUsesArea) AndAlso specialUsesArea > 0 Then
                benchmark.SeperableFloorArea = specialUsesArea
            End If
            ' Uses the area parsed above, which TryParse leaves at 0 on failure, so only a
            ' positive area sets SpecialUse1. This changes a matched CIP category as well as a
            ' newly built one.
            If Not benchmark.CIPBenchmark.CanHaveSpecialUses And specialUsesArea > 0 Then
                benchmark.CIPBenchmark.SpecialUse1 = "Special1"
            End If
        End If
        ' UPDATE CIP TO NEW TUFA SUPPORT
        If savedBenchmark IsNot Nothing Then
            ' Only newly built categories get these values; a matched CIP category keeps its own
            ' metrics and hours.
            savedBenchmark.PrimaryFloorAreaMetric = "Gross floor area measured as RICS Gross Internal Area (GIA)"
            ' When the file's metric equals the fixed primary text, nothing else is set. Otherwise
            ' TUFA becomes required and the multiplier is TUFA divided by Floor-Area: Floor-Area
            ' 2000 with TUFA 1500 gives 0.75. A zero floor area skips the division but still
            ' stores TUFA.
            If savedBenchmark.PrimaryFloorAreaMetric <> benchmark.AreaMetric Then
                savedBenchmark.SecondaryFloorAreaMetric = benchmark.AreaMetric
                Dim secondaryFloorArea As Double = Double.Parse(GetNodeText("NULLNS:TUFA", benchmarkNode), System.Globalization.CultureInfo.InvariantCulture)
                If benchmark.FloorArea <> 0.0 Then
                    benchmark.CIPBenchmark.SecondaryFloorAreaMultiplier = secondaryFloorArea / benchmark.FloorArea
                End If
                ' This is the only place in this file that sets TotalUsableFloorArea, which
                ' LoadCachedCalculations sums into TotalBenchmarkFloorArea.
                benchmark.TotalUsableFloorArea = secondaryFloorArea
            End If
            ' UPDATE CIP WITH 5 HOUR EXTENDED
            If benchmark.OccupancyType = "Extended" Then
                savedBenchmark.HoursPerYear = 1
                savedBenchmark.MaximumHoursPerYear = 10000
            End If
        End If
    End Sub

    ''' <summary>
    ''' Internal-Environment and HVAC-System are required. Other-HVAC-System is read only when
    ''' HVAC-System is "other" in any case, and it is then required.
    ''' </summary>
    Private Sub LoadInternalEnvironmentDetails()
        Dim nodeBuildingData As XmlNode = GetBuildingDataNode()

        CType(_certificate.Site, BusinessObjects.AdvisoryReports.ReportSite).InternalEnvironment = GetNodeText("NULLNS:Internal-Environment", nodeBuildingData)
        _certificate.Site.HVAC = GetNodeText("NULLNS:HVAC-System", nodeBuildingData)
        If _certificate.Site.HVAC.ToLower = "other" Then
            _certificate.Site.InternalEnvironmentOther = GetNodeText("NULLNS:Other-HVAC-System", nodeBuildingData)
        End If
    End Sub

    Private Sub LoadAssessmentPeriodAlignment()
        Dim nodeBuildingData As XmlNode = GetBuildingDataNode()

        Dim alignmentText As String = GetNodeText("NULLNS:Assessment-Period-Alignment", nodeBuildingData)
        ' Compared after ToLower, so case does not matter, but wording and spacing must match
        ' exactly; anything else rejects the file.
        Select Case alignmentText.ToLower
            Case "start of main heating fuel period"
                _certificate.AssessmentPeriodAlignment = BusinessObjects.DECs.PeriodAlignment.StartOfHeatingPeriod
            Case "end of main heating fuel period"
                _certificate.AssessmentPeriodAlignment = BusinessObjects.DECs.PeriodAlignment.EndOfHeatingPeriod
            Case Else
                Throw New ImportParseException("File does not contain a valid assessment period alignment.")
        End Select
    End Sub

    ''' <summary>
    ''' Re-selected on each call, so a missing OR-Building-Data fails whichever loader asks for it
    ''' first.
    ''' </summary>
    Private Function GetBuildingDataNode() As XmlNode
        Dim nodeBuildingData As XmlNode = _nodeOperationalRating.SelectSingleNode("NULLNS:OR-Building-Data", _nsManager)
        If nodeBuildingData Is Nothing Then
            Throw New ImportParseException("The file does not contain valid building data.")
        End If
        Return nodeBuildingData
    End Function

    Private Sub LoadMeasuredElectricityFlag()
        Dim nodeTechInfo As XmlNode = GetTechnicalInformationNode()

        ' "true", "1" or "yes" (CertificateXmlTransform writes "1") marks the heating electricity
        ' as measured. Technical-Information is required even when this flag is absent.
        If NodeExists("NULLNS:Separately-Metered-Electric-Heating", nodeTechInfo) Then
            ' Only sets the flag; a false or unknown value leaves ElectricitySeperatelyMeasured as
            ' it was.
            If IsXMLBooleanTrue(GetNodeText("NULLNS:Separately-Metered-Electric-Heating", nodeTechInfo)) Then
                _certificate.ElectricitySeperatelyMeasured = BusinessObjects.DECs.HeatingElectricityMeasurement.SeperatelyMeasured
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by the flag above and by GetMainHeatingFuelName, so both heating-fuel paths of
    ''' LoadEnergyData also require this section.
    ''' </summary>
    Private Function GetTechnicalInformationNode() As XmlNode
        Dim nodeTechInfo As XmlNode = _nodeDisplayCertificate.SelectSingleNode("NULLNS:Technical-Information", _nsManager)
        If nodeTechInfo Is Nothing Then
            Throw New ImportParseException("The file does not contain a valid technical information section.")
        End If
        Return nodeTechInfo
    End Function


    ''' <summary>
    ''' Each child element of OR-Energy-Consumption is treated as one fuel named after its element.
    ''' The exception is the conversion and other-name elements, which hold settings read by
    ''' GetFuelFactor and GetOtherFuelName. After the loop, either one consumption is marked as
    ''' heating or a default heating consumption is added.
    ''' </summary>
    Private Sub LoadEnergyData()
        Dim nodeEnergyConsumption As XmlNode = _nodeOperationalRating.SelectSingleNode("NULLNS:OR-Energy-Consumption", _nsManager)
        If nodeEnergyConsumption Is Nothing Then
            Throw New ImportParseException("The file does not contain valid energy consumption data.")
        End If

        ' Element names are compared after ToLower, so "DH-Conversion" is skipped as well as
        ' "dh-conversion".
        Dim ignoredFuels As IList(Of String) = New List(Of String)(New String() {"dh-conversion", "dc-conversion", "other-name", "other-conversion"})

        ' Cleared first, so only fuels from this file remain, whatever CertificateData started
        ' with.
        _certificate.Consumptions.Clear()
        For Each xmlFuel As XmlNode In nodeEnergyConsumption.ChildNodes
            If ignoredFuels.Contains(xmlFuel.Name.ToLower) Then
                Continue For
            End If

            ' "gas", "dh" and "dc" in any case are renamed, and any other element name is kept
            ' exactly. An "Other" element must therefore be spelled that way to reach the "Other"
            ' case below.
            Dim fuelName As String = GetFuelName(xmlFuel.Name)
            Dim fuel As New BusinessObjects.DECs.FuelData(_certificate)
            fuel.FuelName = fuelName
            _certificate.Consumptions.Add(fuel)
            ' A thermal entry becomes heating electricity when that electricity is separately
            ' measured; otherwise it is removed from the list. Either way the code below still
            ' parses its values, so its Consumption and dates stay required, and its separables
            ' are imported under the original element name rather than "Electricity".
            If fuelName.ToLower = "thermal" Then
                If _certificate.ElectricitySeperatelyMeasured = BusinessObjects.DECs.HeatingElectricityMeasurement.SeperatelyMeasured Then
                    fuel.FuelName = "Electricity"
                    fuel.IsHeating = True
                Else
                    _certificate.Consumptions.Remove(fuel)
                End If
            End If

            fuel.Consumption = Double.Parse(GetNodeText("NULLNS:Consumption", xmlFuel), System.Globalization.CultureInfo.InvariantCulture)
            ' Dates use Date.Parse with the current culture, and ParsePeriodEndDate moves the end
            ' date back one day for version 3 files.
            fuel.PeriodStart = Date.Parse(GetNodeText("NULLNS:Start-Date", xmlFuel))
            fuel.PeriodEnd = ParsePeriodEndDate(Date.Parse(GetNodeText("NULLNS:End-Date", xmlFuel)))

            Dim isEstimated As String = GetNodeText("NULLNS:Estimate", xmlFuel)
            ' Only the exact text "1" marks an estimate; "true" or "yes" do not, unlike the flags
            ' checked with IsXMLBooleanTrue.
            fuel.IsEstimated = (isEstimated = "1")

            ' Matched against the renamed FuelName with exact case. A missing conversion element
            ' gives a factor of 0.0, and a missing Other-Name gives an empty custom name.
            Select Case fuel.FuelName
                Case "District Heating"
                    fuel.CO2Factor = GetFuelFactor("DH", nodeEnergyConsumption)
                Case "District Cooling"
                    fuel.CO2Factor = GetFuelFactor("DC", nodeEnergyConsumption)
                Case "Other"
                    fuel.CO2Factor = GetFuelFactor("Other", nodeEnergyConsumption)
                    fuel.CustomName = GetOtherFuelName(nodeEnergyConsumption)
            End Select

            ' SEPARATLEY METERED CONSUMPTIONS
            ImportOldStyleSeparables(xmlFuel, fuelName)
            ' Both layouts are read for each fuel, so an SP1 element and a Specials entry for
            ' benchmark 1 add two separate consumptions.
            ImportNewStyleSeparables(xmlFuel, fuelName)
        Next

        ' At this point HasMeasuredConsumptions is false only when DEC-Status was "1"; the version
        ' 1 zero check runs later.
        If Not _certificate.HasMeasuredConsumptions Then
            CreateDefaultHeatingFuel()
        Else
            Dim mainHeatingFuelName As String = GetMainHeatingFuelName()
            ' A separately measured thermal entry has already been marked as heating electricity,
            ' so no other fuel is flagged when the main heating fuel is electricity.
            If mainHeatingFuelName = "Electricity" And _certificate.ElectricitySeperatelyMeasured = BusinessObjects.DECs.HeatingElectricityMeasurement.SeperatelyMeasured Then
                Exit Sub
            End If
            ' The first case-insensitive match wins. Main-Heating-Fuel goes through
            ' GetHeatingFuelName while consumptions went through GetFuelName, so a "gas" element
            ' ("Natural Gas") is matched only when the main heating fuel text reads "Natural Gas".
            ' With no match, no consumption is flagged.
            For Each fuel As BusinessObjects.DECs.FuelData In _certificate.Consumptions
                If String.Compare(fuel.FuelName, mainHeatingFuelName, True) = 0 Then
                    fuel.IsHeating = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each Special entry names its benchmark by Benchmark-ID, which must equal a key already added
    ''' by LoadNewBenchmark or LoadOldBenchmark.
    ''' </summary>
    Private Sub ImportNewStyleSeparables(ByVal item As XmlNode, ByRef fuelName As String)
        If Not NodeExists("NULLNS:Specials", item) Then Return
        Dim nodeSpecials As XmlNode = item.SelectSingleNode("NULLNS:Specials", _nsManager)
        For Each nodeSpecial As XmlNode In nodeSpecials.SelectNodes("NULLNS:Special", _nsManager)
            Dim benchmarkId As Integer = Integer.Parse(GetNodeText("NULLNS:Benchmark-ID", nodeSpecial))
            ImportSeparable(nodeSpecial, fuelName, benchmarkId)
        Next
    End Sub

    Private Sub ImportOldStyleSeparables(ByVal item As XmlNode, ByRef fuelName As String)
        ' SP1 to SP5 map to benchmark keys "1" to "5", and missing numbers are skipped.
        For separableIndex As Integer = 1 To 5
            Dim separableXpath As String = String.Format("NULLNS:SP{0}", separableIndex)
            Dim nodeSeparable As XmlNode = item.SelectSingleNode(separableXpath, _nsManager)
            ' IF separate metered
            If nodeSeparable Is Nothing Then Continue For
            ImportSeparable(nodeSeparable, fuelName, separableIndex)
        Next
    End Sub

    ''' <summary>
    ''' The new FuelData goes into the benchmark's SeperableConsumptions, not the certificate's main
    ''' list, and it is added before its Consumption and dates are parsed.
    ''' </summary>
    Private Sub ImportSeparable(ByVal item As XmlNode, ByVal fuelName As String, ByVal index As Integer)
        Dim fuel As New BusinessObjects.DECs.FuelData(_certificate)
        fuel.FuelName = fuelName
        fuel.IsSeperable = True
        _benchMarks(index.ToString).SeperableConsumptions.Add(fuel)
        fuel.Consumption = Double.Parse(GetNodeText("NULLNS:Consumption", item), System.Globalization.CultureInfo.InvariantCulture)
        fuel.PeriodStart = Date.Parse(GetNodeText("NULLNS:Start-Date", item))
        fuel.PeriodEnd = ParsePeriodEndDate(Date.Parse(GetNodeText("NULLNS:End-Date", item)))
    End Sub
    ''' <summary>
    ''' Method to create a default heating fuel record.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateDefaultHeatingFuel()
        Dim mainHeatingFuelName As String = GetMainHeatingFuelName()
        Dim defaultFuelConsumption As New BusinessObjects.DECs.FuelData(_certificate)

        defaultFuelConsumption.FuelName = mainHeatingFuelName
        ' The period comes from OR-Assessment-Start-Date and OR-Assessment-End-Date, both
        ' required; Consumption is not set here.
        defaultFuelConsumption.PeriodStart = Date.Parse(GetNodeText("NULLNS:OR-Assessment-Start-Date", _nodeOperationalRating))
        defaultFuelConsumption.PeriodEnd = ParsePeriodEndDate(Date.Parse(GetNodeText("NULLNS:OR-Assessment-End-Date", _nodeOperationalRating)))
        defaultFuelConsumption.IsHeating = True
        _certificate.Consumptions.Add(defaultFuelConsumption)
    End Sub

    ''' <summary>
    ''' Technical-Information and Main-Heating-Fuel are both required.
    ''' </summary>
    Private Function GetMainHeatingFuelName() As String
        Dim nodeTechnical As XmlNode = GetTechnicalInformationNode()
        Dim heatingFuelName As String = GetHeatingFuelName(GetNodeText("NULLNS:Main-Heating-Fuel", nodeTechnical))
        Return heatingFuelName
    End Function
    ''' <summary>
    ''' fuelCode forms the element name directly, so "DH" reads DH-Conversion and "Other" reads
    ''' Other-Conversion. The lookup is on the energy consumption node, not on the fuel's own
    ''' element.
    ''' </summary>
    Private Function GetFuelFactor(ByVal fuelCode As String, ByVal energyRootNode As XmlNode) As Double
        Dim xPath As String = String.Format("NULLNS:{0}-Conversion", fuelCode)
        If Not NodeExists(xPath, energyRootNode) Then Return 0.0
        Return Double.Parse(GetNodeText(xPath, energyRootNode), System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function GetOtherFuelName(ByVal energyRootNode As XmlNode) As String
        If Not NodeExists("NULLNS:Other-Name", energyRootNode) Then Return String.Empty
        Return GetNodeText("NULLNS:Other-Name", energyRootNode)
    End Function

    ''' <summary>
    ''' The section is optional. Every child element is taken as one source, with no filtering by
    ''' name.
    ''' </summary>
    Private Sub LoadRenewableEnergySources()
        Dim nodeRenewables As XmlNode = _nodeOperationalRating.SelectSingleNode("NULLNS:Renewable-Energy-Source", _nsManager)
        If nodeRenewables Is Nothing Then
            Return
        End If

        For Each xmlEnergySource As XmlNode In nodeRenewables.ChildNodes
            LoadSingleRenewableSource(xmlEnergySource)
        Next
    End Sub

    ''' <summary>
    ''' Start-Date, End-Date, Generation and Name are required for each source.
    ''' </summary>
    Private Sub LoadSingleRenewableSource(ByVal node As XmlNode)
        Dim source As New BusinessObjects.DECs.RenewableEnergySource(_certificate)
        _certificate.RenewableEnergySources.Add(source)
        source.PeriodStart = Date.Parse(GetNodeText("NULLNS:Start-Date", node))
        source.PeriodEnd = ParsePeriodEndDate(Date.Parse(GetNodeText("NULLNS:End-Date", node)))
        source.GeneratedkWh = Double.Parse(GetNodeText("NULLNS:Generation", node), System.Globalization.CultureInfo.InvariantCulture)

        Dim sourceType As String = GetNodeText("NULLNS:Name", node)
        Dim prefix As String = String.Empty
        ' Old-style names carry a type prefix before a colon: "Type2: Biomass" gives the prefix
        ' "Type2" and the name "Biomass", and the prefix is later compared in lower case.
        If sourceType.ToLower.StartsWith("type") Then
            ' old style prefix seperate from "Name"
            Dim i As Integer = sourceType.IndexOf(":")
            prefix = sourceType.Substring(0, i)
            sourceType = sourceType.Substring(i + 1).Trim
        End If
        source.Name = sourceType

        ' When an Energy-Type element is present it decides the type and any old prefix is
        ' ignored. Unknown codes in either form leave EnergyType unassigned, and only the numeric
        ' form can express HeatingHeatPump.
        Dim xmlType As XmlNode = node.SelectSingleNode("NULLNS:Energy-Type", _nsManager)
        If xmlType Is Nothing Then
            Select Case prefix.ToLower
                Case "type1"
                    source.EnergyType = BusinessObjects.DECs.RenewableEnergyTypes.Electricity
                Case "type2"
                    source.EnergyType = BusinessObjects.DECs.RenewableEnergyTypes.Heating
                Case "type3"
                    source.EnergyType = BusinessObjects.DECs.RenewableEnergyTypes.Cooling
            End Select
        Else
            Select Case xmlType.InnerText
                Case "0"
                    source.EnergyType = BusinessObjects.DECs.RenewableEnergyTypes.Electricity
                Case "1"
                    source.EnergyType = BusinessObjects.DECs.RenewableEnergyTypes.Heating
                Case "2"
                    source.EnergyType = BusinessObjects.DECs.RenewableEnergyTypes.HeatingHeatPump
                Case "3"
                    source.EnergyType = BusinessObjects.DECs.RenewableEnergyTypes.Cooling
            End Select
        End If
    End Sub

    ''' <summary>
    ''' OR-Previous-Data is required even when it holds no asset rating; Asset-Rating, when present,
    ''' must be an integer.
    ''' </summary>
    Private Sub LoadAssetRating()
        Dim nodePreviousData As XmlNode = _nodeOperationalRating.SelectSingleNode("NULLNS:OR-Previous-Data", _nsManager)
        If nodePreviousData Is Nothing Then
            Throw New ImportParseException("The file does not contain a valid previous data section.")
        End If

        If Not NodeExists("NULLNS:Asset-Rating", nodePreviousData) Then
            _certificate.PreviousData.HasEPC = False
        Else
            _certificate.PreviousData.AssetRating = Integer.Parse(GetNodeText("NULLNS:Asset-Rating", nodePreviousData))
            _certificate.PreviousData.HasEPC = True
        End If
    End Sub

    Private Sub LoadPreviousCertificateDetails()
        LoadPreviousRecord(1, _certificate.PreviousData.Certificate1)
        LoadPreviousRecord(2, _certificate.PreviousData.Certificate2)
    End Sub

    ''' <summary>
    ''' yearIndex selects Year1-Assessment or Year2-Assessment. A missing section or date marks no
    ''' previous certificate without error. Once the date passes the range check, Energy-Rating,
    ''' Electricity-CO2 and Heating-CO2 become required.
    ''' </summary>
    Private Sub LoadPreviousRecord(ByVal yearIndex As Integer, ByVal cert As BusinessObjects.DECs.PreviousCertificateData)
        Dim nodeYearData As XmlNode = _nodeDisplayCertificate.SelectSingleNode(String.Format("NULLNS:Year{0}-Assessment", yearIndex), _nsManager)
        If nodeYearData Is Nothing Then
            cert.HasCertificate = False
        Else
            If Not NodeExists("NULLNS:Nominated-Date", nodeYearData) Then
                cert.HasCertificate = False
            Else
                Dim date1 As Date = Date.Parse(GetNodeText("NULLNS:Nominated-Date", nodeYearData))
                ' A nominated year outside 2000 to 2100 is treated as no certificate rather than
                ' as an error.
                If date1.Year < 2000 Or date1.Year > 2100 Then
                    cert.HasCertificate = False
                Else
                    cert.HasCertificate = True
                    cert.NominatedDate = date1
                    cert.OperationalRating = Integer.Parse(GetNodeText("NULLNS:Energy-Rating", nodeYearData))
                    cert.TotalCO2Electrical = Double.Parse(GetNodeText("NULLNS:Electricity-CO2", nodeYearData), System.Globalization.CultureInfo.InvariantCulture)
                    cert.TotalCO2Heating = Double.Parse(GetNodeText("NULLNS:Heating-CO2", nodeYearData), System.Globalization.CultureInfo.InvariantCulture)
                    If NodeExists("NULLNS:Renewables-CO2", nodeYearData) Then
                        ' Renewables-CO2 is optional; without it LZCSavings is left as it was.
                        cert.LZCSavings = Double.Parse(GetNodeText("NULLNS:Renewables-CO2", nodeYearData), System.Globalization.CultureInfo.InvariantCulture)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub LoadAirConditioningData()
        ' The section is optional, but its presence also makes DetermineVersionNumber return at
        ' least 2.
        Dim nodeAirCon As XmlNode = _nodeDisplayCertificate.SelectSingleNode("NULLNS:AC-Questionnaire", _nsManager)
        If nodeAirCon Is Nothing Then
            ' NO AC DATAs
            Exit Sub
        End If

        _certificate.AirConditioningInspection = New BusinessObjects.DECs.AirConditioningInspection(_certificate)
        Dim hasAirCon As String = GetNodeText("NULLNS:AC-Present", nodeAirCon)
        ' Only "yes" in any case counts as present. "true", "1" or an empty element all record No
        ' and skip the rest of the section.
        If hasAirCon.ToLower = "yes" Then
            _certificate.AirConditioningInspection.HasAirConditioning = BusinessObjects.DECs.YesNoAnswer.Yes
        Else
            _certificate.AirConditioningInspection.HasAirConditioning = BusinessObjects.DECs.YesNoAnswer.No
            Return
        End If

        ' From here on, AC-Rated-Output is required.
        Dim acOutputRow As XmlNode = nodeAirCon.SelectSingleNode("NULLNS:AC-Rated-Output", _nsManager)
        If acOutputRow Is Nothing Then
            Throw New ImportParseException("The file does not contain valid air conditioning rated output information.")
        End If

        ' Whenever the unknown flag is present, AC-Estimated-Output (read from the questionnaire
        ' node, not the output row) is required, whatever the flag's value.
        If NodeExists("NULLNS:AC-Rating-Unknown-Flag", acOutputRow) Then
            Dim ratingUnknownFlag As String = GetNodeText("NULLNS:AC-Rating-Unknown-Flag", acOutputRow)
            If IsXMLBooleanTrue(ratingUnknownFlag) Then
                _certificate.AirConditioningInspection.IsTotalOutputKnown = BusinessObjects.DECs.YesNoAnswer.No
            End If
            Dim estimateText As String = GetNodeText("NULLNS:AC-Estimated-Output", nodeAirCon)
            _certificate.AirConditioningInspection.EstimatedOutput = GetEstimatedOutputValue(estimateText)
        End If
        ' Unless IsTotalOutputKnown is No at this point, the output counts as known and
        ' AC-kW-Rating is required. A false unknown flag therefore needs both the estimate and the
        ' rating.
        If Not _certificate.AirConditioningInspection.IsTotalOutputKnown = BusinessObjects.DECs.YesNoAnswer.No Then
            _certificate.AirConditioningInspection.IsTotalOutputKnown = BusinessObjects.DECs.YesNoAnswer.Yes

            _certificate.AirConditioningInspection.TotalKnownOutput = Double.Parse(GetNodeText("NULLNS:AC-kW-Rating", acOutputRow), System.Globalization.CultureInfo.InvariantCulture)
        End If
        ' AC-Inspection-Commissioned is required, and codes other than "1" to "5" become
        ' Unanswered.
        Dim acCommissioned As String = GetNodeText("NULLNS:AC-Inspection-Commissioned", nodeAirCon)
        _certificate.AirConditioningInspection.InspectionState = GetAirConSurveyState(acCommissioned)
    End Sub

    Private Sub LoadCertificateLanguage()
        ' Language-Code is required; only "2" selects Welsh, and every other value selects
        ' English.
        If GetNodeText("CEPC:Language-Code", _nodeReportHeader) = "2" Then
            _certificate.Language = BusinessObjects.DECs.CertificateLanguage.Welsh
        Else
            _certificate.Language = BusinessObjects.DECs.CertificateLanguage.English
        End If
    End Sub

    Private Sub LoadCertificateReason()
        ' SET THE REASON TYPE IF IT EXISTS'
        ' REASON TYPES AVAILIABLE FROM 2015 ONWARDS
        If Not NodeExists("NULLNS:Reason-Type", _nodeDisplayCertificate) Then Return
        ' The presence of this element also makes DetermineVersionNumber return 3. An unknown
        ' reason name falls back to CreatedReason.None inside GetReason.
        Dim xmlReason As String = GetNodeText("NULLNS:Reason-Type", _nodeDisplayCertificate)
        _certificate.CreatedReason = GetReason(xmlReason)
    End Sub

    ''' <summary>
    ''' The section is optional. UFA-1 to UFA-10 are each tried, so gaps are allowed and entries
    ''' numbered above ten are ignored.
    ''' </summary>
    Private Sub LoadUnconditionedFloorAreas()
        Dim ufaRoot As XmlNode = _nodeOperationalRating.SelectSingleNode("NULLNS:OR-Usable-Floor-Area", _nsManager)
        If ufaRoot Is Nothing Then Exit Sub

        For i As Integer = 1 To 10
            LoadSingleUnconditionedFloorArea(i, ufaRoot)
        Next
    End Sub

    Private Sub LoadSingleUnconditionedFloorArea(ByVal index As Integer, ByVal usableFloorAreaNode As XmlNode)
        Dim ufaXpath As String = String.Format("NULLNS:UFA-{0}", index)
        Dim ufaItem As XmlNode = usableFloorAreaNode.SelectSingleNode(ufaXpath, _nsManager)
        If ufaItem Is Nothing Then Return
        If Not NodeExists("NULLNS:Name", ufaItem) Then Return
        If Not NodeExists("NULLNS:Floor-Area", ufaItem) Then Return
        Dim ufa As New BusinessObjects.DECs.UnconditionedFloorArea()
        ufa.Name = GetNodeText("NULLNS:Name", ufaItem)
        ufa.Area = Double.Parse(GetNodeText("NULLNS:Floor-Area", ufaItem), System.Globalization.CultureInfo.InvariantCulture)
        ' An entry with both an empty name and a zero area is dropped, while an empty name with
        ' area 12.5, or a named entry with area 0, is kept. Entries lacking either element were
        ' already skipped above without error.
        If String.IsNullOrEmpty(ufa.Name) And ufa.Area = 0.0 Then Return
        _certificate.UnconditionedFloorAreas.Add(ufa)
    End Sub

    ''' <summary>
    ''' Stores the figures the file states rather than recomputing them. Only the operational rating
    ''' is required, through GetThisAssessmentNode; the other values fall back to 0.0 when their
    ''' section or element is missing or not numeric.
    ''' </summary>
    Private Sub LoadCachedCalculations()
        Dim calculations As New BusinessObjects.DECs.CertificateCalculations()
        Dim nodeAnnual As XmlNode = _nodeDisplayCertificate.SelectSingleNode("NULLNS:DEC-Annual-Energy-Summary", _nsManager)

        calculations.OperationalRating = GetOperationalRating()
        ' GetGrade returns "Z" for an asset-only certificate, whatever the rating.
        calculations.OperationalGrade = GetGrade(calculations.OperationalRating)
        calculations.CompositeElectricityDensity = GetDoubleFromNode("NULLNS:Typical-Electrical-Use", nodeAnnual)
        calculations.CompositeThermalDensity = GetDoubleFromNode("NULLNS:Typical-Thermal-Use", nodeAnnual)
        calculations.TotalElectricalDensity = GetDoubleFromNode("NULLNS:Annual-Energy-Use-Electrical", nodeAnnual)
        calculations.TotalThermalDensity = GetDoubleFromNode("NULLNS:Annual-Energy-Use-Fuel-Thermal", nodeAnnual)
        calculations.TotalRenewableElectricityPercentage = GetDoubleFromNode("NULLNS:Renewables-Electrical", nodeAnnual)
        calculations.TotalRenewableThermalPercentage = GetDoubleFromNode("NULLNS:Renewables-Fuel-Thermal", nodeAnnual)
        ' WORK OUT TOTAL BENCHMARK FLOOR AREAS
        For Each benchmark As BusinessObjects.DECs.Benchmark In _certificate.Benchmarks
            calculations.TotalBenchmarkFloorArea += benchmark.TotalUsableFloorArea
        Next

        ' Selected without a required check because GetOperationalRating above has already thrown
        ' if This-Assessment is missing.
        Dim nodeThisAssessment As XmlNode = _nodeDisplayCertificate.SelectSingleNode("NULLNS:This-Assessment", _nsManager)
        calculations.TotalTCO2Electrical = GetDoubleFromNode("NULLNS:Electricity-CO2", nodeThisAssessment)
        calculations.TotalTCO2Thermal = GetDoubleFromNode("NULLNS:Heating-CO2", nodeThisAssessment)
        calculations.TotalTCO2OSR = GetDoubleFromNode("NULLNS:Renewables-CO2", nodeThisAssessment)

        _certificate.CachedCertificateCalculations = calculations
    End Sub

    ''' <summary>
    ''' Never throws on a missing or unparseable value; returns 0.0 instead. Parsing uses the
    ''' invariant culture.
    ''' </summary>
    Private Function GetDoubleFromNode(ByVal nodeName As String, ByVal parentNode As XmlNode) As Double
        If parentNode Is Nothing OrElse Not NodeExists(nodeName, parentNode) Then
            Return 0.0
        End If

        Dim value As Double = 0.0
        If Not Double.TryParse(GetNodeText(nodeName, parentNode), System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, value) Then
            Return 0.0
        End If

        Return value
    End Function

    ''' <summary>
    ''' The newest marker is tested first: Reason-Type gives 3, otherwise AC-Questionnaire gives 2,
    ''' otherwise 1. A file with both markers is version 3.
    ''' </summary>
    Private Function DetermineVersionNumber() As Integer
        ' NEW STYLE

        If NodeExists("NULLNS:Reason-Type", _nodeDisplayCertificate) Then
            Return 3
        End If

        ' OLD STYLE
        If NodeExists("NULLNS:AC-Questionnaire", _nodeDisplayCertificate) Then
            Return 2
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Two forms are accepted. A full four-two-two digit date is used as given. The short form
    ''' (three letters, a hyphen, then two to four digits) is used only for its shape, and the date
    ''' is derived instead from Valid-Until minus one year plus one day. An end-of-month Valid-Until
    ''' thus gives the first day of the next month a year earlier. Any other text throws
    ''' InvalidOperationException.
    ''' </summary>
    Private Function GetNominatedDate() As DateTime
        Dim nodeThisAssessment As XmlNode = GetThisAssessmentNode()
        Dim nominatedDateText As String = GetNodeText("NULLNS:Nominated-Date", nodeThisAssessment)

        ' New-style date
        If Text.RegularExpressions.Regex.IsMatch(nominatedDateText, STANDARD_DATE_PATTERN) Then
            Return Date.Parse(nominatedDateText)
        ElseIf Text.RegularExpressions.Regex.IsMatch(nominatedDateText, "^[A-Za-z]{3}-\d{2,4}$") Then
            Return GetValidUntilDate().AddYears(-1).AddDays(1)
        End If

        Throw New InvalidOperationException("Invalid nominated date")
    End Function

    ''' <summary>
    ''' Valid-Until is required and must have the full date shape; it is read only when the
    ''' nominated date is in the short form.
    ''' </summary>
    Private Function GetValidUntilDate() As DateTime
        Dim validUntilText As String = GetNodeText("CEPC:Valid-Until", _nodeReportHeader)
        If Not Text.RegularExpressions.Regex.IsMatch(validUntilText, STANDARD_DATE_PATTERN) Then
            Throw New InvalidOperationException("Invalid Valid Until date")
        End If

        Return Date.Parse(validUntilText)
    End Function

    ''' <summary>
    ''' Runs after ImportCertificateData. The rating and grade here are derived the same way as in
    ''' LoadCachedCalculations, so both hold equal values.
    ''' </summary>
    Private Function ImportCertificateRecord() As BusinessObjects.CertificateRecord
        Dim record As New BusinessObjects.CertificateRecord
        record.ReportReferenceNumber = GetReportReferenceNumber()
        ' Every record built by this method gets the Submitted status.
        record.Status = BusinessObjects.CertificateStatus.Submitted
        record.NominatedDate = GetNominatedDate()
        Dim rating As Integer = GetOperationalRating()
        record.OperationalRating = rating
        record.OperationalRatingGrade = GetGrade(rating)
        record.SaveCertificate(_certificate)
        Return record
    End Function

    Private Function GetReportReferenceNumber() As String
        ' Accepts only five hyphen-separated groups of four digits, 24 characters in all.
        ' Surrounding spaces or other separators throw InvalidOperationException.
        Dim rrn As String = GetNodeText("CEPC:RRN", _nodeReportHeader)
        If Not Text.RegularExpressions.Regex.IsMatch(rrn, "^\d{4}-\d{4}-\d{4}-\d{4}-\d{4}$") Then
            Throw New InvalidOperationException("Invalid report reference number")
        End If
        Return rrn
    End Function

    ''' <summary>
    ''' Inspection-Date is required and is read at the start of ImportCertificateData, so a
    ''' malformed value stops the import before any loader runs.
    ''' </summary>
    Private Function GetInspectionDate() As DateTime
        Dim inspectionDateText As String = GetNodeText("CEPC:Inspection-Date", _nodeReportHeader)
        If Not Text.RegularExpressions.Regex.IsMatch(inspectionDateText, STANDARD_DATE_PATTERN) Then
            Throw New InvalidOperationException("Invalid Inspection date")
        End If

        Return Date.Parse(inspectionDateText)
    End Function

    ''' <summary>
    ''' This-Assessment and Energy-Rating are required. The text goes through Integer.Parse in the
    ''' current culture, so a decimal such as "75.5" throws FormatException.
    ''' </summary>
    Private Function GetOperationalRating() As Integer
        Dim nodeThisAssessment As XmlNode = GetThisAssessmentNode()
        Dim ratingText As String = GetNodeText("NULLNS:Energy-Rating", nodeThisAssessment)
        Return Integer.Parse(ratingText)
    End Function

    Private Function GetThisAssessmentNode() As XmlNode
        Dim nodeThisAssessment As XmlNode = _nodeDisplayCertificate.SelectSingleNode("NULLNS:This-Assessment", _nsManager)
        If nodeThisAssessment Is Nothing Then
            Throw New ImportParseException("The file does not contain valid 'This-Assessment' information.")
        End If
        Return nodeThisAssessment
    End Function

#Region "Utility"

    ''' <summary>
    ''' Relies on _nsManager, so paths must use the CEPC or NULLNS prefixes as bound for the current
    ''' layout. An element that exists but is empty still counts as present.
    ''' </summary>
    Private Function NodeExists(ByVal xPath As String, ByVal rootNode As XmlNode) As Boolean
        Return (rootNode.SelectSingleNode(xPath, _nsManager) IsNot Nothing)
    End Function

    ''' <summary>
    ''' Throws ImportParseException naming the path when the element is missing, but returns an
    ''' empty string for an empty element. InnerText joins the text of all descendants, and only the
    ''' first match is used when several exist.
    ''' </summary>
    Private Function GetNodeText(ByVal xPath As String, ByVal rootNode As XmlNode) As String
        Dim targetNode As XmlNode = rootNode.SelectSingleNode(xPath, _nsManager)
        If targetNode Is Nothing Then
            Throw New ImportParseException(String.Format("No data was found for a required item: {0}", xPath))
        End If
        Return targetNode.InnerText
    End Function

    ''' <summary>
    ''' Maps the numeric survey code; any other text, including an empty string, gives Unanswered
    ''' rather than an error.
    ''' </summary>
    Private Shared Function GetAirConSurveyState(ByVal airConSurveyText As String) As BusinessObjects.DECs.AirConditioningInspectionState
        Select Case airConSurveyText
            Case "1"
                Return BusinessObjects.DECs.AirConditioningInspectionState.YesCompleted
            Case "2"
                Return BusinessObjects.DECs.AirConditioningInspectionState.YesCommissioned
            Case "3"
                Return BusinessObjects.DECs.AirConditioningInspectionState.No
            Case "4"
                Return BusinessObjects.DECs.AirConditioningInspectionState.DontKnow
            Case "5"
                Return BusinessObjects.DECs.AirConditioningInspectionState.NotRelevant
            Case Else
                Return BusinessObjects.DECs.AirConditioningInspectionState.Unanswered
        End Select
    End Function

    ''' <summary>
    ''' Codes "1" to "3" map to the output bands, and anything else is Unanswered.
    ''' </summary>
    Private Shared Function GetEstimatedOutputValue(ByVal estimatedText As String) As BusinessObjects.DECs.EstimatedOutputAnswer
        Select Case estimatedText
            Case "1"
                Return BusinessObjects.DECs.EstimatedOutputAnswer.LessThan12kW
            Case "2"
                Return BusinessObjects.DECs.EstimatedOutputAnswer.Between12And250kW
            Case "3"
                Return BusinessObjects.DECs.EstimatedOutputAnswer.GreaterThan250kW
            Case Else
                Return BusinessObjects.DECs.EstimatedOutputAnswer.Unanswered
        End Select
    End Function

    ''' <summary>
    ''' Case-insensitive for the three short codes, so "GAS" gives "Natural Gas"; other names pass
    ''' through with their original case.
    ''' </summary>
    Private Shared Function GetFuelName(ByVal text As String) As String
        Select Case text.ToLower
            Case "gas"
                Return "Natural Gas"
            Case "dh"
                Return "District Heating"
            Case "dc"
                Return "District Cooling"
            Case Else
                Return text
        End Select
    End Function

    ''' <summary>
    ''' Folds two spellings each for electricity and smokeless fuel into one name, so they can match
    ''' a consumption's FuelName; other text is returned unchanged.
    ''' </summary>
    Private Shared Function GetHeatingFuelName(ByVal text As String) As String
        Select Case text.ToLower
            Case "electricity", "grid supplied electricity"
                Return "Electricity"
            Case "smokeless fuel", "smokeless fuel (inc coke)"
                Return "smokeless fuel"
            Case Else
                Return text
        End Select
    End Function

    ''' <summary>
    ''' Accepts the short and long wording in any case; any other text throws ArgumentException.
    ''' </summary>
    Private Shared Function GetOccupancyType(ByVal text As String) As String
        Select Case text.ToLower
            Case "standard", "standard occupancy"
                Return "Standard"
            Case "extended", "extended occupancy"
                Return "Extended"
        End Select

        Throw New ArgumentException("Invalid occupancy type", "text")
    End Function

    ''' <summary>
    ''' Bands are steps of 25 with exclusive upper limits: 25 gives A, 26 gives B, 100 gives D, 101
    ''' gives E, 126 gives F, and 151 or more gives G. A negative rating gives Z, and so does any
    ''' rating on an asset-only certificate.
    ''' </summary>
    Private Function GetGrade(ByVal rating As Integer) As String
        If _certificate.ProduceAssetOnlyCertificate Then Return "Z"
        Select Case rating
            Case Is > 150
                Return "G"
            Case Is > 125
                Return "F"
            Case Is > 100
                Return "E"
            Case Is > 75
                Return "D"
            Case Is > 50
                Return "C"
            Case Is > 25
                Return "B"
            Case Is >= 0
                Return "A"
            Case Else
                Return "Z"
        End Select
    End Function

    ''' <summary>
    ''' Enum.Parse accepts a case-sensitive member name or a number, and a number that names no
    ''' member still parses to that value. An unknown or empty name throws ArgumentException, which
    ''' falls back to NoneMade.
    ''' </summary>
    Private Function GetRelatedPartyDisclosure(ByVal disclosureCode As String) As BusinessObjects.Assessors.RelatedDisclosureType
        Dim disclosure As BusinessObjects.Assessors.RelatedDisclosureType
        Try
            disclosure = CType([Enum].Parse(GetType(BusinessObjects.Assessors.RelatedDisclosureType), disclosureCode), BusinessObjects.Assessors.RelatedDisclosureType)
        Catch ex As ArgumentException
            disclosure = BusinessObjects.Assessors.RelatedDisclosureType.NoneMade
        End Try
        Return disclosure

    End Function

    ''' <summary>
    ''' Parses the same way as GetRelatedPartyDisclosure, with CreatedReason.None as the fallback.
    ''' </summary>
    Private Function GetReason(ByVal reasonCode As String) As BusinessObjects.DECs.CreatedReason
        Dim disclosure As BusinessObjects.DECs.CreatedReason
        Try
            disclosure = CType([Enum].Parse(GetType(BusinessObjects.DECs.CreatedReason), reasonCode), BusinessObjects.DECs.CreatedReason)
        Catch ex As ArgumentException
            disclosure = BusinessObjects.DECs.CreatedReason.None
        End Try
        Return disclosure
    End Function

    ''' <summary>
    ''' Version 3 end dates are moved back one day, and earlier versions keep the parsed date. It
    ''' reads _certificate.Version, so it gives the right result only after SetVersion in
    ''' ImportCertificateData.
    ''' </summary>
    Private Function ParsePeriodEndDate(ByVal oldDate As Date) As Date
        If _certificate.Version < 3 Then Return oldDate
        Return oldDate.AddDays(-1)

    End Function

    ''' <summary>
    ''' Case-insensitive but not trimmed: "TRUE", "Yes" and "1" count as true, while " yes" or "y"
    ''' count as false.
    ''' </summary>
    Private Function IsXMLBooleanTrue(ByVal ratingUnknownText As String) As Boolean
        Dim trueValues As IList(Of String) = New List(Of String)({"true", "1", "yes"})
        Return trueValues.Contains(ratingUnknownText.ToLower)
    End Function

#End Region

End Class
