' Keeps one shared license, loaded lazily on the first read of CurrentLicense when none has been
' set. The license file is looked for first in the configured installation folder and, when absent
' there, in the application's own folder. Assigning Nothing makes the next read load it again.
Imports System.IO
Imports BrivoZa.EnergyCertificates.BusinessObjects

Public Class Licensing
    Private Shared _currentLicense As BusinessObjects.License

    Public Shared Property CurrentLicense() As BusinessObjects.License
        Get
            If _currentLicense Is Nothing Then
                LoadDefaultLicense()
            End If
            Return _currentLicense
        End Get
        Set(ByVal value As BusinessObjects.License)
            _currentLicense = value
        End Set
    End Property

    Private Shared Sub LoadDefaultLicense()
        Dim licenseFileLocation As String

        licenseFileLocation = Path.Combine( _
            My.Settings.EnergyManagerInstallation, _
            "EMORCalcSetup.dat")
        If Not File.Exists(licenseFileLocation) Then
            licenseFileLocation = Path.Combine( _
                My.Application.Info.DirectoryPath, _
                "EMORCalcSetup.dat")
        End If

        _currentLicense = BusinessObjects.License.LoadFromFile(licenseFileLocation)
    End Sub
End Class
