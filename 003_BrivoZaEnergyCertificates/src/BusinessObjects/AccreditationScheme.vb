' Enumerates the accreditation schemes, with None as the zero default.
Namespace BusinessObjects
    Public Enum AccreditationScheme
        None
        Stroma
    End Enum
End Namespace
