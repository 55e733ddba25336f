''' <summary>
''' Hands a document or URL to the system's opener. Mono's shell execute runs neither through
''' xdg-open and throws instead, so on Linux xdg-open is started directly.
''' </summary>
Friend Module SystemOpener

    Public Sub OpenWithSystem(ByVal target As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", """" & target & """")
        Else
            Process.Start(target)
        End If
    End Sub

End Module
