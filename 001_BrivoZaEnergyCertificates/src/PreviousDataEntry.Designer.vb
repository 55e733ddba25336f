<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviousDataEntry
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
        Dim PreviousCertificateData5 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.PreviousCertificateData = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.PreviousCertificateData()
        Dim PreviousCertificateData6 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.PreviousCertificateData = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.PreviousCertificateData()
        Me.grpEPC = New System.Windows.Forms.GroupBox()
        Me.chkAssetOnly = New System.Windows.Forms.CheckBox()
        Me.bsPreviousData = New System.Windows.Forms.BindingSource(Me.components)
        Me.chkValidEPC = New System.Windows.Forms.CheckBox()
        Me.txtAssetRating = New System.Windows.Forms.TextBox()
        Me.lblAssetRating = New System.Windows.Forms.Label()
        Me.epPreviousDataErrors = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ucPrevious2 = New BrivoZa.EnergyCertificates.PreviousCertificateControl()
        Me.ucPrevious1 = New BrivoZa.EnergyCertificates.PreviousCertificateControl()
        Me.grpEPC.SuspendLayout()
        CType(Me.bsPreviousData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epPreviousDataErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpEPC
        '
        Me.grpEPC.Controls.Add(Me.chkAssetOnly)
        Me.grpEPC.Controls.Add(Me.chkValidEPC)
        Me.grpEPC.Controls.Add(Me.txtAssetRating)
        Me.grpEPC.Controls.Add(Me.lblAssetRating)
        Me.grpEPC.Location = New System.Drawing.Point(0, 337)
        Me.grpEPC.Name = "grpEPC"
        Me.grpEPC.Size = New System.Drawing.Size(440, 81)
        Me.grpEPC.TabIndex = 2
        Me.grpEPC.TabStop = False
        Me.grpEPC.Text = "EPC Information"
        '
        'chkAssetOnly
        '
        Me.chkAssetOnly.AutoSize = True
        Me.chkAssetOnly.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousData, "HasEPC", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.chkAssetOnly.Location = New System.Drawing.Point(230, 46)
        Me.chkAssetOnly.Name = "chkAssetOnly"
        Me.chkAssetOnly.Size = New System.Drawing.Size(156, 17)
        Me.chkAssetOnly.TabIndex = 3
        Me.chkAssetOnly.Text = "Produce an asset only DEC"
        Me.chkAssetOnly.UseVisualStyleBackColor = True
        '
        'bsPreviousData
        '
        Me.bsPreviousData.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.DECs.PreviousData)
        '
        'chkValidEPC
        '
        Me.chkValidEPC.AutoSize = True
        Me.chkValidEPC.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.bsPreviousData, "HasEPC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkValidEPC.Location = New System.Drawing.Point(9, 19)
        Me.chkValidEPC.Name = "chkValidEPC"
        Me.chkValidEPC.Size = New System.Drawing.Size(143, 17)
        Me.chkValidEPC.TabIndex = 0
        Me.chkValidEPC.Text = "This site has a valid EPC"
        Me.chkValidEPC.UseVisualStyleBackColor = True
        '
        'txtAssetRating
        '
        Me.txtAssetRating.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsPreviousData, "AssetRating", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "N0"))
        Me.txtAssetRating.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousData, "HasEPC", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.txtAssetRating.Location = New System.Drawing.Point(101, 44)
        Me.txtAssetRating.Name = "txtAssetRating"
        Me.txtAssetRating.Size = New System.Drawing.Size(82, 20)
        Me.txtAssetRating.TabIndex = 2
        '
        'lblAssetRating
        '
        Me.lblAssetRating.AutoSize = True
        Me.lblAssetRating.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsPreviousData, "HasEPC", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.lblAssetRating.Location = New System.Drawing.Point(6, 47)
        Me.lblAssetRating.Name = "lblAssetRating"
        Me.lblAssetRating.Size = New System.Drawing.Size(70, 13)
        Me.lblAssetRating.TabIndex = 1
        Me.lblAssetRating.Text = "Asset Rating:"
        '
        'epPreviousDataErrors
        '
        Me.epPreviousDataErrors.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epPreviousDataErrors.ContainerControl = Me
        Me.epPreviousDataErrors.DataSource = Me.bsPreviousData
        '
        'ucPrevious2
        '
        Me.ucPrevious2.Caption = "Previous Certificate 2"
        Me.ucPrevious2.Location = New System.Drawing.Point(0, 168)
        Me.ucPrevious2.Name = "ucPrevious2"
        PreviousCertificateData5.HasCertificate = False
        PreviousCertificateData5.LZCSavings = 0.0R
        PreviousCertificateData5.NominatedDate = New Date(CType(0, Long))
        PreviousCertificateData5.OperationalRating = 0
        PreviousCertificateData5.TotalCO2Electrical = 0.0R
        PreviousCertificateData5.TotalCO2Heating = 0.0R
        Me.ucPrevious2.PreviousCertificate = PreviousCertificateData5
        Me.ucPrevious2.Size = New System.Drawing.Size(440, 163)
        Me.ucPrevious2.TabIndex = 1
        '
        'ucPrevious1
        '
        Me.ucPrevious1.Caption = "Previous Certificate 1"
        Me.ucPrevious1.Location = New System.Drawing.Point(0, 0)
        Me.ucPrevious1.Name = "ucPrevious1"
        PreviousCertificateData6.HasCertificate = False
        PreviousCertificateData6.LZCSavings = 0.0R
        PreviousCertificateData6.NominatedDate = New Date(CType(0, Long))
        PreviousCertificateData6.OperationalRating = 0
        PreviousCertificateData6.TotalCO2Electrical = 0.0R
        PreviousCertificateData6.TotalCO2Heating = 0.0R
        Me.ucPrevious1.PreviousCertificate = PreviousCertificateData6
        Me.ucPrevious1.Size = New System.Drawing.Size(440, 162)
        Me.ucPrevious1.TabIndex = 0
        '
        'PreviousDataEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ucPrevious2)
        Me.Controls.Add(Me.ucPrevious1)
        Me.Controls.Add(Me.grpEPC)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "PreviousDataEntry"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.grpEPC.ResumeLayout(False)
        Me.grpEPC.PerformLayout()
        CType(Me.bsPreviousData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epPreviousDataErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ucPrevious1 As PreviousCertificateControl
    Private WithEvents ucPrevious2 As PreviousCertificateControl
    Private WithEvents grpEPC As System.Windows.Forms.GroupBox
    Private WithEvents lblAssetRating As System.Windows.Forms.Label
    Private WithEvents txtAssetRating As System.Windows.Forms.TextBox
    Private WithEvents bsPreviousData As System.Windows.Forms.BindingSource
    Private WithEvents chkValidEPC As System.Windows.Forms.CheckBox
    Private WithEvents epPreviousDataErrors As System.Windows.Forms.ErrorProvider
    Private WithEvents chkAssetOnly As System.Windows.Forms.CheckBox

End Class
