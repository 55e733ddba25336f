''' <summary>
''' Shared registry of accreditation scheme services, built once by the static constructor the first
''' time the class is used. A StromaServices instance is the only candidate. Under a licence of type
''' AccreditationScheme, the registry keeps just the services whose scheme matches the licence's
''' scheme, which can leave it empty. Under any other licence it keeps every candidate.
''' GetAvailableServices hands out a copy, so callers cannot change the registry.
''' GetServiceForScheme returns the first service whose scheme matches, or Nothing when none does.
''' </summary>
Public Class ServiceManager

    Private Shared _availableServices As List(Of IAccreditationSchemeService)

    Public Shared Function GetAvailableServices() As List(Of IAccreditationSchemeService)
        Return New List(Of IAccreditationSchemeService)(_availableServices)
    End Function

    Public Shared Function GetServiceForScheme(scheme As BusinessObjects.AccreditationScheme) As IAccreditationSchemeService
        For Each service In _availableServices
            If service.AccreditationScheme = scheme Then
                Return service
            End If
        Next
        Return Nothing
    End Function

    Shared Sub New()
        Initialise()
    End Sub

    Private Shared Sub Initialise()
        Dim listOfServices As New List(Of IAccreditationSchemeService)()
        listOfServices.Add(New StromaServices())

        If Licensing.CurrentLicense.LicenseType = BusinessObjects.LicenseType.AccreditationScheme Then
            _availableServices = New List(Of IAccreditationSchemeService)
            For Each service In listOfServices
                If Licensing.CurrentLicense.AccreditationScheme = service.AccreditationScheme Then
                    _availableServices.Add(service)
                End If
            Next
        Else
            _availableServices = listOfServices
        End If
    End Sub

End Class
