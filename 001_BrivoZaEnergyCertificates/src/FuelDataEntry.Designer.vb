<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FuelDataEntry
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
    Me.chkIsEstimate = New System.Windows.Forms.CheckBox()
    Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
    Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
    Me.txtConsumption = New System.Windows.Forms.TextBox()
    Me.chkHasFuel = New System.Windows.Forms.CheckBox()
    Me.epFuelErrors = New System.Windows.Forms.ErrorProvider(Me.components)
    Me.txtCustomFuelName = New System.Windows.Forms.TextBox()
    Me.bsFuel = New System.Windows.Forms.BindingSource(Me.components)
    CType(Me.epFuelErrors, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.bsFuel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'chkIsEstimate
    '
    Me.chkIsEstimate.AutoSize = True
    Me.chkIsEstimate.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.bsFuel, "IsEstimated", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    Me.chkIsEstimate.Enabled = False
    Me.epFuelErrors.SetIconPadding(Me.chkIsEstimate, 15)
    Me.chkIsEstimate.Location = New System.Drawing.Point(381, 3)
    Me.chkIsEstimate.Name = "chkIsEstimate"
    Me.chkIsEstimate.Size = New System.Drawing.Size(15, 14)
    Me.chkIsEstimate.TabIndex = 18
    Me.chkIsEstimate.UseVisualStyleBackColor = True
    '
    'dtpEndDate
    '
    Me.dtpEndDate.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.bsFuel, "PeriodEndDisplay", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    Me.dtpEndDate.Enabled = False
    Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtpEndDate.Location = New System.Drawing.Point(282, 0)
    Me.dtpEndDate.Name = "dtpEndDate"
    Me.dtpEndDate.Size = New System.Drawing.Size(85, 20)
    Me.dtpEndDate.TabIndex = 17
    '
    'dtpStartDate
    '
    Me.dtpStartDate.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.bsFuel, "PeriodStart", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    Me.dtpStartDate.Enabled = False
    Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtpStartDate.Location = New System.Drawing.Point(194, 0)
    Me.dtpStartDate.Name = "dtpStartDate"
    Me.dtpStartDate.Size = New System.Drawing.Size(85, 20)
    Me.dtpStartDate.TabIndex = 16
    '
    'txtConsumption
    '
    Me.txtConsumption.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsFuel, "Consumption", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N2"))
    Me.txtConsumption.Enabled = False
    Me.txtConsumption.Location = New System.Drawing.Point(115, 0)
    Me.txtConsumption.Name = "txtConsumption"
    Me.txtConsumption.Size = New System.Drawing.Size(76, 20)
    Me.txtConsumption.TabIndex = 15
    '
    'chkHasFuel
    '
    Me.chkHasFuel.AutoSize = True
    Me.chkHasFuel.Location = New System.Drawing.Point(0, 2)
    Me.chkHasFuel.Name = "chkHasFuel"
    Me.chkHasFuel.Size = New System.Drawing.Size(75, 17)
    Me.chkHasFuel.TabIndex = 14
    Me.chkHasFuel.Text = "Fuel name"
    '
    'epFuelErrors
    '
    Me.epFuelErrors.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
    Me.epFuelErrors.ContainerControl = Me
    '
    'txtCustomFuelName
    '
    Me.txtCustomFuelName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsFuel, "CustomName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
    Me.txtCustomFuelName.Location = New System.Drawing.Point(18, 0)
    Me.txtCustomFuelName.Name = "txtCustomFuelName"
    Me.txtCustomFuelName.Size = New System.Drawing.Size(91, 20)
    Me.txtCustomFuelName.TabIndex = 19
    Me.txtCustomFuelName.Visible = False
    '
    'bsFuel
    '
    Me.bsFuel.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.DECs.FuelData)
    '
    'FuelDataEntry
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.txtCustomFuelName)
    Me.Controls.Add(Me.chkIsEstimate)
    Me.Controls.Add(Me.dtpEndDate)
    Me.Controls.Add(Me.dtpStartDate)
    Me.Controls.Add(Me.txtConsumption)
    Me.Controls.Add(Me.chkHasFuel)
    Me.Margin = New System.Windows.Forms.Padding(0)
    Me.Name = "FuelDataEntry"
    Me.Size = New System.Drawing.Size(431, 21)
    CType(Me.epFuelErrors, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.bsFuel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Private WithEvents chkHasFuel As System.Windows.Forms.CheckBox
  Private WithEvents txtConsumption As System.Windows.Forms.TextBox
  Private WithEvents dtpStartDate As System.Windows.Forms.DateTimePicker
  Private WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
  Private WithEvents chkIsEstimate As System.Windows.Forms.CheckBox
  Private WithEvents bsFuel As System.Windows.Forms.BindingSource
  Private WithEvents epFuelErrors As System.Windows.Forms.ErrorProvider
  Private WithEvents txtCustomFuelName As System.Windows.Forms.TextBox

End Class
