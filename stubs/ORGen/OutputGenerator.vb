' Stand-in for the lodgement-document generator ORGen.OutputGenerator, written from its one caller,
' 001 ORGenInterface/DocumentGenerator.vb. It writes the report XML it is given into the output
' folder as the lodgement file and hands back the file's full path. The codes it returns on failure
' are entries of 001's ErrorMessages resources:
'   100  the XML has no Report node under its root
'   1400 the output folder can't be written
Namespace ORGen
    Public Class OutputGenerator

        Public Const ErrorNoReportNode As Integer = 100
        Public Const ErrorOutputFolder As Integer = 1400

        ''' <summary>
        ''' errorCode is 0 on success, numberOfFilesGenerated 1, and lodgementFile and outputFilesDetail
        ''' hold the full path of the written file. On failure errorCode is non-zero, nothing is
        ''' generated and errorMessage says why. unusedFlag (the caller passes False) has no effect here.
        ''' </summary>
        Public Sub GenerateOutputsBasedOnReportNodes(ByVal unusedFlag As Boolean, ByVal reportXml As XmlDocument, ByVal outputFolder As String, ByRef errorCode As Integer, ByRef numberOfFilesGenerated As Integer, ByRef errorMessage As String, ByRef outputFilesDetail As String, ByRef lodgementFile As String)
            errorCode = 0
            numberOfFilesGenerated = 0
            errorMessage = String.Empty
            outputFilesDetail = String.Empty
            lodgementFile = String.Empty

            Dim firstReport As XmlElement = Nothing
            If reportXml IsNot Nothing AndAlso reportXml.DocumentElement IsNot Nothing Then
                For Each node As XmlNode In reportXml.DocumentElement.ChildNodes
                    If node.NodeType = XmlNodeType.Element AndAlso node.LocalName = "Report" Then
                        firstReport = CType(node, XmlElement)
                        Exit For
                    End If
                Next
            End If
            If firstReport Is Nothing Then
                errorCode = ErrorNoReportNode
                errorMessage = "The report XML has no Report node."
                Return
            End If

            ' The file is named after the first report's reference number.
            Dim name As String = "Lodgement"
            For Each header As XmlNode In firstReport.ChildNodes
                If header.LocalName = "Report-Header" Then
                    For Each item As XmlNode In header.ChildNodes
                        If item.LocalName = "RRN" AndAlso item.InnerText.Trim() <> String.Empty Then
                            name = item.InnerText.Trim()
                        End If
                    Next
                End If
            Next

            Try
                Dim fileName As String = Path.Combine(Path.GetFullPath(outputFolder), name & ".xml")
                reportXml.Save(fileName)
                lodgementFile = fileName
                outputFilesDetail = fileName
                numberOfFilesGenerated = 1
            Catch ex As Exception
                errorCode = ErrorOutputFolder
                errorMessage = ex.Message
            End Try
        End Sub

    End Class
End Namespace
