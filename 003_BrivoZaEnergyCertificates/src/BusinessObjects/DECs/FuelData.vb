Imports System.Xml.Serialization
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

Namespace BusinessObjects.DECs
''' <summary>
''' One fuel's metered consumption for the certificate. The getters annualise it to 365 days and
''' split it into electrical and thermal shares. The warnings decide whether a separable item can be
''' deducted.
''' </summary>
Public Class FuelData
    Inherits BaseObject


    Private _consumption As Double
    Private _cipFuel As CIPFuel
    Private _fuelName As String
    Private _isEstimated As Boolean
    Private _periodStart As Date
    Private _periodEnd As Date
    Private _isHeating As Boolean
    Private _co2Factor As Double
    Private _isSeperable As Boolean
    Private _customName As String

    Private _parent As CertificateData
    ''' <summary>
    ''' Warning keys used here are "CriticalPeriod", "NonCriticalPeriod", "CriticalSynchronisation"
    ''' and "NonCriticalSynchronisation". They are kept apart from the errors recorded through
    ''' SetError.
    ''' </summary>
    Private _warnings As Hashtable

    Public Property IsSeperable As Boolean
        Get
            Return _isSeperable
        End Get
        Set(ByVal value As Boolean)
            _isSeperable = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property Parent As CertificateData
        Get
            Return _parent
        End Get
        Set(ByVal value As CertificateData)
            _parent = value
        End Set
    End Property

    Public Property Consumption As Double
        Get
            Return _consumption
        End Get
        Set(ByVal value As Double)

            _consumption = value

            ' Validation runs after the assignment so it sees the new value. It is skipped when
            ' the parent has no measured consumptions.
            ValidateConsumption()
            OnPropertyChanged("Consumption")

        End Set
    End Property

    Public Property FuelName As String
        Get
            Return _fuelName
        End Get
        Set(ByVal value As String)

            _fuelName = value

            ' The CIP fuel is reloaded before validation, but only when a parent, a DAO and a
            ' non-empty name all exist. Clearing the name keeps the previously loaded CIP fuel.
            ReloadCIPFuel()
            ValidateFuel()
            OnPropertyChanged("FuelName")

        End Set
    End Property

    Public Property CIPFuel As CIPFuel
        Get
            Return _cipFuel
        End Get
        Set(ByVal value As CIPFuel)
            _cipFuel = value

        End Set
    End Property

    Public Property IsEstimated As Boolean
        Get
            Return _isEstimated
        End Get
        Set(ByVal value As Boolean)
            _isEstimated = value
            OnPropertyChanged("IsEstimated")
        End Set
    End Property

    Public Property PeriodStart As Date
        Get
            Return _periodStart
        End Get
        Set(ByVal value As Date)

            _periodStart = value

            ValidatePeriod()
            ValidateDegreeDayAvailability()

            OnPropertyChanged("PeriodStart")

        End Set
    End Property

    Public Property PeriodEnd As Date
        Get
            Return _periodEnd
        End Get
        Set(ByVal value As Date)

            _periodEnd = value

            ValidatePeriod()
            ValidateDegreeDayAvailability()

            OnPropertyChanged("PeriodEnd")

        End Set
    End Property

    ''' <summary>
    ''' PeriodEnd is the inclusive last day and the display value is the day after it. A stored 31
    ''' Mar shows as 1 Apr, and entering 1 Apr stores 31 Mar.
    ''' </summary>
    Public Property PeriodEndDisplay As Date
        Get
            Return PeriodEnd.AddDays(1)
        End Get
        Set(ByVal value As Date)
            PeriodEnd = value.AddDays(-1)
        End Set
    End Property

    Public Property IsHeating As Boolean
        Get
            Return _isHeating
        End Get
        Set(ByVal value As Boolean)
            _isHeating = value
            OnPropertyChanged("IsHeating")
        End Set
    End Property

    Public Property CO2Factor As Double
        Get
            ' A loaded CIP fuel's carbon intensity always wins. The value given to the setter is
            ' only returned when no CIP fuel is loaded.
            If Not _cipFuel Is Nothing Then
                Return _cipFuel.CarbonIntensity
            Else
                Return _co2Factor
            End If
        End Get
        Set(ByVal value As Double)

            _co2Factor = value
            OnPropertyChanged("CO2Factor")

        End Set
    End Property

    ''' <summary>
    ''' Non-separable fuels are always included. For separable ones this calls Validate, which
    ''' clears and rebuilds the warnings, so reading the property changes state.
    ''' </summary>
    Public ReadOnly Property CanBeIncluded As Boolean
        Get
            If _isSeperable = False Then
                Return True
            End If

            Validate()
            Return _warnings.Count = 0

        End Get
    End Property

    Public Property CustomName As String
        Get
            Return _customName
        End Get
        Set(ByVal value As String)
            _customName = value
        End Set
    End Property

    ' Electricity - Owned by this fuel object if it is electicity
    Public ReadOnly Property ElectricityConsumption As Double
        Get

            ' If the fuel is electricity and the heating fuel is electricity the electrical consumption = electrical + thermal

            Dim heatingFuelName As String = GetNonNullHeatingFuelName()
            Dim currentFuelName As String = GetNonNullFuelName()

            ' Pairs with ThermalConsumption, which returns 0 in this same case, so the heating
            ' electricity is counted once, on the electrical side.
            If heatingFuelName = "Electricity" And currentFuelName = "Electricity" Then
                Return RawElectricityConsumption + RawThermalConsumption
            Else
                Return RawElectricityConsumption
            End If

        End Get
    End Property

    Public ReadOnly Property RawElectricityConsumption As Double
        Get

            If CanBeIncluded = False Then
                Return 0
            End If

            ' The inclusive day count runs from 1 Apr to 31 Mar of the next year: 364 + 1 = 365.
            ' It is 0 only when the end is the day before the start.
            Dim days As Integer = _periodEnd.Subtract(_periodStart).Days + 1
            If days = 0 Then
                Return 0
            End If

            ' Get the raw electrical consumption if the fuel is electricity - no correction
            If GetNonNullFuelName() <> "Electricity" Then
                Return 0
            End If

            'If the heating fuel is electricity then we need to take of thermal
            If GetNonNullHeatingFuelName() = "Electricity" Then

                ' Without separate metering, the degree-day dependent fraction is removed from the
                ' annualised total. For example, 100000 kWh over 365 days with a dependency of 0.2
                ' gives 80000.
                If _parent.ElectricitySeperatelyMeasured = HeatingElectricityMeasurement.NotSeperatelyMeasured Then
                    'Return the full adjusted value because we cannot seperate the thermal degreedependancy in electricity.

                    Return Math.Round(_consumption * (1 - CalculateDegreeDayDependency()) * 365 / days, 2)
                Else
                    'We have already depreciated out the degree day dependency in the thermal DPA emission and we do not need double amounts.


                    If _isHeating = True Then
                        'We have seperate meassurement return 0 (the heating fuel holds the electricity consumption)
                        Return 0
                    Else

                        'Now we need to check if we have more electricity for heating

                        Dim totalThermal As Double = 0
                        ' Sums the annualised consumption of every electricity record flagged as
                        ' heating, taken from the parent's list.
                        For Each otherFuel As FuelData In _parent.Consumptions

                            'We have a heating fuel that is electricity

                            If Not String.IsNullOrEmpty(otherFuel.FuelName) Then
                                If otherFuel.FuelName = "Electricity" And otherFuel.IsHeating = True Then


                                    Dim tempdays As Integer = (otherFuel.PeriodEnd.Subtract(otherFuel.PeriodStart).Days() + 1)
                                    Dim adjustedEnergy As Double = otherFuel.Consumption * 365 / tempdays
                                    totalThermal += adjustedEnergy

                                End If
                            End If

                        Next


                        'other electricity for lighting + cooling etc.

                        Return Math.Round((_consumption * 365 / days) - totalThermal, 2)

                    End If


                End If

            End If

            ' Reached only for electricity when the heating fuel is not electricity. For example,
            ' 50000 kWh over 400 days gives 45625.
            Return Math.Round(_consumption * 365 / days, 2)

        End Get
    End Property

    ' Thermal amount which is owned by this fuel - if it's not electrical and cannot be owned by the heating fuel if its electricity
    Public ReadOnly Property ThermalConsumption As Double
        Get

            Dim heatingFuelName As String = GetNonNullHeatingFuelName()
            Dim currentFuelName As String = GetNonNullFuelName()

            If heatingFuelName = "Electricity" And currentFuelName = "Electricity" Then

                Return 0

            Else

                Return RawThermalConsumption

            End If

        End Get
    End Property

    Public ReadOnly Property RawThermalConsumption As Double
        Get

            If CanBeIncluded = False Then
                Return 0
            End If

            Dim currentFuelName As String = GetNonNullFuelName()

            ' Electricity carries a thermal share only when the heating fuel is itself
            ' electricity.
            If GetNonNullHeatingFuelName() <> "Electricity" And currentFuelName = "Electricity" Then
                Return 0
            End If

            Dim days As Integer = _periodEnd.Subtract(_periodStart).Days + 1
            If days = 0 Then
                Return 0
            End If

            'If the fuel was heating then cannot be electricity
            If _isHeating = True And _parent.MainBenchmark IsNot Nothing Then

                ' If the fuel is not electrical but is heating return the corrected thermal consumption
                If currentFuelName <> "Electricity" Then

                    ' Zero heating-fuel degree days return 0 instead of dividing by zero.
                    If _parent.DegreeDays.HeatingFuelDegreeDays = 0 Then
                        Return 0
                    End If

                    ' Get the percent of the energy consumed which was pro-rated to thermal, or divide the total renewable evenly
                    Dim percentOfProRatedThermal As Double = _parent.MainBenchmark.CIPBenchmark.PercentOfProRatedThermal

                    ' First take the thermal non-dependant on DD (per annum)
                    Dim thermalNonDDDependant As Double = _consumption * (1 - percentOfProRatedThermal) * 365 / days

                    ' Correct the pro-rated to thermal part of the consumption for weather (degree day) - dependant part
                    Dim thermaDDDependant As Double = percentOfProRatedThermal * _consumption * _parent.DegreeDays.AssessmentDegreeDays / _parent.DegreeDays.HeatingFuelDegreeDays

                    Return Math.Round(thermalNonDDDependant + thermaDDDependant, 2)
                Else
                    'If the fuel is electricity we need to check whether the electricity is seperately measured or uncorrected


                    'We have already depreciated out the degree day dependency in the thermal DPA emission and we do not need double amounts.
                    If _isHeating = False Then
                        Return 0
                    End If

                    If _parent.ElectricitySeperatelyMeasured = HeatingElectricityMeasurement.SeperatelyMeasured Then
                        If _parent.DegreeDays.HeatingFuelDegreeDays = 0 Then
                            Return 0
                        End If

                        ' Get the percent of the energy consumed which was pro-rated to thermal, or divide the total renewable evenly
                        Dim percentOfProRatedThermal As Double = _parent.MainBenchmark.CIPBenchmark.PercentOfProRatedThermal

                        ' First take the thermal non-dependant on DD (per annum)
                        Dim thermalNonDDDependant As Double = _consumption * (1 - percentOfProRatedThermal) * 365 / days

                        ' Correct the pro-rated to thermal part of the consumption for weather (degree day) - dependant part
                        Dim thermaDDDependant As Double = percentOfProRatedThermal * _consumption * _parent.DegreeDays.AssessmentDegreeDays / _parent.DegreeDays.HeatingFuelDegreeDays

                        Return Math.Round(thermalNonDDDependant + thermaDDDependant, 2)
                    Else
                        'The electricity TOTAL consumption is seperately measured, we can redo this.

                        If _parent.DegreeDays.HeatingFuelDegreeDays = 0 Then
                            Return 0
                        End If

                        ' Only the degree-day dependent fraction is thermal here. When electricity
                        ' is NotMeasured, RawElectricityConsumption reports the remaining (1 -
                        ' dependency) share.
                        Dim dependedDD As Double = CalculateDegreeDayDependency()

                        Return Math.Round(_consumption * dependedDD * _parent.DegreeDays.AssessmentDegreeDays / _parent.DegreeDays.HeatingFuelDegreeDays, 2)



                    End If


                End If

            End If

            If currentFuelName = "Electricity" Then

                ' If the fuel is electricity, the thermal CED amount is 0
                Return 0

            End If

            Return Math.Round(_consumption * 365 / days, 2)

        End Get
    End Property

    ''' <summary>
    ''' Dependency = PercentOfProRatedThermal × TypicalCO2ThermalDensity / TypicalCO2TotalDensity,
    ''' for example 0.5 × 60 / 120 = 0.25. It is 0 when there is no main benchmark, no CIP benchmark
    ''' or a zero total density.
    ''' </summary>
    Private Function CalculateDegreeDayDependency() As Double

        If _parent.MainBenchmark Is Nothing Then
            Return 0
        End If


        Dim benchmark As CIPBenchmark = _parent.MainBenchmark.CIPBenchmark
        If benchmark Is Nothing Then
            Return 0
        End If


        If benchmark.TypicalCO2TotalDensity = 0 Then
            Return 0
        End If

        'Get Degreedependancy
        Return (benchmark.PercentOfProRatedThermal * benchmark.TypicalCO2ThermalDensity / benchmark.TypicalCO2TotalDensity)


    End Function

    ''' <summary>
    ''' Returns an empty string rather than Nothing, so comparisons with "Electricity" need no null
    ''' check.
    ''' </summary>
    Private Function GetNonNullFuelName() As String
        Dim nonNullName As String = String.Empty
        If Not String.IsNullOrEmpty(_fuelName) Then
            nonNullName = _fuelName
        End If
        Return nonNullName
    End Function

    Public Sub ReloadCIPFuel()
        If Not _parent Is Nothing Then
            If Not _parent.CentralInformationPointDAO Is Nothing Then
                If Not String.IsNullOrEmpty(_fuelName) Then
                    _cipFuel = _parent.CentralInformationPointDAO.LoadFuel(_fuelName)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' _parent must be set. The result is empty when the parent has no heating fuel or it has no
    ''' name.
    ''' </summary>
    Private Function GetNonNullHeatingFuelName() As String
        Dim heatingName As String = String.Empty
        If Not _parent.HeatingFuel Is Nothing Then
            If Not String.IsNullOrEmpty(_parent.HeatingFuel.FuelName) Then
                heatingName = _parent.HeatingFuel.FuelName
            End If
        End If

        Return heatingName
    End Function

    Public ReadOnly Property ElectricalCO2 As Double
        Get

            Return Math.Round(ElectricityConsumption * CO2Factor, 2)

        End Get
    End Property

    Public ReadOnly Property ThermalCO2 As Double
        Get

            Return Math.Round(ThermalConsumption * CO2Factor, 2)

        End Get
    End Property

    ''' <summary>
    ''' A new fuel takes the heating fuel's period so that added fuels start aligned with it.
    ''' Otherwise it keeps the default of one year back to today.
    ''' </summary>
    Public Sub New(ByVal parent As CertificateData)
        Me.New()

        _parent = parent

        If Not parent Is Nothing Then
            If Not parent.HeatingFuel Is Nothing Then
                _periodStart = parent.HeatingFuel.PeriodStart
                _periodEnd = parent.HeatingFuel.PeriodEnd
            End If
        End If
    End Sub

#Region "Warnings"

    ''' <summary>
    ''' Returns Nothing for a key that has not been set.
    ''' </summary>
    Default Public ReadOnly Property Warnings(ByVal columnName As String) As String
        Get
            Return _warnings(columnName)
        End Get
    End Property

    Public ReadOnly Property AssumeGRating As Boolean
        Get
            ' Applies below version 4, and only to non-separable fuels with a critical period or
            ' alignment warning. It reads the warnings as left by the last validation.
            Return _parent.Version < 4 And _isSeperable = False And Not ((String.IsNullOrEmpty(_warnings("CriticalPeriod")) = True) And (String.IsNullOrEmpty(_warnings("CriticalSynchronisation")) = True))

        End Get
    End Property

    Public ReadOnly Property ProhibitProduction As Boolean
        Get
            ' The version 4 and later counterpart of AssumeGRating, with the same warning
            ' conditions.
            Return _parent.Version >= 4 And _isSeperable = False And Not ((String.IsNullOrEmpty(_warnings("CriticalPeriod")) = True) And (String.IsNullOrEmpty(_warnings("CriticalSynchronisation")) = True))


        End Get
    End Property

