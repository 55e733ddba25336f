' A user control that edits a certificate's fuel consumptions through per-fuel entry controls
' inside grpConsumptions. Setting Certificate pushes each FuelData into the entry control whose
' FuelName matches (UpdateBindings). Validation and import pull the data back the other way: they
' rebuild the Consumptions list from those controls and drop imported data sets that no fuel maps
' to. _isUpdating keeps change handlers quiet while bindings are applied. PerformValidation then
' totals CO2 and consumption over the rebuilt list to choose Success, Warning or Failure, and may
' show a data quality dialog.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Public Class ConsumptionDataEntry
    Implements IDataEntry

#Region "Private Variables"

    ''' <summary>
    ''' Certificate to edit data for
    ''' </summary>
    ''' <remarks></remarks>
    Private _certificate As CertificateData

    ''' <summary>
    ''' Indicates that the control is currently updating
    ''' </summary>
    ''' <remarks></remarks>
    Private _isUpdating As Boolean

#End Region

#Region "Properties"

    ''' <summary>
    ''' The setter rebinds every control at once, and UpdateBindings reads
    ''' _certificate.Consumptions, so the value assigned must not be Nothing.
    ''' </summary>
    Public Property Certificate() As BusinessObjects.DECs.CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(ByVal value As BusinessObjects.DECs.CertificateData)
            _certificate = value
            UpdateBindings()
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Rebuilds Consumptions from the entry controls in a fixed order. UpdateBindings binds no
    ''' control to a heating fuel with a blank name, so that entry is saved before Clear and added
    ''' back at the end; otherwise it would be lost. If several entries qualify, only the last one
    ''' found is kept.
    ''' </summary>
    Private Sub AddFuelsToCollection()
        'Iterate through the list of fuels, creating fuel data where needed
        Dim HeatingFuel As FuelData = Nothing
        'Find the heating fuel
        For Each f As FuelData In _certificate.Consumptions
            If f.IsHeating And String.IsNullOrEmpty(f.FuelName) Then
                HeatingFuel = f
            End If
        Next
        'Clear the consumptions collection
        _certificate.Consumptions.Clear()

        ' AddFuel skips controls whose FuelData is Nothing, so only fuels held by a control come
        ' back into the list.
        AddFuel(ucElectricity)
        AddFuel(ucElectricityThermal)
        AddFuel(ucGas)
        AddFuel(ucLPG)
        AddFuel(ucBiogas)
        AddFuel(ucOil)
        AddFuel(ucCoal)
        AddFuel(ucAnthracite)
        AddFuel(ucSmokelessFuel)
        AddFuel(ucBiomass)
        AddFuel(ucOther)
        AddFuel(ucDistrictHeating)
        AddFuel(ucDistrictCooling)

        If HeatingFuel IsNot Nothing Then
            _certificate.Consumptions.Add(HeatingFuel)
        End If

        'Remove any unused import data
        RemoveAnyUnusedImportData()

    End Sub

    ''' <summary>
    ''' Runs after the list is rebuilt, so it sees the current fuels. Imported data sets are
    ''' collected first and removed in a second loop, because removing from ImportedData while
    ''' enumerating it would break the enumeration.
    ''' </summary>
    Private Sub RemoveAnyUnusedImportData()
        'Now remove any unused or unwanted import data
        Dim removeList As New List(Of ImportedData)
        For Each imp In _certificate.ImportedData
            'Determine if any fuel is mapped to this data
            Dim isMapped As Boolean = False
            For Each f As FuelData In _certificate.Consumptions
                ' The comparison ignores case, so a data set mapped to "gas" still matches a fuel
                ' named "Gas".
                If String.Compare(f.FuelName, imp.DataSet.MappedUtilityName, True) = 0 Then
                    isMapped = True
                    Exit For
                End If
            Next
            If Not isMapped Then
                removeList.Add(imp)
            End If
        Next
        For Each imp In removeList
            _certificate.ImportedData.Remove(imp)
        Next
    End Sub

    Private Sub AddFuel(ByVal control As FuelDataEntry)
        If control.FuelData IsNot Nothing Then
            _certificate.Consumptions.Add(control.FuelData)
        End If
    End Sub

    ''' <summary>
    ''' Fuels are routed to controls by name through GetFuelLookup, and a fuel whose name matches no
    ''' control stays unbound. For example, FuelName "Electricity" with IsHeating True on a
    ''' separately measured certificate is looked up as "Electricity (Heating)".
    ''' </summary>
    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings

        ' While set, this keeps cmbMeasured and the heating combo from reacting to the values this
        ' method assigns.
        _isUpdating = True

        bsCertificate.DataSource = _certificate


        'Configure the bindings
        Dim l As Hashtable = GetFuelLookup()

        'Iterate through all fuels in the collection
        For Each f As FuelData In _certificate.Consumptions

            If String.IsNullOrEmpty(f.FuelName) Then
                'Do not update
            Else
                Dim FuelName As String = f.FuelName
                'Is this electricity, heating?
                If FuelName = "Electricity" And f.IsHeating And _certificate.ElectricitySeperatelyMeasured = HeatingElectricityMeasurement.SeperatelyMeasured Then
                    FuelName = "Electricity (Heating)"
                End If

                'Get the fuel entry control
                If l.Contains(FuelName) Then
                    Dim fc As FuelDataEntry = CType(l(FuelName), FuelDataEntry)
                    fc.FuelData = f
                End If
            End If

        Next

        If _certificate.HeatingFuel IsNot Nothing Then
            ' The heating electricity selector is enabled only when the heating fuel is
            ' electricity.
            lblHeatingElectricity.Enabled = _certificate.HeatingFuel.FuelName = "Electricity"
            cmbHeatingElectricity.Enabled = _certificate.HeatingFuel.FuelName = "Electricity"
        End If

        'Set the certificate on all fuel entry controls
        For Each fc As FuelDataEntry In l.Values
            fc.Certificate = _certificate
        Next

        ' Index 0 means measured and 1 means not measured. ResetMeasuredState reads the index back
        ' into the certificate, so both places must use the same mapping.
        If _certificate.HasMeasuredConsumptions Then
            cmbMeasured.SelectedIndex = 0
        Else
            cmbMeasured.SelectedIndex = 1
        End If

        ResetMeasuredState()

        ' The flag is cleared first because UpdateElectricityEntryBoxes returns at once while
        ' _isUpdating is True.
        _isUpdating = False

        UpdateElectricityEntryBoxes()

    End Sub

    ''' <summary>
    ''' Copies the combo choice into the certificate, then enables the consumption entries only for
    ''' measured data.
    ''' </summary>
    Private Sub ResetMeasuredState()
        'Ensure that the appropriate controls are enabled
        _certificate.HasMeasuredConsumptions = (cmbMeasured.SelectedIndex = 0)
        grpConsumptions.Enabled = _certificate.HasMeasuredConsumptions

        ConfigureMeasuredConsumptionWarning()

    End Sub

    Private Sub ConfigureMeasuredConsumptionWarning()

        ' The label is hidden first so it stays cleared when consumptions are measured.
        ' AssumeGRating is checked before ProhibitProduction, so it wins when both are set.
        lblGRating.Visible = False

        If _certificate.HasMeasuredConsumptions Then Exit Sub

        'Configure warning label
        If _certificate.AssumeGRating Then
            lblGRating.Visible = True
            lblGRating.Text = "A rating of G is being assumed"
        ElseIf _certificate.ProhibitProduction Then
            lblGRating.Visible = True
            lblGRating.Text = "Production of a DEC is prohibited without measured consumptions"
        End If


    End Sub

    ''' <summary>
    ''' Includes only direct children of grpConsumptions. Hashtable.Add throws on a duplicate key,
    ''' so two entry controls with the same FuelName would make this fail.
    ''' </summary>
    Private Function GetFuelLookup() As Hashtable
        Dim l As New Hashtable

        For Each c As Control In grpConsumptions.Controls
            If TypeOf c Is FuelDataEntry Then
                Dim de As FuelDataEntry = CType(c, FuelDataEntry)
                l.Add(de.FuelName, c)
            End If

        Next

        Return l
    End Function

