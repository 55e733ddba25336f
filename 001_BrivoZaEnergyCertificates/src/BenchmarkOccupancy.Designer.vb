<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BenchmarkOccupancy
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
        Me.grpOccupancies = New System.Windows.Forms.GroupBox()
        Me.lblHours = New System.Windows.Forms.Label()
        Me.lblOccupancy = New System.Windows.Forms.Label()
        Me.txtHours = New System.Windows.Forms.TextBox()
        Me.bsBenchmark = New System.Windows.Forms.BindingSource(Me.components)
        Me.cmbOccupancy = New System.Windows.Forms.ComboBox()
        Me.epErrors = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grpOccupancies.SuspendLayout()
        CType(Me.bsBenchmark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpOccupancies
        '
        Me.grpOccupancies.Controls.Add(Me.lblHours)
        Me.grpOccupancies.Controls.Add(Me.lblOccupancy)
        Me.grpOccupancies.Controls.Add(Me.txtHours)
        Me.grpOccupancies.Controls.Add(Me.cmbOccupancy)
        Me.grpOccupancies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOccupancies.Location = New System.Drawing.Point(0, 0)
        Me.grpOccupancies.Name = "grpOccupancies"
        Me.grpOccupancies.Size = New System.Drawing.Size(415, 84)
        Me.grpOccupancies.TabIndex = 1
        Me.grpOccupancies.TabStop = False
        Me.grpOccupancies.Text = "Occupancies"
        '
        'lblHours
        '
        Me.lblHours.AutoSize = True
        Me.lblHours.Location = New System.Drawing.Point(6, 51)
        Me.lblHours.Name = "lblHours"
        Me.lblHours.Size = New System.Drawing.Size(156, 13)
        Me.lblHours.TabIndex = 2
        Me.lblHours.Text = "Total equivalent hours per year:"
        '
        'lblOccupancy
        '
        Me.lblOccupancy.AutoSize = True
        Me.lblOccupancy.Location = New System.Drawing.Point(6, 23)
        Me.lblOccupancy.Name = "lblOccupancy"
        Me.lblOccupancy.Size = New System.Drawing.Size(90, 13)
        Me.lblOccupancy.TabIndex = 2
        Me.lblOccupancy.Text = "Occupancy level:"
        '
        'txtHours
        '
        Me.txtHours.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsBenchmark, "Occupancy", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N0"))
        Me.txtHours.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsBenchmark, "CanEnterTotalHours", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.txtHours.Enabled = False
        Me.txtHours.Location = New System.Drawing.Point(175, 48)
        Me.txtHours.Name = "txtHours"
        Me.txtHours.Size = New System.Drawing.Size(213, 20)
        Me.txtHours.TabIndex = 1
        '
        'bsBenchmark
        '
        Me.bsBenchmark.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark)
        '
        'cmbOccupancy
        '
        Me.cmbOccupancy.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.bsBenchmark, "OccupancyType", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbOccupancy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOccupancy.FormattingEnabled = True
        Me.cmbOccupancy.Location = New System.Drawing.Point(175, 20)
        Me.cmbOccupancy.Name = "cmbOccupancy"
        Me.cmbOccupancy.Size = New System.Drawing.Size(213, 21)
        Me.cmbOccupancy.TabIndex = 0
        '
        'epErrors
        '
        Me.epErrors.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epErrors.ContainerControl = Me
        Me.epErrors.DataSource = Me.bsBenchmark
        '
        'BenchmarkOccupancy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpOccupancies)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BenchmarkOccupancy"
        Me.Size = New System.Drawing.Size(415, 84)
        Me.grpOccupancies.ResumeLayout(False)
        Me.grpOccupancies.PerformLayout()
        CType(Me.bsBenchmark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpOccupancies As System.Windows.Forms.GroupBox
    Private WithEvents lblOccupancy As System.Windows.Forms.Label
    Private WithEvents lblHours As System.Windows.Forms.Label
    Private WithEvents cmbOccupancy As System.Windows.Forms.ComboBox
    Private WithEvents txtHours As System.Windows.Forms.TextBox
    Private WithEvents bsBenchmark As System.Windows.Forms.BindingSource
    Private WithEvents epErrors As System.Windows.Forms.ErrorProvider

End Class