#End Region

    Public Sub New()
        _warnings = New Hashtable()
        ' Default span: Days = 365 (366 across a leap day), giving a ValidatePeriod deviation of 1
        ' (or 2), within the 7-day limit.
        _periodStart = Date.Today.AddYears(-1)
        _periodEnd = Date.Today

        _isSeperable = False
    End Sub

#Region "Methods"

    Public Sub Replace(ByVal newData As ImportedData)

        ' Check if the file import mapped to this fuel
        If String.Compare(newData.DataSet.MappedUtilityName, FuelName, True) <> 0 Then
            Return
        End If

        ' Each setter validates on its own, so the period is checked while it is only partly
        ' updated. Consumption is assigned last.
        PeriodStart = newData.CalculateStartDate
        PeriodEnd = newData.CalculateEndDate
        Consumption = newData.CalculateConsumption
        IsEstimated = newData.CalculateIsEstimated

    End Sub

    Public Sub Merge(ByVal newData As ImportedData)

        ' Check if the file import mapped to this fuel
        If String.Compare(newData.DataSet.MappedUtilityName, FuelName, True) <> 0 Then
            Return
        End If

        ' If the fuel data isn't already set so the period covers the entire measurement period
        If Not (PeriodStart = _parent.AssessmentStartDate And PeriodEnd = _parent.AssessmentEndDate) Then
            ' Update the dates
            Dim oldEnergy As Double = ElectricityConsumption + ThermalConsumption
            PeriodStart = _parent.AssessmentStartDate
            PeriodEnd = _parent.AssessmentEndDate

            Consumption = oldEnergy

        End If

        ' A temporary record annualises the imported readings on their own. It is not added to the
        ' parent's list here.
        Dim otherFuelData As New FuelData(_parent)

        otherFuelData.FuelName = FuelName
        otherFuelData.IsHeating = IsHeating
        otherFuelData.PeriodStart = newData.CalculateStartDate
        otherFuelData.PeriodEnd = newData.CalculateEndDate

        otherFuelData.Consumption = newData.CalculateConsumption
        otherFuelData.IsEstimated = newData.CalculateIsEstimated

        ' Example: existing 90000 kWh annualised stays 90000. Imported 10000 kWh over 73 days adds
        ' 50000, giving 140000.
        Consumption = Consumption + otherFuelData.ThermalConsumption + otherFuelData.ElectricityConsumption
        ' The merged result is estimated if either part was.
        IsEstimated = IsEstimated Or otherFuelData.IsEstimated


    End Sub

    Private Sub ValidateFuel()
        If String.IsNullOrEmpty(_fuelName) Then
            SetError("FuelName", "A fuel must be specified")
        Else
            SetError("FuelName", String.Empty)
        End If
    End Sub

    Private Sub ValidateConsumption()
        SetError("Consumption", String.Empty)
        If Not _parent Is Nothing AndAlso _parent.HasMeasuredConsumptions = False Then
            Return
        End If

        If _consumption <= 0 Then
            SetError("Consumption", "A valid consumption must be entered")
        Else
            SetError("Consumption", String.Empty)

        End If
    End Sub

    Private Sub ValidatePeriod()


        _warnings.Remove("CriticalPeriod")
        _warnings.Remove("NonCriticalPeriod")

        If String.IsNullOrEmpty(_fuelName) Then
            Return
        End If

        Dim nonCriticalDeviation As Integer = 7

        ' Some variation in the number of days is allowed if the user enters estimated data for the missing period

        ' This first value is the absolute limit before critical validation is violated
        Dim maxDeviation As Integer = 31

        ' Deviation of the inclusive day count from 365. 1 Apr to 31 Mar gives |364 - 365 + 1| =
        ' 0. A span with Days = 399 gives 35, which is over the critical 31.
        Dim deviation As Integer = Math.Abs(_periodEnd.Subtract(_periodStart).Days - 365 + 1)
        If deviation > maxDeviation Then


            Dim warning As String

            warning = "Invalid measurement period. Obtain an estimate from the supplier to cover a valid period"

            If _isSeperable Then
                warning = "Invalid measurement period. Separable energy item cannot be deducted."
            End If

            _warnings("CriticalPeriod") = warning

        ElseIf deviation > nonCriticalDeviation And _isSeperable = False Then
            ' Date range can be in excess of the safe range but must be less than the absolute critical range, provided that estimated data is entered to fill the missing period.

            Dim warning As String
            warning = "The software will extrapolate/interpolate the {0} data by {1} day(s) to derive energy consumption for a 365 day period"
            _warnings("NonCriticalPeriod") = String.Format(warning, _fuelName, deviation)

        End If


    End Sub

    Private Sub ValidateSynchronisation()

        _warnings.Remove("PeriodEnd")

        If String.IsNullOrEmpty(_fuelName) OrElse _parent.HeatingFuel Is Nothing Then
            Return
        End If

        ' This first value is the absolute limit before critical validation is violated
        Dim maxDeviation As Integer = 31
        ' Start and end are each compared with the assessment dates. When the start is over 7 days
        ' out, no end note is written.
        Dim startDeviation As Integer = Math.Abs(_periodStart.Subtract(_parent.AssessmentStartDate).Days)
        Dim endDeviation As Integer = Math.Abs(_periodEnd.Subtract(_parent.AssessmentEndDate).Days)

        If startDeviation > maxDeviation Or endDeviation > maxDeviation Then
            Dim warning As String
            warning = "Invalid alignment with assessment period. Obtain an estimate from the supplier to cover a valid period"

            If _isSeperable Then
                warning = "Invalid alignment with assessment period. This separable use cannot be deducted."
            End If

            _warnings("CriticalSynchronisation") = warning


        ElseIf startDeviation > 7 And _isSeperable = False Then
            ' If dates are misaligned with the 365 day measurement period then they can be out by no more than 7 days. ... The software will extrapolate/interpolate the electricity data by [ ] days to derive energy consumption for a 365 day period

            Dim warning As String
            warning = "The measurement period is {0} days out of line with the start of the 365 day assessment period"
            _warnings("NonCriticalSynchronisation") = String.Format(warning, startDeviation)


        ElseIf endDeviation > 7 And _isSeperable = False Then
            ' If dates are misaligned with the 365 day measurement period then they can be out by no more than 7 days. ... The software will extrapolate/interpolate the electricity data by [ ] days to derive energy consumption for a 365 day period


            Dim warning As String
            warning = "The measurement period is {0} days out of line with the end of the 365 day assessment period"
            _warnings("NonCriticalSynchronisation") = String.Format(warning, endDeviation)

        End If


    End Sub

    ''' <summary>
    ''' Check if the degree days for the period are available and if the change is required.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateDegreeDayAvailability()
        ' Cleared first, so only a heating fuel with a missing month keeps the error.
        SetError("PeriodStart", String.Empty)

        If _isHeating = False Then
            Return
        End If

        Dim postCode As String = _parent.Site.Postcode

        If _parent.CentralInformationPointDAO Is Nothing Then
            Return
        End If
        If Not _parent.CentralInformationPointDAO.CheckPostCode(postCode) Then
            Return
        End If

        Dim degreedata As Dictionary(Of String, Double) = _parent.CentralInformationPointDAO.LoadDegreeDays(postCode)

        Dim currentDate As Date = New Date(PeriodStart.Year, PeriodStart.Month, 1)

        While (currentDate <= PeriodEnd)
            'Check if the degree data is available
            If Not degreedata.ContainsKey(currentDate.ToString("yyyy-M")) Then
                SetError("PeriodStart", "The CIP database does not contain degree data for this period." & vbCrLf & "Please obtain an updated CIP database.")
                Return
            End If
            currentDate = currentDate.AddMonths(1)
        End While


    End Sub

    Public Function Validate() As Boolean
        ' Warnings are rebuilt from scratch. The result reflects errors only, never warnings.
        _warnings.Clear()

        ValidateFuel()
        ValidatePeriod()
        ValidateSynchronisation()
        ValidateConsumption()
        ValidateDegreeDayAvailability()

        Return HasErrors = False
    End Function

#End Region

End Class
End Namespace
