<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BenchmarkFloorArea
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
        Me.grpFloorArea = New System.Windows.Forms.GroupBox()
        Me.lblTotalFloorArea = New System.Windows.Forms.Label()
        Me.lblFloorArea = New System.Windows.Forms.Label()
        Me.lblMetric = New System.Windows.Forms.Label()
        Me.txtTotalFloorArea = New System.Windows.Forms.TextBox()
        Me.txtFloorArea = New System.Windows.Forms.TextBox()
        Me.cmbAreaMetric = New System.Windows.Forms.ComboBox()
        Me.epFloorAreaErrors = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.bsBenchmark = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpFloorArea.SuspendLayout()
        CType(Me.epFloorAreaErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsBenchmark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpFloorArea
        '
        Me.grpFloorArea.Controls.Add(Me.lblTotalFloorArea)
        Me.grpFloorArea.Controls.Add(Me.lblFloorArea)
        Me.grpFloorArea.Controls.Add(Me.lblMetric)
        Me.grpFloorArea.Controls.Add(Me.txtTotalFloorArea)
        Me.grpFloorArea.Controls.Add(Me.txtFloorArea)
        Me.grpFloorArea.Controls.Add(Me.cmbAreaMetric)
        Me.grpFloorArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpFloorArea.Location = New System.Drawing.Point(0, 0)
        Me.grpFloorArea.Name = "grpFloorArea"
        Me.grpFloorArea.Size = New System.Drawing.Size(415, 98)
        Me.grpFloorArea.TabIndex = 0
        Me.grpFloorArea.TabStop = False
        Me.grpFloorArea.Text = "Floor Area"
        '
        'lblTotalFloorArea
        '
        Me.lblTotalFloorArea.AutoSize = True
        Me.lblTotalFloorArea.Location = New System.Drawing.Point(6, 71)
        Me.lblTotalFloorArea.Name = "lblTotalFloorArea"
        Me.lblTotalFloorArea.Size = New System.Drawing.Size(141, 13)
        Me.lblTotalFloorArea.TabIndex = 4
        Me.lblTotalFloorArea.Text = "Total Usable Floor Area (m²):"
        '
        'lblFloorArea
        '
        Me.lblFloorArea.AutoSize = True
        Me.lblFloorArea.Location = New System.Drawing.Point(6, 47)
        Me.lblFloorArea.Name = "lblFloorArea"
        Me.lblFloorArea.Size = New System.Drawing.Size(77, 13)
        Me.lblFloorArea.TabIndex = 2
        Me.lblFloorArea.Text = "Floor area (m²):"
        '
        'lblMetric
        '
        Me.lblMetric.AutoSize = True
        Me.lblMetric.Location = New System.Drawing.Point(6, 22)
        Me.lblMetric.Name = "lblMetric"
        Me.lblMetric.Size = New System.Drawing.Size(63, 13)
        Me.lblMetric.TabIndex = 0
        Me.lblMetric.Text = "Area metric:"
        '
        'txtTotalFloorArea
        '
        Me.txtTotalFloorArea.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsBenchmark, "TotalUsableFloorArea", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N2"))
        Me.txtTotalFloorArea.Location = New System.Drawing.Point(164, 68)
        Me.txtTotalFloorArea.Name = "txtTotalFloorArea"
        Me.txtTotalFloorArea.ReadOnly = True
        Me.txtTotalFloorArea.Size = New System.Drawing.Size(93, 20)
        Me.txtTotalFloorArea.TabIndex = 5
        '
        'txtFloorArea
        '
        Me.txtFloorArea.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsBenchmark, "FloorArea", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N2"))
        Me.txtFloorArea.Location = New System.Drawing.Point(164, 44)
        Me.txtFloorArea.Name = "txtFloorArea"
        Me.txtFloorArea.Size = New System.Drawing.Size(93, 20)
        Me.txtFloorArea.TabIndex = 3
        '
        'cmbAreaMetric
        '
        Me.cmbAreaMetric.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.bsBenchmark, "AreaMetric", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbAreaMetric.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAreaMetric.FormattingEnabled = True
        Me.cmbAreaMetric.Location = New System.Drawing.Point(75, 19)
        Me.cmbAreaMetric.Name = "cmbAreaMetric"
        Me.cmbAreaMetric.Size = New System.Drawing.Size(318, 21)
        Me.cmbAreaMetric.TabIndex = 1
        '
        'epFloorAreaErrors
        '
        Me.epFloorAreaErrors.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epFloorAreaErrors.ContainerControl = Me
        Me.epFloorAreaErrors.DataSource = Me.bsBenchmark
        '
        'bsBenchmark
        '
        Me.bsBenchmark.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark)
        '
        'BenchmarkFloorArea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpFloorArea)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BenchmarkFloorArea"
        Me.Size = New System.Drawing.Size(415, 98)
        Me.grpFloorArea.ResumeLayout(False)
        Me.grpFloorArea.PerformLayout()
        CType(Me.epFloorAreaErrors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsBenchmark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpFloorArea As System.Windows.Forms.GroupBox
    Private WithEvents lblMetric As System.Windows.Forms.Label
    Private WithEvents cmbAreaMetric As System.Windows.Forms.ComboBox
    Private WithEvents bsBenchmark As System.Windows.Forms.BindingSource
    Private WithEvents lblFloorArea As System.Windows.Forms.Label
    Private WithEvents lblTotalFloorArea As System.Windows.Forms.Label
    Private WithEvents txtFloorArea As System.Windows.Forms.TextBox
    Private WithEvents txtTotalFloorArea As System.Windows.Forms.TextBox
    Private WithEvents epFloorAreaErrors As System.Windows.Forms.ErrorProvider

End Class
