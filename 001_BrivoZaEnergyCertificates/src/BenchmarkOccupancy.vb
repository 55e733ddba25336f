' A user control that edits a benchmark's occupancy level through a combo box bound via
' bsBenchmark, with an error provider showing validation errors. Setting Benchmark refills the
' combo with the allowable levels, rebinds, may then disable the control, and sets the group
' heading. While disabled, the error provider is detached and PerformValidation reports success
' without checking.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Public Class BenchmarkOccupancy

    Private _benchmark As Benchmark

    Public Property Benchmark() As Benchmark
        Get
            Return _benchmark
        End Get
        Set(ByVal value As Benchmark)
            _benchmark = value
            cmbOccupancy.Items.Clear()
            ' The value must not be Nothing, since its occupancy levels are read here before any
            ' null check.
            cmbOccupancy.Items.AddRange(_benchmark.GetAllowableOccupancyLevels)
            cmbOccupancy.SelectedIndex = -1
            bsBenchmark.DataSource = value
            bsBenchmark.ResetBindings(False)
            SetEnabledState()
            PopulateHeading()
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        _benchmark = New Benchmark
    End Sub

    Private Sub SetEnabledState()
        If _benchmark Is Nothing Then Return
        If _benchmark.CIPBenchmark Is Nothing Then Return
        ' This only ever disables; nothing in this class sets Enabled back to True.
        If _benchmark.CIPBenchmark.CanSpecifyOccupancy = False Then Me.Enabled = False
    End Sub

    Private Sub PopulateHeading()
        If _benchmark Is Nothing Then Return
        If Not String.IsNullOrEmpty(_benchmark.Name) Then
            grpOccupancies.Text = String.Format("Occupancy - {0}", _benchmark.Name)
        Else
            grpOccupancies.Text = "Occupancy"
        End If
    End Sub

    Public Function PerformValidation() As Boolean
        ' A disabled control counts as valid, so occupancy that cannot be specified never blocks
        ' validation.
        If Me.Enabled Then
            Dim valid As Boolean = _benchmark.ValidateOccupancies
            epErrors.UpdateBinding()
            Return valid
        End If
        Return True
    End Function

    Private Sub BenchmarkOccupancy_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.EnabledChanged
        ' Rebinding on enable brings errors back, and detaching plus Clear on disable removes any
        ' shown error icons.
        If Me.Enabled Then
            epErrors.DataSource = bsBenchmark
            epErrors.UpdateBinding()
        Else
            epErrors.DataSource = Nothing
            epErrors.Clear()
        End If

    End Sub

    Private Sub cmbOccupancy_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbOccupancy.SelectedIndexChanged
        ' As in SiteDetails, the choice is written to the benchmark at once. Mono's currency manager
        ' passes an item's change to the controls only during an edit, so the hours box is refreshed.
        cmbOccupancy.DataBindings.Item("SelectedItem").WriteValue()
        bsBenchmark.ResetBindings(False)
    End Sub
End Class
