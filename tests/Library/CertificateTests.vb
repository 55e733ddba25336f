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
