' Edits one optional fuel record through the bsFuel binding source. Checking chkHasFuel creates a
' FuelData for the current certificate, and unchecking it drops the record. The input controls are
' enabled to match either way. Assigning FuelData loads an existing record and sets _isUpdating,
' so the check-box handler leaves it alone. Each edit raises CurrentItemChanged, which validates
' the record and shows its error beside the estimate check box.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports System.ComponentModel

Class FuelDataEntry
  Dim _fuelIsRequired As Boolean
  Dim _fuelName As String
  Dim _fuelData As FuelData
  Dim _certificate As CertificateData
  Dim _allowCustomFuelName As Boolean
  ''' <summary>
  ''' True only while the FuelData setter runs, so chkHasFuel_CheckedChanged ignores the check
  ''' changes the setter makes and doesn't swap the assigned record for a new, empty one.
  ''' </summary>
  Dim _isUpdating As Boolean

  Public Property FuelIsRequired() As Boolean
    Get
      Return _fuelIsRequired
    End Get
    Set(ByVal value As Boolean)
      ' The check changes below aren't guarded by _isUpdating, so they fire
      ' chkHasFuel_CheckedChanged: setting True can create a new FuelData, and setting False
      ' discards the current one.
      _fuelIsRequired = value
      If _fuelIsRequired Then
        chkHasFuel.Checked = True
        chkHasFuel.Enabled = False
      Else
        chkHasFuel.Checked = False
        chkHasFuel.Enabled = True
      End If
    End Set
  End Property
  Public Property DisplayName() As String
    Get
      Return chkHasFuel.Text
    End Get
    Set(ByVal value As String)
      chkHasFuel.Text = value
    End Set
  End Property
  Public Property FuelName() As String
    Get
      Return _fuelName
    End Get
    Set(ByVal Value As String)
      ' The stored name is copied into a record only when the box is later checked.
      _fuelName = Value
      DisplayName = Value
      txtCustomFuelName.Text = Value
    End Set
  End Property
  Public Property AllowCustomName() As Boolean
    Get
      Return _allowCustomFuelName
    End Get
    Set(value As Boolean)
      _allowCustomFuelName = value
    End Set
  End Property
  Public Property FuelData() As FuelData
    Get
      Return _fuelData
    End Get
    Set(ByVal Value As FuelData)
      _fuelData = Value
      _isUpdating = True
      If Value Is Nothing Then
        ' Binding to the type instead of Nothing keeps the controls' bindings in place with no
        ' item behind them.
        bsFuel.DataSource = GetType(FuelData)
        chkHasFuel.Checked = False
        chkHasFuel.Enabled = True
        dtpStartDate.Enabled = False
        dtpEndDate.Enabled = False
        txtConsumption.Enabled = False
        chkIsEstimate.Enabled = False
        txtCustomFuelName.Visible = False
      Else
        bsFuel.DataSource = _fuelData
        ' Mono's BindingSource passes on no change of the item it already holds, so the
        ' controls are refreshed here (after Get Data replaced or merged the figures).
        bsFuel.ResetBindings(False)
        chkHasFuel.Checked = True
        ' A heating record can't be unchecked or have its dates changed; only consumption and the
        ' estimate flag stay editable.
        chkHasFuel.Enabled = Not Value.IsHeating
        dtpStartDate.Enabled = Not Value.IsHeating
        dtpEndDate.Enabled = Not Value.IsHeating
        txtConsumption.Enabled = True
        chkIsEstimate.Enabled = True
        txtCustomFuelName.Visible = _allowCustomFuelName
      End If
      _isUpdating = False
    End Set
  End Property
  Public Property Certificate() As CertificateData
    Get
      Return _certificate
    End Get
    Set(ByVal Value As CertificateData)
      _certificate = Value
    End Set
  End Property

  Private Sub bsFuel_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsFuel.CurrentItemChanged
    If _fuelData Is Nothing Then
      Exit Sub
    End If
    ' Validate runs before Error is read, so the message matches the current values; an empty
    ' Error removes the icon.
    _fuelData.Validate()
    If Not String.IsNullOrEmpty(CType(_fuelData, IDataErrorInfo).Error) Then
      epFuelErrors.SetError(chkIsEstimate, CType(_fuelData, IDataErrorInfo).Error)
    Else
      epFuelErrors.SetError(chkIsEstimate, String.Empty)
    End If
  End Sub

  Private Sub chkHasFuel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHasFuel.CheckedChanged
    If _isUpdating Then
      Exit Sub
    End If
    If chkHasFuel.Checked Then
      ' The record is built from _certificate, so Certificate must be set before the user checks
      ' the box.
      _fuelData = New FuelData(_certificate)
      _fuelData.FuelName = _fuelName
      ' Only the "Other" fuel gets a preset custom name.
      If _fuelName = "Other" Then
        _fuelData.CustomName = "Other"
      End If
    Else
      _fuelData = Nothing
      epFuelErrors.Clear()
    End If
    If _fuelData IsNot Nothing Then
      bsFuel.DataSource = _fuelData
    Else
      bsFuel.DataSource = GetType(FuelData)
    End If
    txtConsumption.Enabled = chkHasFuel.Checked
    dtpStartDate.Enabled = chkHasFuel.Checked
    dtpEndDate.Enabled = chkHasFuel.Checked
    chkIsEstimate.Enabled = chkHasFuel.Checked
    txtCustomFuelName.Visible = chkHasFuel.Checked And _allowCustomFuelName
  End Sub
  ''' <summary>
  ''' Leaves the check state and record as they are; only consumption and the estimate flag become
  ''' editable.
  ''' </summary>
  Public Sub ShowElectricitySeperable()
    chkHasFuel.Enabled = False
    txtConsumption.Enabled = True
    dtpStartDate.Enabled = False
    dtpEndDate.Enabled = False
    chkIsEstimate.Enabled = True
  End Sub
  Public Sub ShowElectricitySeperableHeating(value As Boolean)
    chkHasFuel.Enabled = False
    txtConsumption.Enabled = value
    dtpStartDate.Enabled = value
    dtpEndDate.Enabled = value
    chkIsEstimate.Enabled = value
  End Sub
  ''' <summary>
  ''' Unchecking a checked box fires chkHasFuel_CheckedChanged, which also drops _fuelData and
  ''' clears the errors.
  ''' </summary>
  Public Sub ResetState()
    chkHasFuel.Checked = False
    chkHasFuel.Enabled = True
    dtpStartDate.Enabled = False
    dtpEndDate.Enabled = False
    txtConsumption.Enabled = False
    chkIsEstimate.Enabled = False
  End Sub

  Private Sub txtConsumption_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtConsumption.Validating
    ' The message doesn't cancel the event, so focus still leaves the empty box.
    If String.IsNullOrEmpty(txtConsumption.Text) Then
      MessageBox.Show("A numeric value must be entered.", "Enter Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If
    ' Mono passes an item's change to the controls only during an edit, so this raises
    ' CurrentItemChanged, which rechecks the row's error.
    bsFuel.ResetBindings(False)
  End Sub
End Class
