Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint
Imports System.Xml.Serialization
Imports System.ComponentModel

Namespace BusinessObjects.DECs
''' <summary>
''' One benchmark category within a certificate's data. Parent must be set before reading the
''' separable totals or any corrected density, because those read it without a null check. The
''' parameterless constructor leaves Parent empty, and Parent is not serialised, so it must be
''' assigned again after loading.
''' </summary>
Public Class Benchmark
    Inherits BaseObject

    '************************************************************************************************************************
    ' Constants.
    '************************************************************************************************************************
    Private Const STANDARD_DEGREE_DAYS As Double = 2021

    '************************************************************************************************************************
    ' Data members.
    '************************************************************************************************************************
    Private _parent As CertificateData
    Private _name As String
    Private _subcategory As String
    Private _floorArea As Double
    Private _totalUsableFloorArea As Double
    Private _cipBenchmark As CIPBenchmark
    Private _areaMetric As String
    Private _occupancyType As String
    Private _occupancy As Double
    Private _isMainBenchmark As Boolean
    Private _seperableConsumptions As BindingList(Of FuelData)
    Private _seperableFloorArea As Double


    '************************************************************************************************************************
    ' Properties.
    '************************************************************************************************************************
    <XmlIgnore()> Public Property Parent() As CertificateData
        Get
            Return _parent
        End Get
        Set(ByVal value As CertificateData)
            _parent = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            OnPropertyChanged("Name")
        End Set
    End Property
    Public Property Subcategory() As String
        Get
            Return _subcategory
        End Get
        Set(ByVal value As String)
            _subcategory = value
            OnPropertyChanged("Subcategory")
        End Set
    End Property
    Public Property FloorArea() As Double
        Get
            Return _floorArea
        End Get
        Set(ByVal value As Double)
            ' Rounding happens before validation, so a value such as 0.004 becomes 0 and is
            ' flagged. Halves round up in size, so 100.125 becomes 100.13.
            _floorArea = Math.Round(value, 2, MidpointRounding.AwayFromZero)
            ValidateFloorArea()
            OnPropertyChanged("FloorArea")
            ' This recomputes the usable area from the rounded value. It sets TotalUsableFloorArea
            ' through its property, so that change is announced as well.
            CalculateUsableFloorArea()
        End Set
    End Property
    Public Property TotalUsableFloorArea() As Double
        Get
            Return _totalUsableFloorArea
        End Get
        Set(ByVal value As Double)
            _totalUsableFloorArea = value
            OnPropertyChanged("TotalUsableFloorArea")
        End Set
    End Property
    Public Property CIPBenchmark() As CIPBenchmark
        Get
            Return _cipBenchmark
        End Get
        Set(ByVal value As CIPBenchmark)
            _cipBenchmark = value
            OnPropertyChanged("CIPBenchmark")
            ' The occupancy errors are not rechecked here. Its CanSpecifyOccupancy flag and hour
            ' limits only take effect at the next Occupancy set or ValidateOccupancies call.
            CalculateUsableFloorArea()
        End Set
    End Property
    Public Property AreaMetric() As String
        Get
            Return _areaMetric
        End Get
        Set(ByVal value As String)
            _areaMetric = value
            ValidateAreaMetric()
            OnPropertyChanged("AreaMetric")
            CalculateUsableFloorArea()
        End Set
    End Property
    Public Property OccupancyType() As String
        Get
            Return _occupancyType
        End Get
        Set(ByVal value As String)
            _occupancyType = value

            ' If occupancy level changed to Standard, reset total standard hours to 0
            If value = "Standard" Then
                _occupancy = 0
            End If
            ValidateOccupancyType()
            OnPropertyChanged("OccupancyType")
            If value = "Standard" Then OnPropertyChanged("Occupancy")
            ' CanEnterTotalHours is derived from the occupancy type, so bound controls must be
            ' told it may have changed.
            OnPropertyChanged("CanEnterTotalHours")
        End Set
    End Property
    Public Property Occupancy() As Double
        Get
            Return _occupancy
        End Get
        Set(ByVal value As Double)
            _occupancy = value
            ValidateOccupancy()
            OnPropertyChanged("Occupancy")
        End Set
    End Property
    Public Property IsMainBenchmark() As Boolean
        Get
            Return _isMainBenchmark
        End Get
        Set(ByVal value As Boolean)
            _isMainBenchmark = value
            OnPropertyChanged("IsMainBenchmark")
        End Set
    End Property

    Public Property SeperableConsumptions() As BindingList(Of FuelData)
        Get
            Return _seperableConsumptions
        End Get
        Set(ByVal value As BindingList(Of FuelData))
            _seperableConsumptions = value
        End Set
    End Property
    Public Property SeperableFloorArea() As Double
        Get
            Return _seperableFloorArea
        End Get
        Set(ByVal value As Double)
            _seperableFloorArea = value
        End Set
    End Property
    Public ReadOnly Property TotalSeperableThermal() As Double
        Get
            ' If we are using 0 imports or exports, return 0. This will force the audit to be a G Rating.
            If _parent.AssumeGRating Then
                Return 0
            End If

            ' Populate results.
            Dim result As Double = 0
            ' An empty list gives 0.
            For Each fuelData As FuelData In _seperableConsumptions
                result += fuelData.ThermalConsumption
            Next
            ' This rounds to whole units using banker's rounding, so 2.5 becomes 2. That differs
            ' from the away-from-zero rounding used for floor areas.
            Return Math.Round(result, 0)
        End Get
    End Property
    Public ReadOnly Property TotalSeperableElectricity() As Double
        Get
            ' If we are using 0 imports or exports, return 0. This will force the audit to be a G Rating.
            If _parent.AssumeGRating Then
                Return 0
            End If

            ' Populate results.
            Dim result As Double = 0
            For Each fuelData As FuelData In _seperableConsumptions
                result += fuelData.ElectricityConsumption
            Next
            Return Math.Round(result, 0)
        End Get
    End Property
    Public ReadOnly Property TotalSeperableCO2() As Double
        Get
            ' If we are using 0 imports or exports, return 0. This will force the audit to be a G Rating.
            If _parent.AssumeGRating Then
                Return 0
            End If

            ' Populate results.
            Dim result As Double = 0
            For Each fuelData As FuelData In _seperableConsumptions
                result += fuelData.ThermalCO2
                result += fuelData.ElectricalCO2
            Next
            ' The CO2 total keeps one decimal and uses the same banker's rounding.
            Return Math.Round(result, 1)
        End Get
    End Property

    '************************************************************************************************************************
    ' DD ONLY properties.
    '************************************************************************************************************************
    Public ReadOnly Property DDCorrectedElectricityCO2Density() As Double
        Get
            ' Get the electricity fuel data.
            Dim electricity As CIPFuel = _parent.CentralInformationPointDAO.LoadFuel("Electricity")

            ' Calculate the corrected electricity consumption for this benchmark.
            Dim intensity As Double = _cipBenchmark.TypicalElectricityDensity * electricity.CarbonIntensity
            ' PercentOfProRated is a fraction from 0 to 1. Only that share is scaled by
            ' AssessmentDegreeDays / 2021, and the rest stays fixed.
            Dim proportion1 As Double = intensity * (1 - _cipBenchmark.PercentOfProRatedElectricity)
            ' For example, intensity 100, fraction 0.4 and 2500 degree days give 60 + 40 × 2500 /
            ' 2021 = 60 + 49.48 = 109.48. At exactly 2021 degree days the result equals the
            ' intensity.
            Dim proportion2 As Double = intensity * _cipBenchmark.PercentOfProRatedElectricity * _parent.DegreeDays.AssessmentDegreeDays / STANDARD_DEGREE_DAYS
            Return Math.Round(proportion1 + proportion2, 2)
        End Get
    End Property
    Public ReadOnly Property DDCorrectedThermalCO2Density() As Double
        Get
            ' Get the natural gas fuel data.
            Dim naturalGas As CIPFuel = _parent.CentralInformationPointDAO.LoadFuel("Natural Gas")

            ' Calculate the corrected thermal consumption for this benchmark.
            Dim intensity As Double = _cipBenchmark.TypicalThermalDensity * naturalGas.CarbonIntensity
            Dim proportion1 As Double = intensity * (1 - _cipBenchmark.PercentOfProRatedThermal)
            Dim proportion2 As Double = intensity * _cipBenchmark.PercentOfProRatedThermal * _parent.DegreeDays.AssessmentDegreeDays / STANDARD_DEGREE_DAYS
            Return Math.Round(proportion1 + proportion2, 2)
        End Get
    End Property
    Public ReadOnly Property DDCorrectedTotalCO2Density() As Double
        Get
            ' This adds the two parts after each has already been rounded to two decimals.
            Return Math.Round(DDCorrectedElectricityCO2Density + DDCorrectedThermalCO2Density, 2)
        End Get
    End Property

    '************************************************************************************************************************
    ' DD and Occ properties.
    '************************************************************************************************************************
    Public ReadOnly Property DDAndOccCorrectedElectricityCO2Density() As Double
        Get
            ' ElectricityCorrectedByDDAndOccupancy = ElectricityCorrectedByDegreeDays * (1+ (Occupancy - HoursPerYear)/(MaximumHoursPerYear - HoursPerYear) * PercentageMaxHoursIncreaseElectricity)
            If _occupancyType = "Standard" Then
                Return DDCorrectedElectricityCO2Density
            End If
            ' Hours at HoursPerYear give a factor of 1, and hours at MaximumHoursPerYear give 1 +
            ' percent. For example, hours 2000 to 5000, occupancy 3500 and percent 0.2 give 1 +
            ' 1500 / 3000 × 0.2 = 1.1.
            Dim maxHoursFator As Double = 1 + (_occupancy - _cipBenchmark.HoursPerYear) / (_cipBenchmark.MaximumHoursPerYear - _cipBenchmark.HoursPerYear) * _cipBenchmark.PercentageMaxHoursIncreaseElectricity
            Return Math.Round(DDCorrectedElectricityCO2Density * maxHoursFator, 2)
        End Get
    End Property
    Public ReadOnly Property DDAndOccCorrectedThermalCO2Density() As Double
        Get
            ' ThermalCorrectedByDDAndOccupancy = ThermalCorrectedByDegreeDays * (1+ (Occupancy - HoursPerYear)/(MaximumHoursPerYear - HoursPerYear) * PercentageMaxHoursIncreaseThermal)
            If _occupancyType = "Standard" Then
                Return DDCorrectedThermalCO2Density
            End If
            Dim maxHoursFator As Double = 1 + (_occupancy - _cipBenchmark.HoursPerYear) / (_cipBenchmark.MaximumHoursPerYear - _cipBenchmark.HoursPerYear) * _cipBenchmark.PercentageMaxHoursIncreaseThermal
            Return Math.Round(DDCorrectedThermalCO2Density * maxHoursFator, 2)
        End Get
    End Property
    Public ReadOnly Property DDAndOccCorrectedTotalCO2Density() As Double
        Get
            Return Math.Round(DDAndOccCorrectedElectricityCO2Density + DDAndOccCorrectedThermalCO2Density, 2)
        End Get
    End Property
    Public ReadOnly Property CanEnterTotalHours() As Boolean
        Get
            Return _occupancyType <> "Standard"
        End Get
    End Property


    '************************************************************************************************************************
    ' Class constructors.
    '************************************************************************************************************************
    Public Sub New()
        MyBase.New()
        _name = String.Empty
        _subcategory = String.Empty
        _areaMetric = String.Empty
        _seperableConsumptions = New BindingList(Of FuelData)
        ' Standard is the default, so a new benchmark has valid occupancy 0 and uses the
        ' degree-day-only densities.
        _occupancyType = "Standard"
    End Sub
    Public Sub New(ByVal parent As CertificateData)
        Me.New()
        _parent = parent
    End Sub

    '************************************************************************************************************************
    ' Name:     CalculateUsableFloorArea
    ' Inputs:   None.
    ' Returns:  Nothing.
    ' Purpose:  Calculates the total usable floor area when the floor area, area metric or CIP benchmark changes.
    ' Note:     The total usable floor area is equal to the floor area multipled by the primary multipler for the area metric.
    '************************************************************************************************************************
    Private Sub CalculateUsableFloorArea()
        ' Check for a valid CIP benchmark.
        Dim primaryMultipler As Double = 1
        ' The primary metric is tested first. If primary and secondary metrics are the same, the
        ' multiplier is 1. For example, floor area 500 on the secondary metric with multiplier 0.6
        ' gives 300.
        If _cipBenchmark Is Nothing Then
            ' If the CIP benchmark is not set, then set the multiplier to the maximum.
            primaryMultipler = 1

        ElseIf _areaMetric = _cipBenchmark.PrimaryFloorAreaMetric Then
            ' OK if the primary area metric is equal to the assigned area metric (use all of the floor area).
            primaryMultipler = 1

        ElseIf _areaMetric = _cipBenchmark.SecondaryFloorAreaMetric Then
            ' If the secondary area metric is equal to the assigned area metric, use the secondary multiplier to calculate the usable floor area.
            primaryMultipler = _cipBenchmark.SecondaryFloorAreaMultiplier

        Else
            ' The assigned area metric does not equal the primary or secondary area metric, so set the usable floor area to 100% of the floor area.
            primaryMultipler = 1
        End If

        ' Calculate the usable floor area.
        TotalUsableFloorArea = Math.Round(_floorArea * primaryMultipler, 2, MidpointRounding.AwayFromZero)
    End Sub

    '************************************************************************************************************************
    ' Name:     GetAllowableOccupancyLevels
    ' Purpose:  Returns an array of all allowable/available occupancy levels.
    ' Returns:  string(), returns the list as an array of strings.
    '************************************************************************************************************************
    Public Function GetAllowableOccupancyLevels() As String()
        ' Every occupancy comparison in this class is an exact, case-sensitive match on these two
        ' strings.
        Return New String() {"Standard", "Extended"}
    End Function

    '************************************************************************************************************************
    ' Name:     ValidateAreaMetric
    ' Purpose:  Make sure the area metric is set to a valid value.
    '************************************************************************************************************************
    Private Sub ValidateAreaMetric()
        ' Check that the area metric is set.
        If String.IsNullOrEmpty(_areaMetric) Then
            SetError("AreaMetric", "A valid area metric must be specified.")
        Else
            ' An empty message clears the error for that field.
            SetError("AreaMetric", String.Empty)
        End If
    End Sub

    '************************************************************************************************************************
    ' Name:     ValidateFloorArea
    ' Purpose:  Make sure the floor area is set to a valid value.
    '************************************************************************************************************************
    Private Sub ValidateFloorArea()
        ' Check that the floor area is a greater than zero.
        If _floorArea <= 0 Then
            SetError("FloorArea", "A valid floor area must be specified.")
        Else
            SetError("FloorArea", String.Empty)
        End If
    End Sub

    '************************************************************************************************************************
    ' Name:     ValidateOccupancyType
    ' Purpose:  Make sure the occupancy type is set to a valid value.
    '************************************************************************************************************************
    Private Sub ValidateOccupancyType()
        ' Reset errors.
        SetError("Occupancy", String.Empty)
        SetError("OccupancyType", String.Empty)

        ' Check that the occupancy type is set to a valid value.
        If _occupancyType <> "Standard" And _occupancyType <> "Extended" Then
            SetError("OccupancyType", "A valid occupancy level must be specified.")
        Else
            ' Check that the benchmark can have a setting other than Standard.
            If _cipBenchmark IsNot Nothing AndAlso Not _cipBenchmark.CanSpecifyOccupancy Then
                If _occupancyType <> "Standard" Then
                    SetError("OccupancyType", "Occupancy level must be set to Standard for this benchmark category.")
                End If
            End If
        End If
    End Sub

    '************************************************************************************************************************
    ' Name:     ValidateOccupancy
    ' Purpose:  Make sure the occupancy is set to a valid value.
    '************************************************************************************************************************
    Private Sub ValidateOccupancy()
        ' Reset errors.
        SetError("Occupancy", String.Empty)

        ' Check that the occupancy is set to a valid value.
        If _occupancy < 0 Then
            SetError("Occupancy", "The occupancy must not be a negative number.")

        ElseIf _occupancyType = "Standard" And (_occupancy <> 0) Then
            SetError("Occupancy", "The occupancy must be 0 for Standard occupancy.")

        Else
            ' Check that the occupancy is not higher than the maximum hours per year (for extended occupancy only).
            If _cipBenchmark IsNot Nothing AndAlso _occupancyType = "Extended" Then
                If _occupancy > _cipBenchmark.MaximumHoursPerYear Then
                    SetError("Occupancy", String.Format("The total hours is greater than the maximum allowed hours ({0}).", _cipBenchmark.MaximumHoursPerYear))
                ElseIf _occupancy < _cipBenchmark.HoursPerYear Then
                    SetError("Occupancy", String.Format("The total hours must be greater than the standard hours ({0}).", _cipBenchmark.HoursPerYear))
                End If
            End If
        End If
    End Sub

    '************************************************************************************************************************
    ' Name:     Validate
    ' Purpose:  Validates a benchmark object and returns a true/false value is any field has a data error.
    '************************************************************************************************************************
    Public Function Validate() As Boolean
        ' Validate the area metric and floor area.
        ValidateAreaMetric()
        ValidateFloorArea()

        ' Return false if any errors were found.
        Return Not HasErrors
    End Function

    ''' <summary>
    ''' Validates the occupancy, and occupancy type fields.
    ''' </summary>
    ''' <returns>bool: Returns true if the occupancy fields have no errors.</returns>
    Public Function ValidateOccupancies() As Boolean
        ' Validate the occupancy type and level.
        ValidateOccupancyType()
        ValidateOccupancy()

        ' Return true if no errors exist.
        Return String.IsNullOrEmpty(GetError("OccupancyType")) And String.IsNullOrEmpty(GetError("Occupancy"))
    End Function


End Class

Public Class BenchmarkCollection
    Inherits BindingList(Of Benchmark)

    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property IsFull() As Boolean
        Get
            ' This is a flag for callers at five entries. The collection itself still accepts
            ' further items.
            Return (MyBase.Count >= 5)
        End Get
    End Property

    ''' <summary>
    ''' An empty collection gives an empty string. A name of Nothing appears as an empty entry.
    ''' </summary>
    Public Function GetBenchmarkNames() As String
        ' Create a string list of benchmark names.
        Dim names As New List(Of String)
        For Each benchmark As Benchmark In Me
            names.Add(benchmark.Name)
        Next

        ' Return semicolon seperated names.
        Return String.Join("; ", names.ToArray)
    End Function
End Class
End Namespace
