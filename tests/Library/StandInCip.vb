Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.DataAccess

''' <summary>The stand-in CIP file, and a certificate built on it as the certificate screens build one.</summary>
Friend Module StandInCip

    ''' <summary>
    ''' The path is fixed when the module is first used, resolved against the test output directory.
    ''' </summary>
    Public ReadOnly Property CipFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CIP.xml")

    ''' <summary>A 1000 m² general office in London heated by gas: 150000 kWh of gas and 80000 kWh of electricity over 2025.</summary>
    Public Function OfficeCertificate() As CertificateData
        Dim dao As New CentralInformationPointXmlDAO(CipFile)
        Dim certificate As New CertificateData(True)
        certificate.CentralInformationPointDAO = dao
        certificate.Site.Name = "Riverside House"
        certificate.Site.Address1 = "12 Mill Lane"
        certificate.Site.Postcode = "SW1A 1AA"
        certificate.Site.Occupier = "Riverside Estates Ltd"
        certificate.Site.InternalEnvironment = "Heating and Natural Ventilation"

        Dim office As New Benchmark(certificate)
        office.Name = "General office"
        ' Single fails unless the file holds exactly one "General office" category.
        office.CIPBenchmark = dao.LoadBenchmarkCategories().Single(Function(b) b.Name = "General office")
        office.Subcategory = "Office"
        ' The area metric comes from the category's own primary floor-area metric, so it always
        ' agrees with the file.
        office.AreaMetric = office.CIPBenchmark.PrimaryFloorAreaMetric
        office.FloorArea = 1000
        certificate.Benchmarks.Add(office)
        certificate.MainBenchmark = office

        ' The heating fuel already exists on a new certificate and is filled in place, while other
        ' fuels are created against the certificate and added to Consumptions.
        Dim gas As FuelData = certificate.HeatingFuel
        gas.FuelName = "Natural Gas"
        gas.PeriodStart = #1/1/2025#
        gas.PeriodEnd = #12/31/2025#
        gas.Consumption = 150000
        Dim electricity As New FuelData(certificate)
        electricity.FuelName = "Electricity"
        electricity.Consumption = 80000
        certificate.Consumptions.Add(electricity)

        ' Update runs after the gas period is set, so the degree days match that period. A test
        ' that later changes the period must call Update again.
        certificate.DegreeDays.Update()
        Return certificate
    End Function

End Module
