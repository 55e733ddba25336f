' Chooses whether periods line up with the start or the end of the heating fuel period.
Imports BrivoZa.EnergyCertificates.Utilities

Namespace BusinessObjects.DECs
    Public Enum PeriodAlignment
        <EnumDisplayName("Start of Heating Fuel Period")> StartOfHeatingPeriod
        <EnumDisplayName("End of Heating Fuel Period")> EndOfHeatingPeriod
    End Enum
End Namespace
