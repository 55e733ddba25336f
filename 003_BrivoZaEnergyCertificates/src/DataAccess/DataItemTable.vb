Namespace DataAccess
    ''' <summary>
    ''' Lists the different data item values.
    ''' </summary>
    Public Enum DataItemTable
        ''' <summary>
        ''' Values are implicit, from 0 to 3 in declaration order, so reordering the members
        ''' renumbers them.
        ''' </summary>
        DataElectricity
        DataSolid
        DataGeneral
        DataProfile
    End Enum

End Namespace
