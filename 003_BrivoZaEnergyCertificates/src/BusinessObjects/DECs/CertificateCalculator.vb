' Works out a display energy certificate's floor areas, energy and CO2 totals and densities,
' renewable shares, benchmark ratios, and an operational rating and grade from one
' CertificateData. Update creates new CertificateCalculations and TechnicalTableCalculations
' objects and then runs the steps in a fixed order, because later steps read what earlier ones
' stored. The composite benchmark and seperable figures are kept in private fields shared between
' steps and are not exposed. The two read-only properties return Nothing until Update has run. The
' AssumeGRating, Version and ProduceAssetOnlyCertificate flags choose between alternative branches
' in most steps.
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

Namespace BusinessObjects.DECs
Public Class CertificateCalculator

    ''' <summary>
    ''' Held by reference and read again on every Update, so changes made to it between calls show
    ''' up in the next results.
    ''' </summary>
    Private _certificate As CertificateData

    ''' <summary>
    ''' Replaced with new instances on each Update, so a caller still holding an earlier object
    ''' keeps the earlier results.
    ''' </summary>
    Private _certificateCalculations As CertificateCalculations
    Private _technicalTableCalculations As TechnicalTableCalculations

    ''' <summary>
    ''' Area-weighted benchmark CO2 densities rounded to 2 decimals, set in
    ''' CalculateTypicalConsumptionValues and reused by the G-rating branch of
    ''' CalculateConsumptionCO2.
    ''' </summary>
    Private _compositeBenchmarkCO2Thermal As Double
    Private _compositeBenchmarkCO2Electrical As Double

    ''' <summary>
    ''' Sums of every benchmark's SeperableConsumptions, which the density and percentage steps
    ''' subtract from the building totals; zero under AssumeGRating.
    ''' </summary>
    Private _totalThermalSeperable As Double
    Private _totalElectricalSeperable As Double
    ''' <summary>
    ''' The same seperable sums for CO2, divided by 1000 and rounded to 2 decimals.
    ''' </summary>
    Private _totalTCO2ThermalSeperable As Double
    Private _totalTCO2ElectricalSeperable As Double
    Private _totalTCO2ThermalRelevant As Double
    Private _totalTCO2ElectricalRelevant As Double

    ''' <summary>
    ''' Only stores the reference; nothing is calculated until Update is called.
    ''' </summary>
    Public Sub New(ByVal certificate As CertificateData)
        _certificate = certificate
    End Sub

    ''' <summary>
    ''' Order matters: floor areas are read by every density step, the typical-consumption
    ''' composites feed the G-rating branches and benchmark ratios, the measured totals feed
    ''' CalculateOtherValues, and the rating is computed last because it reads the CO2 density and
    ''' composite total.
    ''' </summary>
    Public Sub Update()
        _certificateCalculations = New CertificateCalculations()
        _technicalTableCalculations = New TechnicalTableCalculations()

        CalculateFloorAreas()
        CalculateTypicalConsumptionValues()
        CalculateMeasuredConsumptionValues()
        CalculateCarbonDioxideTotals()
        CalculateOtherValues()
        CalculateOperationalRating()
    End Sub

    Public ReadOnly Property CertificateCalculations() As CertificateCalculations
        Get
            Return _certificateCalculations
        End Get
    End Property

    Public ReadOnly Property TechnicalTableCalculations() As TechnicalTableCalculations
        Get
            Return _technicalTableCalculations
        End Get
    End Property

   
#Region "Calculation Methods"

#Region "Floor Areas"

    ' Step 1, 6, 7
    Private Sub CalculateFloorAreas()
        Dim totalBenchmarkFloorArea As Double = 0.0
        Dim totalSeperableFloorArea As Double = 0.0
        Dim totalUnconditionedFloorArea As Double

        ' One pass gives both the total usable area and the total seperable area.
        For Each benchmark As Benchmark In _certificate.Benchmarks
            totalBenchmarkFloorArea += benchmark.TotalUsableFloorArea
            totalSeperableFloorArea += benchmark.SeperableFloorArea
        Next
        _certificateCalculations.TotalBenchmarkFloorArea = totalBenchmarkFloorArea

        ' Under AssumeGRating the seperable area is not deducted; for example, benchmarks of 1000
        ' and 500 with seperable areas 100 and 0 give 1400, or 1500 when AssumeGRating is set.
        If _certificate.AssumeGRating Then
            _technicalTableCalculations.TotalAreaForDECAssessment = totalBenchmarkFloorArea
        Else
            _technicalTableCalculations.TotalAreaForDECAssessment = totalBenchmarkFloorArea - totalSeperableFloorArea
        End If

        totalUnconditionedFloorArea = 0.0
        For Each area As UnconditionedFloorArea In _certificate.UnconditionedFloorAreas
            totalUnconditionedFloorArea += area.Area
        Next
        ' Stored rounded to 2 decimals; nothing else in this class reads it.
        _technicalTableCalculations.TotalUnconditionedFloorArea = Math.Round(totalUnconditionedFloorArea, 2)
    End Sub

#End Region


#Region "Carbon Dioxide Density - Typical Consumption"
    ' Step 5
    Private Sub CalculateTypicalConsumptionValues()
        ' Asset-only certificates, and G-rated ones at Version 3 or above, get zero composites;
        ' the benchmark-ratio and rating steps check for these zeros before dividing.
        If _certificate.ProduceAssetOnlyCertificate Or (_certificate.AssumeGRating And _certificate.Version >= 3) Then
            _compositeBenchmarkCO2Thermal = 0
            _compositeBenchmarkCO2Electrical = 0
            _certificateCalculations.CompositeThermalDensity = 0
            _certificateCalculations.CompositeElectricityDensity = 0
            _technicalTableCalculations.CompositeBenchmarkCO2Total = 0
        Else

            Dim totalThermalCO2 As Double = 0
            Dim totalElectricalCO2 As Double = 0
            For Each benchmark As Benchmark In _certificate.Benchmarks
                ' Each benchmark's corrected density is weighted by its area, so dividing by the
                ' total area gives a weighted mean: 1000 at 50 and 500 at 20 give 60000 / 1500 =
                ' 40.
                totalThermalCO2 += benchmark.DDAndOccCorrectedThermalCO2Density * benchmark.TotalUsableFloorArea
                totalElectricalCO2 += benchmark.DDAndOccCorrectedElectricityCO2Density * benchmark.TotalUsableFloorArea
            Next

            Dim totalFloorArea As Double = _certificateCalculations.TotalBenchmarkFloorArea

            ' With no benchmark area the composites are set to zero instead of dividing by zero.
            If totalFloorArea = 0 Then
                _compositeBenchmarkCO2Thermal = 0
                _compositeBenchmarkCO2Electrical = 0
            Else
                _compositeBenchmarkCO2Thermal = Math.Round(totalThermalCO2 / totalFloorArea, 2)
                _compositeBenchmarkCO2Electrical = Math.Round(totalElectricalCO2 / totalFloorArea, 2)
            End If

            ' Step 14a
            Dim naturalGasFuel As CIPFuel = _certificate.CentralInformationPointDAO.LoadFuel("Natural Gas")
            ' Dividing the CO2 density by the fuel's carbon intensity turns it back into an energy
            ' density, e.g. 40 / 0.2 = 200.
            _certificateCalculations.CompositeThermalDensity = Math.Round(_compositeBenchmarkCO2Thermal / naturalGasFuel.CarbonIntensity, 2)

            ' Step 14b
            Dim electricalFuel As CIPFuel = _certificate.CentralInformationPointDAO.LoadFuel("Electricity")
            _certificateCalculations.CompositeElectricityDensity = Math.Round(_compositeBenchmarkCO2Electrical / electricalFuel.CarbonIntensity, 2)

            'Step 23a
            _technicalTableCalculations.CompositeBenchmarkCO2Total = Math.Round(_compositeBenchmarkCO2Electrical + _compositeBenchmarkCO2Thermal, 2)
        End If
    End Sub
#End Region

#Region "Carbon Dioxide Density - Measured Energy Consumption"

    Private Sub CalculateMeasuredConsumptionValues()
        ' Consumptions and seperable consumptions must be summed before CalculateEnergyDensities
        ' subtracts one from the other.
        CalculateConsumptions()
        CalculateSeperableConsumptions()
        CalculateEnergyDensities()
        CalculateRenewableConsumptions()
    End Sub

    ' Step 8
    Private Sub CalculateConsumptions()
        ' Zero measured totals under AssumeGRating leave the renewable-percentage denominators at
        ' zero, so those percentages stay 0.
        If _certificate.AssumeGRating Then
            _technicalTableCalculations.TotalThermal = 0
            _technicalTableCalculations.TotalElectrical = 0
        Else
            Dim thermal As Double = 0
            Dim electrical As Double = 0
            For Each fuel As FuelData In _certificate.Consumptions
                thermal += fuel.ThermalConsumption
                electrical += fuel.ElectricityConsumption
            Next
            _technicalTableCalculations.TotalThermal = Math.Round(thermal, 2)
            _technicalTableCalculations.TotalElectrical = Math.Round(electrical, 2)
        End If

    End Sub

    ' Step 9
    Private Sub CalculateSeperableConsumptions()
        If _certificate.AssumeGRating Then
            _totalThermalSeperable = 0
            _totalElectricalSeperable = 0
        Else
            Dim thermal As Double = 0
            Dim electrical As Double = 0
            For Each benchmark As Benchmark In _certificate.Benchmarks
                ' Each benchmark may carry several seperable fuels, so both levels are walked.
                For Each fuel As FuelData In benchmark.SeperableConsumptions
                    thermal += fuel.ThermalConsumption
                    electrical += fuel.ElectricityConsumption
                Next
            Next
            _totalThermalSeperable = Math.Round(thermal, 2)
            _totalElectricalSeperable = Math.Round(electrical, 2)
        End If
    End Sub

    ' Step 10
    Private Sub CalculateEnergyDensities()
        ' At Version 3 or above a G-rated certificate gets zero densities. Below that, the
        ' densities are twice the composites, e.g. 200 becomes 400. Otherwise measured figures are
        ' used.
        If _certificate.AssumeGRating And _certificate.Version >= 3 Then
            _certificateCalculations.TotalThermalDensity = 0
            _certificateCalculations.TotalElectricalDensity = 0
        ElseIf _certificate.AssumeGRating Then
            _certificateCalculations.TotalThermalDensity = _certificateCalculations.CompositeThermalDensity * 2
            _certificateCalculations.TotalElectricalDensity = _certificateCalculations.CompositeElectricityDensity * 2
        Else
            Dim total As Double = _technicalTableCalculations.TotalAreaForDECAssessment
            If total = 0 Then
                _certificateCalculations.TotalThermalDensity = 0
                _certificateCalculations.TotalElectricalDensity = 0
            Else
                ' Seperable use is removed before dividing by the assessment area: (150000 -
                ' 10000) / 1400 = 100.
                _certificateCalculations.TotalThermalDensity = Math.Round((_technicalTableCalculations.TotalThermal - _totalThermalSeperable) / total, 2)
                _certificateCalculations.TotalElectricalDensity = Math.Round((_technicalTableCalculations.TotalElectrical - _totalElectricalSeperable) / total, 2)
            End If
        End If
    End Sub

    'Step 11
    Private Sub CalculateRenewableConsumptions()
        If _certificate.AssumeGRating Then
            _technicalTableCalculations.TotalThermalRenewable = 0
            _technicalTableCalculations.TotalElectricalRenewable = 0
        Else
            Dim thermal As Double = 0
            Dim electrical As Double = 0
            For Each renewable As RenewableEnergySource In _certificate.RenewableEnergySources
                ' An EnergyType of 0 is counted as electricity and any other value as thermal.
                If renewable.EnergyType = 0 Then
                    electrical += renewable.CorrectedConsumption
                Else
                    thermal += renewable.CorrectedConsumption
                End If
            Next
            _technicalTableCalculations.TotalThermalRenewable = Math.Round(thermal, 2)
            _technicalTableCalculations.TotalElectricalRenewable = Math.Round(electrical, 2)
        End If
    End Sub

#End Region

#Region "Tonnes of Carbon Dioxide"
    Private Sub CalculateCarbonDioxideTotals()
        CalculateConsumptionCO2()
        CalculateSeperableCO2()
        _totalTCO2ThermalRelevant = Math.Round(_certificateCalculations.TotalTCO2Thermal - _totalTCO2ThermalSeperable, 2)
        _totalTCO2ElectricalRelevant = Math.Round(_certificateCalculations.TotalTCO2Electrical - _totalTCO2ElectricalSeperable, 2)


        ' CALCULATION 15: Total Offsets CO2
        Dim totalOffsets As Double = 0
        ' Renewable offsets are ignored under AssumeGRating, leaving TotalTCO2OSR at 0.
        If Not _certificate.AssumeGRating Then
            For Each renewable As RenewableEnergySource In _certificate.RenewableEnergySources
                totalOffsets += renewable.CorrectedCO2
            Next
        End If

        ' Math.Floor cuts down to whole tonnes rather than rounding: 2750 gives 2, and -500 gives
        ' -1.
        _certificateCalculations.TotalTCO2OSR = Math.Floor(totalOffsets / 1000.0)

        ' Runs after the tonne totals but recomputes the density from the per-fuel CO2 values
        ' instead of reading them.
        CalculateTotalCO2Density()
    End Sub

    Private Sub CalculateConsumptionCO2()
        If _certificate.AssumeGRating And _certificate.Version >= 3 Then
            _certificateCalculations.TotalTCO2Thermal = 0
            _certificateCalculations.TotalTCO2Electrical = 0
            _technicalTableCalculations.TotalTCO2 = 0
        ElseIf _certificate.AssumeGRating Then
            ' Below Version 3 a G-rating assumes twice the composite density over the assessment
            ' area, in tonnes: 40 × 1500 × 2 / 1000 = 120.
            _certificateCalculations.TotalTCO2Thermal = Math.Round(_compositeBenchmarkCO2Thermal * _technicalTableCalculations.TotalAreaForDECAssessment * 2 / 1000.0, 2)
            _certificateCalculations.TotalTCO2Electrical = Math.Round(_compositeBenchmarkCO2Electrical * _technicalTableCalculations.TotalAreaForDECAssessment * 2 / 1000.0, 2)
            _technicalTableCalculations.TotalTCO2 = Math.Round(_certificateCalculations.TotalTCO2Electrical + _certificateCalculations.TotalTCO2Thermal, 2)
        Else
            Dim thermal As Double = 0
            Dim electrical As Double = 0
            For Each fuel As FuelData In _certificate.Consumptions
                thermal += fuel.ThermalCO2
                electrical += fuel.ElectricalCO2
            Next
            _certificateCalculations.TotalTCO2Thermal = Math.Round(thermal / 1000.0, 2)
            _certificateCalculations.TotalTCO2Electrical = Math.Round(electrical / 1000.0, 2)
            ' Rounded from the unrounded sum, so it can differ by 0.01 from the sum of the two
            ' rounded parts.
            _technicalTableCalculations.TotalTCO2 = Math.Round((thermal + electrical) / 1000.0, 2)
        End If
    End Sub


    ''' <summary>
    ''' Same nested walk as CalculateSeperableConsumptions, collecting CO2 instead of energy.
    ''' </summary>
    Private Sub CalculateSeperableCO2()
        If _certificate.AssumeGRating Then
            _totalTCO2ThermalSeperable = 0
            _totalTCO2ElectricalSeperable = 0
        Else
            Dim thermal As Double = 0
            Dim electrical As Double = 0
            For Each benchmark As Benchmark In _certificate.Benchmarks
                For Each fuel As FuelData In benchmark.SeperableConsumptions
                    thermal += fuel.ThermalCO2
                    electrical += fuel.ElectricalCO2
                Next
            Next
            _totalTCO2ThermalSeperable = Math.Round(thermal / 1000.0, 2)
            _totalTCO2ElectricalSeperable = Math.Round(electrical / 1000.0, 2)
        End If
    End Sub


    ' CALCULATION 20: Total CO2 Density
    Private Sub CalculateTotalCO2Density()
        If _certificate.AssumeGRating And _certificate.Version >= 3 Then
            _technicalTableCalculations.TotalCO2Density = 0
        ElseIf _certificate.AssumeGRating Then
            ' Twice the composite total, matching the doubled densities of the other G-rating
            ' branches: 40 gives 80.
            _technicalTableCalculations.TotalCO2Density = _technicalTableCalculations.CompositeBenchmarkCO2Total * 2
        Else
            ' Total CO2 minus seperable CO2, built from unrounded per-fuel values rather than the
            ' rounded tonne totals.
            Dim total As Double = 0

            For Each fuel As FuelData In _certificate.Consumptions
                total += (fuel.ElectricalCO2 + fuel.ThermalCO2)
            Next

            For Each benchmark As Benchmark In _certificate.Benchmarks
                For Each fuel As FuelData In benchmark.SeperableConsumptions
                    total -= (fuel.ElectricalCO2 + fuel.ThermalCO2)
                Next
            Next

            Dim area As Double = _technicalTableCalculations.TotalAreaForDECAssessment
            If area = 0 Then
                _technicalTableCalculations.TotalCO2Density = 0
            Else
                ' For example, 112000 over 1400 gives 80.
                _technicalTableCalculations.TotalCO2Density = Math.Round(total / area, 2)
            End If

        End If
    End Sub

