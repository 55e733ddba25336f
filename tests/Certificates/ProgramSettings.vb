Imports System.Configuration

''' <summary>The program's My.Settings (Friend to the exe), pointed at the stand-in CIP file as the user's settings would be.</summary>
Friend Module ProgramSettings

    Public Sub UseStandInCip()
        Dim settingsType As Type = GetType(FileImporter).Assembly.GetType("BrivoZa.EnergyCertificates.My.MySettings")
        Dim settings As ApplicationSettingsBase = CType(settingsType.GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
        settings("CIPDatabase") = StandInCip.CipFile
    End Sub

End Module
