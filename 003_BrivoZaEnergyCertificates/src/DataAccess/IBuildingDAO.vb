' Declares building persistence: lists loaded by site group, by site id or from the offline set,
' and add, update, delete and lock checks by id; the second Add overload takes a preserveId flag
' alongside the item.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess

    ''' <summary>
    ''' Building database access object.
    ''' </summary>
    Public Interface IBuildingDAO

        Function LoadBuildings(ByVal group As SiteGroup) As BindingList(Of Building)

        Function LoadBuildings(ByVal siteId As Int32) As BindingList(Of Building)

        Function LoadOfflineBuildings() As BindingList(Of Building)

        Sub Add(ByVal item As Building)

        Sub Add(ByVal item As Building, ByVal preserveId As Boolean)

        Sub Update(ByVal item As Building)

        Sub Delete(ByVal id As Int32)

        Function IsLockedRecord(ByVal id As Int32) As Boolean

    End Interface

End Namespace
