''' <summary>
''' Lets the user edit a certificate's list of unconditioned floor areas through the bsFloorAreas
''' binding source and the dvFloorAreas grid. Assigning Certificate rebinds the grid, the add and
''' remove buttons change that same list, and validation checks every area and then refreshes the
''' grid's row error text.
''' </summary>
Public Class UnconditionedFloorAreaEntry
    Implements IDataEntry

    Private _certificate As BusinessObjects.DECs.CertificateData

    Public Property Certificate() As BusinessObjects.DECs.CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(ByVal value As BusinessObjects.DECs.CertificateData)
            _certificate = value
            ' Rebinding here makes the grid show the newly assigned certificate's list.
            UpdateBindings()
        End Set
    End Property

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Add a new floor area
        _certificate.UnconditionedFloorAreas.Add(New BusinessObjects.DECs.UnconditionedFloorArea)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Nothing is removed when no row is current, for example when the list is empty.
        If bsFloorAreas.Current Is Nothing Then Return
        bsFloorAreas.RemoveCurrent()
    End Sub

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings
        bsFloorAreas.DataSource = _certificate.UnconditionedFloorAreas
    End Sub

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation
        Dim isValid As Boolean = True

        For Each fa As BusinessObjects.DECs.UnconditionedFloorArea In _certificate.UnconditionedFloorAreas
            ' The non-short-circuiting And calls Validate on every area, even after one has
            ' already failed.
            isValid = isValid And fa.Validate()
        Next

        ' With zero rows the last index would be -1, so the refresh is skipped.
        If dvFloorAreas.RowCount > 0 Then
            dvFloorAreas.UpdateRowErrorText(0, dvFloorAreas.RowCount - 1)
        End If

        If (isValid) Then
            Return ValidationState.Success
        Else
            Return ValidationState.Failure
        End If

    End Function
End Class
