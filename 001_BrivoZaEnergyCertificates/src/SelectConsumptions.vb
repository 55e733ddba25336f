Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

''' <summary>
''' This dialog lets the user pick a run of meter readings for the assessment year. It totals their
''' consumption and checks that the covered period lines up with the certificate's assessment dates.
''' </summary>
Public Class SelectConsumptions

#Region "Constants"

    Private Const WARNING_MISSING_DAYS = "One or more days in the period is not covered by the selected records."
    Private Const WARNING_PERIOD = "The number of days covered is not within {0} days of 365."
    Private Const WARNING_START_DATE = "The period start date is not within 31 days of the assessment start date ({0})."
    Private Const WARNING_END_DATE = "The period end date is not within 31 days of the assessment end date ({0})."

    Private Const CONSUMPTION_TEXT_FORMAT = "{0:F0} kWh"
    Private Const PERIOD_TEXT_FORMAT = "{0} day(s)"

#End Region

#Region "Fields"

    Private _importedData As BrivoZa.EnergyCertificates.BusinessObjects.DECs.ImportedData
    Private _isInitialising As Boolean

    ''' <summary>
    ''' The table keeps the DataItem with each row, so stored selections and the summary read the
    ''' original item rather than the displayed copies.
    ''' </summary>
    Private _displayTable As DataTable
    Private _certificate As BrivoZa.EnergyCertificates.BusinessObjects.DECs.CertificateData

    Private _consumption As Double
    Private _startDate As Date
    Private _endDate As Date
    Private _periodCovered As Integer
    Private _missingDays As Integer

    Private _hasMissingDays As Boolean
    Private _hasCriticalError As Boolean

#End Region

#Region "Properties"

    Public Property ImportedData As BrivoZa.EnergyCertificates.BusinessObjects.DECs.ImportedData
        Get
            Return _importedData
        End Get
        Set(value As BrivoZa.EnergyCertificates.BusinessObjects.DECs.ImportedData)
            ' Setting the data also sets the combo's mode when items were stored earlier, without
            ' triggering a reload.
            _importedData = value
            SetDataMode()
        End Set
    End Property

    Public Property Certificate As BrivoZa.EnergyCertificates.BusinessObjects.DECs.CertificateData
        Get
            Return _certificate
        End Get
        Set(value As BrivoZa.EnergyCertificates.BusinessObjects.DECs.CertificateData)
            _certificate = value
        End Set
    End Property

#End Region

