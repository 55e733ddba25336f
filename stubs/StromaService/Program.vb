' Stand-in for the Stroma web service that 001's proxy WebServices/Stroma/Reference.vb (Stroma_EPC)
' calls: a small SOAP 1.1 server listening on 127.0.0.1 only. It takes any Host and any path, so the
' program reaches it either through its manual proxy (requests then carry the absolute URL of the
' service's own host) or with the service URL in the exe's .config pointing here. It forwards nothing.
' Mono's HttpListener matches requests by Host and refuses a proxied one unless it listens on every
' address, so this reads HTTP from a TcpListener bound to the loopback address.
'
' Start: mono StromaService.exe <port> [data file] [lodged folder]
'   port 0 takes a free port; the first line written gives the port in use.
'   data file defaults to StromaData.xml beside the exe, lodged folder to Lodged beside the exe.
Module Program

    Function Main(ByVal args() As String) As Integer
        Dim port As Integer
        If args.Length = 0 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("Usage: StromaService.exe <port> [data file] [lodged folder]")
            Return 1
        End If

        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim dataFile As String = Path.Combine(folder, "StromaData.xml")
        Dim lodgedFolder As String = Path.Combine(folder, "Lodged")
        If args.Length > 1 Then dataFile = Path.GetFullPath(args(1))
        If args.Length > 2 Then lodgedFolder = Path.GetFullPath(args(2))

        Dim service As New StromaService(dataFile, lodgedFolder)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Stroma stand-in listening on 127.0.0.1:{0}", CType(listener.LocalEndpoint, IPEndPoint).Port)

        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub(state) HandleClient(client, service))
        Loop
    End Function

    ''' <summary>
    ''' Reads one HTTP request, answers it and closes the connection.
    ''' </summary>
    Private Sub HandleClient(ByVal client As TcpClient, ByVal service As StromaService)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Dim requestLine As String = ReadLine(stream)
                Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Do
                    Dim line As String = ReadLine(stream)
                    If String.IsNullOrEmpty(line) Then Exit Do
                    Dim colon As Integer = line.IndexOf(":"c)
                    If colon > 0 Then headers(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
                Loop

                If headers.ContainsKey("Expect") AndAlso headers("Expect").ToLower() = "100-continue" Then
                    WriteText(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
                End If

                Dim length As Integer = 0
                If headers.ContainsKey("Content-Length") Then Integer.TryParse(headers("Content-Length"), length)
                Dim body(length - 1) As Byte
                Dim read As Integer = 0
                Do While read < length
                    Dim count As Integer = stream.Read(body, read, length - read)
                    If count = 0 Then Exit Do
                    read += count
                Loop

                Dim status As Integer = 405
                Dim reply() As Byte = New Byte() {}
                If requestLine.StartsWith("POST ") Then
                    Dim soapAction As String = String.Empty
                    If headers.ContainsKey("SOAPAction") Then soapAction = headers("SOAPAction")
                    reply = service.HandleRequest(soapAction, body, status)
                End If

                Dim reason As String = "OK"
                If status = 500 Then reason = "Internal Server Error"
                If status = 405 Then reason = "Method Not Allowed"
                WriteText(stream, String.Format("HTTP/1.1 {0} {1}{2}Content-Type: text/xml; charset=utf-8{2}Content-Length: {3}{2}Connection: close{2}{2}", status, reason, vbCrLf, reply.Length))
                stream.Write(reply, 0, reply.Length)
            End Using
        Catch ex As IOException
            Console.WriteLine("Connection dropped: {0}", ex.Message)
        End Try
    End Sub

    Private Function ReadLine(ByVal stream As Stream) As String
        Dim line As New StringBuilder()
        Do
            Dim value As Integer = stream.ReadByte()
            If value = -1 OrElse value = 10 Then Exit Do
            If value <> 13 Then line.Append(ChrW(value))
        Loop
        Return line.ToString()
    End Function

    Private Sub WriteText(ByVal stream As Stream, ByVal text As String)
        Dim bytes() As Byte = Encoding.ASCII.GetBytes(text)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

End Module
