<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SummaryInformationEntry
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
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.dtpInspectionDate = New System.Windows.Forms.DateTimePicker()
        Me.lblInspectionDate = New System.Windows.Forms.Label()
        Me.cmbFuel3 = New System.Windows.Forms.ComboBox()
        Me.bsSummary = New System.Windows.Forms.BindingSource(Me.components)
        Me.cmbFuel2 = New System.Windows.Forms.ComboBox()
        Me.cmbFuel1 = New System.Windows.Forms.ComboBox()
        Me.txtBenchmarkTypes = New System.Windows.Forms.TextBox()
        Me.txtBuildingDescription = New System.Windows.Forms.TextBox()
        Me.txtSeperable = New System.Windows.Forms.TextBox()
        Me.txtRenewables = New System.Windows.Forms.TextBox()
        Me.txtConsumption3 = New System.Windows.Forms.TextBox()
        Me.txtConsumption2 = New System.Windows.Forms.TextBox()
        Me.txtConsumption1 = New System.Windows.Forms.TextBox()
        Me.txtFloorArea = New System.Windows.Forms.TextBox()
        Me.lblBenchmarkTypes = New System.Windows.Forms.Label()
        Me.lblBuildingDescription = New System.Windows.Forms.Label()
        Me.lblConsumption = New System.Windows.Forms.Label()
        Me.lblFuelName = New System.Windows.Forms.Label()
        Me.lblFuelUse = New System.Windows.Forms.Label()
        Me.lblSeperable = New System.Windows.Forms.Label()
        Me.lblRenewables = New System.Windows.Forms.Label()
        Me.lblFloorArea = New System.Windows.Forms.Label()
        Me.grpSummary.SuspendLayout()
        CType(Me.bsSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSummary
        '
        Me.grpSummary.Controls.Add(Me.dtpInspectionDate)
        Me.grpSummary.Controls.Add(Me.lblInspectionDate)
        Me.grpSummary.Controls.Add(Me.cmbFuel3)
        Me.grpSummary.Controls.Add(Me.cmbFuel2)
        Me.grpSummary.Controls.Add(Me.cmbFuel1)
        Me.grpSummary.Controls.Add(Me.txtBenchmarkTypes)
        Me.grpSummary.Controls.Add(Me.txtBuildingDescription)
        Me.grpSummary.Controls.Add(Me.txtSeperable)
        Me.grpSummary.Controls.Add(Me.txtRenewables)
        Me.grpSummary.Controls.Add(Me.txtConsumption3)
        Me.grpSummary.Controls.Add(Me.txtConsumption2)
        Me.grpSummary.Controls.Add(Me.txtConsumption1)
        Me.grpSummary.Controls.Add(Me.txtFloorArea)
        Me.grpSummary.Controls.Add(Me.lblBenchmarkTypes)
        Me.grpSummary.Controls.Add(Me.lblBuildingDescription)
        Me.grpSummary.Controls.Add(Me.lblConsumption)
        Me.grpSummary.Controls.Add(Me.lblFuelName)
        Me.grpSummary.Controls.Add(Me.lblFuelUse)
        Me.grpSummary.Controls.Add(Me.lblSeperable)
        Me.grpSummary.Controls.Add(Me.lblRenewables)
        Me.grpSummary.Controls.Add(Me.lblFloorArea)
        Me.grpSummary.Location = New System.Drawing.Point(0, 0)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Size = New System.Drawing.Size(420, 525)
        Me.grpSummary.TabIndex = 0
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Summary Information"
        '
        'dtpInspectionDate
        '
        Me.dtpInspectionDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInspectionDate.Location = New System.Drawing.Point(162, 22)
        Me.dtpInspectionDate.Name = "dtpInspectionDate"
        Me.dtpInspectionDate.Size = New System.Drawing.Size(85, 20)
        Me.dtpInspectionDate.TabIndex = 20
        '
        'lblInspectionDate
        '
        Me.lblInspectionDate.AutoSize = True
        Me.lblInspectionDate.Location = New System.Drawing.Point(3, 26)
        Me.lblInspectionDate.Name = "lblInspectionDate"
        Me.lblInspectionDate.Size = New System.Drawing.Size(85, 13)
        Me.lblInspectionDate.TabIndex = 19
        Me.lblInspectionDate.Text = "Inspection Date:"
        '
        'cmbFuel3
        '
        Me.cmbFuel3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "Fuel3", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbFuel3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFuel3.FormattingEnabled = True
        Me.cmbFuel3.Location = New System.Drawing.Point(162, 274)
        Me.cmbFuel3.Name = "cmbFuel3"
        Me.cmbFuel3.Size = New System.Drawing.Size(146, 21)
        Me.cmbFuel3.TabIndex = 13
        '
        'bsSummary
        '
        Me.bsSummary.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports.SummaryData)
        '
        'cmbFuel2
        '
        Me.cmbFuel2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "Fuel2", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbFuel2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFuel2.FormattingEnabled = True
        Me.cmbFuel2.Location = New System.Drawing.Point(162, 247)
        Me.cmbFuel2.Name = "cmbFuel2"
        Me.cmbFuel2.Size = New System.Drawing.Size(146, 21)
        Me.cmbFuel2.TabIndex = 11
        '
        'cmbFuel1
        '
        Me.cmbFuel1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "Fuel1", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbFuel1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFuel1.FormattingEnabled = True
        Me.cmbFuel1.Location = New System.Drawing.Point(162, 220)
        Me.cmbFuel1.Name = "cmbFuel1"
        Me.cmbFuel1.Size = New System.Drawing.Size(146, 21)
        Me.cmbFuel1.TabIndex = 9
        '
        'txtBenchmarkTypes
        '
        Me.txtBenchmarkTypes.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "BenchmarkTypes", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtBenchmarkTypes.Location = New System.Drawing.Point(162, 340)
        Me.txtBenchmarkTypes.Name = "txtBenchmarkTypes"
        Me.txtBenchmarkTypes.Size = New System.Drawing.Size(252, 20)
        Me.txtBenchmarkTypes.TabIndex = 18
        '
        'txtBuildingDescription
        '
        Me.txtBuildingDescription.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "BuildingDescription", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtBuildingDescription.Location = New System.Drawing.Point(162, 313)
        Me.txtBuildingDescription.Name = "txtBuildingDescription"
        Me.txtBuildingDescription.Size = New System.Drawing.Size(252, 20)
        Me.txtBuildingDescription.TabIndex = 16
        '
        'txtSeperable
        '
        Me.txtSeperable.AcceptsReturn = True
        Me.txtSeperable.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "Seperables", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtSeperable.Location = New System.Drawing.Point(162, 135)
        Me.txtSeperable.Multiline = True
        Me.txtSeperable.Name = "txtSeperable"
        Me.txtSeperable.Size = New System.Drawing.Size(252, 55)
        Me.txtSeperable.TabIndex = 5
        '
        'txtRenewables
        '
        Me.txtRenewables.AcceptsReturn = True
        Me.txtRenewables.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "Renewables", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtRenewables.Location = New System.Drawing.Point(162, 74)
        Me.txtRenewables.Multiline = True
        Me.txtRenewables.Name = "txtRenewables"
        Me.txtRenewables.Size = New System.Drawing.Size(252, 55)
        Me.txtRenewables.TabIndex = 3
        '
        'txtConsumption3
        '
        Me.txtConsumption3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "Consumption3", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N0"))
        Me.txtConsumption3.Location = New System.Drawing.Point(314, 274)
        Me.txtConsumption3.Name = "txtConsumption3"
        Me.txtConsumption3.Size = New System.Drawing.Size(100, 20)
        Me.txtConsumption3.TabIndex = 14
        '
        'txtConsumption2
        '
        Me.txtConsumption2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "Consumption2", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N0"))
        Me.txtConsumption2.Location = New System.Drawing.Point(314, 246)
        Me.txtConsumption2.Name = "txtConsumption2"
        Me.txtConsumption2.Size = New System.Drawing.Size(100, 20)
        Me.txtConsumption2.TabIndex = 12
        '
        'txtConsumption1
        '
        Me.txtConsumption1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "Consumption1", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N0"))
        Me.txtConsumption1.Location = New System.Drawing.Point(314, 220)
        Me.txtConsumption1.Name = "txtConsumption1"
        Me.txtConsumption1.Size = New System.Drawing.Size(100, 20)
        Me.txtConsumption1.TabIndex = 10
        '
        'txtFloorArea
        '
        Me.txtFloorArea.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSummary, "FloorArea", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N2"))
        Me.txtFloorArea.Location = New System.Drawing.Point(162, 48)
        Me.txtFloorArea.Name = "txtFloorArea"
        Me.txtFloorArea.Size = New System.Drawing.Size(85, 20)
        Me.txtFloorArea.TabIndex = 1
        '
        'lblBenchmarkTypes
        '
        Me.lblBenchmarkTypes.AutoSize = True
        Me.lblBenchmarkTypes.Location = New System.Drawing.Point(3, 343)
        Me.lblBenchmarkTypes.Name = "lblBenchmarkTypes"
        Me.lblBenchmarkTypes.Size = New System.Drawing.Size(142, 13)
        Me.lblBenchmarkTypes.TabIndex = 17
        Me.lblBenchmarkTypes.Text = "Building Benchmark Type(s):"
        '
        'lblBuildingDescription
        '
        Me.lblBuildingDescription.AutoSize = True
        Me.lblBuildingDescription.Location = New System.Drawing.Point(3, 316)
        Me.lblBuildingDescription.Name = "lblBuildingDescription"
        Me.lblBuildingDescription.Size = New System.Drawing.Size(143, 13)
        Me.lblBuildingDescription.TabIndex = 15
        Me.lblBuildingDescription.Text = "Building General Description:"
        '
        'lblConsumption
        '
        Me.lblConsumption.AutoSize = True
        Me.lblConsumption.Location = New System.Drawing.Point(314, 202)
        Me.lblConsumption.Name = "lblConsumption"
        Me.lblConsumption.Size = New System.Drawing.Size(100, 13)
        Me.lblConsumption.TabIndex = 8
        Me.lblConsumption.Text = "Consumption (kWh)"
        '
        'lblFuelName
        '
        Me.lblFuelName.AutoSize = True
        Me.lblFuelName.Location = New System.Drawing.Point(205, 202)
        Me.lblFuelName.Name = "lblFuelName"
        Me.lblFuelName.Size = New System.Drawing.Size(58, 13)
        Me.lblFuelName.TabIndex = 7
        Me.lblFuelName.Text = "Fuel Name"
        '
        'lblFuelUse
        '
        Me.lblFuelUse.AutoSize = True
        Me.lblFuelUse.Location = New System.Drawing.Point(6, 202)
        Me.lblFuelUse.Name = "lblFuelUse"
        Me.lblFuelUse.Size = New System.Drawing.Size(52, 13)
        Me.lblFuelUse.TabIndex = 6
        Me.lblFuelUse.Text = "Fuel Use:"
        '
        'lblSeperable
        '
        Me.lblSeperable.AutoSize = True
        Me.lblSeperable.Location = New System.Drawing.Point(3, 138)
        Me.lblSeperable.Name = "lblSeperable"
        Me.lblSeperable.Size = New System.Drawing.Size(121, 13)
        Me.lblSeperable.TabIndex = 4
        Me.lblSeperable.Text = "Separable Energy Uses:"
        '
        'lblRenewables
        '
        Me.lblRenewables.AutoSize = True
        Me.lblRenewables.Location = New System.Drawing.Point(3, 77)
        Me.lblRenewables.Name = "lblRenewables"
        Me.lblRenewables.Size = New System.Drawing.Size(105, 13)
        Me.lblRenewables.TabIndex = 2
        Me.lblRenewables.Text = "On-site Renewables:"
        '
        'lblFloorArea
        '
        Me.lblFloorArea.AutoSize = True
        Me.lblFloorArea.Location = New System.Drawing.Point(3, 51)
        Me.lblFloorArea.Name = "lblFloorArea"
        Me.lblFloorArea.Size = New System.Drawing.Size(141, 13)
        Me.lblFloorArea.TabIndex = 0
        Me.lblFloorArea.Text = "Total Usable Floor Area (m²):"
        '
        'SummaryInformationEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpSummary)
        Me.Name = "SummaryInformationEntry"
        Me.Size = New System.Drawing.Size(420, 525)
        Me.grpSummary.ResumeLayout(False)
        Me.grpSummary.PerformLayout()
        CType(Me.bsSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpSummary As System.Windows.Forms.GroupBox
    Private WithEvents lblFloorArea As System.Windows.Forms.Label
    Private WithEvents txtFloorArea As System.Windows.Forms.TextBox
    Private WithEvents lblRenewables As System.Windows.Forms.Label
    Private WithEvents txtRenewables As System.Windows.Forms.TextBox
    Private WithEvents lblSeperable As System.Windows.Forms.Label
    Private WithEvents txtSeperable As System.Windows.Forms.TextBox
    Private WithEvents lblFuelUse As System.Windows.Forms.Label
    Private WithEvents lblFuelName As System.Windows.Forms.Label
    Private WithEvents lblConsumption As System.Windows.Forms.Label
    Private WithEvents cmbFuel1 As System.Windows.Forms.ComboBox
    Private WithEvents txtConsumption1 As System.Windows.Forms.TextBox
    Private WithEvents cmbFuel2 As System.Windows.Forms.ComboBox
    Private WithEvents cmbFuel3 As System.Windows.Forms.ComboBox
    Private WithEvents txtConsumption2 As System.Windows.Forms.TextBox
    Private WithEvents txtConsumption3 As System.Windows.Forms.TextBox
    Private WithEvents lblBuildingDescription As System.Windows.Forms.Label
    Private WithEvents txtBuildingDescription As System.Windows.Forms.TextBox
    Private WithEvents lblBenchmarkTypes As System.Windows.Forms.Label
    Private WithEvents txtBenchmarkTypes As System.Windows.Forms.TextBox
    Private WithEvents bsSummary As System.Windows.Forms.BindingSource
    Private WithEvents dtpInspectionDate As System.Windows.Forms.DateTimePicker
    Private WithEvents lblInspectionDate As System.Windows.Forms.Label

End Class
