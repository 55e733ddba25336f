' Declares data set persistence: lists by building id or by site group, and a single Add that
' always takes the preserveId flag, with no item-only overload.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess

    ''' <summary>
    ''' Data set database access object.
    ''' </summary>
    Public Interface IDataSetDAO

        Function LoadDataSets(ByVal buildingId As Int32) As BindingList(Of BusinessObjects.EnergyManager.DataSet)

        Function LoadDataSets(ByVal group As SiteGroup) As BindingList(Of BusinessObjects.EnergyManager.DataSet)

        Sub Add(ByVal item As BusinessObjects.EnergyManager.DataSet, ByVal preserveId As Boolean)

    End Interface

End Namespace
