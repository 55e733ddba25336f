' Declares certificate record persistence with the same members as the advisory report interface
' plus one extra query, the submitted records for a building. Records load singly by id or as
' BindingLists by site group, building id or the offline set; writes are add, with an optional
' preserveId flag, update and delete by id, alongside a lock check.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess

    ''' <summary>
    ''' Certificate database access object.
    ''' </summary>
    Public Interface ICertificateRecordDAO

        Function LoadCertificateRecord(ByVal certificateId As Int32) As CertificateRecord

        Function LoadCertificateRecords(ByVal group As SiteGroup) As BindingList(Of CertificateRecord)

        Function LoadCertificateRecords(ByVal buildingId As Int32) As BindingList(Of CertificateRecord)

        Function LoadOfflineCertificateRecords() As BindingList(Of CertificateRecord)

        Function LoadSubmittedCertificateRecords(ByVal buildingId As Int32) As BindingList(Of CertificateRecord)

        Sub Add(ByVal item As CertificateRecord)

        Sub Add(ByVal item As CertificateRecord, ByVal preserveId As Boolean)

        Sub Update(ByVal item As CertificateRecord)

        Sub Delete(ByVal id As Int32)

        Function IsLockedRecord(ByVal id As Int32) As Boolean

    End Interface

End Namespace
