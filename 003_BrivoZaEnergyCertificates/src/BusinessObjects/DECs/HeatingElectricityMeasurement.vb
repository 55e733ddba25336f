' States whether heating electricity is metered on its own, with spaced display text for each
' member.
Imports BrivoZa.EnergyCertificates.Utilities

Namespace BusinessObjects.DECs
    Public Enum HeatingElectricityMeasurement
        <EnumDisplayName("Not Seperately Measured")> NotSeperatelyMeasured
        <EnumDisplayName("Seperately Measured")> SeperatelyMeasured
    End Enum
End Namespace