#End Region

#Region "Constructor"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _isUpdating = True

        cmbHeatingElectricity.DisplayMember = "DisplayText"
        cmbHeatingElectricity.ValueMember = "Value"
        cmbHeatingElectricity.DataSource = ComboBoxItem.GetEnumMembers(GetType(HeatingElectricityMeasurement))

        ' The import button is hidden for this license type.
        If Licensing.CurrentLicense.LicenseType = BusinessObjects.LicenseType.InspectionAssessment Then
            btnImport.Visible = False
        End If

        _isUpdating = False
    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Acts only when the heating fuel is electricity. When the selected value is 0, the heating
    ''' fuel goes into the main electricity control and the thermal control is cleared and disabled.
    ''' Otherwise the main control shows the non-heating "Electricity" total and the thermal control
    ''' holds the heating fuel.
    ''' </summary>
    Private Sub UpdateElectricityEntryBoxes()
        If _isUpdating Then Return
        If _certificate Is Nothing Then Return

        ucElectricity.DisplayName = "Electricity"

        If _certificate.HeatingFuel IsNot Nothing AndAlso _certificate.HeatingFuel.FuelName = "Electricity" Then
            If CInt(cmbHeatingElectricity.SelectedValue) = 0 Then
                ucElectricity.FuelData = _certificate.HeatingFuel
                ucElectricityThermal.FuelData = Nothing
                ucElectricity.ShowElectricitySeperable()
                ucElectricityThermal.ShowElectricitySeperableHeating(False)
                ucElectricityThermal.Enabled = False
            Else
                'Find the total electricity entry
                Dim total As FuelData = Nothing
                For Each f As FuelData In _certificate.Consumptions
                    If f.FuelName = "Electricity" And Not f.IsHeating Then
                        total = f
                        Exit For
                    End If
                Next
                ' If no total exists, a new one is made with the heating fuel's period. Here it is
                ' held only by ucElectricity and is not added to Consumptions.
                If total Is Nothing Then
                    total = New FuelData(_certificate)
                    total.FuelName = "Electricity"
                    total.PeriodStart = _certificate.HeatingFuel.PeriodStart
                    total.PeriodEnd = _certificate.HeatingFuel.PeriodEnd
                End If

                ucElectricity.DisplayName = "Electricity (Total)"
                ucElectricity.FuelData = total

                ucElectricityThermal.FuelData = _certificate.HeatingFuel
                ucElectricity.ShowElectricitySeperable()
                ucElectricityThermal.ShowElectricitySeperableHeating(True)
                ucElectricityThermal.Enabled = True
            End If
        Else

        End If
    End Sub

    Private Sub cmbHeatingElectricity_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHeatingElectricity.SelectedValueChanged
        UpdateElectricityEntryBoxes()
    End Sub

