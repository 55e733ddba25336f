<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConsumptionDataEntry
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.grpConsumptions = New System.Windows.Forms.GroupBox()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.ucDistrictCooling = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucDistrictHeating = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucOther = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucBiomass = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucSmokelessFuel = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucAnthracite = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucCoal = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucOil = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucBiogas = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucLPG = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucElectricityThermal = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucGas = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.ucElectricity = New BrivoZa.EnergyCertificates.FuelDataEntry()
        Me.cmbHeatingElectricity = New System.Windows.Forms.ComboBox()
        Me.bsCertificate = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblHeatingElectricity = New System.Windows.Forms.Label()
        Me.lblEstimate = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblConsumption = New System.Windows.Forms.Label()
        Me.grpMeasured = New System.Windows.Forms.GroupBox()
        Me.lblGRating = New System.Windows.Forms.Label()
        Me.cmbMeasured = New System.Windows.Forms.ComboBox()
        Me.lblMeasuredConsumptions = New System.Windows.Forms.Label()
        Me.grpConsumptions.SuspendLayout
        CType(Me.bsCertificate,System.ComponentModel.ISupportInitialize).BeginInit
        Me.grpMeasured.SuspendLayout
        Me.SuspendLayout
        '
        'grpConsumptions
        '
        Me.grpConsumptions.Controls.Add(Me.btnImport)
        Me.grpConsumptions.Controls.Add(Me.ucDistrictCooling)
        Me.grpConsumptions.Controls.Add(Me.ucDistrictHeating)
        Me.grpConsumptions.Controls.Add(Me.ucOther)
        Me.grpConsumptions.Controls.Add(Me.ucBiomass)
        Me.grpConsumptions.Controls.Add(Me.ucSmokelessFuel)
        Me.grpConsumptions.Controls.Add(Me.ucAnthracite)
        Me.grpConsumptions.Controls.Add(Me.ucCoal)
        Me.grpConsumptions.Controls.Add(Me.ucOil)
        Me.grpConsumptions.Controls.Add(Me.ucBiogas)
        Me.grpConsumptions.Controls.Add(Me.ucLPG)
        Me.grpConsumptions.Controls.Add(Me.ucElectricityThermal)
        Me.grpConsumptions.Controls.Add(Me.ucGas)
        Me.grpConsumptions.Controls.Add(Me.ucElectricity)
        Me.grpConsumptions.Controls.Add(Me.cmbHeatingElectricity)
        Me.grpConsumptions.Controls.Add(Me.lblHeatingElectricity)
        Me.grpConsumptions.Controls.Add(Me.lblEstimate)
        Me.grpConsumptions.Controls.Add(Me.lblEndDate)
        Me.grpConsumptions.Controls.Add(Me.lblStartDate)
        Me.grpConsumptions.Controls.Add(Me.lblConsumption)
        Me.grpConsumptions.Location = New System.Drawing.Point(0, 93)
        Me.grpConsumptions.Name = "grpConsumptions"
        Me.grpConsumptions.Size = New System.Drawing.Size(440, 432)
        Me.grpConsumptions.TabIndex = 0
        Me.grpConsumptions.TabStop = false
        Me.grpConsumptions.Text = "Consumption Data"
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(315, 27)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(99, 23)
        Me.btnImport.TabIndex = 27
        Me.btnImport.Text = "Get Data"
        '
        'ucDistrictCooling
        '
        Me.ucDistrictCooling.AllowCustomName = false
        Me.ucDistrictCooling.Certificate = Nothing
        Me.ucDistrictCooling.DisplayName = "District Cooling"
        Me.ucDistrictCooling.FuelData = Nothing
        Me.ucDistrictCooling.FuelIsRequired = false
        Me.ucDistrictCooling.FuelName = "District Cooling"
        Me.ucDistrictCooling.Location = New System.Drawing.Point(4, 399)
        Me.ucDistrictCooling.Margin = New System.Windows.Forms.Padding(0)
        Me.ucDistrictCooling.Name = "ucDistrictCooling"
        Me.ucDistrictCooling.Size = New System.Drawing.Size(431, 21)
        Me.ucDistrictCooling.TabIndex = 26
        '
        'ucDistrictHeating
        '
        Me.ucDistrictHeating.AllowCustomName = false
        Me.ucDistrictHeating.Certificate = Nothing
        Me.ucDistrictHeating.DisplayName = "District Heating"
        Me.ucDistrictHeating.FuelData = Nothing
        Me.ucDistrictHeating.FuelIsRequired = false
        Me.ucDistrictHeating.FuelName = "District Heating"
        Me.ucDistrictHeating.Location = New System.Drawing.Point(4, 374)
        Me.ucDistrictHeating.Margin = New System.Windows.Forms.Padding(0)
        Me.ucDistrictHeating.Name = "ucDistrictHeating"
        Me.ucDistrictHeating.Size = New System.Drawing.Size(431, 21)
        Me.ucDistrictHeating.TabIndex = 25
        '
        'ucOther
        '
        Me.ucOther.AllowCustomName = true
        Me.ucOther.Certificate = Nothing
        Me.ucOther.DisplayName = "Other"
        Me.ucOther.FuelData = Nothing
        Me.ucOther.FuelIsRequired = false
        Me.ucOther.FuelName = "Other"
        Me.ucOther.Location = New System.Drawing.Point(4, 349)
        Me.ucOther.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOther.Name = "ucOther"
        Me.ucOther.Size = New System.Drawing.Size(431, 21)
        Me.ucOther.TabIndex = 24
        '
        'ucBiomass
        '
        Me.ucBiomass.AllowCustomName = false
        Me.ucBiomass.Certificate = Nothing
        Me.ucBiomass.DisplayName = "Biomass"
        Me.ucBiomass.FuelData = Nothing
        Me.ucBiomass.FuelIsRequired = false
        Me.ucBiomass.FuelName = "Biomass"
        Me.ucBiomass.Location = New System.Drawing.Point(4, 324)
        Me.ucBiomass.Margin = New System.Windows.Forms.Padding(0)
        Me.ucBiomass.Name = "ucBiomass"
        Me.ucBiomass.Size = New System.Drawing.Size(431, 21)
        Me.ucBiomass.TabIndex = 23
        '
        'ucSmokelessFuel
        '
        Me.ucSmokelessFuel.AllowCustomName = false
        Me.ucSmokelessFuel.Certificate = Nothing
        Me.ucSmokelessFuel.DisplayName = "Smokeless Fuel"
        Me.ucSmokelessFuel.FuelData = Nothing
        Me.ucSmokelessFuel.FuelIsRequired = false
        Me.ucSmokelessFuel.FuelName = "Smokeless Fuel"
        Me.ucSmokelessFuel.Location = New System.Drawing.Point(4, 299)
        Me.ucSmokelessFuel.Margin = New System.Windows.Forms.Padding(0)
        Me.ucSmokelessFuel.Name = "ucSmokelessFuel"
        Me.ucSmokelessFuel.Size = New System.Drawing.Size(431, 21)
        Me.ucSmokelessFuel.TabIndex = 22
        '
        'ucAnthracite
        '
        Me.ucAnthracite.AllowCustomName = false
        Me.ucAnthracite.Certificate = Nothing
        Me.ucAnthracite.DisplayName = "Anthracite"
        Me.ucAnthracite.FuelData = Nothing
        Me.ucAnthracite.FuelIsRequired = false
        Me.ucAnthracite.FuelName = "Anthracite"
        Me.ucAnthracite.Location = New System.Drawing.Point(4, 274)
        Me.ucAnthracite.Margin = New System.Windows.Forms.Padding(0)
        Me.ucAnthracite.Name = "ucAnthracite"
        Me.ucAnthracite.Size = New System.Drawing.Size(431, 21)
        Me.ucAnthracite.TabIndex = 21
        '
        'ucCoal
        '
        Me.ucCoal.AllowCustomName = false
        Me.ucCoal.Certificate = Nothing
        Me.ucCoal.DisplayName = "Coal"
        Me.ucCoal.FuelData = Nothing
        Me.ucCoal.FuelIsRequired = false
        Me.ucCoal.FuelName = "Coal"
        Me.ucCoal.Location = New System.Drawing.Point(4, 249)
        Me.ucCoal.Margin = New System.Windows.Forms.Padding(0)
        Me.ucCoal.Name = "ucCoal"
        Me.ucCoal.Size = New System.Drawing.Size(431, 21)
        Me.ucCoal.TabIndex = 20
        '
        'ucOil
        '
        Me.ucOil.AllowCustomName = false
        Me.ucOil.Certificate = Nothing
        Me.ucOil.DisplayName = "Oil"
        Me.ucOil.FuelData = Nothing
        Me.ucOil.FuelIsRequired = false
        Me.ucOil.FuelName = "Oil"
        Me.ucOil.Location = New System.Drawing.Point(4, 224)
        Me.ucOil.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOil.Name = "ucOil"
        Me.ucOil.Size = New System.Drawing.Size(431, 21)
        Me.ucOil.TabIndex = 19
        '
        'ucBiogas
        '
        Me.ucBiogas.AllowCustomName = false
        Me.ucBiogas.Certificate = Nothing
        Me.ucBiogas.DisplayName = "Biogas"
        Me.ucBiogas.FuelData = Nothing
        Me.ucBiogas.FuelIsRequired = false
        Me.ucBiogas.FuelName = "Biogas"
        Me.ucBiogas.Location = New System.Drawing.Point(4, 199)
        Me.ucBiogas.Margin = New System.Windows.Forms.Padding(0)
        Me.ucBiogas.Name = "ucBiogas"
        Me.ucBiogas.Size = New System.Drawing.Size(431, 21)
        Me.ucBiogas.TabIndex = 18
        '
        'ucLPG
        '
        Me.ucLPG.AllowCustomName = false
        Me.ucLPG.Certificate = Nothing
        Me.ucLPG.DisplayName = "LPG"
        Me.ucLPG.FuelData = Nothing
        Me.ucLPG.FuelIsRequired = false
        Me.ucLPG.FuelName = "LPG"
        Me.ucLPG.Location = New System.Drawing.Point(4, 174)
        Me.ucLPG.Margin = New System.Windows.Forms.Padding(0)
        Me.ucLPG.Name = "ucLPG"
        Me.ucLPG.Size = New System.Drawing.Size(431, 21)
        Me.ucLPG.TabIndex = 17
        '
        'ucElectricityThermal
        '
        Me.ucElectricityThermal.AllowCustomName = false
        Me.ucElectricityThermal.Certificate = Nothing
        Me.ucElectricityThermal.DisplayName = "Electricity (Heating)"
        Me.ucElectricityThermal.Enabled = false
        Me.ucElectricityThermal.FuelData = Nothing
        Me.ucElectricityThermal.FuelIsRequired = false
        Me.ucElectricityThermal.FuelName = "Electricity (Heating)"
        Me.ucElectricityThermal.Location = New System.Drawing.Point(4, 99)
        Me.ucElectricityThermal.Margin = New System.Windows.Forms.Padding(0)
        Me.ucElectricityThermal.Name = "ucElectricityThermal"
        Me.ucElectricityThermal.Size = New System.Drawing.Size(431, 21)
        Me.ucElectricityThermal.TabIndex = 16
        '
        'ucGas
        '
        Me.ucGas.AllowCustomName = false
        Me.ucGas.Certificate = Nothing
        Me.ucGas.DisplayName = "Natural Gas"
        Me.ucGas.FuelData = Nothing
        Me.ucGas.FuelIsRequired = false
        Me.ucGas.FuelName = "Natural Gas"
        Me.ucGas.Location = New System.Drawing.Point(4, 149)
        Me.ucGas.Margin = New System.Windows.Forms.Padding(0)
        Me.ucGas.Name = "ucGas"
        Me.ucGas.Size = New System.Drawing.Size(431, 21)
        Me.ucGas.TabIndex = 15
        '
        'ucElectricity
        '
        Me.ucElectricity.AllowCustomName = false
        Me.ucElectricity.Certificate = Nothing
        Me.ucElectricity.DisplayName = "Electricity"
        Me.ucElectricity.FuelData = Nothing
        Me.ucElectricity.FuelIsRequired = false
        Me.ucElectricity.FuelName = "Electricity"
        Me.ucElectricity.Location = New System.Drawing.Point(4, 124)
        Me.ucElectricity.Margin = New System.Windows.Forms.Padding(0)
        Me.ucElectricity.Name = "ucElectricity"
        Me.ucElectricity.Size = New System.Drawing.Size(431, 21)
        Me.ucElectricity.TabIndex = 14
        '
        'cmbHeatingElectricity
        '
        Me.cmbHeatingElectricity.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsCertificate, "ElectricitySeperatelyMeasured", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbHeatingElectricity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHeatingElectricity.FormattingEnabled = true
        Me.cmbHeatingElectricity.Items.AddRange(New Object() {"Not Seperably Measured", "Seperably Measured"})
        Me.cmbHeatingElectricity.Location = New System.Drawing.Point(116, 27)
        Me.cmbHeatingElectricity.Name = "cmbHeatingElectricity"
        Me.cmbHeatingElectricity.Size = New System.Drawing.Size(167, 21)
        Me.cmbHeatingElectricity.TabIndex = 12
        '
        'bsCertificate
        '
        Me.bsCertificate.DataSource = GetType(BusinessObjects.DECs.CertificateData)
        '
        'lblHeatingElectricity
        '
        Me.lblHeatingElectricity.AutoSize = true
        Me.lblHeatingElectricity.Location = New System.Drawing.Point(5, 30)
        Me.lblHeatingElectricity.Name = "lblHeatingElectricity"
        Me.lblHeatingElectricity.Size = New System.Drawing.Size(105, 13)
        Me.lblHeatingElectricity.TabIndex = 11
        Me.lblHeatingElectricity.Text = "Heating Electricity is:"
        '
        'lblEstimate
        '
        Me.lblEstimate.AutoSize = true
        Me.lblEstimate.Location = New System.Drawing.Point(367, 80)
        Me.lblEstimate.Name = "lblEstimate"
        Me.lblEstimate.Size = New System.Drawing.Size(47, 13)
        Me.lblEstimate.TabIndex = 5
        Me.lblEstimate.Text = "Estimate"
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = true
        Me.lblEndDate.Location = New System.Drawing.Point(301, 80)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(52, 13)
        Me.lblEndDate.TabIndex = 5
        Me.lblEndDate.Text = "End Date"
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = true
        Me.lblStartDate.Location = New System.Drawing.Point(209, 80)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(55, 13)
        Me.lblStartDate.TabIndex = 5
        Me.lblStartDate.Text = "Start Date"
        '
        'lblConsumption
        '
        Me.lblConsumption.AutoSize = true
        Me.lblConsumption.Location = New System.Drawing.Point(123, 67)
        Me.lblConsumption.Name = "lblConsumption"
        Me.lblConsumption.Size = New System.Drawing.Size(68, 26)
        Me.lblConsumption.TabIndex = 5
        Me.lblConsumption.Text = "Consumption"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"(kWh)"
        Me.lblConsumption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpMeasured
        '
        Me.grpMeasured.Controls.Add(Me.lblGRating)
        Me.grpMeasured.Controls.Add(Me.cmbMeasured)
        Me.grpMeasured.Controls.Add(Me.lblMeasuredConsumptions)
        Me.grpMeasured.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpMeasured.Location = New System.Drawing.Point(0, 0)
        Me.grpMeasured.Name = "grpMeasured"
        Me.grpMeasured.Size = New System.Drawing.Size(440, 87)
        Me.grpMeasured.TabIndex = 30
        Me.grpMeasured.TabStop = false
        Me.grpMeasured.Text = "Measured Data Confirmation"
        '
        'lblGRating
        '
        Me.lblGRating.AutoSize = true
        Me.lblGRating.ForeColor = System.Drawing.Color.Red
        Me.lblGRating.Location = New System.Drawing.Point(94, 54)
        Me.lblGRating.Name = "lblGRating"
        Me.lblGRating.Size = New System.Drawing.Size(150, 13)
        Me.lblGRating.TabIndex = 32
        Me.lblGRating.Text = "A rating of G is being assumed"
        Me.lblGRating.Visible = false
        '
        'cmbMeasured
        '
        Me.cmbMeasured.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMeasured.FormattingEnabled = true
        Me.cmbMeasured.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbMeasured.Location = New System.Drawing.Point(9, 51)
        Me.cmbMeasured.Name = "cmbMeasured"
        Me.cmbMeasured.Size = New System.Drawing.Size(68, 21)
        Me.cmbMeasured.TabIndex = 31
        '
        'lblMeasuredConsumptions
        '
        Me.lblMeasuredConsumptions.Location = New System.Drawing.Point(6, 16)
        Me.lblMeasuredConsumptions.Name = "lblMeasuredConsumptions"
        Me.lblMeasuredConsumptions.Size = New System.Drawing.Size(428, 32)
        Me.lblMeasuredConsumptions.TabIndex = 30
        Me.lblMeasuredConsumptions.Text = "Do you have metered, estimated or apportioned measurments of energy consumption a"& _ 
    "vailable for at least 95% of all of the energy used by the building?"
        '
        'ConsumptionDataEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6! ,13! )
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpConsumptions)
        Me.Controls.Add(Me.grpMeasured)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ConsumptionDataEntry"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.grpConsumptions.ResumeLayout(false)
        Me.grpConsumptions.PerformLayout
        CType(Me.bsCertificate,System.ComponentModel.ISupportInitialize).EndInit
        Me.grpMeasured.ResumeLayout(false)
        Me.grpMeasured.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Private WithEvents grpConsumptions As System.Windows.Forms.GroupBox
    Private WithEvents ucElectricity As FuelDataEntry
    Private WithEvents ucGas As FuelDataEntry
    Private WithEvents ucElectricityThermal As FuelDataEntry
    Private WithEvents ucLPG As FuelDataEntry
    Private WithEvents ucBiogas As FuelDataEntry
    Private WithEvents ucOil As FuelDataEntry
    Private WithEvents ucCoal As FuelDataEntry
    Private WithEvents ucAnthracite As FuelDataEntry
    Private WithEvents ucSmokelessFuel As FuelDataEntry
    Private WithEvents ucBiomass As FuelDataEntry
    Private WithEvents ucOther As FuelDataEntry
    Private WithEvents ucDistrictHeating As FuelDataEntry
    Private WithEvents ucDistrictCooling As FuelDataEntry
    Private WithEvents lblConsumption As System.Windows.Forms.Label
    Private WithEvents lblStartDate As System.Windows.Forms.Label
    Private WithEvents lblEndDate As System.Windows.Forms.Label
    Private WithEvents lblEstimate As System.Windows.Forms.Label
    Private WithEvents cmbHeatingElectricity As System.Windows.Forms.ComboBox
    Private WithEvents lblHeatingElectricity As System.Windows.Forms.Label
    Private WithEvents bsCertificate As System.Windows.Forms.BindingSource
    Private WithEvents lblMeasuredConsumptions As System.Windows.Forms.Label
    Private WithEvents grpMeasured As System.Windows.Forms.GroupBox
    Private WithEvents cmbMeasured As System.Windows.Forms.ComboBox
    Private WithEvents lblGRating As System.Windows.Forms.Label
    Private WithEvents btnImport As System.Windows.Forms.Button
End Class
