Namespace BusinessObjects.DECs
''' <summary>
''' Holds the totals shown in the technical table. Nothing is derived or checked here: each setter
''' stores what the caller computed, and unset values stay 0. Keeping related values consistent,
''' such as the total CO2 against the CO2 density and floor areas, or the benchmark ratios against
''' the composite benchmark, is left to the code that fills this object.
''' </summary>
Public Class TechnicalTableCalculations
    Private _totalAreaForDECAssessment As Double
    Private _totalUnconditionedFloorArea As Double
    Private _compositeBenchmarkCO2Total As Double
    Private _totalElectrical As Double
    Private _totalThermal As Double
    Private _totalElectricalRenewable As Double
    Private _totalThermalRenewable As Double
    Private _totalTCO2 As Double
    Private _totalCO2Density As Double
    Private _benchmarkRatioElectricity As Double
    Private _benchmarkRatioThermal As Double

    ''' <summary>
    ''' The constructor assigns nothing, so a new instance reads 0 for every total, and a 0 read
    ''' back cannot be told apart from a value that was never filled in.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each setter writes only its own backing field, so the properties can be assigned in any
    ''' order and setting one never alters another.
    ''' </summary>
    Public Property TotalAreaForDECAssessment() As Double
        Get
            Return _totalAreaForDECAssessment
        End Get
        Set(value As Double)
            _totalAreaForDECAssessment = value
        End Set
    End Property
    Public Property TotalUnconditionedFloorArea() As Double
        Get
            Return _totalUnconditionedFloorArea
        End Get
        Set(value As Double)
            _totalUnconditionedFloorArea = value
        End Set
    End Property
    Public Property CompositeBenchmarkCO2Total() As Double
        Get
            Return _compositeBenchmarkCO2Total
        End Get
        Set(value As Double)
            _compositeBenchmarkCO2Total = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the last value assigned, with no rounding or unit conversion. Negative
    ''' values, NaN and infinity are handed back unchanged.
    ''' </summary>
    Public Property TotalElectrical() As Double
        Get
            Return _totalElectrical
        End Get
        Set(value As Double)
            _totalElectrical = value
        End Set
    End Property
    Public Property TotalThermal() As Double
        Get
            Return _totalThermal
        End Get
        Set(value As Double)
            _totalThermal = value
        End Set
    End Property
    Public Property TotalElectricalRenewable() As Double
        Get
            Return _totalElectricalRenewable
        End Get
        Set(value As Double)
            _totalElectricalRenewable = value
        End Set
    End Property
    Public Property TotalThermalRenewable() As Double
        Get
            Return _totalThermalRenewable
        End Get
        Set(value As Double)
            _totalThermalRenewable = value
        End Set
    End Property
    Public Property TotalTCO2() As Double
        Get
            Return _totalTCO2
        End Get
        Set(value As Double)
            _totalTCO2 = value
        End Set
    End Property
    ''' <summary>
    ''' This value is not recalculated when TotalTCO2 or TotalAreaForDECAssessment changes. If the
    ''' area is later set from 100 to 200, this property still holds the density computed for 100
    ''' until the caller assigns it again.
    ''' </summary>
    Public Property TotalCO2Density() As Double
        Get
            Return _totalCO2Density
        End Get
        Set(value As Double)
            _totalCO2Density = value
        End Set
    End Property
    ''' <summary>
    ''' Reading either ratio never consults CompositeBenchmarkCO2Total, so a stale ratio persists
    ''' after the benchmark is reassigned.
    ''' </summary>
    Public Property BenchmarkRatioElectricity() As Double
        Get
            Return _benchmarkRatioElectricity
        End Get
        Set(value As Double)
            _benchmarkRatioElectricity = value
        End Set
    End Property
    ''' <summary>
    ''' Like every property here, the setter is public, so any code holding a reference can
    ''' overwrite the value after another reader has already used it.
    ''' </summary>
    Public Property BenchmarkRatioThermal() As Double
        Get
            Return _benchmarkRatioThermal
        End Get
        Set(value As Double)
            _benchmarkRatioThermal = value
        End Set
    End Property


End Class
End Namespace
