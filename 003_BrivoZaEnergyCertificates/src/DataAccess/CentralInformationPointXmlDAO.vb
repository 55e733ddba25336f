' Reads central information point data from an XML document that is loaded once in the constructor
' and then queried with XPath on each call. Every query binds the prefix x to the XmlNamespace
' constant, so only elements in that namespace are found. Postcodes are reduced to their leading
' letters and matched to a numeric area; CheckPostCode tests that area, and LoadDegreeDays uses it
' to pick a degree-day region. The other methods turn fuel, benchmark and accrediting-body
' elements into lists of business objects. The shared helpers CheckDatabase and IsDummyCIP inspect
' a file on disk without needing an instance.
Imports System.Xml
Imports System.Globalization
Imports System.Collections.ObjectModel
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

Namespace DataAccess
    Public Class CentralInformationPointXmlDAO
        Implements ICentralInformationPointDAO

        ''' <summary>
        ''' Holds the whole file in memory for the object's lifetime. No method changes it, so
        ''' results depend only on the loaded content.
        ''' </summary>
        Private _document As New XmlDocument
        Private Const XmlNamespace As String = "https://epbr.digital.communities.gov.uk/nondomestic/cip"


        Public Sub New(ByVal fileName As String)
            ' Clearing the resolver stops the load from fetching external DTDs or entities that
            ' the file refers to.
            _document.XmlResolver = Nothing
            _document.Load(fileName)
        End Sub

        Public Sub New(ByVal cipStream As IO.Stream)
            _document.XmlResolver = Nothing
            _document.Load(cipStream)
        End Sub

        Public Function CheckPostCode(ByVal postCode As String) As Boolean Implements ICentralInformationPointDAO.CheckPostCode
            ' Zero is the not-found result of LoadPostCodeArea, so a postcode whose area element
            ' holds 0 also counts as invalid.
            Dim isValid As Boolean = LoadPostCodeArea(postCode) <> 0
            Return isValid
        End Function

        Private Function LoadPostCodeArea(ByVal postcode As String) As Integer
            If String.IsNullOrEmpty(postcode) Then Return 0
            ' Splitting on any digit keeps the text before the first digit as the first piece. For
            ' example, AB12 3CD gives AB, which is then matched against WeatherLocation.
            Dim weather() As String = System.Text.RegularExpressions.Regex.Split(postcode, "[0-9]")
            Dim postCodeArea As String = weather(0)
            ' The area is placed inside a single-quoted XPath literal below, so text containing an
            ' apostrophe is given the not-found value instead of being put into the query.
            If postCodeArea.Contains("'") Then Return 0

            Dim nsmgr As New XmlNamespaceManager(_document.NameTable)
            nsmgr.AddNamespace("x", XmlNamespace)

            ' Takes the first PostCodeLocation whose WeatherLocation equals the letters exactly,
            ' case included. Its PostCodeArea text must parse as an integer, or Int32.Parse
            ' throws.
            Dim element As XmlNode = _document.SelectSingleNode("/x:CIP/x:PostCodeWeather/x:PostCodeLocation[x:WeatherLocation='" & postCodeArea & "']", nsmgr)
            If element IsNot Nothing Then
                Dim str As String = element.SelectSingleNode("x:PostCodeArea", nsmgr).InnerText
                Return Int32.Parse(str)
            End If
            Return 0
        End Function

        Public Function LoadFuel(ByVal fuelName As String) As CIPFuel Implements ICentralInformationPointDAO.LoadFuel
            ' Searches only the fuels in the file, so the District Heating, District Cooling and
            ' Other entries that LoadFuelNames adds are never returned here; a miss returns
            ' Nothing.
            Dim fuels As Collection(Of CIPFuel) = LoadCIPFuels()
            For Each item As CIPFuel In fuels
                ' The comparison ignores case, so a name that differs only in letter case still
                ' matches.
                If String.Compare(item.Name, fuelName, True) = 0 Then
                    Return item
                End If
            Next
            Return Nothing
        End Function

        Public Function LoadFuelNames(ByVal showAllHeatingFuels As Boolean) As String() Implements ICentralInformationPointDAO.LoadFuelNames
            ' When the flag is False, District Cooling is included as well as District Heating and
            ' Other.
            Dim fuels As Collection(Of CIPFuel) = LoadFuels(showAllHeatingFuels)
            Dim result As New List(Of String)
            For Each item As CIPFuel In fuels
                result.Add(item.Name)
            Next
            Return result.ToArray
        End Function

        Private Function LoadCIPFuels() As Collection(Of CIPFuel)
            Dim nsmgr As New XmlNamespaceManager(_document.NameTable)
            nsmgr.AddNamespace("x", XmlNamespace)

            Dim elements As XmlNodeList = _document.SelectNodes("/x:CIP/x:CarbonIntensities/x:CarbonIntensity", nsmgr)
            Dim result As New Collection(Of CIPFuel)
            For Each element As XmlNode In elements
                Dim cipf As New CIPFuel
                ' A CarbonIntensity element without a Fuel or Value child makes the call throw,
                ' because the InnerText of the missing node is read directly.
                cipf.Name = element.SelectSingleNode("x:Fuel", nsmgr).InnerText
                ' Double.Parse uses the invariant culture, so the decimal separator in the file is
                ' read the same way whatever the machine's settings.
                cipf.CarbonIntensity = Double.Parse(element.SelectSingleNode("x:Value", nsmgr).InnerText, CultureInfo.InvariantCulture)
                result.Add(cipf)
            Next

            Return result
        End Function

        Private Function LoadFuels(ByVal showHeatingFuelsOnly As Boolean) As Collection(Of CIPFuel)
            ' The order is the file's fuels in document order, then District Heating, then
            ' District Cooling when included, then Other. These three added entries are given only
            ' a name.
            Dim result As Collection(Of CIPFuel) = LoadCIPFuels()

            Dim districtHeating As New CIPFuel
            districtHeating.Name = "District Heating"
            result.Add(districtHeating)

            If Not showHeatingFuelsOnly Then
                Dim districtCooling As New CIPFuel
                districtCooling.Name = "District Cooling"
                result.Add(districtCooling)
            End If

            Dim other As New CIPFuel
            other.Name = "Other"
            result.Add(other)

            Return result
        End Function


        Public Function LoadDegreeDays(ByVal postCode As String) As Dictionary(Of String, Double) Implements ICentralInformationPointDAO.LoadDegreeDays
            ' An unrecognised postcode yields area 0, so the lookup below then searches for a
            ' region whose PostCodeArea is 0.
            Dim postCodeArea As Integer = LoadPostCodeArea(postCode)
            Dim nsmgr As New XmlNamespaceManager(_document.NameTable)
            nsmgr.AddNamespace("x", XmlNamespace)

            Dim element As XmlNode = _document.SelectSingleNode("/x:CIP/x:DegreeDayRegions/x:DegreeDayRegion[@PostCodeArea='" & postCodeArea & "']", nsmgr)
            Dim result As New Dictionary(Of String, Double)
            ' When no region matches, the result is an empty dictionary rather than an error.
            If element Is Nothing Then Return result

            Dim heatingYears As XmlNodeList = element.SelectNodes("x:Heating/x:Year", nsmgr)
            For Each heatingYear As XmlNode In heatingYears
                Dim yearStr As String = heatingYear.Attributes("value").InnerText
                Dim months As XmlNodeList = heatingYear.SelectNodes("x:Month", nsmgr)
                For Each month As XmlNode In months
                    Dim monthStr As String = month.Attributes("value").InnerText
                    Dim dayCount As Double = Double.Parse(month.InnerText, CultureInfo.InvariantCulture)
                    ' The year is padded to four digits and the month is left unpadded, so year
                    ' 2009 with month 3 gives the key 2009-3. A year and month repeated within one
                    ' region makes Dictionary.Add throw.
                    Dim key As String = String.Format("{0}-{1}", Int32.Parse(yearStr).ToString("0000"), Int32.Parse(monthStr).ToString)
                    result.Add(key, dayCount)
                Next
            Next

            Return result
        End Function

        Public Function LoadBenchmarkCategories() As IList(Of CIPBenchmark) Implements ICentralInformationPointDAO.LoadBenchmarkCategories
            Dim nsmgr As New XmlNamespaceManager(_document.NameTable)
            nsmgr.AddNamespace("x", XmlNamespace)

            Dim elements As XmlNodeList = _document.SelectNodes("/x:CIP/x:Benchmarks/x:Benchmark", nsmgr)
            Dim result As New List(Of CIPBenchmark)
            For Each benchmark As XmlNode In elements
                Dim b As New CIPBenchmark
                b.Name = benchmark.SelectSingleNode("x:Name", nsmgr).InnerText
                b.PrimaryFloorAreaMetric = benchmark.SelectSingleNode("x:PrimaryMetric", nsmgr).InnerText
                b.SecondaryFloorAreaMetric = benchmark.SelectSingleNode("x:ApprovedAlternateMetric", nsmgr).InnerText
                ' DefaultMultiplier, the two hours-per-year elements and Special1 to Special3 are
                ' optional, and their properties are left untouched when they are absent. The
                ' other elements read here are required, and a missing one makes the call throw.
                Dim dfa As XmlNode = benchmark.SelectSingleNode("x:DefaultMultiplier", nsmgr)
                If dfa IsNot Nothing Then
                    b.SecondaryFloorAreaMultiplier = Double.Parse(dfa.InnerText, CultureInfo.InvariantCulture)
                End If

                ' Benchmark can but not necessarily has the hoursPerYear data setup
                Dim hpy As XmlNode = benchmark.SelectSingleNode("x:BenchmarkHoursPerYear", nsmgr)
                If hpy IsNot Nothing Then
                    b.HoursPerYear = Double.Parse(hpy.InnerText, CultureInfo.InvariantCulture)
                End If

                Dim mh As XmlNode = benchmark.SelectSingleNode("x:MaximumAllowedHoursPerYear", nsmgr)
                If mh IsNot Nothing Then
                    b.MaximumHoursPerYear = Double.Parse(mh.InnerText, CultureInfo.InvariantCulture)
                End If

                b.Category = benchmark.SelectSingleNode("x:Category", nsmgr).InnerText
                b.TypicalElectricityDensity = Double.Parse(benchmark.SelectSingleNode("x:TypicalElectricityEnergyDensity", nsmgr).InnerText, CultureInfo.InvariantCulture)
                b.TypicalThermalDensity = Double.Parse(benchmark.SelectSingleNode("x:TypicalFossilThermalEnergyDensity", nsmgr).InnerText, CultureInfo.InvariantCulture)
                b.TypicalCO2ElectricityDensity = Double.Parse(benchmark.SelectSingleNode("x:TypicalElectricityCO2Density", nsmgr).InnerText, CultureInfo.InvariantCulture)
                b.TypicalCO2ThermalDensity = Double.Parse(benchmark.SelectSingleNode("x:TypicalFossilThermalCO2Density", nsmgr).InnerText, CultureInfo.InvariantCulture)
                b.TypicalCO2TotalDensity = Double.Parse(benchmark.SelectSingleNode("x:TypicalTotalCO2Density", nsmgr).InnerText, CultureInfo.InvariantCulture)
                b.PercentOfProRatedElectricity = Double.Parse(benchmark.SelectSingleNode("x:PercentOfElectricityBenchmarkProRatedToIndex", nsmgr).InnerText, CultureInfo.InvariantCulture)
                b.PercentOfProRatedThermal = Double.Parse(benchmark.SelectSingleNode("x:PercentOfFossilThermalBenchmarkProRatedToIndex", nsmgr).InnerText, CultureInfo.InvariantCulture)
                b.PercentageMaxHoursIncreaseElectricity = Double.Parse(benchmark.SelectSingleNode("x:PercentageIncreaseInElectricityBenchmarkAtMaximumAllowed", nsmgr).InnerText, CultureInfo.InvariantCulture)
                b.PercentageMaxHoursIncreaseThermal = Double.Parse(benchmark.SelectSingleNode("x:PercentageIncreaseInFossilThermalBenchmarkAtMaximumAllowed", nsmgr).InnerText, CultureInfo.InvariantCulture)
                Dim spc1 As XmlNode = benchmark.SelectSingleNode("x:Special1", nsmgr)
                If spc1 IsNot Nothing Then
                    b.SpecialUse1 = spc1.InnerText
                End If
                Dim spc2 As XmlNode = benchmark.SelectSingleNode("x:Special2", nsmgr)
                If spc2 IsNot Nothing Then
                    b.SpecialUse2 = spc2.InnerText
                End If
                Dim spc3 As XmlNode = benchmark.SelectSingleNode("x:Special3", nsmgr)
                If spc3 IsNot Nothing Then
                    b.SpecialUse3 = spc3.InnerText
                End If
                Dim options As XmlNodeList = benchmark.SelectNodes("x:Options/x:Option", nsmgr)
                Dim ops As New List(Of String)
                For Each [option] As XmlNode In options
                    ops.Add([option].InnerText)
                Next
                ' Option names are sorted with the default string comparison before being appended
                ' to Subcategories, so file order is not kept.
                ops.Sort()
                b.Subcategories.AddRange(ops.ToArray)
                result.Add(b)
            Next

            ' Benchmarks are returned sorted by CIPBenchmark's own comparison, not in file order.
            result.Sort()
            Return result
        End Function

        Public Function LoadAccreditationSchemes() As IList(Of AccreditationSchemeItem) Implements ICentralInformationPointDAO.LoadAccreditationSchemes
            Dim nsmgr As New XmlNamespaceManager(_document.NameTable)
            nsmgr.AddNamespace("x", XmlNamespace)

            Dim elements As XmlNodeList = _document.SelectNodes("/x:CIP/x:AccreditingBodies/x:AccreditingBody", nsmgr)
            Dim result As IList(Of AccreditationSchemeItem) = New List(Of AccreditationSchemeItem)
            For Each element As XmlNode In elements
                ' The body's whole text content is used as its name, which is shared by every code
                ' it lists.
                Dim name As String = element.InnerText
                Dim codesAttr As XmlAttribute = element.Attributes("codes")
                If codesAttr IsNot Nothing Then
                    Dim codesStr As String = codesAttr.InnerText
                    ' A body is skipped when its codes attribute is missing or when either the
                    ' codes or the name is blank.
                    If Not (String.IsNullOrWhiteSpace(codesStr) Or String.IsNullOrWhiteSpace(name)) Then
                        ' Each comma-separated code becomes its own item, and the pieces are not
                        ' trimmed. For example, A,B gives A and B, while A, B gives A and a code
                        ' with a leading space.
                        Dim codes() As String = codesStr.Split(New Char() {","c})
                        For Each code As String In codes
                            Dim sch As New AccreditationSchemeItem
                            sch.Code = code
                            sch.Name = name
                            result.Add(sch)
                        Next
                    End If
                End If
            Next

            Return result
        End Function

        ''' <summary>
        ''' Returns False for a missing file, for any exception while loading the file or reading
        ''' benchmarks, and for a file with no Benchmark elements in the expected namespace. It
        ''' returns True only when at least one benchmark is read.
        ''' </summary>
        Public Shared Function CheckDatabase(ByVal filePath As String) As Boolean
            If Not IO.File.Exists(filePath) Then
                Return False
            End If

            Dim result As Boolean = False
            Try
                Dim xml As New XmlDocument()
                xml.XmlResolver = Nothing
                xml.Load(filePath)
                Dim cip As New CentralInformationPointXmlDAO(filePath)
                Dim benchmarks As IList(Of CIPBenchmark) = cip.LoadBenchmarkCategories
                result = benchmarks.Count > 0
            Catch ex As Exception
                Return False
            End Try
            Return result
        End Function

        ''' <summary>
        ''' Check is this is a dummy CIP file by reading control variables in it
        ''' </summary>
        ''' <param name="filePath"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' The dummy CIP file is used only for validating XML files against its schema
        ''' and do not have all data available to perform any calculations
        ''' </remarks>
        Public Shared Function IsDummyCIP(filePath As String) As Boolean
            If Not IO.File.Exists(filePath) Then
                Return False
            End If

            Try
                Dim xml As New XmlDocument()
                xml.XmlResolver = Nothing
                xml.Load(filePath)

                ' local-name() ignores namespaces, so the first IsDummyFile element anywhere in
                ' the document is used, whatever namespace it is in.
                Dim valueNode As XmlNode = xml.SelectSingleNode("//*[local-name()=""IsDummyFile""]")
                If valueNode IsNot Nothing Then
                    ' The comparison is exact and case-sensitive, so only the text True marks a
                    ' dummy file; lowercase true or surrounding whitespace does not.
                    Return valueNode.InnerText = "True"
                Else
                    ' Not found - that's not a dummy file
                    Return False
                End If

            Catch ex As Exception
                ' Any load or parse failure is reported as not a dummy file rather than being
                ' thrown.
                Return False
            End Try
        End Function

    End Class
End Namespace
