Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

''' <summary>Drawing with GDI+ (libgdiplus under Mono) while other tests drive Windows Forms on other threads crashes the test host, so these run alone.</summary>
<CollectionDefinition("Drawing", DisableParallelization:=True)>
Public Class DrawingCollection
End Class

''' <summary>
''' Joining the "Drawing" collection puts every test in this class in that non-parallel collection.
''' </summary>
<Collection("Drawing")>
Public Class DraftDocumentTests

    <Fact>
    Public Sub TechnicalTableFillsEveryPlaceholderWithTheCalculatedFigures()
        Dim table As New DraftTechnicalTable()
        table.Certificate = StandInCip.OfficeCertificate()
        table.Generate("0000-0000-0000-0000-0001")

        Dim text As String = SavedPdfText(table, True)

        Assert.Contains("Operational rating: 97 D", text)
        ' pdftotext separates text blocks with line feeds, so the benchmark name and its 1000 m²
        ' floor area, printed to two decimals, are separated by one empty line.
        Assert.Contains("General office" & vbLf & vbLf & "1000.00", text)
        ' A placeholder left unfilled would leave a "[" in the text, so its absence shows every
        ' placeholder was replaced.
        Assert.DoesNotContain("[", text)
    End Sub

    <Fact>
    Public Sub AnAddressWithMarkupCharactersPrintsAsTyped()
        Dim certificate = StandInCip.OfficeCertificate()
        ' Braces, a backslash and a double slash could be read as markup by a text layer, so the
        ' address must come out exactly as typed.
        certificate.Site.Address1 = "Unit {3}\B, Yard//2"
        Dim table As New DraftTechnicalTable() With {.Certificate = certificate}
        table.Generate("0000-0000-0000-0000-0001")

        Dim text As String = SavedPdfText(table, True)

        Assert.Contains("Unit {3}\B, Yard//2", text)
        Assert.Contains("Operational rating: 97 D", text)
    End Sub

    <Fact>
    Public Sub DraftAdvisoryReportKeepsMultiLineTextAndChosenBlocksUnderTheWatermark()
        Dim report As New AdvisoryReportData()
        report.Site.Name = "Riverside House"
        report.Site.Postcode = "SW1A 1AA"
        ' ControlChars.NewLine is CR LF, but pdftotext reports the break as a single LF, which is
        ' what the later Contains check expects.
        report.SummaryData.Renewables = "Solar photovoltaic panels" & ControlChars.NewLine & "Solar water heating"
        Dim heritage As New QuestionResponse() With {.QuestionReference = "0003"}
        ' The assertions below show which text block this answer brings in and which block stays
        ' out.
        heritage.SelectedAnswers.Add("0003-002")
        report.Questions.Add(heritage)
        report.LongTermRecommendations.Add(New Recommendation() With {.Text = "Fit solar water heating.", .CarbonImpact = CarbonImpact.Medium})
        Dim draft As New DraftAdvisoryReport("Energy Certificates")
        draft.Report = report
        draft.Generate()

        Dim text As String = SavedPdfText(draft, True)

        Assert.Contains("Draft Recommendation Report", text)
        Assert.Contains("Solar photovoltaic panels" & vbLf & "Solar water heating", text)
        Assert.Contains("listed or in a conservation area", text)
        ' A block that no given answer selects must not appear at all.
        Assert.DoesNotContain("site inspection", text)
        Assert.Contains("Fit solar water heating." & vbLf & vbLf & "MEDIUM", text)
        Assert.DoesNotContain("[", text)
        Assert.Contains("watermark", text)
    End Sub

    <Fact>
    Public Sub DraftCertificateIsOneA3PageUnderTheWatermark()
        ' DraftCertificate is disposable, so it is wrapped in Using, unlike the other documents
        ' here.
        Using certificate As New DraftCertificate("Energy Certificates")
            certificate.Certificate = StandInCip.OfficeCertificate()
            certificate.Generate()

            Dim text As String = SavedPdfText(certificate, True)

            ' pdfinfo pads after "Pages:", hence " +" in the pattern, and "\n" keeps counts such
            ' as 10 from matching.
            Assert.Matches("Pages: +1\n", text)
            Assert.Contains("(A3)", text)
            Assert.Contains("watermark", text)
        End Using
    End Sub

    ''' <summary>
    ''' Saves the document as the preview's Save button does and returns what poppler reads from the file: its info, its text,
    ''' and "watermark" when the first page, drawn small, shows the pale red of the draft watermark.
    ''' </summary>
    Private Shared Function SavedPdfText(document As OutputDocument, isDraft As Boolean) As String
        ' GetTempFileName creates an empty file that SavePdf overwrites, and pdftoppm later writes
        ' its image beside it.
        Dim pdf As String = Path.GetTempFileName()
        document.SavePdf(pdf, isDraft)
        ' pdfinfo output comes first, then pdftotext, whose "-" output argument sends the text to
        ' standard output. The path is quoted in case it contains spaces.
        Dim text As String = Poppler("pdfinfo", pdf) & Poppler("pdftotext", """" & pdf & """ -")
        ' Every saved document must be encrypted, allowing printing and refusing copying, changing
        ' and notes.
        Assert.Matches("Encrypted: +yes \(print:yes copy:no change:no addNotes:no", text)

        ' -r 10 renders at 10 dpi and -l 1 stops after the first page, and -singlefile drops the
        ' page-number suffix, so the image is exactly pdf & ".png".
        Poppler("pdftoppm", "-png -r 10 -l 1 -singlefile """ & pdf & """ """ & pdf & """")
        Using page As New Drawing.Bitmap(pdf & ".png")
            For x As Integer = 0 To page.Width - 1
                For y As Integer = 0 To page.Height - 1
                    Dim pixel As Drawing.Color = page.GetPixel(x, y)
                    ' A pixel counts as watermark red when red exceeds green by more than 30 and
                    ' green equals blue. For example, (230,180,180) passes because 50 > 30, while
                    ' grey or black text has R = G = B and fails. CInt stops the Byte subtraction
                    ' from overflowing when G > R.
                    If CInt(pixel.R) - pixel.G > 30 AndAlso pixel.G = pixel.B Then Return text & "watermark"
                Next
            Next
        End Using
        ' When no such pixel is found, "watermark" is not appended, so the Contains("watermark")
        ' checks fail.
        Return text
    End Function

    Private Shared Function Poppler(tool As String, arguments As String) As String
        ' UseShellExecute must be False for standard output to be redirected, and the tool name is
        ' looked up on the PATH.
        Using process As Process = Process.Start(New ProcessStartInfo(tool, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Reading all the output before WaitForExit keeps the child from stalling on a full
            ' pipe.
            Dim output As String = process.StandardOutput.ReadToEnd()
            process.WaitForExit()
            Return output
        End Using
    End Function

End Class
