Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

''' <summary>The advisory report entry form, its screens and what it stores, previews and generates.</summary>
<Collection("Windows Forms")>
Public Class AdvisoryReportTests

    ''' <summary>
    ''' Opens a finished report, changes the internal environment and third fuel on their screens,
    ''' and saves. It then checks both choices in the stored data. The stored record is reopened and
    ''' saved with no edits, and the test expects byte-equal saved data, a Completed status where
    ''' the record was created InProgress, and every question answer intact.
    ''' </summary>
    <Fact>
    Public Sub WhatIsChosenOnTheScreensIsStoredAndAReportSavedAndOpenedAgainIsStoredUnchanged()
        Using entry As New ReportEntry()
            entry.Edit(entry.CompletedReport())
            ' Reach clicks Next from the first screen until this screen is shown. Index 0 of this
            ' box is expected to store "Air Conditioning", as the assertion below checks.
            DirectCast(entry.Reach(Of AdvisorySiteDetails)().Controls.Find("cmbInternalEnvironment", True).Single(), ComboBox).SelectedIndex = 0
            DirectCast(entry.Reach(Of SummaryInformationEntry)().Controls.Find("cmbFuel3", True).Single(), ComboBox).SelectedItem = "LPG"
            entry.Click("btnSave")
            Dim first As AdvisoryReportRecord = entry.Stored()
            Dim chosen As AdvisoryReportData = first.LoadAdvisoryReport(Nothing)
            Assert.Equal({"Air Conditioning", "LPG"}, {chosen.Site.InternalEnvironment, chosen.SummaryData.Fuel3})
            ' Edit replaces Form with a new window, and ReportEntry.Dispose only disposes the
            ' current one, so the first window is disposed here or it would stay open.
            entry.Form.Dispose()

            entry.Edit(first)
            entry.Click("btnSave")
            Dim second As AdvisoryReportRecord = entry.Stored()

            Assert.Equal(CertificateStatus.Completed, second.Status)
            ' An open-and-save round trip with no edits must reproduce the stored data exactly.
            ' Any field that the form loads and writes back differently fails here.
            Assert.Equal(first.SavedReportData, second.SavedReportData)
            Dim reloaded As AdvisoryReportData = second.LoadAdvisoryReport(Nothing)
            ' The answers are flattened in question order and match CompletedReport's list split
            ' on spaces. Radio-button answers keep their "/yes", "/no" or "/dontknow" suffix, and
            ' a multi-answer question such as 0006 contributes one item per answer.
            Assert.Equal({"0001-002", "0002-001", "0003-002", "0004-001/yes", "0004-002/no", "0004-003/dontknow", "0005-003", "0006-001", "0006-003", "0009-003",
                          "0010-003", "0011-001", "0012-002", "0013-002", "0013-004", "0014-001"}, reloaded.Questions.SelectMany(Function(q) q.SelectedAnswers))
        End Using
    End Sub

    <Fact>
    Public Sub AnswersSwitchTheSectionsAndQuestionsTheyEnableOnAndOffAndOnlyAnswersSwitchedOnAreStored()
        Using entry As New ReportEntry()
            entry.Edit(entry.CompletedReport())
            entry.Section("Assessment")
            Dim partsInspected As Control = entry.Question(Of ComboBoxQuestion)("0002")
            Assert.True(partsInspected.Enabled)
            ' Choosing answer 0001-001 must disable question 0002, which was enabled with the
            ' report's own answer 0001-002.
            Choose(entry.Question(Of ComboBoxQuestion)("0001"), "0001-001")
            Assert.False(partsInspected.Enabled)

            entry.Section("Building services")
            Dim services As RadioButtonQuestion = entry.Question(Of RadioButtonQuestion)("0004")
            Assert.Equal({True, False}, {entry.NavItem("Heating").Enabled, entry.NavItem("Air conditioning").Enabled})
            ' These answers flip the progress bar: Heating becomes disabled and Air conditioning
            ' enabled. Setting 0004-002 back to Don't know then disables Air conditioning again.
            Tick(services, "0004-002", "rbYes")
            Tick(services, "0004-001", "rbNo")
            Assert.Equal({False, True}, {entry.NavItem("Heating").Enabled, entry.NavItem("Air conditioning").Enabled})
            Tick(services, "0004-002", "rbDontKnow")
            Assert.False(entry.NavItem("Air conditioning").Enabled)

            entry.Section("Building fabric and renewables")
            Dim roofStrength As Control = entry.Question(Of ComboBoxQuestion)("0014")
            Dim fabric As ListBox = entry.Question(Of MultiSelectListQuestion)("0013").Controls.Find("lbAnswers", True).Single()
            ' Deselecting the fourth item of question 0013 disables question 0014, and selecting
            ' it again re-enables it. The item is left deselected, so 0014 should be off when
            ' saving.
            fabric.SetSelected(3, False)
            Assert.False(roofStrength.Enabled)
            fabric.SetSelected(3, True)
            Assert.True(roofStrength.Enabled)
            fabric.SetSelected(3, False)
            ' The recommendation screen is passed before Save, so the stored report reflects
            ' answers and recommendations after every section switch above.
            entry.Reach(Of SelectRecommendations)()
            entry.Click("btnSave")

            Dim stored As AdvisoryReportData = entry.Stored().LoadAdvisoryReport(Nothing)
            ' Of the original answered questions, 0002 and 0014 drop out because they were
            ' disabled. 0005, 0006 and 0009 drop out with the section that was switched off. 0004
            ' stays because its section remains on.
            Assert.Equal({"0001", "0003", "0004", "0010", "0011", "0012", "0013"}, stored.Questions.Where(Function(q) q.SelectedAnswers.Count > 0).Select(Function(q) q.QuestionReference))
            ' The heating answers that offered the chosen short payback recommendation are gone, and so is the recommendation.
            Assert.Empty(stored.ShortTermRecommendations)
        End Using
    End Sub

    <Fact>
    Public Sub AutoPickTakesTheLongestPaybacksUpToEachGroupsLimitAndAddRefusesMore()
        Using entry As New ReportEntry(), dialogs As New Dialogs(New Dictionary(Of String, String))
            entry.Edit(entry.CompletedReport())
            Dim screen As SelectRecommendations = entry.Reach(Of SelectRecommendations)()
            ' Twenty more recommendations in each group, all offered by the manual lighting switches answer.
            Dim offering = screen.CIPData.Sections.SelectMany(Function(s) s.Questions).SelectMany(Function(q) q.Answers).Single(Function(a) a.Reference = "0011-001")
            ' Sixty extra recommendations, twenty per payback band. Years 0–19 get years Mod 4 (0
            ' to 3), years 20–39 get 4 + years Mod 4 (4 to 7), and years 40–59 get the value
            ' itself. For example, years 25 gives 5 and years 42 gives 42.
            For years As Integer = 0 To 59
                screen.CIPData.Recommendations.Add(New CIPRecommendation() With {.Reference = "X" & years, .Text = "Extra " & years, .PaybackYears = If(years < 20, years Mod 4, If(years < 40, 4 + years Mod 4, years))})
                ' Answer 0011-001 is among the completed report's selected answers, so adding each
                ' code to it makes every extra recommendation available.
                offering.RecommendationCodes.Add("X" & years)
            Next
            ' ReportEntry.Navigate jumps straight to the first recommendation screen through the
            ' progress bar; the loop below then moves on with Next.
            entry.Navigate("Short Payback Recommendations")

            For Each group In {(PaybackGroup.ShortTerm, 15), (PaybackGroup.MediumTerm, 10), (PaybackGroup.LongTerm, 5)}
                screen = entry.Reach(Of SelectRecommendations)(Function(r) r.Payback = group.Item1)
                ' Auto fills the group up to its limit. Add then tries one more, which the program
                ' refuses with an "Unable to add" message box; Dialogs answers it with OK because
                ' no reply is given for that title.
                entry.Click("btnAuto")
                entry.Click("btnAdd")
                Dim chosen = {screen.Report.ShortTermRecommendations, screen.Report.MediumTermRecommendations, screen.Report.LongTermRecommendations}(group.Item1)
                Dim offered = screen.CIPData.GetAvailableRecommendations(entry.Form.GetCurrentResponses(), group.Item1)
                Assert.Equal(group.Item2, chosen.Count)
                ' The shortest chosen payback must be at least the longest payback left unchosen.
                ' For example, a group offering 40 to 59 with a limit of 5 chooses 55–59, leaving
                ' 54 as the highest.
                Assert.True(chosen.Min(Function(r) r.PaybackYears) >= offered.Where(Function(r) Not chosen.Any(Function(c) c.Reference = r.Reference)).Max(Function(r) r.PaybackYears))
            Next
            Assert.Equal({"Unable to add", "Unable to add", "Unable to add"}, dialogs.Titles)
        End Using
    End Sub

    <Fact>
    Public Sub ANewReportCopiedFromTheSelectedDecTakesItsSiteFloorAreaRenewablesSeparablesAndTopThreeFuels()
        Using entry As New ReportEntry(), buildings As New BuildingListForm(), certificates As New CertificateListForm()
            ' The certificate gets one renewable source, one separable electricity use and two
            ' more consumptions, LPG and then Oil, after its existing ones.
            Dim dec = StandInCip.OfficeCertificate()
            dec.Assessor.Name = "Ann Assessor"
            dec.NominatedDate = #2/1/2026#
            dec.RenewableEnergySources.Add(New DECs.RenewableEnergySource(dec) With {.Name = "PV", .EnergyType = DECs.RenewableEnergyTypes.Electricity, .GeneratedkWh = 1200, .PeriodStart = #1/1/2025#, .PeriodEnd = #12/31/2025#})
            dec.Benchmarks(0).SeperableConsumptions.Add(New DECs.FuelData(dec) With {.FuelName = "Electricity", .Consumption = 3000})
            For Each extra In {("LPG", 20000), ("Oil", 5000)}
                dec.Consumptions.Add(New DECs.FuelData(dec) With {.FuelName = extra.Item1, .Consumption = extra.Item2, .PeriodStart = #1/1/2025#, .PeriodEnd = #12/31/2025#})
            Next
            ' The record carries the entry's building id, so the certificate list opened for that
            ' building shows it.
            Dim record As New CertificateRecord() With {.BuildingId = entry.Building.Id, .Status = CertificateStatus.Completed, .NominatedDate = dec.NominatedDate}
            record.SaveCertificate(dec)
            entry.Database.Dao.Certificates.Add(record)
            ' The windows are chained as the program chains them: the site choice feeds the
            ' building list, which feeds the certificate list. DoEvents lets them load before the
            ' new report is started.
            buildings.SiteSelector = New SiteChoice(entry)
            buildings.Show()
            certificates.BuildingSelector = buildings
            certificates.Show()
            Application.DoEvents()

            ' Dialogs answers the copy question with Yes. The entry form that opens modally is not
            ' a message box, so it goes to SaveAndClose, which saves and closes it and lets
            ' NewAdvisoryReport return.
            Using New Dialogs(New Dictionary(Of String, String) From {{"Copy Data", "Yes"}}, Sub(form) entry.SaveAndClose(form))
                certificates.NewAdvisoryReport()
            End Using

            Dim report As AdvisoryReportData = entry.Stored().LoadAdvisoryReport(Nothing)
            Assert.Equal({"Riverside House", "12 Mill Lane", "SW1A 1AA", "Riverside Estates Ltd", "Heating and Natural Ventilation", "Ann Assessor"},
                         {report.Site.Name, report.Site.Address1, report.Site.Postcode, report.Site.Occupier, report.Site.InternalEnvironment, report.Assessor.Name})
            Assert.Equal({#2/1/2026#, dec.InspectionDate}, {report.NominatedDate, report.InspectionDate})
            Assert.Equal(1000.0, report.SummaryData.FloorArea)
            Assert.Equal("General office", report.SummaryData.BenchmarkTypes)
            ' Renewables are copied as "name: kWh type" and separables as "benchmark: kWh fuel",
            ' from the values added above.
            Assert.Equal("PV: 1200 kWh Electricity", report.SummaryData.Renewables)
            Assert.Equal("General office: 3000 kWh Electricity", report.SummaryData.Seperables)
            ' Only three fuels are copied, in the certificate's consumption order, so Oil, added
            ' last, is left out.
            Assert.Equal({"Natural Gas", "Electricity", "LPG"}, {report.SummaryData.Fuel1, report.SummaryData.Fuel2, report.SummaryData.Fuel3})
            ' Each copied consumption is the sum of that fuel's electricity and thermal
            ' consumption.
            Assert.Equal(dec.Consumptions.Take(3).Select(Function(f) f.ElectricityConsumption + f.ThermalConsumption),
                         {report.SummaryData.Consumption1, report.SummaryData.Consumption2, report.SummaryData.Consumption3})
        End Using
    End Sub

    <Fact>
    Public Sub TheDraftReportShowsTheRecommendationsChosenOnTheScreensAndKeepsTypedLines()
        Using entry As New ReportEntry()
            entry.Edit(entry.CompletedReport())
            Dim renewables As TextBox = entry.Reach(Of SummaryInformationEntry)().Controls.Find("txtRenewables", True).Single()
            ' The box is focused before its text is set, so moving to the next screen takes focus
            ' from it as it would after typing.
            renewables.Focus()
            renewables.Text = "PV: 1200 kWh Electricity" & vbLf & "Solar water heating: 800 kWh Heating"
            entry.Reach(Of SelectRecommendations)(Function(s) s.Payback = PaybackGroup.MediumTerm)
            ' Adds one medium payback recommendation to the two already in the report. Its text
            ' and impact appear among the expected lines below.
            entry.Click("btnAdd")
            Dim summary As AdvisorySummaryScreen = entry.Reach(Of AdvisorySummaryScreen)()

            ' As the summary screen's Preview button and the preview's Save button do.
            Dim draft As New DraftAdvisoryReport("BrivoZa Operational Rating Toolkit") With {.Report = summary.Report}
            draft.Generate()
            Dim pdf As String = Path.GetTempFileName()
            draft.SavePdf(pdf, True)
            Dim text As String
            ' pdftotext with "-" as output writes the extracted text to standard output, which is
            ' read whole. The tool must be on the path.
            Using pdftotext As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                text = pdftotext.StandardOutput.ReadToEnd()
            End Using
            File.Delete(pdf)

            ' Each recommendation should appear as its text, a blank line, then its impact level.
            ' The two typed renewables lines should stay separate lines.
            For Each chosen In {"Fit optimum start and stop control to the heating." & vbLf & vbLf & "MEDIUM", "Fill the empty cavity walls with insulation." & vbLf & vbLf & "HIGH",
                                "Replace the boilers with high efficiency condensing boilers." & vbLf & vbLf & "HIGH", "Train the caretaker in the heating controls." & vbLf & vbLf & "LOW",
                                "PV: 1200 kWh Electricity" & vbLf & "Solar water heating: 800 kWh Heating"}
                Assert.Contains(chosen, text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TrialRefusesGenerationAndBehindItTheLodgementXmlHoldsTheCompletedReport()
        Using entry As New ReportEntry(), dialogs As New Dialogs(New Dictionary(Of String, String))
            entry.Edit(entry.CompletedReport())
            Dim summary As AdvisorySummaryScreen = entry.Reach(Of AdvisorySummaryScreen)()
            ' Generating is refused with a single "Trial Warning" message box, and the report
            ' stays InProgress.
            entry.Click("btnGenerateVerified")
            Assert.Equal({"Trial Warning"}, dialogs.Titles)
            Assert.Equal(CertificateStatus.InProgress, entry.Form.ReportStatus)

            ' Behind the check, VerifiedReportWriter hands this document to the lodgement file generator.
            Dim transform As New AdvisoryReportXmlTransform() With {.Report = summary.Report, .ReportReferenceNumber = "0000-0000-0000-0000-0001"}
            Dim xml As Xml.XmlDocument = transform.GetXmlDocument(False)
            Dim ns As New Xml.XmlNamespaceManager(xml.NameTable)
            ns.AddNamespace("c", "https://epbr.digital.communities.gov.uk/xsd/cepc")
            ' The helper returns the inner text of every node an XPath selects. A "|" union
            ' returns nodes in document order, not path order, so the expected arrays below follow
            ' the document.
            Dim values = Function(path As String) xml.SelectNodes(path, ns).Cast(Of Xml.XmlNode)().Select(Function(n) n.InnerText).ToArray()
            Dim header As String = "/c:Reports/c:Report/c:Report-Header/"
            Assert.Equal({"0000-0000-0000-0000-0001", "2", "UPRN-000000000123", "Y", "Physical"},
                         values(header & "c:RRN|" & header & "c:Report-Type|" & header & "c:Property-Details/c:UPRN|" & header & "c:Property-Details/c:Is-Heritage-Site|" & header & "c:Calculation-Details/c:Inspection-Type"))
            ' Question codes are written with a "-000" suffix. 0004 is not in the expected list.
            Assert.Equal({"0001-000", "0002-000", "0003-000", "0005-000", "0006-000", "0009-000", "0010-000", "0011-000", "0012-000", "0013-000", "0014-000"},
                         values("//c:AR-Question-Answer/c:Question-Code/c:Question-Code-Number"))
            Assert.Equal({"0006-001", "0006-003"}, values("//c:AR-Question-Answer[c:Question-Code/c:Question-Code-Number='0006-000']/c:Answer/c:Answer-Code/c:Answer-Code-Number"))
            ' Codes and impacts interleave in document order. The other recommendation has no
            ' reference and is expected as "None".
            Assert.Equal({"R-S01", "MEDIUM", "R-L01", "HIGH", "None", "LOW"}, values("//c:AR-Recommendations/*/c:Recommendation-Code|//c:AR-Recommendations/*/c:CO2-Impact"))
            Assert.Equal({"Short-Payback", "Long-Payback", "Other-Payback"}, xml.SelectNodes("//c:AR-Recommendations/*", ns).Cast(Of Xml.XmlNode)().Select(Function(n) n.LocalName))
            ' The third service has no fuel in the report and is expected as "Not used" with 0.
            Assert.Equal({"Natural Gas", "150000", "Electricity", "80000", "Not used", "0"}, values("//c:Site-Services/*/*"))
            ' Passing True gives a document in a different namespace from the False case.
            Assert.Equal("https://epbr.digital.communities.gov.uk/xsd/cepc-ni", transform.GetXmlDocument(True).DocumentElement.NamespaceURI)
        End Using
    End Sub

    ''' <summary>
    ''' The index is taken from the question's Answers list, so this relies on the combo box listing
    ''' answers in that order. Single throws if the reference is missing or repeated.
    ''' </summary>
    Private Shared Sub Choose(question As ComboBoxQuestion, answer As String)
        Dim answers As ComboBox = question.Controls.Find("cmbAnswers", True).Single()
        answers.SelectedIndex = question.Question.Answers.IndexOf(question.Question.Answers.Single(Function(a) a.Reference = answer))
    End Sub

    ''' <summary>
    ''' Finds the row for the answer among the radio rows of the flow panel, then clicks the named
    ''' button in that row as a user would.
    ''' </summary>
    Private Shared Sub Tick(question As RadioButtonQuestion, answer As String, button As String)
        Dim row As RadioButtonControl = question.Controls.Find("fpMain", True).Single().Controls.OfType(Of RadioButtonControl)().Single(Function(r) r.Answer.Reference = answer)
        DirectCast(row.Controls.Find(button, True).Single(), RadioButton).PerformClick()
    End Sub

End Class
