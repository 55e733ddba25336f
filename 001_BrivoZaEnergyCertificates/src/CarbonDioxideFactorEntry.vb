' Edits the CO2 factors for district heating, district cooling and a custom "Other" fuel on a
' certificate, and shows emission totals per fuel. UpdateBindings scans the certificate's
' consumptions, enables and binds one factor box for each of those fuels it finds, and keeps the
' matching FuelData. PerformValidation checks those kept factors and marks the boxes through the
' error provider. Both methods end by refreshing the totals. Every edit of a factor box reruns
' validation, so the totals follow typing. Certificate must be set before either method runs,
' since both read it.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Public Class CarbonDioxideFactorEntry
    Implements IDataEntry

    ''' <summary>
    ''' Each fuel field stays Nothing until UpdateBindings finds a consumption of that fuel, and a
    ''' Nothing field means its box is skipped in validation.
    ''' </summary>
    Private _districtHeatingFuel As FuelData = Nothing
    Private _districtCoolingFuel As FuelData = Nothing
    Private _otherFuel As FuelData = Nothing
    Private _certificate As CertificateData

    Property Certificate() As BusinessObjects.DECs.CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(ByVal value As BusinessObjects.DECs.CertificateData)
            _certificate = value
        End Set
    End Property

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation

        ' Starts at Success and can only turn to Failure, so all three boxes are still checked and
        ' marked after one fails.
        Dim validationState As ValidationState = ValidationState.Success
        ' Asset-only certificates return before any error mark is set or cleared and before the
        ' totals are refreshed.
        If (_certificate.ProduceAssetOnlyCertificate) Then Return ValidationState.Success

        If Not _districtHeatingFuel Is Nothing Then
            ' A factor of zero or less fails.
            If (_districtHeatingFuel.CO2Factor <= 0) Then
                epErrors.SetError(txtDistrictHeatingFactor, "The CO2 factor must be a positive number.")
                validationState = ValidationState.Failure

            Else
                ' An empty message removes the error mark from the box.
                epErrors.SetError(txtDistrictHeatingFactor, String.Empty)

            End If
        End If

        If Not _districtCoolingFuel Is Nothing Then
            If (_districtCoolingFuel.CO2Factor <= 0) Then
                epErrors.SetError(txtDistrictCoolingFactor, "The CO2 factor must be a positive number.")
                validationState = ValidationState.Failure
            Else
                epErrors.SetError(txtDistrictCoolingFactor, String.Empty)
            End If
        End If

        If Not _otherFuel Is Nothing Then
            If (_otherFuel.CO2Factor <= 0) Then
                epErrors.SetError(txtOtherFactor, "The CO2 factor must be a positive number.")
                validationState = ValidationState.Failure
            Else
                epErrors.SetError(txtOtherFactor, String.Empty)
            End If

        End If

        ' Totals are refreshed whether or not validation passed.
        UpdateCarbonDioxideEmissions()

        Return validationState
    End Function

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings

        ' Old bindings are cleared first because Windows Forms rejects a second binding to the
        ' same Text property.
        txtDistrictHeatingFactor.DataBindings.Clear()
        txtDistrictCoolingFactor.DataBindings.Clear()
        txtOtherFactor.DataBindings.Clear()

        lblOtherFactor.Text = "Other:"
        lblOther.Text = "Other:"

        lblDistrictHeatingFactor.Enabled = False
        txtDistrictHeatingFactor.Enabled = False
        txtDistrictHeatingFactor.Text = String.Empty

        lblDistrictCoolingFactor.Enabled = False
        txtDistrictCoolingFactor.Enabled = False
        txtDistrictCoolingFactor.Text = String.Empty

        lblOtherFactor.Enabled = False
        txtOtherFactor.Enabled = False
        txtOtherFactor.Text = String.Empty

        ' Resetting these means a fuel no longer in the consumptions is neither validated nor
        ' bound.
        _districtHeatingFuel = Nothing
        _districtCoolingFuel = Nothing
        _otherFuel = Nothing

        For Each fuel As FuelData In _certificate.Consumptions

            ' Matching is on the exact FuelName string, so any other fuel leaves every box
            ' disabled and empty.
            Select Case fuel.FuelName
                Case "District Heating"
                    lblDistrictHeatingFactor.Enabled = True
                    txtDistrictHeatingFactor.Enabled = True
                    _districtHeatingFuel = fuel
                    ' Formatting with "N3" shows three decimals, e.g. 0.2 shows as "0.200".
                    ' OnPropertyChanged writes the text back to CO2Factor as it changes rather
                    ' than on leaving the box.
                    txtDistrictHeatingFactor.DataBindings.Add(New Binding("Text", _districtHeatingFuel, "CO2Factor", True, DataSourceUpdateMode.OnPropertyChanged, Nothing, "N3"))
                Case "District Cooling"
                    lblDistrictCoolingFactor.Enabled = True
                    txtDistrictCoolingFactor.Enabled = True
                    _districtCoolingFuel = fuel
                    txtDistrictCoolingFactor.DataBindings.Add(New Binding("Text", _districtCoolingFuel, "CO2Factor", True, DataSourceUpdateMode.OnPropertyChanged, Nothing, "N3"))
                Case "Other"
                    lblOtherFactor.Enabled = True
                    txtOtherFactor.Enabled = True
                    ' The fuel's custom name replaces "Other:" on both the factor label and its
                    ' total label.
                    lblOtherFactor.Text = fuel.CustomName & ":"
                    lblOther.Text = fuel.CustomName & ":"
                    _otherFuel = fuel
                    txtOtherFactor.DataBindings.Add(New Binding("Text", _otherFuel, "CO2Factor", True, DataSourceUpdateMode.OnPropertyChanged, Nothing, "N3"))
            End Select

        Next

        ' ParentForm is Nothing until the panel sits on a form. The cast needs that form to be a
        ' CertificateEntryForm.
        If Not Me.ParentForm Is Nothing Then
            lblWarning.Visible = CType(Me.ParentForm, CertificateEntryForm).CertificateStatus = BrivoZa.EnergyCertificates.BusinessObjects.CertificateStatus.Submitted
        End If

        UpdateCarbonDioxideEmissions()

    End Sub

    Private Sub TextBoxes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDistrictCoolingFactor.TextChanged, txtDistrictHeatingFactor.TextChanged, txtOtherFactor.TextChanged
        ' Validation runs without dialogs, and the cancel flag it returns is ignored.
        Dim canCancelMove As Boolean = False : Call PerformValidation(False, canCancelMove)
    End Sub

    Private Sub UpdateCarbonDioxideEmissions()

        For Each co2Box As Control In grpCarbonDioxide.Controls

            If TypeOf (co2Box) Is TextBox Then

                Dim carbonDioxideTextBox As TextBox = CType(co2Box, TextBox)
                ' Each total box's Tag holds the fuel name it sums, compared directly against
                ' FuelName.
                Dim fuelName As String = CStr(carbonDioxideTextBox.Tag)
                Dim overallEmissions As Double = 0.0

                ' First add up all the assets for this fuel
                For Each fuel As FuelData In _certificate.Consumptions

                    If fuelName = fuel.FuelName Then
                        ' Thermal and electrical CO2 are summed and divided by 1000, e.g. 1500 and
                        ' 500 give 2.0.
                        overallEmissions += (fuel.ThermalCO2 + fuel.ElectricalCO2) / 1000
                    End If

                Next

                ' Next remove all the fuels used for the benchmarks
                For Each currentBenchmark As Benchmark In _certificate.Benchmarks
                    For Each benchmarkFuel As FuelData In currentBenchmark.SeperableConsumptions

                        If fuelName = benchmarkFuel.FuelName Then
                            ' Separable benchmark use of the same fuel is taken off, e.g. 2.0 less
                            ' a benchmark share of 0.75 leaves 1.25.
                            overallEmissions -= (benchmarkFuel.ThermalCO2 + benchmarkFuel.ElectricalCO2) / 1000
                        End If

                    Next

                Next

                ' The total is rounded, then always shown with three decimals, e.g. 1.25 shows as
                ' "1.250".
                overallEmissions = Math.Round(overallEmissions, 3)
                carbonDioxideTextBox.Text = overallEmissions.ToString("F3")

            End If
        Next

    End Sub

End Class
