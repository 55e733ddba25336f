' Marks a certificate as in progress, completed or submitted; InProgress is the zero default.
Namespace BusinessObjects
    Public Enum CertificateStatus
        InProgress
        Completed
        Submitted
    End Enum
End Namespace