#Region "Initialisation"

    Private Sub InitialiseTable()
        _displayTable = New DataTable()
        With _displayTable.Columns
            .Add("DataItem", GetType(BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager.DataItem))
            .Add("Include", GetType(Boolean))
            .Add("Date", GetType(Date))
            .Add("PreviousDate", GetType(Date))
            .Add("ReadingCode", GetType(String))
            .Add("BaseUnits", GetType(Double))
            .Add("Consumption", GetType(Double))
            .Add("Meter1", GetType(Double))
            .Add("Meter2", GetType(Double))
            .Add("Meter3", GetType(Double))
            .Add("Meter4", GetType(Double))
            .Add("Meter5", GetType(Double))
            .Add("Meter6", GetType(Double))
            .Add("Meter7", GetType(Double))
            .Add("Meter8", GetType(Double))
            .Add("SyncError", GetType(Boolean))
        End With
    End Sub

    Private Sub PopulateTable(data As BindingList(Of DataItem))
        _displayTable.Rows.Clear()
        For Each item As DataItem In data
            Dim row As DataRow = _displayTable.NewRow()
            With row
                .Item("DataItem") = item
                .Item("Include") = False
                .Item("Date") = item.Date
                .Item("PreviousDate") = item.PreviousDate
                .Item("ReadingCode") = item.ReadingCode
                .Item("BaseUnits") = item.BaseUnits
                .Item("Consumption") = item.Consumption
                .Item("Meter1") = item.Meter1
                .Item("Meter2") = item.Meter2
                .Item("Meter3") = item.Meter3
                .Item("Meter4") = item.Meter4
                .Item("Meter5") = item.Meter5
                .Item("Meter6") = item.Meter6
                .Item("Meter7") = item.Meter7
                .Item("Meter8") = item.Meter8
                ' A reading is flagged when it starts more than 31 days before the assessment
                ' start or ends more than 31 days after the assessment end. Flagged rows are
                ' skipped by auto-selection and by the initial focus, but they stay visible.
                If item.PreviousDate < _certificate.AssessmentStartDate.AddDays(-31) Then
                    .Item("SyncError") = True
                ElseIf item.Date > _certificate.AssessmentEndDate.AddDays(31) Then
                    .Item("SyncError") = True
                Else
                    .Item("SyncError") = False
                End If
            End With

            _displayTable.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Loading waits until the form is shown, so ImportedData and Certificate, which are set after
    ''' construction, are available. Certificate must be set before showing, because LoadData uses
    ''' it without a null check.
    ''' </summary>
    Private Sub SelectConsumptions_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        LoadData()
    End Sub

    Private Sub SetDataMode()
        If _importedData Is Nothing Then Return
        If _importedData.DataItems.Count = 0 Then Return

        ' The flag stops the SelectedIndexChanged handler from reloading the grid while the stored
        ' mode is being applied.
        _isInitialising = True
        cmbDataMode.SelectedValue = _importedData.DataMode
        _isInitialising = False
    End Sub

#End Region

#Region "Data Population"

    Private Sub LoadData()
        If _importedData Is Nothing Then Return
        If _importedData.DataSet Is Nothing Then Return

        '------------------------------------- 
        'Get the data.
        '------------------------------------- 

        'Get the extents for the data we need to load.
        Dim startDate As Date = _certificate.AssessmentStartDate.AddMonths(-4)
        ' Four months on each side is wider than the 31-day tolerance, so readings just outside
        ' the tolerance still load and show as flagged.
        Dim endDate As Date = _certificate.AssessmentEndDate.AddMonths(4)

        'Get the data mode to use.
        Dim selectedMode As DataMode = CType(cmbDataMode.SelectedValue, DataMode)

        'Get the OLE database to load the data.
        Dim db As BrivoZa.EnergyCertificates.DataAccess.IDatabase
        db = BrivoZa.EnergyCertificates.Database.DefaultDatabase.GetOleDbDatabase()

        'Load all data into memory.
        Dim allConsumptions As BindingList(Of BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager.DataItem)
        allConsumptions = db.DataItems.LoadDataItems(_importedData.DataSet, selectedMode, startDate, endDate)

        '------------------------------------- 
        'Populate the table.
        '------------------------------------- 
        InitialiseTable()
        PopulateTable(allConsumptions)

        'Load the table into the grid.
        gcData.DataSource = _displayTable

        '------------------------------------- 
        'Select the consumptions for print.
        '------------------------------------- 

        'Attempt to select the first good row.
        FocusFirstGoodRecord()

        'Auto-select the best range, or automatically include previosly selected records.
        If (_importedData.DataItems.Count = 0) Or (_importedData.DataMode <> CInt(cmbDataMode.SelectedValue)) Then
            AutoSelectBestRange()
        Else
            SelectExistingRecords()
        End If

        '------------------------------------- 
        'Calculations.
        '------------------------------------- 
        UpdateSummary()
    End Sub

    Private Sub SelectExistingRecords()
        'For each row in the grid.
        For Each row As DataRow In _displayTable.Rows
            'Get the identifier for the data item used to populate the line.
            Dim id As Integer = CType(row.Item("DataItem"), DataItem).Id

            'Atempt to find the line in the already selected list.
            For Each item As DataItem In _importedData.DataItems
                'If we have found the item.
                If item.Id = id Then
                    row.Item("Include") = True
                    Exit For
                End If
            Next
        Next
    End Sub

    Private Sub FocusFirstGoodRecord()
        'Loop through the rows in the grid.
        For i As Integer = 0 To GridView1.RowCount - 1
            Dim row As DataRow = GridView1.GetDataRow(i)
            ' Focus goes to the first row without a sync error, so the user starts inside the
            ' usable range.
            If CType(row.Item("SyncError"), Boolean) = False Then
                'We have found a row, select it.
                GridView1.SelectRow(i)
                GridView1.FocusedRowHandle = i

                'Stop.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each usable start row, the range is widened one row at a time, and the pair whose
    ''' covered days come closest to 365 is kept. Rows with sync errors are skipped when measuring
    ''' the range.
    ''' </summary>
    Private Sub AutoSelectBestRange()
        'This function attempts to find the point at which we have found two rows that make the closest possible 
        'match to 365 days.

        Dim startIndex As Integer = -1
        Dim endIndex As Integer = -1
        ' Starting at Integer.MaxValue means the first row without a sync error always becomes a
        ' candidate.
        Dim minDiff As Integer = Integer.MaxValue

        For i As Integer = 0 To _displayTable.Rows.Count - 1
            'Get the row.
            Dim firstRow As DataRow = _displayTable.Rows(i)

            'Ignore any rows in error.
            If CType(firstRow.Item("SyncError"), Boolean) Then Continue For

            'Setup the min and max dates.
            Dim minDate As Date = Date.MaxValue
            Dim maxDate As Date = Date.MinValue

            'Loop through all of the rows and pick the highest date and lowest previous date.
            For ii As Integer = i To _displayTable.Rows.Count - 1
                'Get the row.
                Dim currentRow As DataRow = _displayTable.Rows(ii)

                'Ignore any rows in error.
                If CType(currentRow.Item("SyncError"), Boolean) Then Continue For

                'Handle max date.
                If CType(currentRow.Item("Date"), Date) > maxDate Then
                    maxDate = CType(currentRow.Item("Date"), Date)
                End If

                'Handle min date.
                If CType(currentRow.Item("PreviousDate"), Date) < minDate Then
                    ' One day is added for the same reason as the period start: a reading covers
                    ' only the days after its previous date.
                    minDate = CType(currentRow.Item("PreviousDate"), Date).AddDays(1)
                End If

                ' Both ends are counted. A start of 2 Jan and an end of 1 Jan the next year gives
                ' 364 + 1 = 365 days.
                Dim daysCovered As Integer = (maxDate.Subtract(minDate).Days + 1)
                Dim daysDifference As Integer = Math.Abs(365 - daysCovered)
                ' Using <= lets a later pair replace an earlier one that is equally close to 365,
                ' so on a tie the last range found is kept.
                If (daysDifference <= minDiff) Then
                    startIndex = i
                    endIndex = ii
                    minDiff = daysDifference
                End If
            Next
        Next

        'Mark the included records.
        If (startIndex > -1) And (endIndex > -1) Then
            ' Every row between the chosen first and last rows is ticked, not only the rows that
            ' were compared.
            For i As Integer = startIndex To endIndex
                _displayTable.Rows(i).Item("Include") = True
            Next
        End If
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub cmbDataMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDataMode.SelectedIndexChanged
        If _isInitialising Then Return

        LoadData()
    End Sub

    Private Sub editInclude_CheckedChanged(sender As Object, e As EventArgs) Handles editInclude.CheckedChanged
        'Save the change in the table.
        GridView1.PostEditor()

        'Update the consumptions and days.
        UpdateSummary()
    End Sub

