' Holds one benchmark's reference values as plain get/set properties with no validation or change
' notification: name, category, subcategory list, floor-area metric names, occupancy hours,
' typical energy and CO2 densities, pro-rating percentages and up to three special-use labels.
' CanSpecifyOccupancy and CanHaveSpecialUses are worked out from the stored fields on each read.
' GetFloorAreaBenchmarkList filters the two metric names into an array. Benchmarks sort by name
' through IComparable, so List(Of CIPBenchmark).Sort orders them without a custom comparer.
Imports System.Collections.Specialized

Namespace BusinessObjects.CentralInformationPoint
''' <summary>
''' Represents an analysis benchmark.
''' </summary>
Public Class CIPBenchmark
    Implements IComparable(Of CIPBenchmark)

    ''' <summary>
    ''' Starts as an empty string rather than Nothing so CompareTo can call _name.CompareTo on a
    ''' freshly created benchmark.
    ''' </summary>
    Private _name As String = ""
    ''' <summary>
    ''' Created with the object, so Subcategories is not Nothing until a caller assigns one. The
    ''' getter hands out the live collection, so adding to it changes this benchmark.
    ''' </summary>
    Private _subcategories As New StringCollection
    ''' <summary>
    ''' "(none)" marks that there is no metric. GetFloorAreaBenchmarkList skips a metric holding it,
    ''' just as it skips Nothing or an empty string.
    ''' </summary>
    Private _primaryFloorAreaMetric As String = "(none)"
    Private _secondaryFloorAreaMetric As String = "(none)"
    Private _secondaryFloorAreaMultiplier As Double
    Private _hoursPerYear As Double
    Private _maximumHoursPerYear As Double
    Private _category As String
    Private _typicalElectricityDensity As Double
    Private _typicalThermalDensity As Double
    Private _typicalCO2ElectricityDensity As Double
    Private _typicalCO2ThermalDensity As Double
    Private _typicalCO2TotalDensity As Double
    Private _percentOfProRatedElectricity As Double
    Private _percentOfProRatedThermal As Double
    Private _percentageMaxHoursIncreaseElectricity As Double
    Private _percentageMaxHoursIncreaseThermal As Double
    Private _specialUse1 As String
    Private _specialUse2 As String
    Private _specialUse3 As String

#Region "Property definitions"

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property Subcategories() As StringCollection
        Get
            Return _subcategories
        End Get
        Set(ByVal value As StringCollection)
            _subcategories = value
        End Set
    End Property

    Public Property PrimaryFloorAreaMetric() As String
        Get
            Return _primaryFloorAreaMetric
        End Get
        Set(ByVal value As String)
            _primaryFloorAreaMetric = value
        End Set
    End Property

    Public Property SecondaryFloorAreaMetric() As String
        Get
            Return _secondaryFloorAreaMetric
        End Get
        Set(ByVal value As String)
            _secondaryFloorAreaMetric = value
        End Set
    End Property

    Public Property SecondaryFloorAreaMultiplier() As Double
        Get
            Return _secondaryFloorAreaMultiplier
        End Get
        Set(ByVal value As Double)
            _secondaryFloorAreaMultiplier = value
        End Set
    End Property

    Public Property HoursPerYear() As Double
        Get
            Return _hoursPerYear
        End Get
        Set(ByVal value As Double)
            _hoursPerYear = value
        End Set
    End Property

    Public Property MaximumHoursPerYear() As Double
        Get
            Return _maximumHoursPerYear
        End Get
        Set(ByVal value As Double)
            _maximumHoursPerYear = value
        End Set
    End Property

    ''' <summary>
    ''' True when either hours value is non-zero and False only when both are exactly 0. For
    ''' example, HoursPerYear 0 with MaximumHoursPerYear 3000 gives True, and negative values also
    ''' count as non-zero.
    ''' </summary>
    Public ReadOnly Property CanSpecifyOccupancy() As Boolean
        Get
            Return Not (_hoursPerYear = 0 And _maximumHoursPerYear = 0)
        End Get
    End Property

    Public Property Category() As String
        Get
            Return _category
        End Get
        Set(ByVal value As String)
            _category = value
        End Set
    End Property


    Public Property TypicalElectricityDensity() As Double
        Get
            Return _typicalElectricityDensity
        End Get
        Set(ByVal value As Double)
            _typicalElectricityDensity = value
        End Set
    End Property

    Public Property TypicalThermalDensity() As Double
        Get
            Return _typicalThermalDensity
        End Get
        Set(ByVal value As Double)
            _typicalThermalDensity = value
        End Set
    End Property

    Public Property TypicalCO2ElectricityDensity() As Double
        Get
            Return _typicalCO2ElectricityDensity
        End Get
        Set(ByVal value As Double)
            _typicalCO2ElectricityDensity = value
        End Set
    End Property

    Public Property TypicalCO2ThermalDensity() As Double
        Get
            Return _typicalCO2ThermalDensity
        End Get
        Set(ByVal value As Double)
            _typicalCO2ThermalDensity = value
        End Set
    End Property

    Public Property TypicalCO2TotalDensity() As Double
        Get
            Return _typicalCO2TotalDensity
        End Get
        Set(ByVal value As Double)
            _typicalCO2TotalDensity = value
        End Set
    End Property

    Public Property PercentOfProRatedElectricity() As Double
        Get
            Return _percentOfProRatedElectricity
        End Get
        Set(ByVal value As Double)
            _percentOfProRatedElectricity = value
        End Set
    End Property

    Public Property PercentOfProRatedThermal() As Double
        Get
            Return _percentOfProRatedThermal
        End Get
        Set(ByVal value As Double)
            _percentOfProRatedThermal = value
        End Set
    End Property

    Public Property PercentageMaxHoursIncreaseElectricity() As Double
        Get
            Return _percentageMaxHoursIncreaseElectricity
        End Get
        Set(ByVal value As Double)
            _percentageMaxHoursIncreaseElectricity = value
        End Set
    End Property

    Public Property PercentageMaxHoursIncreaseThermal() As Double
        Get
            Return _percentageMaxHoursIncreaseThermal
        End Get
        Set(ByVal value As Double)
            _percentageMaxHoursIncreaseThermal = value
        End Set
    End Property

    Public Property SpecialUse1() As String
        Get
            Return _specialUse1
        End Get
        Set(ByVal value As String)
            _specialUse1 = value
        End Set
    End Property

    Public Property SpecialUse2() As String
        Get
            Return _specialUse2
        End Get
        Set(ByVal value As String)
            _specialUse2 = value
        End Set
    End Property

    Public Property SpecialUse3() As String
        Get
            Return _specialUse3
        End Get
        Set(ByVal value As String)
            _specialUse3 = value
        End Set
    End Property

    ''' <summary>
    ''' True when at least one of the three special-use labels is neither Nothing nor empty. The
    ''' fields start as Nothing, so a new benchmark reports False until a label is set.
    ''' </summary>
    Public ReadOnly Property CanHaveSpecialUses() As Boolean
        Get
            Return Not (String.IsNullOrEmpty(_specialUse1) And _
                String.IsNullOrEmpty(_specialUse2) And _
                String.IsNullOrEmpty(_specialUse3))
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns zero, one or two metric names, primary first, skipping any that is Nothing, empty or
    ''' "(none)". For example, a primary of "A" with the secondary left at its default "(none)"
    ''' gives the one-element array {"A"}. A new array is built on each call.
    ''' </summary>
    Public Function GetFloorAreaBenchmarkList() As String()


        Dim floorAreas As New List(Of String)

        ' Both conditions are always evaluated because And does not short-circuit. A Nothing value
        ' still compares without error, since Visual Basic treats Nothing as an empty string in
        ' <>.
        If Not String.IsNullOrEmpty(_primaryFloorAreaMetric) And _primaryFloorAreaMetric <> "(none)" Then
            floorAreas.Add(_primaryFloorAreaMetric)
        End If

        If Not String.IsNullOrEmpty(_secondaryFloorAreaMetric) And _secondaryFloorAreaMetric <> "(none)" Then
            floorAreas.Add(_secondaryFloorAreaMetric)
        End If

        Return floorAreas.ToArray

    End Function

    ''' <summary>
    ''' Orders by Name using String.CompareTo, which is culture-sensitive. A Nothing argument
    ''' returns -1, placing this benchmark first, and an argument whose Name is Nothing makes
    ''' String.CompareTo return 1.
    ''' </summary>
    Public Function CompareTo(ByVal other As CIPBenchmark) As Integer Implements IComparable(Of CIPBenchmark).CompareTo

        If other Is Nothing Then
            Return -1
        Else
            Return _name.CompareTo(other.Name)
        End If

    End Function

End Class
End Namespace
