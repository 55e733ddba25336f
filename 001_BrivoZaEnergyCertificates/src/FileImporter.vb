' Builds a CertificateRecord from an XML file. Files written by FileExporter carry
' /CertificateData/CertificateRecordData and are read back field by field. Any other file is
' treated as a lodgement file and passed to LodgementFileImporter.
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports System.IO
Imports System.Xml

Public Class FileImporter

    Public Function CreateCertificateRecord(ByVal fileName As String) As CertificateRecord
        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(fileName)
        Dim recordNode As XmlNode = SelectCertificateRecordNode(doc)

        If recordNode Is Nothing Then
            Return ImportLodgementFile(doc, fileName)
        End If

        Return ImportBrivoZaFile(doc)
    End Function

    Private Function ImportLodgementFile(ByVal doc As XmlDocument, ByVal fileName As String) As CertificateRecord
        Dim fileText As String = File.ReadAllText(fileName)
        ' Northern Ireland files are recognised by a plain text search of the whole raw file for
        ' "cepc-ni", which means the file is read a second time.
        Dim isNI = fileText.Contains("cepc-ni")
        Dim importer As New LodgementFileImporter(doc, isNI)
        Return importer.CreateCertificateRecord()
    End Function

    Private Function ImportBrivoZaFile(ByVal doc As XmlDocument) As CertificateRecord
        Dim recordNode As XmlNode = SelectCertificateRecordNode(doc)
        Dim record As New CertificateRecord()

        ' GetNodeText returns empty text for a missing element. With empty text, Status,
        ' NominatedDate and OperationalRating throw FormatException, while RRN and
        ' OperationalGrade just become empty strings.
        record.Status = CType(Int32.Parse(GetNodeText(recordNode, "Status")), CertificateStatus)
        record.ReportReferenceNumber = GetNodeText(recordNode, "RRN")
        record.NominatedDate = Date.Parse(GetNodeText(recordNode, "NominatedDate"))
        record.OperationalRating = Int32.Parse(GetNodeText(recordNode, "OperationalRating"))
        record.OperationalRatingGrade = GetNodeText(recordNode, "OperationalGrade")

        ' Removing the record element before taking OuterXml leaves SavedCertificateData holding
        ' only the certificate XML, which is what FileExporter expects when it appends a fresh
        ' element.
        doc.DocumentElement.RemoveChild(recordNode)
        record.SavedCertificateData = doc.OuterXml

        Return record
    End Function

    Private Function SelectCertificateRecordNode(ByVal doc As XmlDocument) As XmlNode
        Return doc.SelectSingleNode("/CertificateData/CertificateRecordData")
    End Function

    Private Function GetNodeText(ByVal recNode As XmlNode, ByVal name As String) As String
        Dim node As XmlNode = recNode.SelectSingleNode(name)

        If node Is Nothing Then
            Return String.Empty
        End If

        Return node.InnerText
    End Function

End Class
