Imports System.Xml
Imports BrivoZa.EnergyCertificates.DataAccess

Public Class CentralInformationPointTests

    <Fact>
    Public Sub EveryLoaderReadsTheStandInFile()
        ' The DAO reads StandInCip.CipFile, so every expected value below comes from that XML file
        ' and has to change with it.
        Dim dao As New CentralInformationPointXmlDAO(StandInCip.CipFile)

        Dim benchmarks = dao.LoadBenchmarkCategories()
        ' First() ties this assertion to the order in which LoadBenchmarkCategories returns the
        ' categories, while Single() fails if the name is missing or appears twice.
        Assert.Equal("Cultural activities", benchmarks.First().Name)
        Dim hospital = benchmarks.Single(Function(b) b.Name = "Hospital - clinical and research")
        Assert.False(hospital.CanSpecifyOccupancy)
        Assert.True(hospital.CanHaveSpecialUses)
        Assert.Equal(0.19, dao.LoadFuel("natural gas").CarbonIntensity)
        ' LoadDegreeDays gives a lookup keyed by month, written as year-month strings such as
        ' "2025-12".
        Assert.Equal(286.0, dao.LoadDegreeDays("SW1A 1AA")("2025-12"))
        Assert.False(dao.CheckPostCode("ZZ1 1ZZ"))
        Assert.Equal("Stroma Certification Ltd", dao.LoadAccreditationSchemes().Single(Function(s) s.Code = "STRO").Name)
    End Sub

    <Fact>
    Public Sub CheckDatabaseRefusesAMissingFileAndABenchmarkWithoutARequiredElement()
        Assert.True(CentralInformationPointXmlDAO.CheckDatabase(StandInCip.CipFile))

        Dim xml As New XmlDocument()
        xml.Load(StandInCip.CipFile)
        ' Removing the third TypicalTotalCO2Density element leaves one benchmark without it while
        ' every other benchmark stays complete.
        Dim element As XmlNode = xml.GetElementsByTagName("TypicalTotalCO2Density")(2)
        element.ParentNode.RemoveChild(element)
        Dim broken As String = Path.GetTempFileName()
        xml.Save(broken)

        Assert.False(CentralInformationPointXmlDAO.CheckDatabase(broken))
        ' Appending ".missing" names a file that was never created, which is the second case
        ' CheckDatabase must refuse.
        Assert.False(CentralInformationPointXmlDAO.CheckDatabase(broken & ".missing"))
    End Sub

    <Fact>
    Public Sub OnlyAnIsDummyFileElementReadingTrueMarksADummyFile()
        Dim dummy As String = Path.GetTempFileName()
        ' The file holds only Header/IsDummyFile in the CIP namespace, so IsDummyCIP is judged on
        ' that element alone.
        File.WriteAllText(dummy, "<CIP xmlns=""https://epbr.digital.communities.gov.uk/nondomestic/cip""><Header><IsDummyFile>True</IsDummyFile></Header></CIP>")

        Assert.True(CentralInformationPointXmlDAO.IsDummyCIP(dummy))
        Assert.False(CentralInformationPointXmlDAO.IsDummyCIP(StandInCip.CipFile))
    End Sub

End Class
