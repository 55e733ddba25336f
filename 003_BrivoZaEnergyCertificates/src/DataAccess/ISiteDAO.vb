' Declares site persistence: sites load only per site group, writes are add (optionally with
' preserveId), update and delete by id, and GetSitesWithCertificatesCount returns a single integer
' count.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess

    ''' <summary>
    ''' Site database access object.
    ''' </summary>
    Public Interface ISiteDAO

        Function LoadSites(ByVal group As SiteGroup) As BindingList(Of Site)

        Sub Add(ByVal item As Site)

        Sub Add(ByVal item As Site, ByVal preserveId As Boolean)

        Sub Update(ByVal item As Site)

        Sub Delete(ByVal id As Int32)

        Function GetSitesWithCertificatesCount() As Integer

    End Interface

End Namespace
