<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviousCertificateControl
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
        Me.grpPreviousCertificate1 = New System.Windows.Forms.GroupBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSelect = New System.Windows.Forms.Button
        Me.lblHeading = New System.Windows.Forms.Label
        Me.bsPreviousCertificate1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblLZCSavings = New System.Windows.Forms.Label
        Me.lblHeating = New System.Windows.Forms.Label
        Me.lblTotalElectrical = New System.Windows.Forms.Label
        Me.txtLZCSavings = New System.Windows.Forms.TextBox
        Me.txtElectricity = New System.Windows.Forms.TextBox
        Me.txtCoal = New System.Windows.Forms.TextBox
        Me.dtpNominatedDate = New System.Windows.Forms.DateTimePicker
        Me.lblPreviousOR = New System.Windows.Forms.Label
        Me.lblNominatedDate = New System.Windows.Forms.Label
        Me.txtPreviousRating = New System.Windows.Forms.TextBox
        Me.chkHasPrevious = New System.Windows.Forms.CheckBox
        Me.epPreviousCertificate1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnLoadFromSummary = New System.Windows.Forms.Button
        Me.grpPreviousCertificate1.SuspendLayout()
        DirectCast(Me.bsPreviousCertificate1, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.epPreviousCertificate1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpPreviousCertificate1
        '
        Me.grpPreviousCertificate1.Controls.Add(Me.btnLoadFromSummary)
        Me.grpPreviousCertificate1.Controls.Add(Me.btnClear)
        Me.grpPreviousCertificate1.Controls.Add(Me.btnSelect)
        Me.grpPreviousCertificate1.Controls.Add(Me.lblHeading)
        Me.grpPreviousCertificate1.Controls.Add(Me.lblLZCSavings)
        Me.grpPreviousCertificate1.Controls.Add(Me.lblHeating)
        Me.grpPreviousCertificate1.Controls.Add(Me.lblTotalElectrical)
        Me.grpPreviousCertificate1.Controls.Add(Me.txtLZCSavings)
        Me.grpPreviousCertificate1.Controls.Add(Me.txtElectricity)
        Me.grpPreviousCertificate1.Controls.Add(Me.txtCoal)
        Me.grpPreviousCertificate1.Controls.Add(Me.dtpNominatedDate)
        Me.grpPreviousCertificate1.Controls.Add(Me.lblPreviousOR)
        Me.grpPreviousCertificate1.Controls.Add(Me.lblNominatedDate)
        Me.grpPreviousCertificate1.Controls.Add(Me.txtPreviousRating)
        Me.grpPreviousCertificate1.Controls.Add(Me.chkHasPrevious)
        Me.grpPreviousCertificate1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpPreviousCertificate1.Location = New System.Drawing.Point(0, 0)
        Me.grpPreviousCertificate1.Margin = New System.Windows.Forms.Padding(0)
        Me.grpPreviousCertificate1.Name = "grpPreviousCertificate1"
        Me.grpPreviousCertificate1.Size = New System.Drawing.Size(415, 163)
        Me.grpPreviousCertificate1.TabIndex = 0
        Me.grpPreviousCertificate1.TabStop = False
        Me.grpPreviousCertificate1.Text = "Previous Certificate 1"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(229, 130)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(159, 23)
        Me.btnClear.TabIndex = 29
        Me.btnClear.Text = "Clear Details"
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(229, 80)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(159, 23)
        Me.btnSelect.TabIndex = 28
        Me.btnSelect.Text = "Select Previous Certificate"
        '
        'lblHeading
        '
        Me.lblHeading.AutoSize = True
        Me.lblHeading.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousCertificate1, "HasCertificate", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblHeading.Location = New System.Drawing.Point(6, 56)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Size = New System.Drawing.Size(185, 13)
        Me.lblHeading.TabIndex = 5
        Me.lblHeading.Text = "Previous CO2 Emissions (TCO2/Year)"
        '
        'bsPreviousCertificate1
        '
        Me.bsPreviousCertificate1.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.DECs.PreviousCertificateData)
        '
        'lblLZCSavings
        '
        Me.lblLZCSavings.AutoSize = True
        Me.lblLZCSavings.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousCertificate1, "HasCertificate", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblLZCSavings.Location = New System.Drawing.Point(6, 135)
        Me.lblLZCSavings.Name = "lblLZCSavings"
        Me.lblLZCSavings.Size = New System.Drawing.Size(99, 13)
        Me.lblLZCSavings.TabIndex = 26
        Me.lblLZCSavings.Text = "LZC/OSR Savings:"
        '
        'lblHeating
        '
        Me.lblHeating.AutoSize = True
        Me.lblHeating.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousCertificate1, "HasCertificate", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblHeating.Location = New System.Drawing.Point(6, 109)
        Me.lblHeating.Name = "lblHeating"
        Me.lblHeating.Size = New System.Drawing.Size(47, 13)
        Me.lblHeating.TabIndex = 16
        Me.lblHeating.Text = "Heating:"
        '
        'lblTotalElectrical
        '
        Me.lblTotalElectrical.AutoSize = True
        Me.lblTotalElectrical.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousCertificate1, "HasCertificate", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblTotalElectrical.Location = New System.Drawing.Point(6, 83)
        Me.lblTotalElectrical.Name = "lblTotalElectrical"
        Me.lblTotalElectrical.Size = New System.Drawing.Size(53, 13)
        Me.lblTotalElectrical.TabIndex = 6
        Me.lblTotalElectrical.Text = "Electrical:"
        '
        'txtLZCSavings
        '
        Me.txtLZCSavings.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsPreviousCertificate1, "LZCSavings", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N1"))
        Me.txtLZCSavings.Enabled = False
        Me.txtLZCSavings.Location = New System.Drawing.Point(121, 132)
        Me.txtLZCSavings.Name = "txtLZCSavings"
        Me.txtLZCSavings.Size = New System.Drawing.Size(85, 20)
        Me.txtLZCSavings.TabIndex = 27
        Me.txtLZCSavings.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtElectricity
        '
        Me.txtElectricity.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsPreviousCertificate1, "TotalCO2Electrical", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N1"))
        Me.txtElectricity.Enabled = False
        Me.txtElectricity.Location = New System.Drawing.Point(121, 80)
        Me.txtElectricity.Name = "txtElectricity"
        Me.txtElectricity.Size = New System.Drawing.Size(85, 20)
        Me.txtElectricity.TabIndex = 7
        Me.txtElectricity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCoal
        '
        Me.txtCoal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsPreviousCertificate1, "TotalCO2Heating", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N1"))
        Me.txtCoal.Enabled = False
        Me.txtCoal.Location = New System.Drawing.Point(121, 106)
        Me.txtCoal.Name = "txtCoal"
        Me.txtCoal.Size = New System.Drawing.Size(85, 20)
        Me.txtCoal.TabIndex = 17
        Me.txtCoal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dtpNominatedDate
        '
        Me.dtpNominatedDate.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.bsPreviousCertificate1, "NominatedDate", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.dtpNominatedDate.Enabled = False
        Me.dtpNominatedDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpNominatedDate.Location = New System.Drawing.Point(306, 19)
        Me.dtpNominatedDate.Name = "dtpNominatedDate"
        Me.dtpNominatedDate.Size = New System.Drawing.Size(82, 20)
        Me.dtpNominatedDate.TabIndex = 4
        '
        'lblPreviousOR
        '
        Me.lblPreviousOR.AutoSize = True
        Me.lblPreviousOR.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousCertificate1, "HasCertificate", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblPreviousOR.Location = New System.Drawing.Point(27, 22)
        Me.lblPreviousOR.Name = "lblPreviousOR"
        Me.lblPreviousOR.Size = New System.Drawing.Size(70, 13)
        Me.lblPreviousOR.TabIndex = 1
        Me.lblPreviousOR.Text = "Previous OR:"
        '
        'lblNominatedDate
        '
        Me.lblNominatedDate.AutoSize = True
        Me.lblNominatedDate.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousCertificate1, "HasCertificate", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblNominatedDate.Location = New System.Drawing.Point(226, 22)
        Me.lblNominatedDate.Name = "lblNominatedDate"
        Me.lblNominatedDate.Size = New System.Drawing.Size(33, 13)
        Me.lblNominatedDate.TabIndex = 3
        Me.lblNominatedDate.Text = "Date:"
        '
        'txtPreviousRating
        '
        Me.txtPreviousRating.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsPreviousCertificate1, "OperationalRating", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N0"))
        Me.txtPreviousRating.Enabled = False
        Me.txtPreviousRating.Location = New System.Drawing.Point(121, 19)
        Me.txtPreviousRating.Name = "txtPreviousRating"
        Me.txtPreviousRating.Size = New System.Drawing.Size(85, 20)
        Me.txtPreviousRating.TabIndex = 2
        Me.txtPreviousRating.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkHasPrevious
        '
        Me.chkHasPrevious.AutoSize = True
        Me.chkHasPrevious.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.bsPreviousCertificate1, "HasCertificate", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkHasPrevious.Enabled = False
        Me.chkHasPrevious.Location = New System.Drawing.Point(6, 22)
        Me.chkHasPrevious.Name = "chkHasPrevious"
        Me.chkHasPrevious.Size = New System.Drawing.Size(15, 14)
        Me.chkHasPrevious.TabIndex = 0
        '
        'epPreviousCertificate1
        '
        Me.epPreviousCertificate1.ContainerControl = Me
        Me.epPreviousCertificate1.DataSource = Me.bsPreviousCertificate1
        '
        'btnLoadFromSummary
        '
        Me.btnLoadFromSummary.Location = New System.Drawing.Point(229, 105)
        Me.btnLoadFromSummary.Name = "btnLoadFromSummary"
        Me.btnLoadFromSummary.Size = New System.Drawing.Size(159, 23)
        Me.btnLoadFromSummary.TabIndex = 30
        Me.btnLoadFromSummary.Text = "Load From Summary File"
        '
        'PreviousCertificateControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpPreviousCertificate1)
        Me.Name = "PreviousCertificateControl"
        Me.Size = New System.Drawing.Size(415, 163)
        Me.grpPreviousCertificate1.ResumeLayout(False)
        Me.grpPreviousCertificate1.PerformLayout()
        DirectCast(Me.bsPreviousCertificate1, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.epPreviousCertificate1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpPreviousCertificate1 As System.Windows.Forms.GroupBox
    Private WithEvents lblHeading As System.Windows.Forms.Label
    Private WithEvents lblLZCSavings As System.Windows.Forms.Label
    Private WithEvents lblHeating As System.Windows.Forms.Label
    Private WithEvents lblTotalElectrical As System.Windows.Forms.Label
    Private WithEvents txtLZCSavings As System.Windows.Forms.TextBox
    Private WithEvents txtElectricity As System.Windows.Forms.TextBox
    Private WithEvents txtCoal As System.Windows.Forms.TextBox
    Private WithEvents dtpNominatedDate As System.Windows.Forms.DateTimePicker
    Private WithEvents lblPreviousOR As System.Windows.Forms.Label
    Private WithEvents lblNominatedDate As System.Windows.Forms.Label
    Private WithEvents txtPreviousRating As System.Windows.Forms.TextBox
    Private WithEvents chkHasPrevious As System.Windows.Forms.CheckBox
    Private WithEvents bsPreviousCertificate1 As System.Windows.Forms.BindingSource
    Private WithEvents epPreviousCertificate1 As System.Windows.Forms.ErrorProvider
    Private WithEvents btnSelect As System.Windows.Forms.Button
    Private WithEvents btnClear As System.Windows.Forms.Button
    Private WithEvents btnLoadFromSummary As System.Windows.Forms.Button

End Class
