' Shows up to five of a certificate's benchmarks in five floor-area controls and validates them
' together. Setting Certificate rebinds the controls at once, and PerformValidation later reads
' the same certificate's benchmark list. Benchmarks past the fifth are not shown.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Partial Public Class FloorAreaEntry
    Implements IDataEntry

    Private _certificate As CertificateData
    Public Property Certificate() As CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(ByVal Value As CertificateData)
            _certificate = Value
            ' Rebinds immediately, so assigning Nothing would fail when UpdateBindings reads
            ' Benchmarks.
            UpdateBindings()
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings
        ' Each control is enabled only if a benchmark exists at its index. With three benchmarks,
        ' controls 1 to 3 are enabled and bound, and controls 4 and 5 stay disabled with fresh
        ' empty benchmarks.
        ucFloorArea1.Enabled = False
        ucFloorArea2.Enabled = False
        ucFloorArea3.Enabled = False
        ucFloorArea4.Enabled = False
        ucFloorArea5.Enabled = False
        If _certificate.Benchmarks.Count > 0 Then
            ucFloorArea1.Enabled = True
            ucFloorArea1.Benchmark = _certificate.Benchmarks(0)
        Else
            ucFloorArea1.Benchmark = New Benchmark()
        End If
        If _certificate.Benchmarks.Count > 1 Then
            ucFloorArea2.Enabled = True
            ucFloorArea2.Benchmark = _certificate.Benchmarks(1)
        Else
            ucFloorArea2.Benchmark = New Benchmark()
        End If
        If _certificate.Benchmarks.Count > 2 Then
            ucFloorArea3.Enabled = True
            ucFloorArea3.Benchmark = _certificate.Benchmarks(2)
        Else
            ucFloorArea3.Benchmark = New Benchmark()
        End If
        If _certificate.Benchmarks.Count > 3 Then
            ucFloorArea4.Enabled = True
            ucFloorArea4.Benchmark = _certificate.Benchmarks(3)
        Else
            ucFloorArea4.Benchmark = New Benchmark()
        End If
        If _certificate.Benchmarks.Count > 4 Then
            ucFloorArea5.Enabled = True
            ucFloorArea5.Benchmark = _certificate.Benchmarks(4)
        Else
            ucFloorArea5.Benchmark = New Benchmark()
        End If
    End Sub

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation
        ' And, not AndAlso, so every control validates even after one fails, including disabled
        ' controls holding empty benchmarks.
        Dim result As Boolean = ucFloorArea1.PerformValidation() And ucFloorArea2.PerformValidation() And ucFloorArea3.PerformValidation() And ucFloorArea4.PerformValidation() And ucFloorArea5.PerformValidation()
        ' A certificate without benchmarks fails even when all five controls pass. allowDialogs
        ' and cancelMove are not used.
        If _certificate.Benchmarks.Count = 0 Then result = False
        If result Then Return ValidationState.Success Else Return ValidationState.Failure
    End Function

End Class
