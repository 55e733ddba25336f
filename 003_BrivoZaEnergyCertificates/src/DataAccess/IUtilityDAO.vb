Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess

    ''' <summary>
    ''' Utility database access object.
    ''' </summary>
    Public Interface IUtilityDAO

        ''' <summary>
        ''' This has no delete or update, so Add is the only way to change utilities through this
        ''' contract.
        ''' </summary>
        Function LoadUtilities() As UtilityCollection

        Sub Add(ByVal item As Utility)

    End Interface

End Namespace