#End Region

#Region "Summary Calculations"

    Private Sub UpdateSummary()
        'Recalculate the totals.
        RecalculateConsumptionAndDays()

        'Recalculate the missing days.
        RecalculateMissingDays()

        'Update the display.
        UpdateConsumptionText()
        UpdateEndDateText()
        UpdateStartDateText()
        UpdateDaysCoveredText()
        UpdateMissingDaysText()

        'Recheck the validation.
        PerformValidation()
    End Sub

    Private Sub RecalculateConsumptionAndDays()
        'Initialise the values.
        _consumption = 0
        _startDate = Date.MaxValue
        _endDate = Date.MinValue
        _periodCovered = 0

        'Rows not included are skipped.
        For Each row As DataRow In _displayTable.Rows
            'Exclude any lines not included in the period.
            Dim include As Boolean = CType(row.Item("Include"), Boolean)
            If Not include Then Continue For

            'Include the consumptions consumption in the total.
            Dim item As DataItem = CType(row.Item("DataItem"), DataItem)
            ' The total uses the item's Consumption, not the BaseUnits value shown in the grid.
            _consumption += item.Consumption

            'Record the end of the period.
            If item.Date > _endDate Then
                _endDate = item.Date
            End If

            'Record the start of the period.
            If item.PreviousDate < _startDate Then
                ' The start is the day after the earliest previous date, because the previous
                ' reading's own day belongs to the earlier reading.
                _startDate = item.PreviousDate.AddDays(1)
            End If

            'Calculate the end to start.
            _periodCovered = (_endDate.Subtract(_startDate).Days + 1)
        Next
    End Sub

    Private Sub RecalculateMissingDays()
        'If we do not have an end date, then we have no detai.
        If _endDate = Date.MinValue Then
            _missingDays = 0
            Exit Sub
        End If

        'Get the number of days covered by the entire period.
        Dim daysCovered As Integer = _endDate.Subtract(_startDate).Days + 1

        'Track the days covered.
        Dim daysConsumptions(daysCovered - 1) As Boolean

        'Mark the days covered.
        For Each row As DataRow In _displayTable.Rows
            'Exclude any lines not included in the period.
            Dim include As Boolean = CType(row.Item("Include"), Boolean)
            If Not include Then Continue For

            'For the selected row, mark the days between previous date and date are covered.
            Dim item As DataItem = CType(row.Item("DataItem"), DataItem)
            ' Each reading covers the day after its previous date up to and including its own
            ' date. With _startDate 2 Jan, a reading from 1 Jan to 31 Jan marks indexes 0 to 29,
            ' which are 2 Jan to 31 Jan.
            Dim startIndex As Integer = (item.PreviousDate.Subtract(_startDate).Days + 1)
            Dim endIndex As Integer = (item.Date.Subtract(_startDate).Days)
            For i As Integer = startIndex To endIndex
                daysConsumptions(i) = True
            Next
        Next

        'Summerise the days marked as missing.
        _missingDays = 0
        For i As Integer = 0 To daysConsumptions.Length - 1
            If Not daysConsumptions(i) Then _missingDays += 1
        Next
    End Sub

    Private Sub UpdateConsumptionText()
        If _endDate = Date.MinValue Then
            lblConsumption.Text = "N/A"
        Else
            lblConsumption.Text = String.Format(CONSUMPTION_TEXT_FORMAT, _consumption)
        End If
    End Sub

    Private Sub UpdateEndDateText()
        If _endDate = Date.MinValue Then
            lblEndDate.Text = "N/A"
        Else
            lblEndDate.Text = _endDate.ToShortDateString()
        End If
    End Sub

    Private Sub UpdateStartDateText()
        If _startDate = Date.MaxValue Then
            lblStartDate.Text = "N/A"
        Else
            lblStartDate.Text = _startDate.ToShortDateString()
        End If
    End Sub

    Private Sub UpdateDaysCoveredText()
        If _endDate = Date.MinValue Then
            lblDaysCovered.Text = "N/A"
        Else
            lblDaysCovered.Text = String.Format(PERIOD_TEXT_FORMAT, _periodCovered)
        End If
    End Sub

    Private Sub UpdateMissingDaysText()
        If _endDate = Date.MinValue Then
            lblMissingDays.Text = "N/A"
        Else
            lblMissingDays.Text = String.Format(PERIOD_TEXT_FORMAT, _missingDays)
        End If
    End Sub

