Imports System.Reflection
Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.UI

''' <summary>
''' Certificate entry on a private copy of the stand-in database that the program uses as its
''' own: the entry form and its screens, the list form, the meter-data dialog and the preview, driven as the
''' user drives them.
''' </summary>
<Collection("Windows Forms")>
Public Class CertificateEntryTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test works on its own copy
    ''' of the database, which Dispose releases at the end.
    ''' </summary>
    Private ReadOnly _database As New EnergyManagerCopy()
    ''' <summary>
    ''' The Add in the constructor fills in its Id. Every certificate record these tests store or
    ''' load hangs off that Id.
    ''' </summary>
    Private ReadOnly _building As New Building With {.SiteId = 1, .Name = "Main block"}
    ''' <summary>
    ''' This is the CIP reader handed to the certificate list when it is reset, so the list sees the
    ''' same CIP file that the program settings point at.
    ''' </summary>
    Private ReadOnly _cip As New CentralInformationPointXmlDAO(StandInCip.CipFile)

    ''' <summary>
    ''' The order matters. Settings are pointed at the CIP file and the program's database is
    ''' swapped for the copy before the building is added, so the form and list code that runs later
    ''' finds the building in the database it reads.
    ''' </summary>
    Public Sub New()
        ProgramSettings.UseStandInCip()
        UseAsProgramDatabase(_database.Program)
        _database.Dao.Buildings.Add(_building)
    End Sub

    Private Shared Sub UseAsProgramDatabase(database As Database)
        ' Reflection writes the shared private field _defaultDatabase on Database, so whatever in
        ' the program reads that field gets the given database. Calling it again, as the delete
        ' test does, replaces the previous value.
        GetType(Database).GetField("_defaultDatabase", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, database)
    End Sub

    ''' <summary>The England sample lodgement file, imported and stored as ImportManager stores it.</summary>
    Private Function StoredSubmittedCertificate() As CertificateRecord
        ' The importer builds a record from the sample file. The import tests show it arrives as
        ' Submitted with rating 97 and grade D. Its BuildingId must be set before Add, or
        ' LoadCertificateRecords for _building would not return it.
        Dim record As CertificateRecord = New FileImporter().CreateCertificateRecord(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Certificates", "Lodgement-cepc.xml"))
        record.BuildingId = _building.Id
        _database.Dao.Certificates.Add(record)
        Return record
    End Function

    Private Function Stored() As CertificateRecord
        ' Single throws on zero or several records, so each call also checks that exactly one
        ' certificate is stored. Each call reloads from the database, so assertions see what was
        ' saved rather than the in-memory record.
        Return _database.Dao.Certificates.LoadCertificateRecords(_building.Id).Single()
    End Function

    <Fact>
    Public Sub UnlockingSavesACompletedCertificateAndAFailingOneIsSavedInProgressWithoutRating()
        Dim form As New CertificateEntryForm()
        form.EditExistingCertificate(StoredSubmittedCertificate())
        form.Show()
        ' Pumping messages once after Show lets the form finish the work queued by showing it
        ' before the unlock is called.
        Application.DoEvents()

        form.UnlockCertificate()
        ' After unlocking, the stored record keeps the imported rating and grade but becomes
        ' Completed with an empty report reference.
        Assert.Equal({"Completed", "97", "D", ""}, {Stored().Status.ToString(), Stored().OperationalRating.ToString(), Stored().OperationalRatingGrade, Stored().ReportReferenceNumber})

        DirectCast(form.Controls.Find("btnNext", True).Single(), Button).PerformClick()
        Dim postcode As TextBox = DirectCast(form.Controls.Find("txtPostcode", True).Single(), TextBox)
        postcode.Text = ""
        ' WriteValue pushes the empty text into the bound data at once instead of waiting for
        ' validation, so SaveChanges sees the missing postcode.
        postcode.DataBindings("Text").WriteValue()
        form.SaveChanges()
        ' With the postcode gone, the save still goes through, but as InProgress with rating 0 and
        ' no grade.
        Assert.Equal({"InProgress", "0", ""}, {Stored().Status.ToString(), Stored().OperationalRating.ToString(), Stored().OperationalRatingGrade})
        form.Dispose()
    End Sub

    <Fact>
    Public Sub DeletingNeedsTwoYesAnswersAndAnOfflineLockedCertificateIsRefused()
        StoredSubmittedCertificate()
        Dim list As New CertificateListForm()
        ' Dialogs is given this map from dialog title to the button that answers it. The first
        ' delete is turned down at the confirmation, so the record must survive that attempt.
        Dim replies As New Dictionary(Of String, String) From {{"Delete Certificate", "Yes"}, {"Confirm Delete", "No"}}
        Using answers As New Dialogs(replies)
            SelectOnlyCertificate(list)
            list.DeleteCertificate()
            ' The same dictionary object is still held by Dialogs, so changing the entry in place
            ' makes the second attempt confirm.
            replies("Confirm Delete") = "Yes"
            list.DeleteCertificate()
            ' Both attempts ask both questions, so four titles are recorded in this order. The
            ' list being empty afterwards shows that only the confirmed attempt deleted.
            Assert.Equal({"Delete Certificate", "Confirm Delete", "Delete Certificate", "Confirm Delete"}, answers.Titles)
            Assert.Empty(_database.Dao.Certificates.LoadCertificateRecords(_building.Id))

            StoredSubmittedCertificate()
            _database.Program.AddOfflineTable()
            _database.Program.AddOfflineData()
            ' A fresh Database object on the same file becomes the program database once the
            ' offline table and data exist, and the list is reset against it.
            UseAsProgramDatabase(New Database(_database.File, DatabaseType.Access))
            SelectOnlyCertificate(list)
            list.DeleteCertificate()
            ' The third attempt is refused with a Cannot Delete dialog, and the one stored record
            ' stays.
            Assert.Equal("Cannot Delete", answers.Titles.Last())
            Assert.Single(_database.Dao.Certificates.LoadCertificateRecords(_building.Id))
        End Using
        list.Dispose()
    End Sub

    Private Sub SelectOnlyCertificate(list As CertificateListForm)
        ' The certificate list control is found inside the form and reloaded for _building. The
        ' delete test relies on the single stored record being the row it acts on.
        DirectCast(list.Controls.Find("ucListOfCertificates", True).Single(), ListOfCertificates).ResetCertificateList(_database.Dao, _building, _cip)
    End Sub

    <Fact>
    Public Sub TheAreaMetricPickedOnTheFloorAreasScreenIsStored()
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        ' With the metric cleared, the value checked below can only have come from the combo box
        ' pick.
        certificate.Benchmarks(0).AreaMetric = String.Empty
        Using form As New Form(), screen As New FloorAreaEntry()
            form.Controls.Add(screen)
            form.Show()
            screen.Certificate = certificate
            ' The combo box sits inside the floor-area user control, so it is found in two steps.
            DirectCast(screen.Controls.Find("ucFloorArea1", True).Single().Controls.Find("cmbAreaMetric", True).Single(), ComboBox).SelectedItem = "Net lettable area (NLA)"

            Assert.Equal("Net lettable area (NLA)", certificate.Benchmarks(0).AreaMetric)
            ' Once a metric is chosen, the screen validates as Success with both flags False.
            Assert.Equal(ValidationState.Success, screen.PerformValidation(False, False))
        End Using
    End Sub

    <Fact>
    Public Sub WhatTheScreensWorkOutFromATypedValueShowsOnceTheBoxIsLeft()
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        ' Policy dates a picker can show: the entry form's KeepUnsetDates is not on a plain form.
        certificate.Assessor.PolicyEffectiveDate = Today
        ' The expiry date is set to the same day, for the same reason given in the comment above.
        certificate.Assessor.PolicyExpiryDate = Today
        ' The assessor and separable-use screens get the certificate through their initializers.
        ' The floor-area screen gets it through its property after Show, as the floor-area test
        ' also does.
        Using form As New Form(), assessor As New AssessorDetails() With {.Certificate = certificate}, areas As New FloorAreaEntry(), separable As New SpecialUsesEntry() With {.Certificate = certificate}
            form.Controls.AddRange(New Control() {assessor, areas, separable})
            assessor.UpdateBindings()
            form.Show()
            areas.Certificate = certificate
            separable.UpdateBindings()
            Dim floorArea As Control = areas.Controls.Find("ucFloorArea1", True).Single()
            Dim electricity As Control = separable.Controls.Find("ucElectricity", True).Single()
            ' Both boxes are ticked so that the separable electricity entry, and the consumption
            ' box inside it, apply before anything is typed.
            DirectCast(separable.Controls.Find("chkHasSeperable", True).Single(), CheckBox).Checked = True
            DirectCast(electricity.Controls.Find("chkHasFuel", True).Single(), CheckBox).Checked = True

            TypeAndLeave(assessor, "mtbAssessorNumber", "STRO123456")
            TypeAndLeave(floorArea, "txtFloorArea", "500")
            TypeAndLeave(electricity, "txtConsumption", "3200")

            ' The fuel error provider is not public, so reflection reads the non-public instance
            ' property by name.
            Dim errors As ErrorProvider = electricity.GetType().GetProperty("epFuelErrors", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(electricity)
            ' A recognised assessor number fills in the accreditation body. The floor area of 500
            ' reaches the total, parsed with CDbl and printed again so that a formatted "500.00"
            ' still compares as "500". A typed consumption of 3200 leaves the estimate checkbox
            ' with no error text.
            Assert.Equal({"Stroma Certification Ltd", "500", ""},
                         {assessor.Controls.Find("txtAccreditationBody", True).Single().Text, CDbl(floorArea.Controls.Find("txtTotalFloorArea", True).Single().Text).ToString(),
                          errors.GetError(electricity.Controls.Find("chkIsEstimate", True).Single())})
        End Using
    End Sub

    <Fact>
    Public Sub TickingProfessionalIndemnityInsuranceEnablesItsFields()
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        certificate.Assessor.PolicyEffectiveDate = Today
        ' Both policy dates are set to a day the date pickers can show, since this plain form has
        ' no KeepUnsetDates.
        certificate.Assessor.PolicyExpiryDate = Today
        Using form As New Form(), assessor As New AssessorDetails() With {.Certificate = certificate}
            form.Controls.Add(assessor)
            assessor.UpdateBindings()
            form.Show()
            DirectCast(assessor.Controls.Find("chkHasInsurance", True).Single(), CheckBox).Checked = True
            ' Ticking the insurance box must enable the whole insurance panel.
            Assert.True(assessor.Controls.Find("pnlInsurance", True).Single().Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AnsweringNoToAirConditioningClosesTheInspectionQuestion()
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        With certificate.AirConditioningInspection
            .HasAirConditioning = YesNoAnswer.Yes
            .IsTotalOutputKnown = YesNoAnswer.No
            ' The answers are set up so that the inspection question is open before the air
            ' conditioning answer is changed: air conditioning Yes, total output not known, and an
            ' estimated output band given.
            .EstimatedOutput = EstimatedOutputAnswer.Between12And250kW
        End With
        Using form As New Form(), screen As New AirConditioningEntry() With {.Certificate = certificate}
            form.Controls.Add(screen)
            form.Show()
            screen.UpdateBindings()
            ' Index 1 is picked as the No answer. After that, the commissioned-report combo box
            ' must be disabled.
            DirectCast(screen.Controls.Find("cmbHasAirCon", True).Single(), ComboBox).SelectedIndex = 1
            Assert.False(screen.Controls.Find("cmbHasReportBeenCommissioned", True).Single().Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ConsumptionDataShowsTheImportedPeriodOnceGetDataCloses()
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        ' The screen first binds to an earlier end date, so the assertion shows that rebinding
        ' picks up the changed value rather than the first one.
        certificate.HeatingFuel.PeriodEnd = #12/30/2025#
        Using form As New Form(), screen As New ConsumptionDataEntry()
            form.Controls.Add(screen)
            form.Show()
            screen.Certificate = certificate
            ' The end that Get Data's FuelData.Replace stores, then shown again as btnImport_Click does.
            certificate.HeatingFuel.PeriodEnd = #12/31/2025#
            screen.UpdateBindings()
            Dim gas As Control = screen.Controls.Find("ucGas", True).Single()
            ' The end picker is expected to show the day after the stored period end.
            Assert.Equal(#1/1/2026#, DirectCast(gas.Controls.Find("dtpEndDate", True).Single(), DateTimePicker).Value)
        End Using
    End Sub

    ''' <summary>Types into the box and moves on, as Tab or a click elsewhere does.</summary>
    Private Shared Sub TypeAndLeave(screen As Control, box As String, text As String)
        Dim typed As Control = screen.Controls.Find(box, True).Single()
        ' Focus is given first so that moving on afterwards is a real focus change, which raises
        ' the box's Leave and validation events.
        typed.Focus()
        typed.Text = text
        ' The arguments move forward through tab stops, looking into nested controls and wrapping
        ' at the end, as Tab does. This focus change is what makes the screen work out values from
        ' the typed text.
        screen.SelectNextControl(typed, True, True, True, True)
    End Sub

    <Fact>
    Public Sub ANewCertificatesSiteDetailsKeepItsOneHeatingFuel()
        Dim certificate As New CertificateData(True) With {.CentralInformationPointDAO = _cip}
        Using form As New Form(), screen As New SiteDetails()
            form.Controls.Add(screen)
            form.Show()
            screen.Certificate = certificate
            ' Natural Gas is picked as the heating fuel before the screen is shown again.
            DirectCast(screen.Controls.Find("cmbHeatingFuel", True).Single(), ComboBox).SelectedItem = "Natural Gas"
            ' Shown again, as Next and the menu do.
            screen.Certificate = certificate
        End Using

        ' This runs after the Using block on the certificate object itself. Exactly one heating
        ' consumption, Natural Gas, must remain.
        Assert.Equal({"Natural Gas"}, certificate.Consumptions.Where(Function(f) f.IsHeating).Select(Function(f) f.FuelName))
    End Sub

    <Fact>
    Public Sub MeterReadingsAreOfferedWithTheBestYearTickedAndReplaceOrMergeIntoTheFuel()
        Dim certificate As CertificateData = StandInCip.OfficeCertificate()
        ' Single requires that the building's data sets in the copy include exactly one Gas set.
        Dim gas As New ImportedData() With {.DataSet = _database.Dao.DataSets.LoadDataSets(_building.Id).Single(Function(d) d.Utility = "Gas")}
        Using dialog As New SelectConsumptions() With {.ImportedData = gas, .Certificate = certificate}
            dialog.Show()
            ' Messages are pumped so the dialog's load runs and the readings are offered before OK
            ' is clicked.
            Application.DoEvents()
            DirectCast(dialog.Controls.Find("btnOk", True).Single(), Button).PerformClick()
        End Using

        ' Once OK is clicked, the imported data spans one whole calendar year.
        Assert.Equal({#1/1/2025#, #12/31/2025#}, {gas.CalculateStartDate(), gas.CalculateEndDate()})
        ' As DataSetsForCertificate does for two accounts of one utility: the first replaces, the next is added to it.
        certificate.HeatingFuel.Replace(gas)
        ' Replace sets the fuel's consumption to the imported total of 241800.
        Assert.Equal(241800.0, certificate.HeatingFuel.Consumption)
        certificate.HeatingFuel.Merge(gas)
        ' Merging the same data adds its total again: 241800 + 241800 = 483600.
        Assert.Equal(483600.0, certificate.HeatingFuel.Consumption)
    End Sub

    <Fact>
    Public Sub TheTechnicalTablePreviewShowsItsPage()
        Dim table As New DraftTechnicalTable()
        table.Certificate = StandInCip.OfficeCertificate()
        ' The table is generated with an empty string before it is handed to the preview.
        table.Generate(String.Empty)
        ' Without a printer (stubs/printer/setup.sh) the preview control says so in a message box and shows no page.
        Using answers As New Dialogs(New Dictionary(Of String, String)), preview As New PreviewDocument() With {.Document = table}
            preview.Show()
            Dim label As ToolStripItem = DirectCast(preview.Controls.Find("tsPreview", True).Single(), ToolStrip).Items("tslblPageNum")
            Dim waited As Stopwatch = Stopwatch.StartNew()
            ' Messages are pumped until the page label reads "Page 1 of 1", a dialog is recorded,
            ' or 30 seconds pass, so a failure cannot hang the run.
            While label.Text <> "Page 1 of 1" AndAlso answers.Titles.Count = 0 AndAlso waited.Elapsed.TotalSeconds < 30
                Application.DoEvents()
            End While
            ' No titles are checked first, so a dialog shown instead of the page fails on this
            ' assertion rather than on the label.
            Assert.Empty(answers.Titles)
            Assert.Equal("Page 1 of 1", label.Text)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The database copy is released after each test.
        _database.Dispose()
    End Sub

End Class
