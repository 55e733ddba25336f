' Declares how advisory report records are read and written: one record by id, lists by site
' group, by building id or from the offline set, and add, update, delete and lock checks by id.
' Lists come back as BindingList, which raises change notifications for bound controls.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects

Namespace DataAccess

    ''' <summary>
    ''' ADR database access object.
    ''' </summary>
    Public Interface IAdvisoryReportRecordDAO
        Function LoadAdvisoryReportRecord(ByVal advisoryReportId As Int32) As AdvisoryReportRecord

        Function LoadAdvisoryReportRecords(ByVal group As EnergyManager.SiteGroup) As BindingList(Of AdvisoryReportRecord)

        Function LoadAdvisoryReportRecords(ByVal buildingId As Int32) As BindingList(Of AdvisoryReportRecord)

        Function LoadOfflineAdvisoryReportRecords() As BindingList(Of AdvisoryReportRecord)

        Sub Add(ByVal item As AdvisoryReportRecord)

        Sub Add(ByVal item As AdvisoryReportRecord, ByVal preserveId As Boolean)

        Sub Update(ByVal item As AdvisoryReportRecord)

        Sub Delete(ByVal id As Int32)

        Function IsLockedRecord(ByVal id As Int32) As Boolean

    End Interface

End Namespace
