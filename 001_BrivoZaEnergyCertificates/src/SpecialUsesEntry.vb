' Edits the separable (special-use) energy of one benchmark in a certificate, picked by
' BenchmarkIndex from the certificate's Benchmarks. Certificate and BenchmarkIndex must be set
' before UpdateBindings, which binds the benchmark and calls SetDisplayStatus to enable only the
' fuel controls for fuels the certificate records and to load the benchmark's separable
' consumptions into them. The checkbox re-runs SetDisplayStatus. PerformValidation then rebuilds
' the benchmark's separable list from the controls, validates each entry and may show a warnings
' dialog. _isUpdating stops the checkbox handler from re-entering while the display is being
' rebuilt.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Public Class SpecialUsesEntry
    Implements IDataEntry

    Private _certificate As CertificateData
    Private _benchmarkIndex As Integer
    ''' <summary>
    ''' True while SetDisplayStatus is running, so that setting chkHasSeperable.Checked in code does
    ''' not fire a second rebuild.
    ''' </summary>
    Private _isUpdating As Boolean

    Public Property Certificate() As CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(ByVal value As CertificateData)
            _certificate = value
        End Set
    End Property

    Public Property BenchmarkIndex() As Integer
        Get
            Return _benchmarkIndex
        End Get
        Set(ByVal value As Integer)
            _benchmarkIndex = value
        End Set
    End Property

    Private Sub AddFuelsToCollection()
        ' The list is rebuilt from the controls. Controls whose FuelData is Nothing are skipped,
        ' which includes every control left disabled by SetDisplayStatus, so the list order
        ' follows the calls below.
        _certificate.Benchmarks(_benchmarkIndex).SeperableConsumptions.Clear()

        AddFuel(Me.ucElectricity)
        AddFuel(Me.ucGas)
        AddFuel(Me.ucLPG)
        AddFuel(Me.ucBiogas)
        AddFuel(Me.ucOil)
        AddFuel(Me.ucCoal)
        AddFuel(Me.ucAnthracite)
        AddFuel(Me.ucSmokelessFuel)
        AddFuel(Me.ucBiomass)
        AddFuel(Me.ucOther)
        AddFuel(Me.ucDistrictHeating)
        AddFuel(Me.ucDistrictCooling)
    End Sub

    Private Sub AddFuel(ByVal control As FuelDataEntry)
        If control.FuelData IsNot Nothing Then
            _certificate.Benchmarks(_benchmarkIndex).SeperableConsumptions.Add(control.FuelData)
        End If
    End Sub

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings
        Me._isUpdating = True

        Dim benchmark As Benchmark = _certificate.Benchmarks(_benchmarkIndex)
        ' Mono lets a control take its parent's binding context without telling its children, so
        ' the area box could be left unbound (showing and storing nothing). It is given it here.
        Me.txtArea.BindingContext = Me.BindingContext
        Me.bsBenchmark.DataSource = benchmark
        Me.grpSpecialUses.Text = String.Format("Separable Energy - {0}", benchmark.Name)

        ' A hidden panel still holds controls, so SetDisplayStatus still runs for benchmarks that
        ' cannot have special uses.
        Me.pnlMain.Visible = benchmark.CIPBenchmark.CanHaveSpecialUses
        ' The checkbox starts ticked only if the benchmark already has separable consumptions.
        SetDisplayStatus(benchmark.SeperableConsumptions.Count > 0)
        Me._isUpdating = False
    End Sub

    Private Sub SetDisplayStatus(ByVal hasSeperableConsumptions As Boolean)
        Dim benchmark As Benchmark = _certificate.Benchmarks(_benchmarkIndex)

        ' Every control is reset first, so any fuel not matched below stays disabled and empty.
        Dim tbl As Hashtable = GetFuelLookup()
        For Each control As FuelDataEntry In tbl.Values
            control.FuelData = Nothing
            control.Enabled = False
        Next

        If hasSeperableConsumptions Then
            Me.chkHasSeperable.Checked = True
            Me.lblArea.Enabled = True
            Me.txtArea.Enabled = True

            ' Controls are enabled from the certificate's main consumptions. For example, if only
            ' fuels named A and B are recorded, only those two controls are enabled.
            For Each consumption As FuelData In _certificate.Consumptions
                If Not String.IsNullOrEmpty(consumption.FuelName) Then
                    If tbl.Contains(consumption.FuelName) Then
                        Dim control As FuelDataEntry = tbl(consumption.FuelName)
                        control.Enabled = True

                        ' The Other control shows the user's custom name instead of its fixed
                        ' label.
                        If consumption.FuelName = "Other" Then
                            control.DisplayName = consumption.CustomName
                        End If
                    End If
                End If
            Next

            ' Only enabled controls receive data. A separable entry for a fuel the certificate no
            ' longer records is not shown, and it is dropped when AddFuelsToCollection next
            ' rebuilds the list.
            For Each mainconsumption As FuelData In benchmark.SeperableConsumptions
                If tbl.Contains(mainconsumption.FuelName) Then
                    Dim control As FuelDataEntry = tbl(mainconsumption.FuelName)
                    If control.Enabled Then
                        control.FuelData = mainconsumption
                    End If
                End If
            Next

            For Each control As FuelDataEntry In tbl.Values
                control.Certificate = _certificate
            Next

        Else
            ' When unticked, all controls keep FuelData Nothing, so validation empties the
            ' benchmark's separable list.
            Me.chkHasSeperable.Checked = False
            Me.lblArea.Enabled = False
            Me.txtArea.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Maps each fuel control that sits directly in pnlMain, keyed by its FuelName. Hashtable.Add
    ''' throws ArgumentException if two controls share a FuelName.
    ''' </summary>
    Private Function GetFuelLookup() As Hashtable
        Dim tbl As New Hashtable

        For Each ctl As Control In pnlMain.Controls
            If TypeOf ctl Is FuelDataEntry Then
                Dim fuelEntry As FuelDataEntry = CType(ctl, FuelDataEntry)
                tbl.Add(fuelEntry.FuelName, ctl)
            End If
        Next

        Return tbl
    End Function

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub chkHasSeperable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHasSeperable.CheckedChanged
        ' Ignores changes made in code during UpdateBindings or SetDisplayStatus.
        If _isUpdating Then Return

        _isUpdating = True

        SetDisplayStatus(chkHasSeperable.Checked)

        _isUpdating = False
    End Sub

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation
        ' Asset-only certificates skip this step, and the separable list is left as it is.
        If _certificate.ProduceAssetOnlyCertificate Then Return ValidationState.Success
        AddFuelsToCollection()

        Dim hasErrors As Boolean = False
        Dim validationWarnings As Boolean = False
        Dim hasNonCriticalErrors As Boolean = False

        For Each consumption As FuelData In _certificate.Benchmarks(_benchmarkIndex).SeperableConsumptions
            consumption.IsSeperable = True

            ' If any entry fails Validate, the result is Failure and no dialog is shown.
            hasErrors = hasErrors Or Not consumption.Validate()

            Dim hasCriticalErrors As Boolean = Not String.IsNullOrEmpty(consumption.Warnings("CriticalPeriod")) OrElse _
                                        Not String.IsNullOrEmpty(consumption.Warnings("CriticalSynchronisation"))


            Dim hasWarnings As Boolean = Not String.IsNullOrEmpty(consumption.Warnings("NonCriticalPeriod")) OrElse _
                                        Not String.IsNullOrEmpty(consumption.Warnings("NonCriticalSynchronisation"))

            ' Critical and non-critical warnings are tracked separately, but both lead to Warning
            ' or to the dialog.
            validationWarnings = validationWarnings OrElse hasCriticalErrors
            hasNonCriticalErrors = hasNonCriticalErrors OrElse hasWarnings
        Next

        If hasErrors Then Return ValidationState.Failure

        ' The dialog appears only when dialogs are allowed and at least one warning of either kind
        ' exists.
        Dim showDialog As Boolean = allowDialogs And (validationWarnings Or hasNonCriticalErrors)
        If Not showDialog Then
            If validationWarnings Then Return ValidationState.Warning
            If hasNonCriticalErrors Then Return ValidationState.Warning

            Return ValidationState.Success
        End If

        Dim dlg As New DataQualityWarnings
        ' Default certificates are offered only for certificate versions below 4.
        dlg.AllowDefaultCertificates = Me._certificate.Version < 4
        dlg.FuelCollection = _certificate.Benchmarks(_benchmarkIndex).SeperableConsumptions
        dlg.ShowNonCriticalErrors = True
        dlg.ShowGRatingWarning = False

        ' Only a No answer stops the move. Either way the result is still Warning.
        If dlg.ShowDialog() = Windows.Forms.DialogResult.No Then
            cancelMove = True
        End If

        Return ValidationState.Warning
    End Function
End Class
