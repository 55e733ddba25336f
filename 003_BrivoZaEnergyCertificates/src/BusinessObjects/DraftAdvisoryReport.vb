' Builds an advisory or recommendation report by filling placeholders in a MigraDoc DDL template
' held as a resource, then turns the finished markup into a document for printing or PDF output.
' The Report and ReportReferenceNumber properties must be set before Generate is called, and
' Generate must run before CreatePrintDocument or SavePdf, because only Generate sets the parsed
' document. Generate replaces plain placeholders, then removes conditional blocks and unused
' recommendation slots by cutting text between marker comments. Every replacement works on one
' shared StringBuilder, so the order of steps decides which placeholders still exist when each
' step runs.
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports System.Text

Namespace BusinessObjects
Public Class DraftAdvisoryReport
    Inherits OutputDocument

    Private _applicationName As String
    Private _report As AdvisoryReportData
    ''' <summary>
    ''' Set only by Generate and read by both output methods.
    ''' </summary>
    Private _document As MigraDoc.DocumentObjectModel.Document
    Private _reportReferenceNumber As String

#Region "Properties"

    Public Property Report() As AdvisoryReportData
        Get
            Return _report
        End Get
        Set(ByVal value As AdvisoryReportData)
            _report = value
        End Set
    End Property

    Public Property ReportReferenceNumber() As String
        Get
            Return _reportReferenceNumber
        End Get
        Set(ByVal value As String)
            _reportReferenceNumber = value
        End Set
    End Property

#End Region

#Region "Constructor"

    Public Sub New(ByVal applicationName As String)
        MyBase.New()
        _applicationName = applicationName
    End Sub

#End Region

#Region "Public Methods"

    Public Sub Generate()
        ' The template resource is decoded as UTF-16. StringBuilder.Replace changes every match,
        ' so each placeholder may appear more than once in the template.
        Dim markup As New StringBuilder(System.Text.Encoding.Unicode.GetString(My.Resources.Templates.AdvisoryReportSpec))

        ' A reference number marks a final report; without one the header reads "Draft". The
        ' header is set to another placeholder, which is only resolved later from the postcode, so
        ' this step must come before that one.
        If Not String.IsNullOrEmpty(_reportReferenceNumber) Then
            markup.Replace("[REPORT_REFERENCE]", _reportReferenceNumber)
            markup.Replace("[HEADER_TEXT]", "[ADVISORY_REPORT_TEXT]")
        Else
            markup.Replace("[REPORT_REFERENCE]", String.Empty)
            markup.Replace("[HEADER_TEXT]", "Draft [ADVISORY_REPORT_TEXT]")
        End If

        OutputAddressBlock(markup)

        markup.Replace("[BUILDING_OCCUPIER]", _report.Site.Occupier)
        markup.Replace("[BUILDING_TYPE]", _report.SummaryData.BenchmarkTypes)
        markup.Replace("[ISSUE_DATE]", Date.Today.ToString("yyyy-MM-dd"))
        ' Validity runs seven years less one day, so it ends the day before the issue day's
        ' calendar date seven years later.
        markup.Replace("[VALID_UNTIL]", Date.Today.AddYears(7).AddDays(-1).ToString("yyyy-MM-dd"))
        markup.Replace("[FLOOR_AREA]", _report.SummaryData.FloorArea.ToString())
        markup.Replace("[ASSESSMENT_SOFTWARE]", _applicationName)
        markup.Replace("[PROPERTY_REFERENCE]", _report.Site.PropertyReferenceNumber)
        markup.Replace("[ASSESSOR_NAME]", _report.Assessor.Name)
        markup.Replace("[ASSESSOR_EMPLOYER]", _report.Assessor.Employer)
        markup.Replace("[ASSESSOR_ADDRESS]", _report.Assessor.Address1)
        markup.Replace("[ASSESSOR_NUMBER]", _report.Assessor.AssessorNumber)
        markup.Replace("[ASSESSOR_SCHEME]", _report.Assessor.AccreditingBody)
        markup.Replace("[BUILDING_DESCRIPTION]", _report.SummaryData.BuildingDescription)
        markup.Replace("[BUILDING_ENVIRONMENT]", _report.Site.InternalEnvironment)
        ' MigraDoc DDL needs "\linebreak" to keep multi-line text in one paragraph. The trailing
        ' space ends the keyword before the next word. A text box under Mono ends its lines with a
        ' bare line feed.
        markup.Replace("[ONSITE_RENEWABLES]", _report.SummaryData.Renewables.Replace(ControlChars.NewLine, "\linebreak ").Replace(vbLf, "\linebreak "))
        ' Same line-break conversion as the renewables text above.
        markup.Replace("[SEPERABLE_ENERGY]", _report.SummaryData.Seperables.Replace(ControlChars.NewLine, "\linebreak ").Replace(vbLf, "\linebreak "))

        ' Postcodes starting with "BT" get the "Advisory Report" wording and the article "an"; all
        ' others get "Recommendation Report" and "a".
        If _report.Site.Postcode.StartsWith("BT") Then
            markup.Replace("[ADVISORY_REPORT_TEXT]", "Advisory Report")
            markup.Replace("[ADVISORY_REPORT_PREFIX]", "an")
        Else
            markup.Replace("[ADVISORY_REPORT_TEXT]", "Recommendation Report")
            markup.Replace("[ADVISORY_REPORT_PREFIX]", "a")
        End If

        OutputFuels(markup)

        ' Conditional blocks are removed before recommendations are filled, so any recommendation
        ' markers inside a removed block are gone before the slots are searched.
        PopulateConditionalBlocks(markup)

        PopulateRecommendations(markup, _report.ShortTermRecommendations, "SHORT")
        PopulateRecommendations(markup, _report.MediumTermRecommendations, "MEDIUM")
        PopulateRecommendations(markup, _report.LongTermRecommendations, "LONG")
        PopulateRecommendations(markup, _report.OtherRecommendations, "OTHER")

        ' Parsing happens last, so any placeholder still in the markup appears as literal text in
        ' the document.
        _document = MigraDoc.DocumentObjectModel.IO.DdlReader.DocumentFromString(markup.ToString)
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Fills six address slots from top to bottom, skipping empty parts so no blank lines are left
    ''' in the middle. For example, with Name and Address2 set and the rest empty, Name fills slot
    ''' 1, Address2 fills slot 2, and slots 3 to 6 are blanked.
    ''' </summary>
    Private Sub OutputAddressBlock(ByVal markup As StringBuilder)
        Dim finalLineToOutput As Integer = 1
        finalLineToOutput = OutputAddressLine(markup, finalLineToOutput, _report.Site.Name)
        finalLineToOutput = OutputAddressLine(markup, finalLineToOutput, _report.Site.Address1)
        finalLineToOutput = OutputAddressLine(markup, finalLineToOutput, _report.Site.Address2)
        finalLineToOutput = OutputAddressLine(markup, finalLineToOutput, _report.Site.Address3)
        finalLineToOutput = OutputAddressLine(markup, finalLineToOutput, _report.Site.Address4)
        finalLineToOutput = OutputAddressLine(markup, finalLineToOutput, _report.Site.Postcode)

        ' Clears whatever slots were left unused, from the next free slot through slot 6.
        For lineIndex As Integer = finalLineToOutput To 6
            markup.Replace("[ADDRESS_" & lineIndex & "]", String.Empty)
        Next
    End Sub

    ''' <summary>
    ''' Returns the next free slot index. It advances only when the text is not empty, so an empty
    ''' line does not use up a slot.
    ''' </summary>
    Private Function OutputAddressLine(ByVal markup As StringBuilder, ByVal lineIndex As Integer, ByVal lineText As String) As Integer
        Dim finalLineToOutput As Integer
        If Not String.IsNullOrEmpty(lineText) Then
            ' Escapes characters that are special in DDL. The backslash is escaped first so the
            ' backslashes added for braces and slashes are not doubled.
            markup.Replace("[ADDRESS_" & lineIndex & "]", lineText.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}").Replace("/", "\/"))
            finalLineToOutput = lineIndex + 1
        Else
            finalLineToOutput = lineIndex
        End If
        Return finalLineToOutput
    End Function

    ''' <summary>
    ''' Each term has 20 fixed template slots, numbered from 1 and mapped onto the list from 0. For
    ''' example, with 3 recommendations, slots 1 to 3 are filled and the marked sections for slots 4
    ''' to 20 are removed. Recommendations beyond the 20th are not output.
    ''' </summary>
    Private Sub PopulateRecommendations(ByVal markup As StringBuilder, ByVal recommendations As System.ComponentModel.BindingList(Of Recommendation), ByVal markupPrefix As String)
        For index As Int32 = 1 To 20
            If index <= recommendations.Count Then
                Dim reccomendation = recommendations.Item(index - 1)
                markup.Replace(String.Format("[RECOMMENDATION_{0}_{1}]", markupPrefix, index), reccomendation.Text)
                markup.Replace(String.Format("[IMPACT_{0}_{1}]", markupPrefix, index), reccomendation.CarbonImpact.ToString().ToUpper())
            Else
                RemoveSection(markup, String.Format("// RECOMMENDATION_{0}_{1}", markupPrefix, index))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes everything from the start of tag_START through the end of tag_END, including both
    ''' markers. If the start tag is absent or found at index 0, the markup is left unchanged.
    ''' </summary>
    Private Sub RemoveSection(ByVal markup As StringBuilder, ByVal tag As String)
        Dim contents As String = markup.ToString
        Dim sectionStart As Integer = contents.IndexOf(tag & "_START")
        If sectionStart > 0 Then
            Dim endTag As String = String.Format(tag & "_END")
            Dim sectionEnd As Integer = contents.IndexOf(endTag) + endTag.Length
            markup.Remove(sectionStart, sectionEnd - sectionStart)
        End If
    End Sub

    ''' <summary>
    ''' Repeats until CheckConditionalBlock returns -1, meaning no further conditional start marker
    ''' was found.
    ''' </summary>
    Private Sub PopulateConditionalBlocks(ByVal markup As StringBuilder)
        Dim searchStart = 0
        Do
            searchStart = CheckConditionalBlock(markup, searchStart)
        Loop While (searchStart >= 0)
    End Sub

    ''' <summary>
    ''' A fuel with no name is shown as "Not used" with an empty usage. Consumption is written as a
    ''' whole number ("f0").
    ''' </summary>
    Private Sub OutputFuels(ByVal markup As StringBuilder)
        If Not String.IsNullOrEmpty(_report.SummaryData.Fuel1) Then
            markup.Replace("[FUEL_NAME_1]", _report.SummaryData.Fuel1)
            markup.Replace("[FUEL_USAGE_1]", _report.SummaryData.Consumption1.ToString("f0"))
        Else
            markup.Replace("[FUEL_NAME_1]", "Not used")
            markup.Replace("[FUEL_USAGE_1]", String.Empty)
        End If

        If Not String.IsNullOrEmpty(_report.SummaryData.Fuel2) Then
            markup.Replace("[FUEL_NAME_2]", _report.SummaryData.Fuel2)
            markup.Replace("[FUEL_USAGE_2]", _report.SummaryData.Consumption2.ToString("f0"))
        Else
            markup.Replace("[FUEL_NAME_2]", "Not used")
            markup.Replace("[FUEL_USAGE_2]", String.Empty)
        End If

        If Not String.IsNullOrEmpty(_report.SummaryData.Fuel3) Then
            markup.Replace("[FUEL_NAME_3]", _report.SummaryData.Fuel3)
            markup.Replace("[FUEL_USAGE_3]", _report.SummaryData.Consumption3.ToString("f0"))
        Else
            markup.Replace("[FUEL_NAME_3]", "Not used")
            markup.Replace("[FUEL_USAGE_3]", String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' The start marker is 21 characters long, so offset 22 skips the marker and one opening
    ''' character and reads an 8-character answer reference. This matches the "&lt;ref&gt;" form of
    ''' the end tag. If the answer is not selected, the whole block is cut and the search resumes at
    ''' the same position, because the text there has changed. If it is selected, the search moves
    ''' one character on so that nested blocks are still checked.
    ''' </summary>
    Private Function CheckConditionalBlock(ByVal markup As StringBuilder, ByVal searchStart As Integer) As Integer
        Dim startPos As Integer
        Dim contents As String = markup.ToString
        startPos = contents.IndexOf("// CONDITIONAL_START ", searchStart)
        If startPos > 0 Then
            Dim checkRef As String = contents.Substring(startPos + 22, 8)
            If Not _report.IsAnswerSelected(checkRef) Then
                Dim endTag As String = String.Format("// CONDITIONAL_END <{0}>", checkRef)
                Dim endPos = contents.IndexOf(endTag, startPos) + endTag.Length
                markup.Remove(startPos, endPos - startPos)
                Return startPos
            Else
                Return startPos + 1
            End If
        Else
            Return -1
        End If
    End Function

    Public Overrides Function CreatePrintDocument() As System.Drawing.Printing.PrintDocument
        Dim renderer As New MigraDoc.Rendering.DocumentRenderer(_document)
        Dim result As New MigraDoc.Rendering.Printing.MigraDocPrintDocument
        ' The renderer is prepared before it is handed to the print document.
        renderer.PrepareDocument()
        result.Renderer = renderer
        Return result
    End Function

    Public Overrides Sub SavePdf(ByVal path As String, ByVal isDraft As Boolean)
        Dim renderer As New MigraDoc.Rendering.PdfDocumentRenderer
        renderer.Document = _document
        renderer.RenderDocument()
        ' The watermark is applied to each rendered page before encryption is set up, and only for
        ' drafts.
        If isDraft Then
            For Each page As PdfSharp.Pdf.PdfPage In renderer.PdfDocument.Pages
                OutputDocument.ApplyWaterMarkToPage(page)
            Next
        End If

        ' Only an owner password is set. Content extraction, modification, annotation and page
        ' assembly are all refused, using 128-bit encryption.
        renderer.PdfDocument.SecuritySettings.OwnerPassword = "OWNER_PASSWORD_PLACEHOLDER"
        renderer.PdfDocument.SecurityHandler.SetEncryptionToV2With128Bits()
        renderer.PdfDocument.SecuritySettings.PermitExtractContent = False
        renderer.PdfDocument.SecuritySettings.PermitModifyDocument = False
        renderer.PdfDocument.SecuritySettings.PermitAnnotations = False
        renderer.PdfDocument.SecuritySettings.PermitAssembleDocument = False

        renderer.Save(path)
    End Sub

#End Region

End Class

End Namespace
