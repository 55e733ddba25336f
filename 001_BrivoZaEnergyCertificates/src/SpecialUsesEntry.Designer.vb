<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpecialUsesEntry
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
        Me.components = New System.ComponentModel.Container
        Me.grpSpecialUses = New System.Windows.Forms.GroupBox
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.lblEndDate = New System.Windows.Forms.Label
        Me.lblConsumption = New System.Windows.Forms.Label
        Me.lblEstimate = New System.Windows.Forms.Label
        Me.chkHasSeperable = New System.Windows.Forms.CheckBox
        Me.lblArea = New System.Windows.Forms.Label
        Me.txtArea = New System.Windows.Forms.TextBox
        Me.lblNotAllowed = New System.Windows.Forms.Label
        Me.ucElectricity = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucGas = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucLPG = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucBiogas = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucOil = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucCoal = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucAnthracite = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucSmokelessFuel = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucBiomass = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucOther = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucDistrictHeating = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.ucDistrictCooling = New BrivoZa.EnergyCertificates.FuelDataEntry
        Me.bsBenchmark = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpSpecialUses.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.bsBenchmark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSpecialUses
        '
        Me.grpSpecialUses.Controls.Add(Me.pnlMain)
        Me.grpSpecialUses.Controls.Add(Me.lblNotAllowed)
        Me.grpSpecialUses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSpecialUses.Location = New System.Drawing.Point(0, 0)
        Me.grpSpecialUses.Name = "grpSpecialUses"
        Me.grpSpecialUses.Size = New System.Drawing.Size(440, 525)
        Me.grpSpecialUses.TabIndex = 0
        Me.grpSpecialUses.TabStop = False
        Me.grpSpecialUses.Text = "Separable Uses - {0}"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lblStartDate)
        Me.pnlMain.Controls.Add(Me.lblEndDate)
        Me.pnlMain.Controls.Add(Me.ucElectricity)
        Me.pnlMain.Controls.Add(Me.ucGas)
        Me.pnlMain.Controls.Add(Me.ucLPG)
        Me.pnlMain.Controls.Add(Me.ucBiogas)
        Me.pnlMain.Controls.Add(Me.ucOil)
        Me.pnlMain.Controls.Add(Me.lblConsumption)
        Me.pnlMain.Controls.Add(Me.lblEstimate)
        Me.pnlMain.Controls.Add(Me.ucCoal)
        Me.pnlMain.Controls.Add(Me.ucAnthracite)
        Me.pnlMain.Controls.Add(Me.ucSmokelessFuel)
        Me.pnlMain.Controls.Add(Me.ucBiomass)
        Me.pnlMain.Controls.Add(Me.ucOther)
        Me.pnlMain.Controls.Add(Me.ucDistrictHeating)
        Me.pnlMain.Controls.Add(Me.ucDistrictCooling)
        Me.pnlMain.Controls.Add(Me.chkHasSeperable)
        Me.pnlMain.Controls.Add(Me.lblArea)
        Me.pnlMain.Controls.Add(Me.txtArea)
        Me.pnlMain.Location = New System.Drawing.Point(3, 19)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(434, 500)
        Me.pnlMain.TabIndex = 51
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Location = New System.Drawing.Point(209, 79)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(55, 13)
        Me.lblStartDate.TabIndex = 30
        Me.lblStartDate.Text = "Start Date"
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Location = New System.Drawing.Point(301, 79)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(52, 13)
        Me.lblEndDate.TabIndex = 28
        Me.lblEndDate.Text = "End Date"
        '
        'lblConsumption
        '
        Me.lblConsumption.AutoSize = True
        Me.lblConsumption.Location = New System.Drawing.Point(123, 66)
        Me.lblConsumption.Name = "lblConsumption"
        Me.lblConsumption.Size = New System.Drawing.Size(68, 26)
        Me.lblConsumption.TabIndex = 32
        Me.lblConsumption.Text = "Consumption" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(kWh)"
        Me.lblConsumption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEstimate
        '
        Me.lblEstimate.AutoSize = True
        Me.lblEstimate.Location = New System.Drawing.Point(367, 79)
        Me.lblEstimate.Name = "lblEstimate"
        Me.lblEstimate.Size = New System.Drawing.Size(47, 13)
        Me.lblEstimate.TabIndex = 29
        Me.lblEstimate.Text = "Estimate"
        '
        'chkHasSeperable
        '
        Me.chkHasSeperable.AutoSize = True
        Me.chkHasSeperable.Location = New System.Drawing.Point(4, 8)
        Me.chkHasSeperable.Name = "chkHasSeperable"
        Me.chkHasSeperable.Size = New System.Drawing.Size(315, 17)
        Me.chkHasSeperable.TabIndex = 48
        Me.chkHasSeperable.Text = "There are separable energy uses for this benchmark category"
        '
        'lblArea
        '
        Me.lblArea.AutoSize = True
        Me.lblArea.Location = New System.Drawing.Point(4, 40)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(168, 13)
        Me.lblArea.TabIndex = 49
        Me.lblArea.Text = "Separable Energy Floor Area (m2):"
        '
        'txtArea
        '
        Me.txtArea.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsBenchmark, "SeperableFloorArea", True))
        Me.txtArea.Location = New System.Drawing.Point(196, 37)
        Me.txtArea.Name = "txtArea"
        Me.txtArea.Size = New System.Drawing.Size(100, 20)
        Me.txtArea.TabIndex = 50
        '
        'lblNotAllowed
        '
        Me.lblNotAllowed.AutoSize = True
        Me.lblNotAllowed.Location = New System.Drawing.Point(9, 28)
        Me.lblNotAllowed.Name = "lblNotAllowed"
        Me.lblNotAllowed.Size = New System.Drawing.Size(297, 13)
        Me.lblNotAllowed.TabIndex = 52
        Me.lblNotAllowed.Text = "This benchmark category does not allow for seperable energy"
        '
        'ucElectricity
        '
        Me.ucElectricity.AllowCustomName = False
        Me.ucElectricity.Certificate = Nothing
        Me.ucElectricity.DisplayName = "Electricity"
        Me.ucElectricity.FuelData = Nothing
        Me.ucElectricity.FuelIsRequired = False
        Me.ucElectricity.FuelName = "Electricity"
        Me.ucElectricity.Location = New System.Drawing.Point(4, 99)
        Me.ucElectricity.Margin = New System.Windows.Forms.Padding(0)
        Me.ucElectricity.Name = "ucElectricity"
        Me.ucElectricity.Size = New System.Drawing.Size(430, 21)
        Me.ucElectricity.TabIndex = 35
        '
        'ucGas
        '
        Me.ucGas.AllowCustomName = False
        Me.ucGas.Certificate = Nothing
        Me.ucGas.DisplayName = "Natural Gas"
        Me.ucGas.FuelData = Nothing
        Me.ucGas.FuelIsRequired = False
        Me.ucGas.FuelName = "Natural Gas"
        Me.ucGas.Location = New System.Drawing.Point(4, 124)
        Me.ucGas.Margin = New System.Windows.Forms.Padding(0)
        Me.ucGas.Name = "ucGas"
        Me.ucGas.Size = New System.Drawing.Size(431, 21)
        Me.ucGas.TabIndex = 36
        '
        'ucLPG
        '
        Me.ucLPG.AllowCustomName = False
        Me.ucLPG.Certificate = Nothing
        Me.ucLPG.DisplayName = "LPG"
        Me.ucLPG.FuelData = Nothing
        Me.ucLPG.FuelIsRequired = False
        Me.ucLPG.FuelName = "LPG"
        Me.ucLPG.Location = New System.Drawing.Point(4, 149)
        Me.ucLPG.Margin = New System.Windows.Forms.Padding(0)
        Me.ucLPG.Name = "ucLPG"
        Me.ucLPG.Size = New System.Drawing.Size(431, 21)
        Me.ucLPG.TabIndex = 38
        '
        'ucBiogas
        '
        Me.ucBiogas.AllowCustomName = False
        Me.ucBiogas.Certificate = Nothing
        Me.ucBiogas.DisplayName = "Biogas"
        Me.ucBiogas.FuelData = Nothing
        Me.ucBiogas.FuelIsRequired = False
        Me.ucBiogas.FuelName = "Biogas"
        Me.ucBiogas.Location = New System.Drawing.Point(4, 174)
        Me.ucBiogas.Margin = New System.Windows.Forms.Padding(0)
        Me.ucBiogas.Name = "ucBiogas"
        Me.ucBiogas.Size = New System.Drawing.Size(431, 21)
        Me.ucBiogas.TabIndex = 39
        '
        'ucOil
        '
        Me.ucOil.AllowCustomName = False
        Me.ucOil.Certificate = Nothing
        Me.ucOil.DisplayName = "Oil"
        Me.ucOil.FuelData = Nothing
        Me.ucOil.FuelIsRequired = False
        Me.ucOil.FuelName = "Oil"
        Me.ucOil.Location = New System.Drawing.Point(4, 199)
        Me.ucOil.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOil.Name = "ucOil"
        Me.ucOil.Size = New System.Drawing.Size(431, 21)
        Me.ucOil.TabIndex = 40
        '
        'ucCoal
        '
        Me.ucCoal.AllowCustomName = False
        Me.ucCoal.Certificate = Nothing
        Me.ucCoal.DisplayName = "Coal"
        Me.ucCoal.FuelData = Nothing
        Me.ucCoal.FuelIsRequired = False
        Me.ucCoal.FuelName = "Coal"
        Me.ucCoal.Location = New System.Drawing.Point(4, 224)
        Me.ucCoal.Margin = New System.Windows.Forms.Padding(0)
        Me.ucCoal.Name = "ucCoal"
        Me.ucCoal.Size = New System.Drawing.Size(431, 21)
        Me.ucCoal.TabIndex = 41
        '
        'ucAnthracite
        '
        Me.ucAnthracite.AllowCustomName = False
        Me.ucAnthracite.Certificate = Nothing
        Me.ucAnthracite.DisplayName = "Anthracite"
        Me.ucAnthracite.FuelData = Nothing
        Me.ucAnthracite.FuelIsRequired = False
        Me.ucAnthracite.FuelName = "Anthracite"
        Me.ucAnthracite.Location = New System.Drawing.Point(4, 249)
        Me.ucAnthracite.Margin = New System.Windows.Forms.Padding(0)
        Me.ucAnthracite.Name = "ucAnthracite"
        Me.ucAnthracite.Size = New System.Drawing.Size(431, 21)
        Me.ucAnthracite.TabIndex = 42
        '
        'ucSmokelessFuel
        '
        Me.ucSmokelessFuel.AllowCustomName = False
        Me.ucSmokelessFuel.Certificate = Nothing
        Me.ucSmokelessFuel.DisplayName = "Smokeless Fuel"
        Me.ucSmokelessFuel.FuelData = Nothing
        Me.ucSmokelessFuel.FuelIsRequired = False
        Me.ucSmokelessFuel.FuelName = "Smokeless Fuel"
        Me.ucSmokelessFuel.Location = New System.Drawing.Point(4, 274)
        Me.ucSmokelessFuel.Margin = New System.Windows.Forms.Padding(0)
        Me.ucSmokelessFuel.Name = "ucSmokelessFuel"
        Me.ucSmokelessFuel.Size = New System.Drawing.Size(431, 21)
        Me.ucSmokelessFuel.TabIndex = 43
        '
        'ucBiomass
        '
        Me.ucBiomass.AllowCustomName = False
        Me.ucBiomass.Certificate = Nothing
        Me.ucBiomass.DisplayName = "Biomass"
        Me.ucBiomass.FuelData = Nothing
        Me.ucBiomass.FuelIsRequired = False
        Me.ucBiomass.FuelName = "Biomass"
        Me.ucBiomass.Location = New System.Drawing.Point(4, 299)
        Me.ucBiomass.Margin = New System.Windows.Forms.Padding(0)
        Me.ucBiomass.Name = "ucBiomass"
        Me.ucBiomass.Size = New System.Drawing.Size(431, 21)
        Me.ucBiomass.TabIndex = 44
        '
        'ucOther
        '
        Me.ucOther.AllowCustomName = False
        Me.ucOther.Certificate = Nothing
        Me.ucOther.DisplayName = "Other"
        Me.ucOther.FuelData = Nothing
        Me.ucOther.FuelIsRequired = False
        Me.ucOther.FuelName = "Other"
        Me.ucOther.Location = New System.Drawing.Point(4, 324)
        Me.ucOther.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOther.Name = "ucOther"
        Me.ucOther.Size = New System.Drawing.Size(431, 21)
        Me.ucOther.TabIndex = 45
        '
        'ucDistrictHeating
        '
        Me.ucDistrictHeating.AllowCustomName = False
        Me.ucDistrictHeating.Certificate = Nothing
        Me.ucDistrictHeating.DisplayName = "District Heating"
        Me.ucDistrictHeating.FuelData = Nothing
        Me.ucDistrictHeating.FuelIsRequired = False
        Me.ucDistrictHeating.FuelName = "District Heating"
        Me.ucDistrictHeating.Location = New System.Drawing.Point(4, 349)
        Me.ucDistrictHeating.Margin = New System.Windows.Forms.Padding(0)
        Me.ucDistrictHeating.Name = "ucDistrictHeating"
        Me.ucDistrictHeating.Size = New System.Drawing.Size(431, 21)
        Me.ucDistrictHeating.TabIndex = 46
        '
        'ucDistrictCooling
        '
        Me.ucDistrictCooling.AllowCustomName = False
        Me.ucDistrictCooling.Certificate = Nothing
        Me.ucDistrictCooling.DisplayName = "District Cooling"
        Me.ucDistrictCooling.FuelData = Nothing
        Me.ucDistrictCooling.FuelIsRequired = False
        Me.ucDistrictCooling.FuelName = "District Cooling"
        Me.ucDistrictCooling.Location = New System.Drawing.Point(4, 374)
        Me.ucDistrictCooling.Margin = New System.Windows.Forms.Padding(0)
        Me.ucDistrictCooling.Name = "ucDistrictCooling"
        Me.ucDistrictCooling.Size = New System.Drawing.Size(431, 21)
        Me.ucDistrictCooling.TabIndex = 47
        '
        'bsBenchmark
        '
        Me.bsBenchmark.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark)
        '
        'SpecialUsesEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpSpecialUses)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "SpecialUsesEntry"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.grpSpecialUses.ResumeLayout(False)
        Me.grpSpecialUses.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.bsBenchmark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpSpecialUses As System.Windows.Forms.GroupBox
    Private WithEvents ucDistrictCooling As FuelDataEntry
    Private WithEvents ucDistrictHeating As FuelDataEntry
    Private WithEvents ucOther As FuelDataEntry
    Private WithEvents ucBiomass As FuelDataEntry
    Private WithEvents ucSmokelessFuel As FuelDataEntry
    Private WithEvents ucAnthracite As FuelDataEntry
    Private WithEvents ucCoal As FuelDataEntry
    Private WithEvents ucOil As FuelDataEntry
    Private WithEvents ucBiogas As FuelDataEntry
    Private WithEvents ucLPG As FuelDataEntry
    Private WithEvents ucGas As FuelDataEntry
    Private WithEvents ucElectricity As FuelDataEntry
    Private WithEvents lblEstimate As System.Windows.Forms.Label
    Private WithEvents lblEndDate As System.Windows.Forms.Label
    Private WithEvents lblStartDate As System.Windows.Forms.Label
    Private WithEvents lblConsumption As System.Windows.Forms.Label
    Private WithEvents bsBenchmark As System.Windows.Forms.BindingSource
    Private WithEvents chkHasSeperable As System.Windows.Forms.CheckBox
    Private WithEvents lblArea As System.Windows.Forms.Label
    Private WithEvents txtArea As System.Windows.Forms.TextBox
    Private WithEvents pnlMain As System.Windows.Forms.Panel
    Private WithEvents lblNotAllowed As System.Windows.Forms.Label
End Class
