Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess

Public Class CertificateTests

    <Fact>
    Public Sub OfficeRatingAndGradeFollowTheHandCalculation()
        ' London degree days over 2025 are 2021, the standard, so nothing is weather-corrected.
        ' Typical CO2: 95 kWh/m² x 0.55 + 120 kWh/m² x 0.19 = 52.25 + 22.8 = 75.05 kg/m².
        ' Measured CO2: (150000 x 0.19 + 80000 x 0.55) / 1000 m² = (28500 + 44000) / 1000 = 72.5 kg/m².
        ' Rating: 100 x 72.5 / 75.05 = 96.6, so 97, which lies in band D (76 to 100).
        Dim certificate = StandInCip.OfficeCertificate()
        Dim calculations = certificate.GetCertificateCalculations()

        Assert.Equal(2021.0, certificate.DegreeDays.AssessmentDegreeDays)
        Assert.Equal(97, calculations.OperationalRating)
        Assert.Equal("D", calculations.OperationalGrade)
    End Sub

    <Fact>
    Public Sub AHeatingPeriodWithinOneMonthCountsOnlyItsDaysAndAMissingLastMonthIsReported()
        ' London January 2025 has 335 degree days, so 1 to 15 January has 335 x 15/31 = 162.
        Dim certificate = StandInCip.OfficeCertificate()
        certificate.HeatingFuel.PeriodEnd = #1/15/2025#
        certificate.DegreeDays.Update()
        Assert.Equal(162.0, certificate.DegreeDays.HeatingFuelDegreeDays)

        ' The stand-in file ends with December 2026, so January 2027 has no degree days.
        certificate.HeatingFuel.PeriodStart = #1/16/2026#
        certificate.HeatingFuel.PeriodEnd = #1/15/2027#
        Assert.NotNull(DirectCast(certificate.HeatingFuel, System.ComponentModel.IDataErrorInfo)("PeriodStart"))
    End Sub

    <Fact>
    Public Sub ACorrectedHeatingPeriodNoLongerStopsTheCertificate()
        Dim certificate = StandInCip.OfficeCertificate()
        certificate.HeatingFuel.PeriodEnd = #12/31/2026#
        certificate.HeatingFuel.PeriodEnd = #12/31/2025#
        Assert.False(certificate.ProhibitProduction)
    End Sub

    <Fact>
    Public Sub SeparatelyMeteredHeatingElectricityComesOffTheAnnualisedTotal()
        ' 110000 kWh over 400 days is 100375 a year, less 36500 a year of heating gives 63875.
        Dim certificate = StandInCip.OfficeCertificate()
        certificate.ElectricitySeperatelyMeasured = DECs.HeatingElectricityMeasurement.SeperatelyMeasured
        certificate.HeatingFuel.FuelName = "Electricity"
        certificate.HeatingFuel.Consumption = 36500
        Dim general = certificate.Consumptions.Single(Function(f) Not f.IsHeating)
        general.PeriodStart = #11/27/2024#
        general.Consumption = 110000
        Assert.Equal(63875.0, general.ElectricityConsumption)
    End Sub

    <Fact>
    Public Sub AWhollySeparableBuildingStillCalculates()
        Dim certificate = StandInCip.OfficeCertificate()
        certificate.Benchmarks(0).SeperableFloorArea = 1000
        Assert.Equal(0.0, certificate.GetCertificateCalculations().TotalThermalDensity)
    End Sub

    <Fact>
    Public Sub ASavedCertificateLoadsBackEqualAndStillCalculates()
        Dim dao As New CentralInformationPointXmlDAO(StandInCip.CipFile)
        Dim record As New CertificateRecord()
        record.SaveCertificate(StandInCip.OfficeCertificate())
        ' The entry form always edits a loaded copy, which then has its (empty) lists of imported data.
        record.SaveCertificate(record.LoadCertificate(dao))

        Dim loaded = record.LoadCertificate(dao)

        Assert.False(record.RequiresSave(loaded))
        Assert.Equal(97, loaded.GetCertificateCalculations().OperationalRating)
    End Sub

End Class
