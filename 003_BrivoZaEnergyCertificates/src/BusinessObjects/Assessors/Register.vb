' Names the two assessor registers and gives each member display text for choice lists.
Imports BrivoZa.EnergyCertificates.Utilities

Namespace BusinessObjects.Assessors
    Public Enum Register
        <EnumDisplayName("England and Wales")> EnglandAndWales
        <EnumDisplayName("Northern Ireland")> NorthernIreland
    End Enum
End Namespace
