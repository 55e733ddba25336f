<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CarbonDioxideFactorEntry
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
        Me.grpFactors = New System.Windows.Forms.GroupBox()
        Me.txtOtherFactor = New System.Windows.Forms.TextBox()
        Me.lblOtherFactor = New System.Windows.Forms.Label()
        Me.txtDistrictCoolingFactor = New System.Windows.Forms.TextBox()
        Me.lblDistrictCoolingFactor = New System.Windows.Forms.Label()
        Me.txtDistrictHeatingFactor = New System.Windows.Forms.TextBox()
        Me.lblDistrictHeatingFactor = New System.Windows.Forms.Label()
        Me.epErrors = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grpCarbonDioxide = New System.Windows.Forms.GroupBox()
        Me.txtDistrictCooling = New System.Windows.Forms.TextBox()
        Me.txtCoal = New System.Windows.Forms.TextBox()
        Me.lblDistrictCooling = New System.Windows.Forms.Label()
        Me.lblCoal = New System.Windows.Forms.Label()
        Me.txtDistrictHeating = New System.Windows.Forms.TextBox()
        Me.txtOil = New System.Windows.Forms.TextBox()
        Me.lblDistrictHeating = New System.Windows.Forms.Label()
        Me.lblOil = New System.Windows.Forms.Label()
        Me.txtOther = New System.Windows.Forms.TextBox()
        Me.txtBiogas = New System.Windows.Forms.TextBox()
        Me.lblOther = New System.Windows.Forms.Label()
        Me.lblBiogas = New System.Windows.Forms.Label()
        Me.txtBiomass = New System.Windows.Forms.TextBox()
        Me.txtLPG = New System.Windows.Forms.TextBox()
        Me.lblBiomass = New System.Windows.Forms.Label()
        Me.lblLPG = New System.Windows.Forms.Label()
        Me.txtSmokelessFuel = New System.Windows.Forms.TextBox()
        Me.txtNaturalGas = New System.Windows.Forms.TextBox()
        Me.lblSmokelessFuel = New System.Windows.Forms.Label()
        Me.lblNaturalGas = New System.Windows.Forms.Label()
        Me.txtAnthracite = New System.Windows.Forms.TextBox()
        Me.txtElectricity = New System.Windows.Forms.TextBox()
        Me.lblAnthracite = New System.Windows.Forms.Label()
        Me.lblElectricity = New System.Windows.Forms.Label()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.grpFactors.SuspendLayout()
        CType(Me.epErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCarbonDioxide.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFactors
        '
        Me.grpFactors.Controls.Add(Me.txtOtherFactor)
        Me.grpFactors.Controls.Add(Me.lblOtherFactor)
        Me.grpFactors.Controls.Add(Me.txtDistrictCoolingFactor)
        Me.grpFactors.Controls.Add(Me.lblDistrictCoolingFactor)
        Me.grpFactors.Controls.Add(Me.txtDistrictHeatingFactor)
        Me.grpFactors.Controls.Add(Me.lblDistrictHeatingFactor)
        Me.grpFactors.Location = New System.Drawing.Point(0, 0)
        Me.grpFactors.Name = "grpFactors"
        Me.grpFactors.Size = New System.Drawing.Size(440, 108)
        Me.grpFactors.TabIndex = 0
        Me.grpFactors.TabStop = False
        Me.grpFactors.Text = "Carbon Dioxide Conversion Factors (kgCO2/kWh)"
        '
        'txtOtherFactor
        '
        Me.txtOtherFactor.Enabled = False
        Me.txtOtherFactor.Location = New System.Drawing.Point(145, 77)
        Me.txtOtherFactor.Name = "txtOtherFactor"
        Me.txtOtherFactor.Size = New System.Drawing.Size(100, 20)
        Me.txtOtherFactor.TabIndex = 1
        Me.txtOtherFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOtherFactor
        '
        Me.lblOtherFactor.AutoSize = True
        Me.lblOtherFactor.Enabled = False
        Me.lblOtherFactor.Location = New System.Drawing.Point(6, 80)
        Me.lblOtherFactor.Name = "lblOtherFactor"
        Me.lblOtherFactor.Size = New System.Drawing.Size(36, 13)
        Me.lblOtherFactor.TabIndex = 0
        Me.lblOtherFactor.Text = "Other:"
        '
        'txtDistrictCoolingFactor
        '
        Me.txtDistrictCoolingFactor.Enabled = False
        Me.txtDistrictCoolingFactor.Location = New System.Drawing.Point(145, 51)
        Me.txtDistrictCoolingFactor.Name = "txtDistrictCoolingFactor"
        Me.txtDistrictCoolingFactor.Size = New System.Drawing.Size(100, 20)
        Me.txtDistrictCoolingFactor.TabIndex = 1
        Me.txtDistrictCoolingFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDistrictCoolingFactor
        '
        Me.lblDistrictCoolingFactor.AutoSize = True
        Me.lblDistrictCoolingFactor.Enabled = False
        Me.lblDistrictCoolingFactor.Location = New System.Drawing.Point(6, 54)
        Me.lblDistrictCoolingFactor.Name = "lblDistrictCoolingFactor"
        Me.lblDistrictCoolingFactor.Size = New System.Drawing.Size(80, 13)
        Me.lblDistrictCoolingFactor.TabIndex = 0
        Me.lblDistrictCoolingFactor.Text = "District Cooling:"
        '
        'txtDistrictHeatingFactor
        '
        Me.txtDistrictHeatingFactor.Enabled = False
        Me.txtDistrictHeatingFactor.Location = New System.Drawing.Point(145, 25)
        Me.txtDistrictHeatingFactor.Name = "txtDistrictHeatingFactor"
        Me.txtDistrictHeatingFactor.Size = New System.Drawing.Size(100, 20)
        Me.txtDistrictHeatingFactor.TabIndex = 1
        Me.txtDistrictHeatingFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDistrictHeatingFactor
        '
        Me.lblDistrictHeatingFactor.AutoSize = True
        Me.lblDistrictHeatingFactor.Enabled = False
        Me.lblDistrictHeatingFactor.Location = New System.Drawing.Point(6, 28)
        Me.lblDistrictHeatingFactor.Name = "lblDistrictHeatingFactor"
        Me.lblDistrictHeatingFactor.Size = New System.Drawing.Size(82, 13)
        Me.lblDistrictHeatingFactor.TabIndex = 0
        Me.lblDistrictHeatingFactor.Text = "District Heating:"
        '
        'epErrors
        '
        Me.epErrors.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epErrors.ContainerControl = Me
        '
        'grpCarbonDioxide
        '
        Me.grpCarbonDioxide.Controls.Add(Me.txtDistrictCooling)
        Me.grpCarbonDioxide.Controls.Add(Me.txtCoal)
        Me.grpCarbonDioxide.Controls.Add(Me.lblDistrictCooling)
        Me.grpCarbonDioxide.Controls.Add(Me.lblCoal)
        Me.grpCarbonDioxide.Controls.Add(Me.txtDistrictHeating)
        Me.grpCarbonDioxide.Controls.Add(Me.txtOil)
        Me.grpCarbonDioxide.Controls.Add(Me.lblDistrictHeating)
        Me.grpCarbonDioxide.Controls.Add(Me.lblOil)
        Me.grpCarbonDioxide.Controls.Add(Me.txtOther)
        Me.grpCarbonDioxide.Controls.Add(Me.txtBiogas)
        Me.grpCarbonDioxide.Controls.Add(Me.lblOther)
        Me.grpCarbonDioxide.Controls.Add(Me.lblBiogas)
        Me.grpCarbonDioxide.Controls.Add(Me.txtBiomass)
        Me.grpCarbonDioxide.Controls.Add(Me.txtLPG)
        Me.grpCarbonDioxide.Controls.Add(Me.lblBiomass)
        Me.grpCarbonDioxide.Controls.Add(Me.lblLPG)
        Me.grpCarbonDioxide.Controls.Add(Me.txtSmokelessFuel)
        Me.grpCarbonDioxide.Controls.Add(Me.txtNaturalGas)
        Me.grpCarbonDioxide.Controls.Add(Me.lblSmokelessFuel)
        Me.grpCarbonDioxide.Controls.Add(Me.lblNaturalGas)
        Me.grpCarbonDioxide.Controls.Add(Me.txtAnthracite)
        Me.grpCarbonDioxide.Controls.Add(Me.txtElectricity)
        Me.grpCarbonDioxide.Controls.Add(Me.lblAnthracite)
        Me.grpCarbonDioxide.Controls.Add(Me.lblElectricity)
        Me.grpCarbonDioxide.Location = New System.Drawing.Point(0, 115)
        Me.grpCarbonDioxide.Name = "grpCarbonDioxide"
        Me.grpCarbonDioxide.Size = New System.Drawing.Size(440, 199)
        Me.grpCarbonDioxide.TabIndex = 1
        Me.grpCarbonDioxide.TabStop = False
        Me.grpCarbonDioxide.Text = "Carbon Dioxide Emissions (Tonnes of CO2 per year)"
        '
        'txtDistrictCooling
        '
        Me.txtDistrictCooling.Location = New System.Drawing.Point(340, 159)
        Me.txtDistrictCooling.Name = "txtDistrictCooling"
        Me.txtDistrictCooling.ReadOnly = True
        Me.txtDistrictCooling.Size = New System.Drawing.Size(71, 20)
        Me.txtDistrictCooling.TabIndex = 1
        Me.txtDistrictCooling.Tag = "District Cooling"
        Me.txtDistrictCooling.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCoal
        '
        Me.txtCoal.Location = New System.Drawing.Point(110, 159)
        Me.txtCoal.Name = "txtCoal"
        Me.txtCoal.ReadOnly = True
        Me.txtCoal.Size = New System.Drawing.Size(71, 20)
        Me.txtCoal.TabIndex = 1
        Me.txtCoal.Tag = "Coal"
        Me.txtCoal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDistrictCooling
        '
        Me.lblDistrictCooling.AutoSize = True
        Me.lblDistrictCooling.Location = New System.Drawing.Point(239, 162)
        Me.lblDistrictCooling.Name = "lblDistrictCooling"
        Me.lblDistrictCooling.Size = New System.Drawing.Size(80, 13)
        Me.lblDistrictCooling.TabIndex = 0
        Me.lblDistrictCooling.Text = "District Cooling:"
        '
        'lblCoal
        '
        Me.lblCoal.AutoSize = True
        Me.lblCoal.Location = New System.Drawing.Point(9, 162)
        Me.lblCoal.Name = "lblCoal"
        Me.lblCoal.Size = New System.Drawing.Size(31, 13)
        Me.lblCoal.TabIndex = 0
        Me.lblCoal.Text = "Coal:"
        '
        'txtDistrictHeating
        '
        Me.txtDistrictHeating.Location = New System.Drawing.Point(340, 133)
        Me.txtDistrictHeating.Name = "txtDistrictHeating"
        Me.txtDistrictHeating.ReadOnly = True
        Me.txtDistrictHeating.Size = New System.Drawing.Size(71, 20)
        Me.txtDistrictHeating.TabIndex = 1
        Me.txtDistrictHeating.Tag = "District Heating"
        Me.txtDistrictHeating.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOil
        '
        Me.txtOil.Location = New System.Drawing.Point(110, 133)
        Me.txtOil.Name = "txtOil"
        Me.txtOil.ReadOnly = True
        Me.txtOil.Size = New System.Drawing.Size(71, 20)
        Me.txtOil.TabIndex = 1
        Me.txtOil.Tag = "Oil"
        Me.txtOil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDistrictHeating
        '
        Me.lblDistrictHeating.AutoSize = True
        Me.lblDistrictHeating.Location = New System.Drawing.Point(239, 136)
        Me.lblDistrictHeating.Name = "lblDistrictHeating"
        Me.lblDistrictHeating.Size = New System.Drawing.Size(82, 13)
        Me.lblDistrictHeating.TabIndex = 0
        Me.lblDistrictHeating.Text = "District Heating:"
        '
        'lblOil
        '
        Me.lblOil.AutoSize = True
        Me.lblOil.Location = New System.Drawing.Point(9, 136)
        Me.lblOil.Name = "lblOil"
        Me.lblOil.Size = New System.Drawing.Size(22, 13)
        Me.lblOil.TabIndex = 0
        Me.lblOil.Text = "Oil:"
        '
        'txtOther
        '
        Me.txtOther.Location = New System.Drawing.Point(340, 107)
        Me.txtOther.Name = "txtOther"
        Me.txtOther.ReadOnly = True
        Me.txtOther.Size = New System.Drawing.Size(71, 20)
        Me.txtOther.TabIndex = 1
        Me.txtOther.Tag = "Other"
        Me.txtOther.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBiogas
        '
        Me.txtBiogas.Location = New System.Drawing.Point(110, 107)
        Me.txtBiogas.Name = "txtBiogas"
        Me.txtBiogas.ReadOnly = True
        Me.txtBiogas.Size = New System.Drawing.Size(71, 20)
        Me.txtBiogas.TabIndex = 1
        Me.txtBiogas.Tag = "Biogas"
        Me.txtBiogas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOther
        '
        Me.lblOther.AutoSize = True
        Me.lblOther.Location = New System.Drawing.Point(239, 110)
        Me.lblOther.Name = "lblOther"
        Me.lblOther.Size = New System.Drawing.Size(36, 13)
        Me.lblOther.TabIndex = 0
        Me.lblOther.Text = "Other:"
        '
        'lblBiogas
        '
        Me.lblBiogas.AutoSize = True
        Me.lblBiogas.Location = New System.Drawing.Point(9, 110)
        Me.lblBiogas.Name = "lblBiogas"
        Me.lblBiogas.Size = New System.Drawing.Size(42, 13)
        Me.lblBiogas.TabIndex = 0
        Me.lblBiogas.Text = "Biogas:"
        '
        'txtBiomass
        '
        Me.txtBiomass.Location = New System.Drawing.Point(340, 81)
        Me.txtBiomass.Name = "txtBiomass"
        Me.txtBiomass.ReadOnly = True
        Me.txtBiomass.Size = New System.Drawing.Size(71, 20)
        Me.txtBiomass.TabIndex = 1
        Me.txtBiomass.Tag = "Biomass"
        Me.txtBiomass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLPG
        '
        Me.txtLPG.Location = New System.Drawing.Point(110, 81)
        Me.txtLPG.Name = "txtLPG"
        Me.txtLPG.ReadOnly = True
        Me.txtLPG.Size = New System.Drawing.Size(71, 20)
        Me.txtLPG.TabIndex = 1
        Me.txtLPG.Tag = "LPG"
        Me.txtLPG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBiomass
        '
        Me.lblBiomass.AutoSize = True
        Me.lblBiomass.Location = New System.Drawing.Point(239, 84)
        Me.lblBiomass.Name = "lblBiomass"
        Me.lblBiomass.Size = New System.Drawing.Size(49, 13)
        Me.lblBiomass.TabIndex = 0
        Me.lblBiomass.Text = "Biomass:"
        '
        'lblLPG
        '
        Me.lblLPG.AutoSize = True
        Me.lblLPG.Location = New System.Drawing.Point(9, 84)
        Me.lblLPG.Name = "lblLPG"
        Me.lblLPG.Size = New System.Drawing.Size(31, 13)
        Me.lblLPG.TabIndex = 0
        Me.lblLPG.Text = "LPG:"
        '
        'txtSmokelessFuel
        '
        Me.txtSmokelessFuel.Location = New System.Drawing.Point(340, 55)
        Me.txtSmokelessFuel.Name = "txtSmokelessFuel"
        Me.txtSmokelessFuel.ReadOnly = True
        Me.txtSmokelessFuel.Size = New System.Drawing.Size(71, 20)
        Me.txtSmokelessFuel.TabIndex = 1
        Me.txtSmokelessFuel.Tag = "Smokeless Fuel"
        Me.txtSmokelessFuel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNaturalGas
        '
        Me.txtNaturalGas.Location = New System.Drawing.Point(110, 55)
        Me.txtNaturalGas.Name = "txtNaturalGas"
        Me.txtNaturalGas.ReadOnly = True
        Me.txtNaturalGas.Size = New System.Drawing.Size(71, 20)
        Me.txtNaturalGas.TabIndex = 1
        Me.txtNaturalGas.Tag = "Natural Gas"
        Me.txtNaturalGas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSmokelessFuel
        '
        Me.lblSmokelessFuel.AutoSize = True
        Me.lblSmokelessFuel.Location = New System.Drawing.Point(239, 58)
        Me.lblSmokelessFuel.Name = "lblSmokelessFuel"
        Me.lblSmokelessFuel.Size = New System.Drawing.Size(84, 13)
        Me.lblSmokelessFuel.TabIndex = 0
        Me.lblSmokelessFuel.Text = "Smokeless Fuel:"
        '
        'lblNaturalGas
        '
        Me.lblNaturalGas.AutoSize = True
        Me.lblNaturalGas.Location = New System.Drawing.Point(9, 58)
        Me.lblNaturalGas.Name = "lblNaturalGas"
        Me.lblNaturalGas.Size = New System.Drawing.Size(66, 13)
        Me.lblNaturalGas.TabIndex = 0
        Me.lblNaturalGas.Text = "Natural Gas:"
        '
        'txtAnthracite
        '
        Me.txtAnthracite.Location = New System.Drawing.Point(340, 29)
        Me.txtAnthracite.Name = "txtAnthracite"
        Me.txtAnthracite.ReadOnly = True
        Me.txtAnthracite.Size = New System.Drawing.Size(71, 20)
        Me.txtAnthracite.TabIndex = 1
        Me.txtAnthracite.Tag = "Anthracite"
        Me.txtAnthracite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtElectricity
        '
        Me.txtElectricity.Location = New System.Drawing.Point(110, 29)
        Me.txtElectricity.Name = "txtElectricity"
        Me.txtElectricity.ReadOnly = True
        Me.txtElectricity.Size = New System.Drawing.Size(71, 20)
        Me.txtElectricity.TabIndex = 1
        Me.txtElectricity.Tag = "Electricity"
        Me.txtElectricity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAnthracite
        '
        Me.lblAnthracite.AutoSize = True
        Me.lblAnthracite.Location = New System.Drawing.Point(239, 32)
        Me.lblAnthracite.Name = "lblAnthracite"
        Me.lblAnthracite.Size = New System.Drawing.Size(58, 13)
        Me.lblAnthracite.TabIndex = 0
        Me.lblAnthracite.Text = "Anthracite:"
        '
        'lblElectricity
        '
        Me.lblElectricity.AutoSize = True
        Me.lblElectricity.Location = New System.Drawing.Point(9, 32)
        Me.lblElectricity.Name = "lblElectricity"
        Me.lblElectricity.Size = New System.Drawing.Size(55, 13)
        Me.lblElectricity.TabIndex = 0
        Me.lblElectricity.Text = "Electricity:"
        '
        'lblWarning
        '
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(4, 321)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(433, 38)
        Me.lblWarning.TabIndex = 2
        Me.lblWarning.Text = "These figures are based on the CIP file in use at the time of submission/import. T" & _
            "he CO2 factors may change if the certificate is edited."
        Me.lblWarning.Visible = False
        '
        'CarbonDioxideFactorEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.grpCarbonDioxide)
        Me.Controls.Add(Me.grpFactors)
        Me.Name = "CarbonDioxideFactorEntry"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.grpFactors.ResumeLayout(False)
        Me.grpFactors.PerformLayout()
        CType(Me.epErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCarbonDioxide.ResumeLayout(False)
        Me.grpCarbonDioxide.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpFactors As System.Windows.Forms.GroupBox
    Private WithEvents lblOtherFactor As System.Windows.Forms.Label
    Private WithEvents txtOtherFactor As System.Windows.Forms.TextBox
    Private WithEvents lblDistrictHeatingFactor As System.Windows.Forms.Label
    Private WithEvents txtDistrictHeatingFactor As System.Windows.Forms.TextBox
    Private WithEvents txtDistrictCoolingFactor As System.Windows.Forms.TextBox
    Private WithEvents lblDistrictCoolingFactor As System.Windows.Forms.Label
    Private WithEvents epErrors As System.Windows.Forms.ErrorProvider
    Private WithEvents grpCarbonDioxide As System.Windows.Forms.GroupBox
    Private WithEvents lblElectricity As System.Windows.Forms.Label
    Private WithEvents lblDistrictCooling As System.Windows.Forms.Label
    Private WithEvents lblCoal As System.Windows.Forms.Label
    Private WithEvents lblDistrictHeating As System.Windows.Forms.Label
    Private WithEvents lblOil As System.Windows.Forms.Label
    Private WithEvents lblOther As System.Windows.Forms.Label
    Private WithEvents lblBiogas As System.Windows.Forms.Label
    Private WithEvents lblBiomass As System.Windows.Forms.Label
    Private WithEvents lblLPG As System.Windows.Forms.Label
    Private WithEvents lblSmokelessFuel As System.Windows.Forms.Label
    Private WithEvents lblNaturalGas As System.Windows.Forms.Label
    Private WithEvents lblAnthracite As System.Windows.Forms.Label
    Private WithEvents txtElectricity As System.Windows.Forms.TextBox
    Private WithEvents txtNaturalGas As System.Windows.Forms.TextBox
    Private WithEvents txtLPG As System.Windows.Forms.TextBox
    Private WithEvents txtBiogas As System.Windows.Forms.TextBox
    Private WithEvents txtOil As System.Windows.Forms.TextBox
    Private WithEvents txtCoal As System.Windows.Forms.TextBox
    Private WithEvents txtAnthracite As System.Windows.Forms.TextBox
    Private WithEvents txtSmokelessFuel As System.Windows.Forms.TextBox
    Private WithEvents txtBiomass As System.Windows.Forms.TextBox
    Private WithEvents txtOther As System.Windows.Forms.TextBox
    Private WithEvents txtDistrictHeating As System.Windows.Forms.TextBox
    Private WithEvents txtDistrictCooling As System.Windows.Forms.TextBox
    Private WithEvents lblWarning As System.Windows.Forms.Label

End Class
