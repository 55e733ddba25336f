' Chooses English or Welsh for a certificate; English is the zero default.
Namespace BusinessObjects.DECs
    Public Enum CertificateLanguage
        English
        Welsh
    End Enum
End Namespace
