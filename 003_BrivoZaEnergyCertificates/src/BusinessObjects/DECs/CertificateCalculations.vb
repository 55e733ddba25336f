' Holds one set of certificate results (an integer rating, a text grade, benchmark floor area,
' composite and total densities, renewable percentages and three TCO2 totals) as plain read/write
' values. Nothing here computes or checks them: each property only stores and returns its backing
' field, so whatever code fills an instance owns all arithmetic and rounding. Unlike Benchmark,
' the setters raise no change notification and apply no validation.
Namespace BusinessObjects.DECs
Public Class CertificateCalculations
    ''' <summary>
    ''' Stored as Integer, so only whole-number ratings can be held here.
    ''' </summary>
    Private _operationalRating As Integer
    ''' <summary>
    ''' Free text; no check ties it to the rating or to a fixed set of grades.
    ''' </summary>
    Private _operationalGrade As String
    Private _totalBenchmarkFloorArea As Double
    Private _compositeElectricityDensity As Double
    Private _compositeThermalDensity As Double
    Private _totalElectricalDensity As Double
    Private _totalThermalDensity As Double
    ''' <summary>
    ''' No range is enforced, so whether these hold fractions or whole percentages is decided by the
    ''' code that assigns them.
    ''' </summary>
    Private _totalRenewableElectricityPercentage As Double
    Private _totalRenewableThermalPercentage As Double
    Private _totalTCO2Electrical As Double
    Private _totalTCO2Thermal As Double
    Private _totalTCO2OSR As Double

    '************************************************************************************************************************
    ' Properties.
    '************************************************************************************************************************
    Public Property OperationalRating() As Integer
        Get
            Return _operationalRating
        End Get
        Set(ByVal value As Integer)
            ' Stored exactly as given; until assigned it reads as 0.
            _operationalRating = value
        End Set
    End Property
    Public Property OperationalGrade() As String
        Get
            Return _operationalGrade
        End Get
        Set(ByVal value As String)
            ' No constructor sets a default, so reading this before assignment returns Nothing
            ' rather than an empty string.
            _operationalGrade = value
        End Set
    End Property
    Public Property TotalBenchmarkFloorArea() As Double
        Get
            Return _totalBenchmarkFloorArea
        End Get
        Set(ByVal value As Double)
            ' Zero or negative areas are accepted without error.
            _totalBenchmarkFloorArea = value
        End Set
    End Property
    Public Property CompositeElectricityDensity() As Double
        Get
            Return _compositeElectricityDensity
        End Get
        Set(ByVal value As Double)
            _compositeElectricityDensity = value
        End Set
    End Property
    Public Property CompositeThermalDensity() As Double
        Get
            Return _compositeThermalDensity
        End Get
        Set(ByVal value As Double)
            _compositeThermalDensity = value
        End Set
    End Property
    Public Property TotalElectricalDensity() As Double
        Get
            Return _totalElectricalDensity
        End Get
        Set(ByVal value As Double)
            _totalElectricalDensity = value
        End Set
    End Property
    Public Property TotalThermalDensity() As Double
        Get
            Return _totalThermalDensity
        End Get
        Set(ByVal value As Double)
            _totalThermalDensity = value
        End Set
    End Property
    Public Property TotalRenewableElectricityPercentage() As Double
        Get
            Return _totalRenewableElectricityPercentage
        End Get
        Set(ByVal value As Double)
            _totalRenewableElectricityPercentage = value
        End Set
    End Property
    Public Property TotalRenewableThermalPercentage() As Double
        Get
            Return _totalRenewableThermalPercentage
        End Get
        Set(ByVal value As Double)
            _totalRenewableThermalPercentage = value
        End Set
    End Property
    Public Property TotalTCO2Electrical() As Double
        Get
            Return _totalTCO2Electrical
        End Get
        Set(ByVal value As Double)
            _totalTCO2Electrical = value
        End Set
    End Property
    Public Property TotalTCO2Thermal() As Double
        Get
            Return _totalTCO2Thermal
        End Get
        Set(ByVal value As Double)
            _totalTCO2Thermal = value
        End Set
    End Property
    ''' <summary>
    ''' Kept apart from the electrical and thermal totals; no property here adds the three together,
    ''' so any grand total must be formed by the caller.
    ''' </summary>
    Public Property TotalTCO2OSR() As Double
        Get
            Return _totalTCO2OSR
        End Get
        Set(ByVal value As Double)
            _totalTCO2OSR = value
        End Set
    End Property
End Class
End Namespace