#End Region

    ' CALCULATION 19, 21, 22, 24, 25, 26
    Private Sub CalculateOtherValues()
        ' Step 24
        Dim assessedBaseElectricity As Double = _technicalTableCalculations.TotalElectrical - _totalElectricalSeperable
        ' Reset first so that a zero denominator leaves 0 rather than a division by zero.
        _certificateCalculations.TotalRenewableElectricityPercentage = 0
        If _technicalTableCalculations.TotalElectricalRenewable + assessedBaseElectricity <> 0 Then
            ' The share of renewable electricity in renewable plus assessed electricity: 20000 /
            ' (180000 + 20000) × 100 = 10.
            _certificateCalculations.TotalRenewableElectricityPercentage = Math.Round(100 * _technicalTableCalculations.TotalElectricalRenewable / (assessedBaseElectricity + _technicalTableCalculations.TotalElectricalRenewable), 2)
        End If

        ' Step 25
        Dim assessedBaseThermal As Double = _technicalTableCalculations.TotalThermal - _totalThermalSeperable
        _certificateCalculations.TotalRenewableThermalPercentage = 0
        ' Same guard and formula as the electricity share, applied to thermal energy.
        If _technicalTableCalculations.TotalThermalRenewable + assessedBaseThermal <> 0 Then
            _certificateCalculations.TotalRenewableThermalPercentage = Math.Round(100 * _technicalTableCalculations.TotalThermalRenewable / (assessedBaseThermal + _technicalTableCalculations.TotalThermalRenewable), 2)
        End If

        ' Step 28
        _technicalTableCalculations.BenchmarkRatioElectricity = CalculateBenchmarkRatioElectricity()

        ' Step 29
        _technicalTableCalculations.BenchmarkRatioThermal = CalculateBenchmarkRatioThermal()

    End Sub

    ' CALCULATION 29
    Private Function CalculateBenchmarkRatioElectricity() As Double
        Dim ratio As Double = 0
        ' A zero composite, as for asset-only or Version 3+ G-rated certificates, gives a ratio of
        ' 0.
        If _certificateCalculations.CompositeElectricityDensity <> 0 Then
            ' Measured density as a percentage of the benchmark: 100 / 200 × 100 = 50.
            ratio = _certificateCalculations.TotalElectricalDensity / _certificateCalculations.CompositeElectricityDensity * 100
        End If
        ' Math.Round defaults to rounding halves to the even number, so 50.5 gives 50.
        Return Math.Round(ratio, 0)
    End Function

    ' CALCULATION 30
    Private Function CalculateBenchmarkRatioThermal() As Double
        Dim ratio As Double = 0
        If _certificateCalculations.CompositeThermalDensity <> 0 Then
            ratio = _certificateCalculations.TotalThermalDensity / _certificateCalculations.CompositeThermalDensity * 100
        End If
        Return Math.Round(ratio, 0)
    End Function

