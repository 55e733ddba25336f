' Lets the user choose which of a building's energy data sets feed a certificate's consumptions.
' When the form is shown it loads the building's data sets, pairs each with the certificate's
' existing imported data or an empty one, and lists them in a grid backed by a private DataTable.
' Add and Remove change only the grid row's imported data, either through the SelectConsumptions
' dialog or by swapping in an empty copy. OK rebuilds the certificate's imported data list from
' the included rows and replaces or merges them into its fuel consumptions. Certificate and
' BuildingId must therefore be set before the form is shown.
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.Lookups
Imports DevExpress.XtraGrid.Views.Base

Public Class DataSetsForCertificate

    Public Sub New()
        InitializeComponent()
        ' Set again now that the caption has its text, as in SelectConsumptions.
        Me.ClientSize = Me.ClientSize
    End Sub

    ''' <summary>
    ''' Values are used as column ordinals, not names, so their order must match the order the
    ''' columns are added in InitialiseDisplayTable; MPAN indexes the MeterReference column and
    ''' ImportData indexes the ImportedData column.
    ''' </summary>
    Private Enum TableColumn
        Utility
        Number
        MPAN
        Included
        IncludedConsumption
        ImportData
    End Enum

    Private _certificate As CertificateData
    Private _buildingId As Integer
    Private _displayTable As DataTable
    Public Property Certificate() As CertificateData
        Get
            Return _certificate
        End Get
        Set(ByVal value As CertificateData)
            _certificate = value
        End Set
    End Property

    Public Property BuildingId() As Integer
        Get
            Return _buildingId
        End Get
        Set(ByVal value As Integer)
            _buildingId = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new table on each call, so rows from any earlier load are discarded.
    ''' </summary>
    Private Sub InitialiseDisplayTable()
        _displayTable = New DataTable

        With _displayTable.Columns
            .Add("Utility", GetType(String))
            .Add("Number", GetType(String))
            .Add("MeterReference", GetType(String))
            .Add("Included", GetType(Boolean))
            .Add("IncludedConsumption", GetType(Double))
            ' Each row carries its ImportedData object, so Add, Remove and Save can act on it
            ' without looking it up again.
            .Add("ImportedData", GetType(ImportedData))
        End With
    End Sub


    Private Sub AddToTable(ByVal record As ImportedData)
        Dim row As DataRow = _displayTable.NewRow()
        UpdateRow(record, row)
        _displayTable.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Fills every column of a new or existing row from one ImportedData; consumption is the plain
    ''' sum of its items, so items of 120 and 80 give 200, and no items give 0.
    ''' </summary>
    Private Sub UpdateRow(ByVal importData As ImportedData, ByVal targetRow As DataRow)
        ' A row counts as included only while it has at least one data item, so the empty copy
        ' that RemoveConsumptions puts in the row also clears Included.
        Dim included As Boolean = importData.DataItems.Count > 0
        Dim consumption As Double = 0
        For Each item As DataItem In importData.DataItems
            consumption += item.Consumption
        Next

        With targetRow
            .Item(TableColumn.Utility) = importData.DataSet.Utility
            .Item(TableColumn.Number) = importData.DataSet.Number
            .Item(TableColumn.MPAN) = importData.DataSet.MeterReference
            .Item(TableColumn.Included) = included
            .Item(TableColumn.IncludedConsumption) = consumption
            .Item(TableColumn.ImportData) = importData
        End With
    End Sub

    ''' <summary>
    ''' Populate the grid control with the data items that may be included in this certificate
    ''' </summary>
    Private Sub PopulateList()
        InitialiseDisplayTable()
        Dim db As IDatabase = Database.DefaultDatabase.GetOleDbDatabase
        Dim dataSets As System.ComponentModel.BindingList(Of DataSet) = db.DataSets.LoadDataSets(_buildingId)
        Dim utilities As UtilityCollection = db.Utilities.LoadUtilities
        For Each dataSetItem As DataSet In dataSets
            Dim util As Utility = utilities.FindByName(dataSetItem.Utility)
            ' Data sets whose utility is missing from the lookup are still listed; only known
            ' non-energy utilities are skipped.
            If util IsNot Nothing AndAlso Not util.IsEnergyUtility Then
                Continue For
            End If
            Dim importData As ImportedData = Nothing
            ' Reuses the certificate's imported data for this data set, matched by data set Id, so
            ' the row shows its current selection; otherwise an empty one is made and the row
            ' starts out not included.
            For Each item As ImportedData In _certificate.ImportedData
                If dataSetItem.Id = item.DataSet.Id Then
                    importData = item
                    Exit For
                End If
            Next

            If importData Is Nothing Then
                importData = New ImportedData
                importData.DataSet = dataSetItem
            End If
            AddToTable(importData)
        Next

        gcDataSets.DataSource = _displayTable
    End Sub
    
    Private Sub AddConsumptions()
        If GridView1.SelectedRowsCount = 0 Then Return

        ' Only the first selected row is acted on.
        Dim handle As Integer = GridView1.GetSelectedRows()(0)
        Dim row As DataRow = GridView1.GetDataRow(handle)
        Dim importData As ImportedData = CType(row(TableColumn.ImportData), ImportedData)
        Using dlg As New SelectConsumptions
            dlg.ImportedData = importData
            dlg.Certificate = _certificate
            ' The row is refreshed from the same object that was given to the dialog, and only on
            ' OK; a cancelled dialog leaves the row as it was.
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                UpdateRow(importData, row)
                UpdateAddUpdateButton()
            End If
        End Using
    End Sub

    Private Sub RemoveConsumptions()
        If GridView1.SelectedRowsCount = 0 Then Return

        Dim handle As Integer = GridView1.GetSelectedRows()(0)
        Dim row As DataRow = GridView1.GetDataRow(handle)
        Dim importData As ImportedData = CType(row(TableColumn.ImportData), ImportedData)
        Dim dataSetItem As DataSet = importData.DataSet
        ' The empty copy is held only in the grid row; the certificate keeps the old object until
        ' SaveChanges rebuilds its list from the rows.
        importData = New ImportedData
        importData.DataSet = dataSetItem
        UpdateRow(importData, row)
        UpdateAddUpdateButton()
    End Sub

    Private Sub SaveChanges()
        Dim message As String = "Saving these changes will overwrite any existing consumptions." & vbCrLf & vbCrLf _
        & "Are you sure you wish to proceed?"
        If MessageBox.Show(message, "Overwrite values?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
            Return
        End If

        ' The list is rebuilt purely from included rows, so removed data sets drop out; when
        ' nothing is included, the list stays empty and the fuel consumptions are left unchanged.
        _certificate.ImportedData.Clear()
        Dim dataSetsForUtility As List(Of ImportedData) = GetIncludedDataSets()
        If dataSetsForUtility.Count = 0 Then
            DialogResult = Windows.Forms.DialogResult.OK
            Return
        End If

        'First get a unique list of utilities for which we have included the data
        Dim utilities As New System.Collections.Specialized.StringCollection
        ' Batches are grouped by the exact DataSet.Utility string, keeping the order in which each
        ' name is first seen.
        For Each included As ImportedData In dataSetsForUtility
            Dim utilityName As String = included.DataSet.Utility
            If utilities.Contains(utilityName) = False Then
                utilities.Add(utilityName)
            End If
        Next


        ' Tracks fuels already written during this save. The first batch for a fuel replaces its
        ' values, and any later batch whose utility maps to the same fuel merges into it; two
        ' utilities mapped to one fuel give Replace, then Merge.
        Dim replacedFuels As New List(Of FuelData)
        For Each utilityName As String In utilities
            'Get the list of included values for this utility
            Dim nextBatch As New List(Of ImportedData)

            For Each included As ImportedData In dataSetsForUtility
                If included.DataSet.Utility = utilityName Then
                    nextBatch.Add(included)
                End If
            Next

            ' All data sets in a batch share a Utility name, but only the first one's
            ' MappedUtilityName picks the fuel.
            Dim fuel As FuelData = GetFuelDataForUtility(nextBatch(0).DataSet.MappedUtilityName)

            ' With three accounts for one utility, the first replaces the fuel (or merges, if it
            ' was already written), the other two merge, and the user is told about the merge.
            If nextBatch.Count > 1 Then
                If replacedFuels.Contains(fuel) Then fuel.Merge(nextBatch(0)) Else fuel.Replace(nextBatch(0))
                _certificate.ImportedData.Add(nextBatch(0))
                For i As Integer = 1 To nextBatch.Count - 1
                    fuel.Merge(nextBatch(i))
                    _certificate.ImportedData.Add(nextBatch(i))
                Next
                Dim summary As String = "Data has been merged for {0} accounts. The consumptions have been corrected to the 365 day assessment period before being summed."
                MessageBox.Show(String.Format(summary, utilityName), "Merge", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If replacedFuels.Contains(fuel) Then fuel.Merge(nextBatch(0)) Else fuel.Replace(nextBatch(0))
                _certificate.ImportedData.Add(nextBatch(0))
            End If
            replacedFuels.Add(fuel)
        Next

        ' Setting DialogResult closes the modal form and reports OK to the caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Reads the Included flag rather than the item count, and returns the rows in grid order.
    ''' </summary>
    Private Function GetIncludedDataSets() As List(Of ImportedData)
        Dim included As New List(Of ImportedData)
        For Each row As DataRow In _displayTable.Rows
            If CBool(row(TableColumn.Included)) Then
                Dim id As ImportedData = CType(row(TableColumn.ImportData), ImportedData)
                included.Add(id)
            End If
        Next

        Return included
    End Function

    Private Function GetFuelDataForUtility(ByVal mappedUtility As String) As FuelData
        Dim result As FuelData = Nothing
        For Each item As FuelData In _certificate.Consumptions
            ' Fuel names are matched ignoring case, and the first acceptable match wins.
            If String.Compare(item.FuelName, mappedUtility, True) <> 0 Then
                Continue For
            End If
            'If we have electricity heating, and electricity that is separately measured, then
            'find the secondary electricity fuel data
            If item.FuelName = "Electricity" And item.IsHeating And _
                _certificate.ElectricitySeperatelyMeasured = HeatingElectricityMeasurement.SeperatelyMeasured Then
                Continue For
            End If
            result = item
            Exit For
        Next

        ' When no entry matches, a new fuel named after the mapped utility is appended to the
        ' certificate, so SaveChanges always has a fuel to write into.
        If result Is Nothing Then
            result = New FuelData(_certificate)
            result.FuelName = mappedUtility
            _certificate.Consumptions.Add(result)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Shows Update for a row that is already included and Add otherwise; it runs on focus changes
    ''' and after each Add or Remove.
    ''' </summary>
    Private Sub UpdateAddUpdateButton()
        If GridView1.SelectedRowsCount = 0 Then
            btnAdd.Text = "Add"
        Else
            Dim handle As Integer = GridView1.GetSelectedRows()(0)
            Dim row As DataRow = GridView1.GetDataRow(handle)
            Dim included As Boolean = CBool(row(TableColumn.Included))
            If included Then
                btnAdd.Text = "Update"
            Else
                btnAdd.Text = "Add"
            End If
        End If
    End Sub


    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AddConsumptions()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without running SaveChanges, so the certificate's imported data list is not
        ' rebuilt.
        Close()
    End Sub

    ''' <summary>
    ''' Loading waits for Shown so that Certificate and BuildingId, set after construction, are
    ''' available.
    ''' </summary>
    Private Sub DataSetsForCertificate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        PopulateList()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        SaveChanges()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        RemoveConsumptions()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        UpdateAddUpdateButton()
    End Sub
End Class
