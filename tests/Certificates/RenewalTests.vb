Imports System.Xml
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.UI

''' <summary>A certificate carried forward and its previous certificates: what CertificateListForm and PreviousCertificateControl put in a new year's certificate.</summary>
<Collection("Windows Forms")>
Public Class RenewalTests

    ''' <summary>
    ''' This is the CIP reader used for every LoadCertificate call in these tests.
    ''' </summary>
    Private ReadOnly _dao As New CentralInformationPointXmlDAO(StandInCip.CipFile)

    ''' <summary>
    ''' The gas figure sets the certificate's heating consumption, and the nominated date is written
    ''' to both the certificate and the record. Every record belongs to building 5.
    ''' </summary>
    Private Shared Function Submitted(nominated As Date, gas As Double) As CertificateRecord
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        certificate.HeatingFuel.Consumption = gas
        certificate.NominatedDate = nominated
        Dim record As New CertificateRecord() With {.BuildingId = 5, .Status = CertificateStatus.Submitted, .NominatedDate = nominated}
        record.SaveCertificate(certificate)
        Return record
    End Function

    <Fact>
    Public Sub ANewCertificateCarriesTheLatestSubmittedOneAndTheOneBeforeItForward()
        ' This record is the latest by nominated date but is only Completed, so it must not be the
        ' one carried forward.
        Dim unsubmitted As CertificateRecord = Submitted(#1/31/2027#, 1)
        unsubmitted.Status = CertificateStatus.Completed
        Dim list As New ListOfCertificates()
        ' All three records belong to building 5, the building the list is reset for.
        list.ResetCertificateList(FakeDatabase.Create({}, {Submitted(#1/31/2025#, 200000), Submitted(#1/31/2026#, 150000), unsubmitted}, {}), New Building() With {.Id = 5}, _dao)

        ' As CertificateListForm.NewCertificate and CreateCertificateRenewal do on Yes.
        Dim existing As CertificateRecord = list.GetExistingCompletedCertificate()
        Dim renewal As CertificateData = existing.LoadCertificate(_dao)
        ' Asking again with a date one day before the chosen certificate's nominated date gives
        ' the certificate before it, which ChangeToRenewal takes as the older previous data.
        renewal.ChangeToRenewal(list.GetExistingCompletedCertificate(existing.NominatedDate.AddDays(-1)).LoadCertificate(_dao))

        ' The later submitted certificate becomes Certificate1 and the earlier one Certificate2.
        ' The Completed record is skipped.
        Assert.Equal({#1/31/2026#, #1/31/2025#}, {renewal.PreviousData.Certificate1.NominatedDate, renewal.PreviousData.Certificate2.NominatedDate})
        Assert.Equal(97, renewal.PreviousData.Certificate1.OperationalRating)
        ' The earlier certificate used 200000 of gas against 150000, so its rating is above 97.
        Assert.True(renewal.PreviousData.Certificate2.OperationalRating > 97)
        ' The renewal moves the nominated date, and the period end checked below, one year on, and
        ' clears every consumption to 0.
        Assert.Equal(#1/31/2027#, renewal.NominatedDate)
        Assert.Equal({0.0, 0.0}, renewal.Consumptions.Select(Function(f) f.Consumption))
        Assert.Equal(#12/31/2026#, renewal.HeatingFuel.PeriodEnd)
    End Sub

    <Fact>
    Public Sub AnAssetRatingOutOfRangeKeepsThePreviousDataScreenFromPassing()
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        ' A date the pickers can show, as the entry form's KeepUnsetDates keeps one.
        certificate.NominatedDate = Today
        Using form As New System.Windows.Forms.Form(), screen As New PreviousDataEntry() With {.Certificate = certificate}
            form.Controls.Add(screen)
            form.Show()
            ' Ticking the valid-EPC box must enable the asset-rating box.
            DirectCast(screen.Controls.Find("chkValidEPC", True).Single(), System.Windows.Forms.CheckBox).Checked = True
            Dim assetRating As System.Windows.Forms.Control = screen.Controls.Find("txtAssetRating", True).Single()
            Assert.True(assetRating.Enabled)
            assetRating.Text = "1000"
            ' An asset rating of 1000 is out of range, so the screen's validation fails.
            Assert.Equal(ValidationState.Failure, screen.PerformValidation(False, False))
        End Using
    End Sub

    <Fact>
    Public Sub ASummaryFileGivesThePreviousCertificatesFigures()
        Dim document As New XmlDocument()
        document.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Certificates", "Summary.xml"))

        Dim summary As SummaryFileData = New SummaryFileImporter(document).ReadSummaryData()

        Assert.Equal(#1/31/2025#, summary.NominatedDate)
        ' The summary gives the operational rating and the electrical, thermal and OSR CO2 totals
        ' as read from the file.
        Assert.Equal({104.0, 70.0, 31.0, 2.0}, {summary.OperationalRating, summary.TotalTCO2Electrical, summary.TotalTCO2Thermal, summary.TotalTCO2OSR})

        ' Every occurrence of dec-summary in the XML is replaced with cepc, and the importer must
        ' refuse the result with ImportParseException.
        document.LoadXml(document.OuterXml.Replace("dec-summary", "cepc"))
        Assert.Throws(Of ImportParseException)(Function() New SummaryFileImporter(document).ReadSummaryData())
    End Sub

End Class
