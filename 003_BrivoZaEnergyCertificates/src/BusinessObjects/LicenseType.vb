Namespace BusinessObjects
    ''' <summary>
    ''' Members take values 0, 1 and 2 in declaration order; the three after them are carried by
    ''' no licence this program can load.
    ''' </summary>
    Public Enum LicenseType
        Standard
        Trial
        AccreditationScheme
        Offline
        InspectionAssessment
        AdmissionsManager
    End Enum
End Namespace
