''' <summary>
''' Lets the user edit a certificate's list of renewable energy sources on a form, and checks that
''' list before the user moves on. The Certificate property must be set before UpdateBindings is
''' called. UpdateBindings fills the type dropdown and binds the source list through bsRenewables,
''' and the add and remove buttons then change that same list through the binding source.
''' PerformValidation runs each source's own checks and combines their errors and warnings into one
''' ValidationState. When dialogs are allowed, it shows a warnings dialog that can cancel the move.
''' </summary>
Public Class RenewablesEntry
    Implements IDataEntry

    Private _certificate As BusinessObjects.DECs.CertificateData

    Public Property Certificate() As BusinessObjects.DECs.CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(value As BusinessObjects.DECs.CertificateData)
            _certificate = value
        End Set
    End Property

    ''' <summary>
    ''' Reads _certificate without a null check, so it fails if Certificate has not been assigned
    ''' yet.
    ''' </summary>
    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings

        Dim fuels = ComboBoxItem.GetEnumMembers(GetType(BusinessObjects.DECs.RenewableEnergyTypes))
        If _certificate.HeatingFuel IsNot Nothing Then
            ' When no heating fuel is set, the type list is left unfiltered.
            If _certificate.HeatingFuel.FuelName <> "Electricity" Then
                'If the heating fuel is not electricity, then not possible to select
                'a heat pump as a generator
                Dim filteredFuels = New List(Of ComboBoxItem)(fuels)
                Dim itemToRemove As ComboBoxItem = Nothing
                ' Only the first item whose value is 2 is removed, and it is removed from a copy,
                ' so the array returned by GetEnumMembers is not changed.
                For Each item In filteredFuels
                    If CInt(item.Value) = 2 Then
                        itemToRemove = item
                        Exit For
                    End If
                Next

                If itemToRemove IsNot Nothing Then
                    filteredFuels.Remove(itemToRemove)
                End If

                fuels = filteredFuels.ToArray
            End If
        End If

        editType.DataSource = fuels
        editType.DisplayMember = "DisplayText"
        editType.ValueMember = "Value"

        ' Setup bindings for certificate data
        bsRenewables.DataSource = _certificate.RenewableEnergySources

    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' The new source is built with the owning certificate. Adding it through bsRenewables puts
        ' it into RenewableEnergySources, and MoveLast selects it for editing.
        Dim renewableEnergySource = New BusinessObjects.DECs.RenewableEnergySource(_certificate)
        bsRenewables.Add(renewableEnergySource)
        bsRenewables.MoveLast()
    End Sub

    Public Function PerformValidation(allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation
        ' Asset-only certificates skip all source checks and always pass.
        If _certificate.ProduceAssetOnlyCertificate Then Return ValidationState.Success
        Dim hasError As Boolean = False
        Dim hasCriticalWarning As Boolean = False
        Dim hasNoncriticalWarning As Boolean = False

        For Each gen In _certificate.RenewableEnergySources
            ' Or does not short-circuit, so Validate runs on every source even after an earlier
            ' one has failed, and each source's Warnings are read afterwards.
            hasError = hasError Or Not gen.Validate()
            Dim criticalWarning As Boolean = Not String.IsNullOrEmpty(gen.Warnings("CriticalPeriod")) Or
                                      Not String.IsNullOrEmpty(gen.Warnings("CriticalSynchronisation"))
            Dim noncriticalWarning As Boolean = Not String.IsNullOrEmpty(gen.Warnings("NonCriticalPeriod")) Or
                                      Not String.IsNullOrEmpty(gen.Warnings("NonCriticalSynchronisation"))
            hasCriticalWarning = hasCriticalWarning Or criticalWarning
            hasNoncriticalWarning = hasNoncriticalWarning Or noncriticalWarning
        Next

        If hasError Then Return ValidationState.Failure

        ' Check for warnings.
        Dim hasWarnings As Boolean = allowDialogs And (hasCriticalWarning Or
                           hasNoncriticalWarning)

        ' When dialogs are not allowed, or nothing was flagged, the result comes straight from the
        ' flags. Critical and non-critical warnings both give Warning without asking the user.
        If Not hasWarnings Then
            If hasCriticalWarning Then
                Return ValidationState.Warning
            ElseIf hasNoncriticalWarning Then
                Return ValidationState.Warning
            Else
                Return ValidationState.Success
            End If
        End If

        Using dialog As New RenewableDataQualityWarnings
            dialog.FuelCollection = _certificate.RenewableEnergySources
            dialog.ShowNonCriticalErrors = True
            dialog.ShowGRatingWarning = False ' Should not apply to OnsiteRenewables
            ' Answering No only sets cancelMove; the result is still Warning either way.
            If dialog.ShowDialog() = DialogResult.No Then
                cancelMove = True
            End If
        End Using
        Return ValidationState.Warning
    End Function

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        ' Remove current
        If bsRenewables.Current Is Nothing Then Exit Sub
        ' The guard above is needed because BindingSource.RemoveCurrent throws when there is no
        ' current item.
        bsRenewables.RemoveCurrent()
    End Sub
End Class
