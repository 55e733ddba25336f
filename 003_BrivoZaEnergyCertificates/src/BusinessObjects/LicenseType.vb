Namespace BusinessObjects
    ''' <summary>
    ''' Members take values 0, 1 and 2 in declaration order.
    ''' </summary>
    Public Enum LicenseType
        Standard
        Trial
        AccreditationScheme
    End Enum
End Namespace
