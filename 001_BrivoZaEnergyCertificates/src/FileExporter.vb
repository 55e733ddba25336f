' Saves a certificate record to an XML file: the record's stored certificate XML, with a
' CertificateRecordData element added under the root. That element holds the status, reference
' number, rating, grade and nominated date. FileImporter recognises exported files by this element
' and reads its children back by these exact names, so the names and formats here must change
' together with the importer.
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports System.Xml

Public Class FileExporter

    ''' <summary>
    ''' Any exception, whether from malformed saved data or an unwritable path, is shown in a
    ''' message box and then swallowed, so the caller cannot tell whether the file was written.
    ''' </summary>
    Public Sub ExportCertificateRecord(ByVal record As CertificateRecord, ByVal fileName As String)
        Try
            Dim saveXmlDoc As New XmlDocument()
            ' With no resolver, external DTDs and entities in the saved data are not fetched while
            ' loading.
            saveXmlDoc.XmlResolver = Nothing
            saveXmlDoc.LoadXml(record.SavedCertificateData)
            AddAdditionalRecordFields(saveXmlDoc, record)
            saveXmlDoc.Save(fileName)
        Catch ex As Exception
            MessageBox.Show("An error occurred when exporting the selected certificate:" & vbCrLf & vbCrLf & _
                            ex.Message, "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
    End Sub

    Private Shared Sub AddAdditionalRecordFields(ByVal outputDoc As XmlDocument, ByVal record As CertificateRecord)
        Dim recordDataNode As XmlNode = outputDoc.CreateElement("CertificateRecordData")
        outputDoc.DocumentElement.AppendChild(recordDataNode)

        ' Status is written as its integer value, which ImportBrivoZaFile parses back into
        ' CertificateStatus.
        AddStringNode(recordDataNode, "Status", CInt(record.Status).ToString())
        AddStringNode(recordDataNode, "RRN", record.ReportReferenceNumber)
        AddStringNode(recordDataNode, "OperationalGrade", record.OperationalRatingGrade)
        AddStringNode(recordDataNode, "OperationalRating", record.OperationalRating.ToString())
        ' Written as yyyy-MM-dd, which FileImporter's Date.Parse reads the same under any
        ' machine's date format.
        AddStringNode(recordDataNode, "NominatedDate", record.NominatedDate.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
    End Sub

    Private Shared Sub AddStringNode(ByVal parentNode As XmlNode, ByVal elementName As String, ByVal value As String)
        Dim newNode As XmlNode = parentNode.OwnerDocument.CreateElement(elementName)
        parentNode.AppendChild(newNode)
        newNode.InnerText = value
    End Sub

End Class