#End Region

#Region "Validation"

    Private Sub PerformValidation()
        'Initialise the flags.
        _hasMissingDays = False
        _hasCriticalError = False

        'Perform validations.
        ValidateMissingDays()
        ValidatePeriod()
        ValidateStartDate()
        ValidateEndDate()
    End Sub

    Private Sub ValidateMissingDays()
        'If there are more than zero missing days .
        If _missingDays > 0 Then
            'Record the warning.
            epValidation.SetError(lblMissingDays, WARNING_MISSING_DAYS)
            _hasMissingDays = True
        Else
            epValidation.SetError(lblMissingDays, String.Empty)
        End If
    End Sub

    Private Sub ValidatePeriod()
        'Set the maximum allowable days deviation.
        Dim daysDeviation As Integer = 31
        If _certificate.HeatingFuel IsNot Nothing Then
            ' When both the heating fuel and the imported utility are electricity, the allowed
            ' deviation tightens from 31 to 15 days.
            If _certificate.HeatingFuel.FuelName = "Electricity" And _importedData.DataSet.Utility = "Electricity" Then
                daysDeviation = 15
            End If
        End If

        'Calculate the days deviation.
        Dim periodDeviation As Integer = Math.Abs(365 - _periodCovered)
        If periodDeviation > daysDeviation Then
            'Record the critical error.
            epValidation.SetError(lblDaysCovered, String.Format(WARNING_PERIOD, daysDeviation))
            _hasCriticalError = True
        Else
            epValidation.SetError(lblDaysCovered, String.Empty)
        End If
    End Sub

    Private Sub ValidateStartDate()
        'Calculate the difference in days.
        Dim difference As Integer = Math.Abs(_certificate.AssessmentStartDate.Subtract(_startDate).Days)
        If difference > 31 Then
            'Record the critical error.
            epValidation.SetError(lblStartDate, String.Format(WARNING_START_DATE, _certificate.AssessmentStartDate.ToShortDateString()))
            _hasCriticalError = True
        Else
            epValidation.SetError(lblStartDate, String.Empty)
        End If
    End Sub

    Private Sub ValidateEndDate()
        'Calculate the difference in days.
        Dim difference As Integer = Math.Abs(_certificate.AssessmentEndDate.Subtract(_endDate).Days)
        If difference > 31 Then
            'Record the critical error.
            epValidation.SetError(lblEndDate, String.Format(WARNING_END_DATE, _certificate.AssessmentEndDate.ToShortDateString()))
            _hasCriticalError = True
        Else
            epValidation.SetError(lblEndDate, String.Empty)
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        'If we have a critical error then do not allow the form to be accepted.
        If _hasCriticalError Then
            'Display the message.
            Dim message As String
            message = "The selected consumptions cannot be accepted as they do not correctly cover the assessment " &
                      "period. The selected consumptions must:" & vbCrLf & vbCrLf &
                      "1. Cover a period of 365 days (+/- 31 days)." & vbCrLf &
                      "2. Have a start date within 31 days of the assessment period start date." & vbCrLf &
                      "3. Have an end date within 31 days of the assessment period end date." & vbCrLf & vbCrLf &
                      "These issues must be resolved before the consumption can be accepted."
            MessageBox.Show(message, "Validation Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'Don't close.
            Return
        End If

        'If we have missing days, check before accepting.
        If _hasMissingDays Then
            'Construct the warning message.
            Dim message As String
            message = "The selected consumptions contain some gaps. These should be checked to ensure that " &
                      "an accurate consumption is obtained for the period. No attempt is made to automatically " &
                      "fill the gaps, as a result the resulting consumption and subsequent grade may be too low." & vbCrLf & vbCrLf &
                      "Are you sure the gaps are valid and wish to proceed?"
            If MessageBox.Show(message, "Validation Errors", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Exit Sub
            End If
        End If

        'Clear the current data items.
        _importedData.DataItems.Clear()

        'Set the data mode for this data.
        _importedData.DataMode = CType(cmbDataMode.SelectedValue, DataMode)

        'Construct the new data set.
        For Each row As DataRow In _displayTable.Rows
            'We do not store ignored rows.
            Dim include As Boolean = CType(row.Item("Include"), Boolean)
            If Not include Then Continue For

            'Store the data in the data item.
            _importedData.DataItems.Add(CType(row.Item("DataItem"), DataItem))
        Next

        'Close the form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'Close the form.
        Me.Close()
    End Sub

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The combo's data source is set with _isInitialising on, so the SelectedIndexChanged raised
    ''' by binding does not call LoadData before the data and certificate are set.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Set again now that the caption has its text: Mono sized this window without a control box
        ' while the text was empty, leaving out the caption, which hid Ok and Cancel.
        Me.ClientSize = Me.ClientSize

        'Initialising.
        _isInitialising = True

        'Fill the data modes combo.
        cmbDataMode.DisplayMember = "DisplayText"
        cmbDataMode.ValueMember = "Value"
        cmbDataMode.DataSource = ComboBoxItem.GetEnumMembers(GetType(BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager.DataMode))

        'Initialising.
        _isInitialising = False
    End Sub

#End Region

End Class
