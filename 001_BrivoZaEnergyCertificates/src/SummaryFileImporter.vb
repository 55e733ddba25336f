' Reads assessment figures from a summary XML document into SummaryFileData. The constructor binds
' the prefix NULLNS to the document's namespace, and every XPath here uses that prefix, so a file
' in any other namespace matches no nodes. A missing assessment block or a missing required
' element raises an ImportParseException that names what is absent.
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports System.IO
Imports System.Xml

Public Class SummaryFileImporter

    Private _fileData As XmlDocument
    Private _nsManager As XmlNamespaceManager

    Public Sub New(ByVal fileData As XmlDocument)
        If fileData Is Nothing Then
            Throw New ArgumentNullException("fileData")
        End If
        _fileData = fileData
        InitialiseNamespaceManager()
    End Sub

    Private Sub InitialiseNamespaceManager()
        _nsManager = New XmlNamespaceManager(_fileData.NameTable)
        _nsManager.AddNamespace("NULLNS", "https://epbr.digital.communities.gov.uk/xsd/dec-summary")
    End Sub

    Public Function ReadSummaryData() As SummaryFileData
        ' SelectSingleNode returns only the first Report's This-Assessment element, so any later
        ' reports in the file are ignored.
        Dim thisAssessmentNode As XmlNode = _fileData.SelectSingleNode("/NULLNS:Reports/NULLNS:Report/NULLNS:Display-Certificate/NULLNS:This-Assessment", _nsManager)

        If thisAssessmentNode Is Nothing Then
            Throw New ImportParseException("No assessment details found in the file.")
        End If

        Dim summary As New SummaryFileData()

        ' The date and rating are parsed with the current culture and the CO2 totals with the
        ' invariant culture. Text that does not parse throws a
        ' FormatException, not an ImportParseException.
        summary.NominatedDate = Date.Parse(GetNodeText("NULLNS:Nominated-Date", thisAssessmentNode))
        summary.OperationalRating = Int32.Parse(GetNodeText("NULLNS:Energy-Rating", thisAssessmentNode))
        summary.TotalTCO2Electrical = Double.Parse(GetNodeText("NULLNS:Electricity-CO2", thisAssessmentNode), System.Globalization.CultureInfo.InvariantCulture)
        summary.TotalTCO2Thermal = Double.Parse(GetNodeText("NULLNS:Heating-CO2", thisAssessmentNode), System.Globalization.CultureInfo.InvariantCulture)
        summary.TotalTCO2OSR = Double.Parse(GetNodeText("NULLNS:Renewables-CO2", thisAssessmentNode), System.Globalization.CultureInfo.InvariantCulture)

        Return summary
    End Function

    ''' <summary>
    ''' The XPath is evaluated relative to rootNode, so names such as NULLNS:Energy-Rating are
    ''' looked up as direct children of This-Assessment. An element that is present but empty still
    ''' returns its empty text, and that text then fails in the caller's Parse.
    ''' </summary>
    Private Function GetNodeText(ByVal xPath As String, ByVal rootNode As XmlNode) As String
        Dim node As XmlNode = rootNode.SelectSingleNode(xPath, _nsManager)

        If node Is Nothing Then
            Throw New ImportParseException([String].Format("No data was found for a required item: {0}", xPath))
        End If

        Return node.InnerText
    End Function

End Class
