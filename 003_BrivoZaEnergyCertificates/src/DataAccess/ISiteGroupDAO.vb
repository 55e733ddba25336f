' Read-only site group access: one group by id or all groups as a BindingList; no write members
' are declared.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess

    ''' <summary>
    ''' Site group database access object.
    ''' </summary>
    Public Interface ISiteGroupDAO

        Function LoadSiteGroup(ByVal groupId As Int32) As SiteGroup

        Function LoadSiteGroups() As BindingList(Of SiteGroup)

    End Interface

End Namespace
