' Stand-in for the Stroma web service's operations, as 001's proxy WebServices/Stroma/Reference.vb
' sends them (SOAP 1.1, document/literal, wrapped, namespace http://192.168.3.84/). Each answer is
' computed from the request and the data file (users, addresses, scheme details) and, for LodgeXML,
' from the lodgement documents already stored in the lodged folder.
Public Class StromaService

    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const ServiceNamespace As String = "http://192.168.3.84/"
    Private Const LodgedText As String = "EPC is lodged successfully."

    Private ReadOnly _dataFile As String
    Private ReadOnly _lodgedFolder As String
    Private ReadOnly _lodgeLock As New Object()

    Public Sub New(ByVal dataFile As String, ByVal lodgedFolder As String)
        _dataFile = dataFile
        _lodgedFolder = lodgedFolder
    End Sub

    ''' <summary>
    ''' Answers one SOAP request. status is 200 for a reply and 500 for a SOAP fault: soap:Client
    ''' when the request isn't one of the service's operations, soap:Server when handling it failed.
    ''' </summary>
    Public Function HandleRequest(ByVal soapAction As String, ByVal body() As Byte, ByRef status As Integer) As Byte()
        Dim operation As XmlElement
        Try
            Dim request As New XmlDocument()
            request.XmlResolver = Nothing
            request.Load(New MemoryStream(body))
            Dim nsmgr As New XmlNamespaceManager(request.NameTable)
            nsmgr.AddNamespace("soap", SoapNamespace)
            operation = CType(request.SelectSingleNode("/soap:Envelope/soap:Body/*", nsmgr), XmlElement)
            If operation Is Nothing Then Throw New XmlException("The request has no SOAP body.")
        Catch ex As XmlException
            Return Fault(status, "soap:Client", "The request is not a SOAP message. " & ex.Message)
        End Try

        Dim action As String = soapAction.Trim(""""c)
        If operation.NamespaceURI <> ServiceNamespace OrElse (action <> String.Empty AndAlso action <> ServiceNamespace & operation.LocalName) Then
            Return Fault(status, "soap:Client", "Server did not recognize the value of HTTP Header SOAPAction: " & action & ".")
        End If

        Try
            Dim reply As New MemoryStream()
            Using writer As XmlWriter = XmlWriter.Create(reply, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
                writer.WriteStartElement("soap", "Envelope", SoapNamespace)
                writer.WriteStartElement("soap", "Body", SoapNamespace)
                writer.WriteStartElement(operation.LocalName & "Response", ServiceNamespace)
                Dim resultName As String = operation.LocalName & "Result"
                Dim data As DataSet = LoadData()

                Select Case operation.LocalName
                    Case "ValidateUser"
                        Dim valid As Boolean = FindUser(data, Parameter(operation, "Username"), Parameter(operation, "password")) IsNot Nothing
                        Console.WriteLine("ValidateUser {0}: {1}", Parameter(operation, "Username"), valid)
                        writer.WriteElementString(resultName, ServiceNamespace, XmlConvert.ToString(valid))
                    Case "LodgeXML"
                        Dim user As DataRow = FindUser(data, Parameter(operation, "username"), Parameter(operation, "password"))
                        Dim answer As String = Lodge(user, Parameter(operation, "XMLdata"))
                        Console.WriteLine("LodgeXML {0}: {1}", Parameter(operation, "username"), answer)
                        writer.WriteElementString(resultName, ServiceNamespace, answer)
                    Case "GetAddressBy_UPRN"
                        Dim uprn As String = Parameter(operation, "BaseUPRN").Trim()
                        WriteAddresses(writer, resultName, data.Tables("Address").Select(String.Format("UPRN = '{0}'", uprn.Replace("'", "''"))), "UPRN " & uprn)
                    Case "Request_BaseAddress"
                        Dim postcode As String = NormalisePostcode(Parameter(operation, "PostCode"))
                        Dim found As New List(Of DataRow)
                        For Each row As DataRow In data.Tables("Address").Rows
                            If NormalisePostcode(row("PostCode").ToString()) = postcode Then found.Add(row)
                        Next
                        WriteAddresses(writer, resultName, found.ToArray(), "postcode " & Parameter(operation, "PostCode"))
                    Case "UserDetails"
                        Dim user As DataRow = FindUser(data, Parameter(operation, "Username"), Parameter(operation, "password"))
                        Dim details As DataTable = data.Tables("User").Clone()
                        details.Columns.Remove("Password")
                        If user IsNot Nothing Then
                            Dim row As DataRow = details.NewRow()
                            For Each column As DataColumn In details.Columns
                                row(column.ColumnName) = user(column.ColumnName)
                            Next
                            details.Rows.Add(row)
                        End If
                        Console.WriteLine("UserDetails {0}: {1} row(s)", Parameter(operation, "Username"), details.Rows.Count)
                        WriteDataSet(writer, resultName, details)
                    Case "StromaDetails"
                        Console.WriteLine("StromaDetails")
                        WriteDataSet(writer, resultName, data.Tables("Scheme").Copy())
                    Case Else
                        Return Fault(status, "soap:Client", "Server did not recognize the value of HTTP Header SOAPAction: " & action & ".")
                End Select

                writer.WriteEndElement()
                writer.WriteEndElement()
                writer.WriteEndElement()
            End Using
            status = 200
            Return reply.ToArray()
        Catch ex As Exception
            Console.WriteLine("{0} failed: {1}", operation.LocalName, ex.Message)
            Return Fault(status, "soap:Server", "Server was unable to process request. ---> " & ex.Message)
        End Try
    End Function

    Private Function LoadData() As DataSet
        Dim data As New DataSet()
        data.ReadXml(_dataFile)
        Return data
    End Function

    Private Shared Function Parameter(ByVal operation As XmlElement, ByVal name As String) As String
        Dim node As XmlNode = operation.Item(name, ServiceNamespace)
        If node Is Nothing Then Return String.Empty
        Return node.InnerText
    End Function

    Private Shared Function FindUser(ByVal data As DataSet, ByVal username As String, ByVal password As String) As DataRow
        For Each row As DataRow In data.Tables("User").Rows
            If String.Equals(row("Username").ToString(), username, StringComparison.OrdinalIgnoreCase) AndAlso row("Password").ToString() = password Then
                Return row
            End If
        Next
        Return Nothing
    End Function

    Private Shared Function NormalisePostcode(ByVal postcode As String) As String
        Return postcode.Replace(" ", String.Empty).ToUpperInvariant()
    End Function

    ''' <summary>
    ''' Writes an AddressResult: every address found, a message, and Success when one was found.
    ''' </summary>
    Private Shared Sub WriteAddresses(ByVal writer As XmlWriter, ByVal resultName As String, ByVal rows() As DataRow, ByVal wanted As String)
        Console.WriteLine("{0} {1}: {2} address(es)", resultName.Substring(0, resultName.Length - "Result".Length), wanted, rows.Length)
        writer.WriteStartElement(resultName, ServiceNamespace)
        writer.WriteStartElement("Address", ServiceNamespace)
        For Each row As DataRow In rows
            writer.WriteStartElement("AddressDetails", ServiceNamespace)
            For Each field As String In New String() {"AddressLine1", "AddressLine2", "AddressLine3", "AddressLine4", "City", "PostCode", "UPRN"}
                writer.WriteElementString(field, ServiceNamespace, row(field).ToString())
            Next
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()
        If rows.Length = 0 Then
            writer.WriteElementString("Msg", ServiceNamespace, "No address found for " & wanted & ".")
        Else
            writer.WriteElementString("Msg", ServiceNamespace, String.Format("{0} address(es) found for {1}.", rows.Length, wanted))
        End If
        writer.WriteElementString("Success", ServiceNamespace, XmlConvert.ToString(rows.Length > 0))
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes a DataSet the way a literal web method returns one: its schema, then a diffgram.
    ''' </summary>
    Private Shared Sub WriteDataSet(ByVal writer As XmlWriter, ByVal resultName As String, ByVal table As DataTable)
        Dim result As New DataSet("NewDataSet")
        result.Tables.Add(table)
        writer.WriteStartElement(resultName, ServiceNamespace)
        result.WriteXmlSchema(writer)
        result.WriteXml(writer, XmlWriteMode.DiffGram)
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Checks the credentials and the lodgement document, then stores it in the lodged folder under
    ''' its reference numbers. Returns the success text, or JSON {"errors":[{"title":...}]}.
    ''' </summary>
    Private Function Lodge(ByVal user As DataRow, ByVal xmlData As String) As String
        Dim errors As New List(Of String)
        If user Is Nothing Then
            errors.Add("The username or password is not valid.")
            Return ErrorsJson(errors)
        End If

        Dim document As New XmlDocument()
        document.XmlResolver = Nothing
        Try
            document.LoadXml(xmlData)
        Catch ex As XmlException
            errors.Add("The lodgement data is not well-formed XML: " & ex.Message)
            Return ErrorsJson(errors)
        End Try

        Dim root As XmlElement = document.DocumentElement
        Dim ns As String = root.NamespaceURI
        If root.LocalName <> "Reports" OrElse (ns <> "https://epbr.digital.communities.gov.uk/xsd/cepc" AndAlso ns <> "https://epbr.digital.communities.gov.uk/xsd/cepc-ni") Then
            errors.Add("The document is not a lodgement document: its root must be Reports in the cepc or cepc-ni namespace.")
            Return ErrorsJson(errors)
        End If

        SyncLock _lodgeLock
            Directory.CreateDirectory(_lodgedFolder)
            Dim rrns As New List(Of String)
            Dim number As Integer = 0
            For Each report As XmlNode In root.ChildNodes
                If report.LocalName <> "Report" OrElse report.NamespaceURI <> ns Then Continue For
                number += 1
                Dim header As XmlNode = report.Item("Report-Header", ns)
                Dim rrn As String = String.Empty
                Dim reportType As String = String.Empty
                If header IsNot Nothing AndAlso header.Item("RRN", ns) IsNot Nothing Then rrn = header.Item("RRN", ns).InnerText.Trim()
                If header IsNot Nothing AndAlso header.Item("Report-Type", ns) IsNot Nothing Then reportType = header.Item("Report-Type", ns).InnerText.Trim()

                If Not System.Text.RegularExpressions.Regex.IsMatch(rrn, "^\d{4}(-\d{4}){4}$") Then
                    errors.Add(String.Format("Report {0}: '{1}' is not a report reference number.", number, rrn))
                ElseIf Directory.GetFiles(_lodgedFolder, "*" & rrn & "*.xml").Length > 0 Then
                    errors.Add(String.Format("Report {0}: {1} has already been lodged.", number, rrn))
                End If
                If reportType <> "1" AndAlso reportType <> "2" Then
                    errors.Add(String.Format("Report {0}: Report-Type '{1}' is neither 1 (certificate) nor 2 (advisory report).", number, reportType))
                End If
                rrns.Add(rrn)
            Next
            If number = 0 Then errors.Add("The document holds no Report.")
            If errors.Count > 0 Then Return ErrorsJson(errors)

            document.Save(Path.Combine(_lodgedFolder, String.Join("_", rrns.ToArray()) & ".xml"))
        End SyncLock
        Return LodgedText
    End Function

    Private Shared Function ErrorsJson(ByVal titles As List(Of String)) As String
        Dim items As New List(Of String)
        For Each title As String In titles
            Dim escaped As New StringBuilder()
            For Each c As Char In title
                Select Case c
                    Case """"c, "\"c
                        escaped.Append("\"c).Append(c)
                    Case Is < " "c
                        escaped.AppendFormat("\u{0:x4}", AscW(c))
                    Case Else
                        escaped.Append(c)
                End Select
            Next
            items.Add("{""title"":""" & escaped.ToString() & """}")
        Next
        Return "{""errors"":[" & String.Join(",", items.ToArray()) & "]}"
    End Function

    Private Shared Function Fault(ByRef status As Integer, ByVal code As String, ByVal message As String) As Byte()
        Console.WriteLine("Fault {0}: {1}", code, message)
        status = 500
        Dim reply As New MemoryStream()
        Using writer As XmlWriter = XmlWriter.Create(reply, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            writer.WriteStartElement("soap", "Envelope", SoapNamespace)
            writer.WriteStartElement("soap", "Body", SoapNamespace)
            writer.WriteStartElement("soap", "Fault", SoapNamespace)
            writer.WriteElementString("faultcode", code)
            writer.WriteElementString("faultstring", message)
            writer.WriteElementString("detail", String.Empty)
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()
        End Using
        Return reply.ToArray()
    End Function

End Class
