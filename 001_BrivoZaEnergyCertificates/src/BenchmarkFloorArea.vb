Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Public Class BenchmarkFloorArea

    Private _benchmark As Benchmark

    Public Property Benchmark() As Benchmark
        Get
            Return _benchmark
        End Get
        Set(ByVal value As Benchmark)
            ' Combo items are filled before the binding source points at the benchmark, so the
            ' SelectedItem binding can find the stored AreaMetric among them.
            _benchmark = value
            Me.PopulateComboBox()
            PopulateHeading()
            bsBenchmark.DataSource = _benchmark
            bsBenchmark.ResetBindings(False)
        End Set
    End Property

    Private Sub PopulateHeading()
        If _benchmark Is Nothing Then Return
        If Not String.IsNullOrEmpty(_benchmark.Name) Then
            grpFloorArea.Text = String.Format("Floor Area - {0}", _benchmark.Name)
        Else
            grpFloorArea.Text = "Floor Area"
        End If
    End Sub

    Private Sub PopulateComboBox()
        ' Cleared before the null checks, so no list from a previous benchmark remains.
        cmbAreaMetric.Items.Clear()

        If _benchmark Is Nothing Then Return
        If _benchmark.CIPBenchmark Is Nothing Then Return

        cmbAreaMetric.Items.AddRange(_benchmark.CIPBenchmark.GetFloorAreaBenchmarkList)
        cmbAreaMetric.SelectedIndex = -1

    End Sub

    Public Function PerformValidation() As Boolean
        ' A disabled panel counts as valid and skips the benchmark's checks.
        If Me.Enabled Then
            Dim valid As Boolean = _benchmark.Validate
            epFloorAreaErrors.UpdateBinding()
            Return valid
        End If
        Return True
    End Function

    Public Sub New()
        InitializeComponent()
        _benchmark = New Benchmark
    End Sub

    Private Sub BenchmarkFloorArea_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.EnabledChanged
        ' While disabled, the error provider is detached and cleared, so no error icons show.
        If Me.Enabled Then
            epFloorAreaErrors.DataSource = bsBenchmark
            epFloorAreaErrors.UpdateBinding()
        Else
            epFloorAreaErrors.DataSource = Nothing
            epFloorAreaErrors.Clear()
        End If
    End Sub

    Private Sub cmbAreaMetric_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbAreaMetric.SelectedIndexChanged
        ' As in SiteDetails, the choice is written to the benchmark at once: Mono's binding writes a
        ' SelectedItem neither on change nor on validation, and has no ContainerControl.Validate.
        cmbAreaMetric.DataBindings.Item("SelectedItem").WriteValue()
        bsBenchmark.ResetBindings(False)
    End Sub

    Private Sub txtFloorArea_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtFloorArea.Validated
        ' Mono passes an item's change to the controls only during an edit, so the usable area is
        ' refreshed here and after a metric is picked.
        bsBenchmark.ResetBindings(False)
    End Sub
End Class
