' Renewable energy types with fixed values 0 to 3, each labelled through EnumDisplayName; both
' heating members share the Type 2 prefix.
Imports BrivoZa.EnergyCertificates.Utilities

Namespace BusinessObjects.DECs
    Public Enum RenewableEnergyTypes
        <EnumDisplayName("Type 1: Electricity")> Electricity = 0
        <EnumDisplayName("Type 2: Heating")> Heating = 1
        <EnumDisplayName("Type 2: Heating (Heat Pump)")> HeatingHeatPump = 2
        <EnumDisplayName("Type 3: Cooling")> Cooling = 3
    End Enum

End Namespace
