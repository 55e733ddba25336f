' Modes for loading data items, with the implicit values 0, 1 and 2.
Namespace BusinessObjects.EnergyManager
    Public Enum DataMode
        Invoice
        Direct
        Profile
    End Enum
End Namespace
