Imports System.Xml
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.DataAccess

''' <summary>Import and export of certificates, through the classes ImportManager and CertificateListForm use.</summary>
Public Class ImportExportTests

    ''' <summary>
    ''' LoadCertificate needs this CIP reader to turn a record into certificate data, so every test
    ''' here passes it in.
    ''' </summary>
    Private ReadOnly _dao As New CentralInformationPointXmlDAO(StandInCip.CipFile)

    Public Sub New()
        ' The program settings must point at the CIP file before anything is imported.
        ProgramSettings.UseStandInCip()
    End Sub

    Private Shared Function Sample(name As String) As String
        ' Sample files are read from the Certificates folder beside the test assembly.
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Certificates", name)
    End Function

    <Fact>
    Public Sub LodgementFilesOfEachSchemaImportAsSubmittedCertificates()
        Dim england As CertificateRecord = New FileImporter().CreateCertificateRecord(Sample("Lodgement-cepc.xml"))
        ' The England file yields its report reference, rating and grade on the record, and the
        ' rest only after loading through the CIP reader.
        Dim data As CertificateData = england.LoadCertificate(_dao)
        Assert.Equal({"0000-0000-0000-0000-0001", "97", "D"}, {england.ReportReferenceNumber, england.OperationalRating.ToString(), england.OperationalRatingGrade})
        Assert.Equal(CertificateStatus.Submitted, england.Status)
        Assert.Equal(#1/31/2026#, england.NominatedDate)
        Assert.Equal("Office", data.MainBenchmark.Subcategory)
        Assert.Equal(#12/31/2025#, data.HeatingFuel.PeriodEnd)
        Assert.Equal(RenewableEnergyTypes.Cooling, data.RenewableEnergySources.Single().EnergyType)
        Assert.Equal(EstimatedOutputAnswer.Between12And250kW, data.AirConditioningInspection.EstimatedOutput)
        Assert.Equal(AirConditioningInspectionState.YesCommissioned, data.AirConditioningInspection.InspectionState)

        ' The Northern Ireland file carries electricity heating measured separately, a heat pump
        ' source, a previous certificate and an insurance policy number.
        Dim northernIreland As CertificateData = New FileImporter().CreateCertificateRecord(Sample("Lodgement-cepc-ni.xml")).LoadCertificate(_dao)
        Assert.Equal("Electricity", northernIreland.HeatingFuel.FuelName)
        Assert.Equal(60000.0, northernIreland.HeatingFuel.Consumption)
        Assert.Equal(HeatingElectricityMeasurement.SeperatelyMeasured, northernIreland.ElectricitySeperatelyMeasured)
        Assert.Equal(RenewableEnergyTypes.HeatingHeatPump, northernIreland.RenewableEnergySources.Single().EnergyType)
        Assert.Equal(104, northernIreland.PreviousData.Certificate1.OperationalRating)
        Assert.Equal("PI-42", northernIreland.Assessor.PolicyNumber)

        Dim old As CertificateRecord = New FileImporter().CreateCertificateRecord(Sample("Lodgement-old.xml"))
        ' The older file format loads as version 1, with Welsh language, heating-period alignment
        ' and one separable consumption.
        data = old.LoadCertificate(_dao)
        Assert.Equal(#1/1/2025#, old.NominatedDate)
        Assert.Equal(1, data.Version)
        Assert.Equal(CertificateLanguage.Welsh, data.Language)
        Assert.Equal(PeriodAlignment.EndOfHeatingPeriod, data.AssessmentPeriodAlignment)
        Assert.Equal(3000.0, data.MainBenchmark.SeperableConsumptions.Single().Consumption)
        Assert.Equal({"Solar thermal", "Heating"}, {data.RenewableEnergySources.Single().Name, data.RenewableEnergySources.Single().EnergyType.ToString()})
    End Sub

    <Fact>
    Public Sub ALodgementFileWithMoreThanFiveBenchmarksIsRefused()
        Dim document As New XmlDocument()
        document.Load(Sample("Lodgement-cepc.xml"))
        Dim benchmark As XmlNode = document.GetElementsByTagName("Benchmark")(0)
        For i As Integer = 1 To 5
            ' Five clones of the first Benchmark are appended to its parent, so the file holds at
            ' least six benchmarks.
            benchmark.ParentNode.AppendChild(benchmark.Clone())
        Next
        ' GetTempFileName creates an empty file, which Save then overwrites.
        Dim file As String = Path.GetTempFileName()
        document.Save(file)

        Assert.Throws(Of TooManyBenchmarksException)(Function() New FileImporter().CreateCertificateRecord(file))
    End Sub

    <Fact>
    Public Sub TheProgramsLodgementFileImportsBackWithTheSameCodedAnswers()
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        certificate.ElectricitySeperatelyMeasured = HeatingElectricityMeasurement.SeperatelyMeasured
        ' One source is added for every value of the enum, so the round trip checks every energy
        ' type's code.
        For Each type As RenewableEnergyTypes In [Enum].GetValues(GetType(RenewableEnergyTypes))
            certificate.RenewableEnergySources.Add(New RenewableEnergySource(certificate) With {.Name = type.ToString(), .EnergyType = type,
                .PeriodStart = #1/1/2025#, .PeriodEnd = #12/31/2025#, .GeneratedkWh = 100})
        Next
        Dim file As String = Path.GetTempFileName()
        ' The program's own lodgement XML is written with a report reference set, then read back
        ' by the importer.
        Call New CertificateXmlTransform() With {.Certificate = certificate, .ReportReferenceNumber = "0000-0000-0000-0000-0009"}.GetXmlDocument(False).Save(file)

        Dim imported As CertificateData = New FileImporter().CreateCertificateRecord(file).LoadCertificate(_dao)

        Assert.Equal(HeatingElectricityMeasurement.SeperatelyMeasured, imported.ElectricitySeperatelyMeasured)
        ' The energy types must come back in the same order they were added.
        Assert.Equal(certificate.RenewableEnergySources.Select(Function(s) s.EnergyType), imported.RenewableEnergySources.Select(Function(s) s.EnergyType))
    End Sub

    <Fact>
    Public Sub AnExportedCertificateImportsBackEqual()
        Dim record As New CertificateRecord() With {.Status = CertificateStatus.Completed, .OperationalRating = 97, .OperationalRatingGrade = "D", .NominatedDate = #1/31/2026#}
        record.SaveCertificate(StandInCip.OfficeCertificate())
        ' The record is saved again from what LoadCertificate gives back, so it holds the same
        ' form that an import later loads. The RequiresSave check below compares against that.
        record.SaveCertificate(record.LoadCertificate(_dao))
        Dim file As String = Path.GetTempFileName()
        Dim imported As CertificateRecord
        Dim machineCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' Exported on a machine that writes dates day first and imported on one that reads them month first.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
            Call New FileExporter().ExportCertificateRecord(record, file)
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            imported = New FileImporter().CreateCertificateRecord(file)
        Finally
            ' The culture is restored in Finally, so later tests run in the machine's culture even
            ' if the export or import throws.
            Threading.Thread.CurrentThread.CurrentCulture = machineCulture
        End Try

        ' The date is formatted as yyyy-MM-dd, so the comparison does not depend on the culture in
        ' force.
        Assert.Equal({"Completed", "97", "D", "2026-01-31"}, {imported.Status.ToString(), imported.OperationalRating.ToString(), imported.OperationalRatingGrade, imported.NominatedDate.ToString("yyyy-MM-dd")})
        ' RequiresSave is False only when the imported data matches what the record holds.
        Assert.False(record.RequiresSave(imported.LoadCertificate(_dao)))
    End Sub

    <Fact>
    Public Sub ALodgementFileWhoseMainHeatingFuelHasNoConsumptionStillLoads()
        Dim changed As String = Path.GetTempFileName()
        ' Only the main heating fuel name is changed, to a fuel that has no consumption in the
        ' file.
        File.WriteAllText(changed, File.ReadAllText(Sample("Lodgement-cepc.xml")).Replace("<Main-Heating-Fuel>Natural Gas<", "<Main-Heating-Fuel>Oil<"))
        Dim data As CertificateData = New FileImporter().CreateCertificateRecord(changed).LoadCertificate(_dao)
        ' Loading still succeeds, and the certificate simply has no heating fuel.
        Assert.Null(data.HeatingFuel)
    End Sub

End Class
