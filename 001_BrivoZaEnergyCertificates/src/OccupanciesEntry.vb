' Shows up to five occupancy controls, one per benchmark of the current certificate, and checks
' them before the user moves on. Assigning Certificate rebinds the controls, so the certificate
' must be set before validation is asked for. Validation passes straight away for asset-only
' certificates.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Public Class OccupanciesEntry
    Implements IDataEntry

    Private _certificate As CertificateData

    Public Property Certificate As CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(Value As CertificateData)
            _certificate = Value
            ' Rebinding on each assignment keeps the controls in step with whichever certificate
            ' was last set.
            UpdateBindings()
        End Set
    End Property

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings

        ' Resetting all five first means a certificate with, say, two benchmarks leaves controls 3
        ' to 5 disabled, and benchmarks beyond the fifth get no control.
        ucOccupancies1.Enabled = False
        ucOccupancies2.Enabled = False
        ucOccupancies3.Enabled = False
        ucOccupancies4.Enabled = False
        ucOccupancies5.Enabled = False

        If _certificate.Benchmarks.Count > 0 Then
            ucOccupancies1.Enabled = True
            ucOccupancies1.Benchmark = _certificate.Benchmarks(0)
        End If

        If _certificate.Benchmarks.Count > 1 Then
            ucOccupancies2.Enabled = True
            ucOccupancies2.Benchmark = _certificate.Benchmarks(1)
        End If

        If _certificate.Benchmarks.Count > 2 Then
            ucOccupancies3.Enabled = True
            ucOccupancies3.Benchmark = _certificate.Benchmarks(2)
        End If

        If _certificate.Benchmarks.Count > 3 Then
            ucOccupancies4.Enabled = True
            ucOccupancies4.Benchmark = _certificate.Benchmarks(3)
        End If

        If _certificate.Benchmarks.Count > 4 Then
            ucOccupancies5.Enabled = True
            ucOccupancies5.Benchmark = _certificate.Benchmarks(4)
        End If


    End Sub

    Public Function PerformValidation(allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation

        If _certificate.ProduceAssetOnlyCertificate Then
            Return ValidationState.Success
        End If

        Dim valid As Boolean
        ' Non-short-circuit And runs every control's validation, disabled ones included, even
        ' after one fails.
        valid = ucOccupancies1.PerformValidation() And ucOccupancies2.PerformValidation() And ucOccupancies3.PerformValidation() And ucOccupancies4.PerformValidation() And ucOccupancies5.PerformValidation()

        ' No benchmarks fails validation even when every control passes.
        If _certificate.Benchmarks.Count = 0 Then
            valid = False
        End If

        If valid Then Return ValidationState.Success

        Return ValidationState.Failure

    End Function

End Class