#Region "Operational Rating"

    Private Sub CalculateOperationalRating()
        ' The rating must be stored first because CalculateGrade reads OperationalRating.
        _certificateCalculations.OperationalRating = CalculateRating()
        _certificateCalculations.OperationalGrade = CalculateGrade()
    End Sub

    ' CALCULATION 43
    Private Function CalculateRating() As Integer
        ' Asset-only is tested first, so it returns 0 even when AssumeGRating is also set.
        If _certificate.ProduceAssetOnlyCertificate Then
            Return 0
        ElseIf _certificate.AssumeGRating AndAlso _certificate.Version >= 3 Then
            ' G-rated certificates get fixed values: 9999 at Version 3 or above, 200 below it;
            ' both grade as G.
            Return 9999
        ElseIf _certificate.AssumeGRating Then
            Return 200
        Else
            If _technicalTableCalculations.CompositeBenchmarkCO2Total = 0 Then
                Return 0
            Else
                ' Measured CO2 density over the composite benchmark, as a percentage: 80 / 40 ×
                ' 100 = 200. Halves round to even, so 125.5 gives 126 (F) and 124.5 gives 124 (E).
                Return CInt(Math.Round(100 * (_technicalTableCalculations.TotalCO2Density / _technicalTableCalculations.CompositeBenchmarkCO2Total), 0))
            End If
        End If
    End Function

    Private Function CalculateGrade() As String
        If _certificate.ProduceAssetOnlyCertificate Then
            ' Asset-only certificates get Z here, whatever rating was stored.
            Return "Z"
        Else
            Dim rating As Integer = _certificateCalculations.OperationalRating
            ' The bands fall in steps of 25: 26 to 50 is B, 101 to 125 is E, above 150 is G. A
            ' negative rating, possible when seperable CO2 exceeds the total, falls through to Z.
            If rating > 150 Then
                Return "G"
            ElseIf rating > 125 Then
                Return "F"
            ElseIf rating > 100 Then
                Return "E"
            ElseIf rating > 75 Then
                Return "D"
            ElseIf rating > 50 Then
                Return "C"
            ElseIf rating > 25 Then
                Return "B"
            ElseIf rating >= 0 Then
                ' A rating of 0 from a zero composite total grades as A.
                Return "A"
            Else
                Return "Z"
            End If
        End If
    End Function

#End Region
#End Region

End Class
End Namespace
