' Data items load per site group from a chosen DataItemTable, or per data set for a DataMode and a
' start-to-end date range; Add writes a whole list into one table at once.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace DataAccess

    ''' <summary>
    ''' Data input database access object.
    ''' </summary>
    Public Interface IDataItemDAO

        Function LoadDataItems(ByVal group As SiteGroup, ByVal table As DataItemTable) As BindingList(Of DataItem)

        Function LoadDataItems(ByVal dataSet As BusinessObjects.EnergyManager.DataSet, ByVal mode As DataMode, ByVal startDate As DateTime, ByVal endDate As DateTime) As BindingList(Of DataItem)

        Sub Add(ByVal items As BindingList(Of DataItem), table As DataItemTable)

    End Interface

End Namespace
