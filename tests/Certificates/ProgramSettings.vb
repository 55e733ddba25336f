Imports System.Configuration

''' <summary>The program's My.Settings (Friend to the exe), pointed at the stand-in CIP file as the user's settings would be.</summary>
Friend Module ProgramSettings

    Public Function Settings() As ApplicationSettingsBase
        Dim settingsType As Type = GetType(FileImporter).Assembly.GetType("BrivoZa.EnergyCertificates.My.MySettings")
        Return CType(settingsType.GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
    End Function

    Public Sub UseStandInCip()
        Settings()("CIPDatabase") = StandInCip.CipFile
    End Sub

End Module
