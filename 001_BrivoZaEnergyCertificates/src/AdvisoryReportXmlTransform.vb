' Writes an advisory report as a Report element through the inherited Writer. It can run
' standalone, where the base WriteXml opens the Reports root and calls OutputReport, or nested
' inside another transform's document through OutputReportSection. OutputReport emits the header,
' the question answers, the assessor's insurance details and then the recommendations and site
' data, and that order fixes the element order in the XML. Report must be assigned before any
' output; the two reference numbers are optional and only affect the header.
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports Newtonsoft.Json

Public Class AdvisoryReportXmlTransform
    Inherits XmlTransform

    Private _report As AdvisoryReportData
    Private _reportReferenceNumber As String
    Private _relatedReferenceNumber As String

    ''' <summary>
    ''' Adopts the caller's writer rather than creating one, so the Report element lands inside
    ''' whatever element the caller has open; the caller keeps responsibility for the root element
    ''' and for flushing.
    ''' </summary>
    Public Sub OutputReportSection(reportWriter As Xml.XmlTextWriter)
        Writer = reportWriter
        OutputReport()
    End Sub

    Protected Overrides Sub OutputReport()
        Writer.WriteStartElement("Report")

        OutputReportHeader()
        OutputARQuestions()
        ' Insurance details depend on the assessor, so an assessor without professional indemnity
        ' insurance leaves nothing between the questions and the advisory section.
        OutputInsuranceDetails(_report.Assessor)
        OutputAdvisoryReport()

        Writer.WriteEndElement() ' End Report

    End Sub

    Private Sub OutputReportHeader()
        Writer.WriteStartElement("Report-Header")
        ' An RRN element is always written, and it is empty when no number was assigned, whereas
        ' Related-RRN below is left out entirely when blank.
        If Not String.IsNullOrEmpty(_reportReferenceNumber) Then
            Writer.WriteElementString("RRN", _reportReferenceNumber)
        Else
            Writer.WriteElementString("RRN", String.Empty)
        End If
        Writer.WriteElementString("Issue-Date", _report.IssueDate.ToString(DATE_FORMAT))
        Writer.WriteElementString("Report-Type", "2") ' Advisory Report
        Writer.WriteElementString("Valid-Until", _report.ValidUntil.ToString(DATE_FORMAT))
        Writer.WriteElementString("Inspection-Date", _report.InspectionDate.ToString(DATE_FORMAT))
        ' The registration date is the machine's current date at generation time, not a stored
        ' report value, so regenerating the same report on a later day changes it.
        Writer.WriteElementString("Registration-Date", DateTime.Today.ToString(DATE_FORMAT))
        Writer.WriteElementString("Status", "entered")
        If Not String.IsNullOrEmpty(_relatedReferenceNumber) Then
            Writer.WriteElementString("Related-RRN", _relatedReferenceNumber)
        End If
        Writer.WriteElementString("Language-Code", "1") ' hard coded to English
        OutputEnergyAssessor(_report.Assessor)

        Writer.WriteStartElement("Property-Details")
        Writer.WriteElementString("Location-Description", _report.SummaryData.BuildingDescription)
        ' UPRN is omitted when the reference is Nothing, empty or whitespace only; the other Site
        ' values are written as they stand.
        If Not String.IsNullOrWhiteSpace(_report.Site.PropertyReferenceNumber) Then
            Writer.WriteElementString("UPRN", _report.Site.PropertyReferenceNumber)
        End If
        OutputPropertyAddress(_report.Site)
        If _report.IsAnswerSelected("0003-002") Then ' Heritage question - yes
            Writer.WriteElementString("Is-Heritage-Site", "Y")
        Else
            Writer.WriteElementString("Is-Heritage-Site", "N")
        End If
        Writer.WriteElementString("Property-Type", _report.SummaryData.BenchmarkTypes)
        Writer.WriteElementString("Occupier", _report.Site.Occupier)

        Writer.WriteEndElement() ' Property-Details

        Writer.WriteStartElement("Calculation-Details")
        Writer.WriteElementString("Methodology", "ORCalc")
        Writer.WriteElementString("Calculation-Tool", My.Resources.ResourceFiles.ApplicationName)
        ' Differentiate between desk-top and site-based checks
        If _report.IsAnswerSelected("0001-001") Then   ' Desk-top
            Writer.WriteElementString("Inspection-Type", "Desk")
        ElseIf _report.IsAnswerSelected("0001-002") Then   ' Site
            Writer.WriteElementString("Inspection-Type", "Physical")
        Else
            ' Reached when neither the desk-top nor the site answer is selected. Because the
            ' desk-top test runs first, a report with both selected reports Desk.
            Writer.WriteElementString("Inspection-Type", String.Empty)
        End If
        Writer.WriteEndElement() ' Calculation-Details
        Writer.WriteEndElement() ' Report-Header
    End Sub

    Private Sub OutputAdvisoryReport()

        ' Everything up to the final WriteEndElement of this method sits inside Advisory-Report,
        ' and each section is written whether or not it has data.
        Writer.WriteStartElement("Advisory-Report")
        ' Recommendations
        Writer.WriteStartElement("AR-Recommendations")
        ' Each payback group is preceded by an XML comment, so a group with no recommendations
        ' leaves only that comment; the groups always appear in the order short, medium, long,
        ' other.
        Writer.WriteComment("Short Paybacks")
        OutputRecommendations(_report.ShortTermRecommendations, "Short-Payback")

        Writer.WriteComment("Medium Paybacks")
        OutputRecommendations(_report.MediumTermRecommendations, "Medium-Payback")
        Writer.WriteComment("Long Paybacks")
        OutputRecommendations(_report.LongTermRecommendations, "Long-Payback")
        Writer.WriteComment("Other Paybacks")
        OutputRecommendations(_report.OtherRecommendations, "Other-Payback")
        Writer.WriteEndElement() ' AR-Recommendations

        ' Property description
        Writer.WriteStartElement("Technical-Information")
        Writer.WriteElementString("Building-Environment", _report.Site.InternalEnvironment)
        ' F0 rounds the floor area to a whole number, for example 1234.6 becomes 1235 and 1234.4
        ' becomes 1234; the three consumption quantities below use the same format.
        Writer.WriteElementString("Floor-Area", _report.SummaryData.FloorArea.ToString("F0"))
        Writer.WriteElementString("Renewable-Sources", _report.SummaryData.Renewables)
        Writer.WriteElementString("Special-Energy-Uses", _report.SummaryData.Seperables)
        Writer.WriteEndElement() ' Technical-Information

        Writer.WriteStartElement("Site-Services")
        Writer.WriteStartElement("Service-1")
        Writer.WriteElementString("Description", GetFuelName(_report.SummaryData.Fuel1))
        Writer.WriteElementString("Quantity", _report.SummaryData.Consumption1.ToString("F0"))
        Writer.WriteEndElement() ' Service-1
        Writer.WriteStartElement("Service-2")
        Writer.WriteElementString("Description", GetFuelName(_report.SummaryData.Fuel2))
        Writer.WriteElementString("Quantity", _report.SummaryData.Consumption2.ToString("F0"))
        Writer.WriteEndElement() ' Service-2
        Writer.WriteStartElement("Service-3")
        Writer.WriteElementString("Description", GetFuelName(_report.SummaryData.Fuel3))
        Writer.WriteElementString("Quantity", _report.SummaryData.Consumption3.ToString("F0"))
        Writer.WriteEndElement() ' Service-3
        Writer.WriteEndElement() ' Site-Services
        Writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Normalises only the not-used marker. The comparison lower-cases the input, so "NOT USED" and
    ''' "Not Used" both become "Not used", and any other name is returned unchanged. The name must
    ''' not be Nothing, because ToLower is called on it.
    ''' </summary>
    Private Function GetFuelName(ByVal oldName As String) As String
        If oldName.ToLower = "not used" Then
            Return "Not used"
        End If
        Return oldName
    End Function

    ''' <summary>
    ''' Writes one element named by tagName for each recommendation, in list order, and nothing for
    ''' an empty list. A missing reference becomes the code None, and the carbon impact is written
    ''' as its text form in upper case.
    ''' </summary>
    Private Sub OutputRecommendations(ByVal recommendations As ComponentModel.BindingList(Of Recommendation), ByVal tagName As String)
        For Each recommendation As Recommendation In recommendations
            Writer.WriteStartElement(tagName)
            If String.IsNullOrEmpty(recommendation.Reference) Then
                Writer.WriteElementString("Recommendation-Code", "None")
            Else
                Writer.WriteElementString("Recommendation-Code", recommendation.Reference)
            End If
            Writer.WriteElementString("Recommendation", recommendation.Text)
            Writer.WriteElementString("CO2-Impact", recommendation.CarbonImpact.ToString.ToUpper)
            Writer.WriteEndElement()
        Next
    End Sub

    ''' <summary>
    ''' Writes only questions with usable answer codes. A question is skipped when nothing is
    ''' selected, or when any selected code ends in yes, no or dontknow, even if its other selected
    ''' codes would qualify.
    ''' </summary>
    Private Sub OutputARQuestions()
        Writer.WriteStartElement("AR-Questions")
        For Each questionResponse As QuestionResponse In _report.Questions

            ' Questions without a selected answer are not written out.
            Dim isQuestionNA As Boolean
            isQuestionNA = questionResponse.SelectedAnswers.Count = 0
            Dim hasUnwantedAnswers As Boolean = False

            ' Go through the list of selected answer codes and check if any of them end in "yes", "no" or "dontknow".
            ' Questions with such answers are left out of the output xml.
            ' EM version 10294 introduced a Unknown/Don't know option for all the yes/no answers. The answer code
            ' for this Don't Know option ends with dontknow. Refer to EM (codeplex) bug 107 & EM (codeplex) bug 97 for more info
            For Each answerCode As String In questionResponse.SelectedAnswers
                ' One matching suffix is enough to drop the whole question, so the loop stops at
                ' the first hit.
                If answerCode.EndsWith("yes") OrElse answerCode.EndsWith("no") OrElse answerCode.EndsWith("dontknow") Then
                    hasUnwantedAnswers = True
                    Exit For
                End If
            Next

            If isQuestionNA Or hasUnwantedAnswers Then
                Continue For
            End If

            Writer.WriteStartElement("AR-Question-Answer")


            Writer.WriteStartElement("Question-Code")
            ' The question reference gets a fixed -000 suffix, so a reference of 0005 is written
            ' as 0005-000.
            Writer.WriteElementString("Question-Code-Number", String.Format("{0}-000", questionResponse.QuestionReference))
            Writer.WriteEndElement() ' Question-Code
            ' Each remaining selected code becomes its own Answer element. Its inner Answer text
            ' is always the literal None, and its code is the raw selected code.
            For Each answerCode As String In questionResponse.SelectedAnswers
                Writer.WriteStartElement("Answer")
                Writer.WriteElementString("Answer", "None")
                Writer.WriteStartElement("Answer-Code")
                Writer.WriteElementString("Answer-Code-Number", answerCode)
                Writer.WriteEndElement() ' Answer-Code
                Writer.WriteEndElement() ' Answer
            Next
            Writer.WriteEndElement() ' AR-Question-Answer
        Next
        Writer.WriteEndElement() ' AR-Questions
    End Sub

    ''' <summary>
    ''' Must be set before any output, because the header, questions, insurance and advisory
    ''' sections all dereference it without a check.
    ''' </summary>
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

    Public Property RelatedReferenceNumber() As String
        Get
            Return _relatedReferenceNumber
        End Get
        Set(ByVal value As String)
            _relatedReferenceNumber = value
        End Set
    End Property

End Class
