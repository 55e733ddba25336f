Imports System.Threading

''' <summary>The stand-in's tests save the program's settings, which Mono's settings class can't load on two threads at once: they run alone.</summary>
<CollectionDefinition("Stroma stand-in", DisableParallelization:=True)>
Public Class StromaStandInCollection
    Implements ICollectionFixture(Of StromaStandIn)
End Class

''' <summary>The SOAP stand-in (stubs/StromaService) on a free local port, and the program's manual proxy pointed at it.</summary>
Public Class StromaStandIn
    Implements IDisposable

    Private ReadOnly _server As Process
    Private ReadOnly _saved As New ProxySettings()

    Public Sub New()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim lodged As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        _server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" 0 ""{1}"" ""{2}""", Path.Combine(folder, "StromaService.exe"), Path.Combine(folder, "StromaData.xml"), lodged)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim port As Integer = 0
        Dim started As New ManualResetEvent(False)
        AddHandler _server.OutputDataReceived, Sub(s, e)
                                                   If port = 0 AndAlso e.Data IsNot Nothing Then port = CInt(e.Data.Substring(e.Data.LastIndexOf(":"c) + 1)) : started.Set()
                                               End Sub
        _server.BeginOutputReadLine()
        If Not started.WaitOne(20000) Then
            _server.Kill()
            Throw New TimeoutException("The Stroma stand-in did not start.")
        End If

        ' As Settings > Internet Connection Settings saves a manual proxy: every SOAP call, whatever its URL, reaches the stand-in.
        _saved.LoadFromUserSettings()
        Call New ProxySettings() With {.UseManualProxy = True, .Address = "127.0.0.1", .Port = port}.SaveToUserSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _saved.SaveToUserSettings()
        _server.Kill()
        _server.WaitForExit(5000)
    End Sub

End Class
