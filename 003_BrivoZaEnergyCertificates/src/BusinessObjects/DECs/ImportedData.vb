' Holds one batch of imported meter readings together with the data set they came from, and
' reduces them to a single period, a total and an estimate flag. FuelData.Replace and
' FuelData.Merge first match DataSet.MappedUtilityName against the fuel name, then read the four
' Calculate functions below.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Namespace BusinessObjects.DECs
Public Class ImportedData

    Private _dataSet As EnergyManager.DataSet
    Private _dataItems As New BindingList(Of DataItem)
    Private _dataMode As DataMode

    Public Property DataSet As EnergyManager.DataSet
        Get
            Return _dataSet
        End Get
        Set(ByVal value As EnergyManager.DataSet)
            _dataSet = value
        End Set
    End Property

    Public Property DataItems As BindingList(Of DataItem)
        Get
            Return _dataItems
        End Get
        Set(ByVal value As BindingList(Of DataItem))
            _dataItems = value
        End Set
    End Property

    Public Property DataMode As DataMode
        Get
            Return _dataMode
        End Get
        Set(ByVal value As DataMode)
            _dataMode = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Function CalculateStartDate() As Date
        Dim minDate As Date = Date.MaxValue

        For Each di As DataItem In _dataItems
            If minDate > di.PreviousDate Then
                minDate = di.PreviousDate
            End If
        Next

        ' The earliest PreviousDate is the day of the prior reading, so the period starts the day
        ' after it. For example, a previous date of 31 Mar gives a start of 1 Apr, which fits
        ' FuelData's inclusive day count of end minus start plus one.
        Return minDate.AddDays(1)
    End Function

    Public Function CalculateEndDate() As Date
        Dim maxDate As Date = Date.MinValue

        For Each di As DataItem In _dataItems
            If maxDate < di.Date Then
                maxDate = di.Date
            End If
        Next

        Return maxDate
    End Function

    Public Function CalculateConsumption() As Double
        ' A Double starts at 0, so an empty list returns 0.
        Dim totalConsumption As Double

        For Each di As DataItem In _dataItems
            totalConsumption += di.Consumption
        Next

        Return totalConsumption
    End Function

    Public Function CalculateIsEstimated() As Boolean
        If _dataItems.Count = 0 Then
            Return False
        End If

        ' Only the last item in list order decides the flag. The reading code is upper-cased
        ' before the test, so "e" also counts as estimated.
        Return _dataItems.Item(_dataItems.Count - 1).ReadingCode.ToUpper = "E"
    End Function

End Class
End Namespace