#End Region

#Region "IDataEntry Implementation"

    ''' <summary>
    ''' Asset-only certificates skip consumption checks. Otherwise the list is rebuilt from the
    ''' controls before anything is totalled.
    ''' </summary>
    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation

        If _certificate.ProduceAssetOnlyCertificate Then
            Return ValidationState.Success
        End If

        'Add fuels to the collection
        AddFuelsToCollection()

        Dim hasInvalidDates As Boolean = False
        Dim hasCriticalPeriodWarnings As Boolean = False
        Dim hasNonCriticalPeriodWarnings As Boolean = False
        Dim CO2WarningsCritical As Double = 0
        Dim CO2CommencementTotal As Double = 0
        Dim ConsumptionTotal As Double = 0


        For Each f As FuelData In _certificate.Consumptions
            ' Once any fuel fails Validate, the flag stays True for the rest of the loop.
            hasInvalidDates = hasInvalidDates Or Not f.Validate()

            'Determine if the period warning is critical, or non-critical
            Dim criticalPeriod As Boolean = Not String.IsNullOrEmpty(f.Warnings("CriticalPeriod")) Or Not String.IsNullOrEmpty(f.Warnings("CriticalSynchronisation"))
            Dim nonCriticalPeriod As Boolean = Not String.IsNullOrEmpty(f.Warnings("NonCriticalPeriod")) Or Not String.IsNullOrEmpty(f.Warnings("NonCriticalSynchronisation"))

            hasCriticalPeriodWarnings = hasCriticalPeriodWarnings Or criticalPeriod
            hasNonCriticalPeriodWarnings = hasNonCriticalPeriodWarnings Or nonCriticalPeriod

            ' CO2 of fuels with either kind of period warning counts toward the affected share.
            ' For example, 30 affected out of 400 total gives 7.5%, which is above the 5% limit.
            If criticalPeriod Or nonCriticalPeriod Then
                'What is the percentage of CO2 affected?
                CO2WarningsCritical += f.ElectricalCO2 + f.ThermalCO2
            End If

            'Keep track of total CO2 and totals consumptions to determine percentage
            CO2CommencementTotal += f.ElectricalCO2 + f.ThermalCO2
            ConsumptionTotal += f.ElectricityConsumption + f.ThermalConsumption

        Next

        'Validate assumption of G rating
        If Not _certificate.HasMeasuredConsumptions Then
            ' Unmeasured data gives only a Warning below version 4 and a Failure from version 4
            ' onward.
            If _certificate.Version < 4 Then
                Return ValidationState.Warning
            Else
                Return ValidationState.Failure
            End If
        End If

        'Validate the dates
        If hasInvalidDates Then
            Return ValidationState.Failure
        End If

        ' A total consumption of zero fails even when the dates are valid.
        If ConsumptionTotal = 0 Then
            Return ValidationState.Failure
        End If

        'Determine if any criticial warnings exist
        Dim perc As Double = 0
        ' This guard stops a division by zero when no fuel has CO2; perc then stays 0.
        If Not CO2CommencementTotal = 0 Then
            perc = (CO2WarningsCritical / CO2CommencementTotal) * 100
        End If

        ' The dialog needs dialogs to be allowed and either a critical warning or a non-critical
        ' warning above 5%.
        Dim showDialog As Boolean = allowDialogs And _
                                        (hasCriticalPeriodWarnings Or _
                                            (hasNonCriticalPeriodWarnings And perc > 5)) _
                                        And _certificate.HasMeasuredConsumptions
        If Not showDialog Then
            If _certificate.ProhibitProduction Then
                Return ValidationState.Failure
            Else
                If hasCriticalPeriodWarnings Then
                    Return ValidationState.Warning
                ElseIf (hasNonCriticalPeriodWarnings And perc > 5) Then
                    Return ValidationState.Warning
                Else
                    Return ValidationState.Success
                End If
            End If
        End If

        Dim d As New DataQualityWarnings
        ' Default certificates are allowed only below version 4.
        d.AllowDefaultCertificates = _certificate.Version < 4
        d.FuelCollection = _certificate.Consumptions
        d.ShowNonCriticalErrors = perc > 5
        ' Answering No only sets cancelMove. The result is still Warning or Failure, depending on
        ' ProhibitProduction.
        If d.ShowDialog() = System.Windows.Forms.DialogResult.No Then
            cancelMove = True
        End If
        d.Dispose()

        If _certificate.ProhibitProduction Then
            Return ValidationState.Failure
        Else
            Return ValidationState.Warning
        End If

    End Function

#End Region

    ''' <summary>
    ''' This is ignored while bindings are applied, so loading a certificate does not write its own
    ''' value back.
    ''' </summary>
    Private Sub cmbMeasured_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMeasured.SelectedIndexChanged
        If _isUpdating Then Return

        ResetMeasuredState()
    End Sub

    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Click

        'Add the fuels to the collection before importing
        AddFuelsToCollection()

        Dim i As New DataSetsForCertificate
        i.Certificate = _certificate
        ' The CType throws if the parent form is not a CertificateEntryForm.
        i.BuildingId = CType(ParentForm, CertificateEntryForm).BuildingId
        If i.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            'The data was imported. Update the display
            UpdateBindings()
        End If
        i.Dispose()
    End Sub
End Class
