<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvisorySiteDetails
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
        Me.grpSiteDetails = New System.Windows.Forms.GroupBox()
        Me.txtPropertyReferenceNumber = New System.Windows.Forms.TextBox()
        Me.bsSite = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnCheckAddress = New System.Windows.Forms.Button()
        Me.txtOccupier = New System.Windows.Forms.TextBox()
        Me.txtPostcode = New System.Windows.Forms.TextBox()
        Me.txtAddress4 = New System.Windows.Forms.TextBox()
        Me.lblOccupier = New System.Windows.Forms.Label()
        Me.txtAddress3 = New System.Windows.Forms.TextBox()
        Me.lblUPRN = New System.Windows.Forms.Label()
        Me.txtAddress2 = New System.Windows.Forms.TextBox()
        Me.lblPostcode = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtAddress1 = New System.Windows.Forms.TextBox()
        Me.lblAddress4 = New System.Windows.Forms.Label()
        Me.lblAddress3 = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblAddress2 = New System.Windows.Forms.Label()
        Me.lblAddress1 = New System.Windows.Forms.Label()
        Me.epSiteErrors = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grpInternalEnvironment = New System.Windows.Forms.GroupBox()
        Me.txtInternalOther = New System.Windows.Forms.TextBox()
        Me.cmbHVAC = New System.Windows.Forms.ComboBox()
        Me.cmbInternalEnvironment = New System.Windows.Forms.ComboBox()
        Me.lblInternalOther = New System.Windows.Forms.Label()
        Me.lblHVAC = New System.Windows.Forms.Label()
        Me.lblInternalEnvironment = New System.Windows.Forms.Label()
        Me.grpSiteDetails.SuspendLayout()
        CType(Me.bsSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epSiteErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInternalEnvironment.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSiteDetails
        '
        Me.grpSiteDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSiteDetails.Controls.Add(Me.txtPropertyReferenceNumber)
        Me.grpSiteDetails.Controls.Add(Me.btnCheckAddress)
        Me.grpSiteDetails.Controls.Add(Me.txtOccupier)
        Me.grpSiteDetails.Controls.Add(Me.txtPostcode)
        Me.grpSiteDetails.Controls.Add(Me.txtAddress4)
        Me.grpSiteDetails.Controls.Add(Me.lblOccupier)
        Me.grpSiteDetails.Controls.Add(Me.txtAddress3)
        Me.grpSiteDetails.Controls.Add(Me.lblUPRN)
        Me.grpSiteDetails.Controls.Add(Me.txtAddress2)
        Me.grpSiteDetails.Controls.Add(Me.lblPostcode)
        Me.grpSiteDetails.Controls.Add(Me.txtName)
        Me.grpSiteDetails.Controls.Add(Me.txtAddress1)
        Me.grpSiteDetails.Controls.Add(Me.lblAddress4)
        Me.grpSiteDetails.Controls.Add(Me.lblAddress3)
        Me.grpSiteDetails.Controls.Add(Me.lblName)
        Me.grpSiteDetails.Controls.Add(Me.lblAddress2)
        Me.grpSiteDetails.Controls.Add(Me.lblAddress1)
        Me.grpSiteDetails.Location = New System.Drawing.Point(0, 0)
        Me.grpSiteDetails.Name = "grpSiteDetails"
        Me.grpSiteDetails.Size = New System.Drawing.Size(415, 240)
        Me.grpSiteDetails.TabIndex = 0
        Me.grpSiteDetails.TabStop = False
        Me.grpSiteDetails.Text = "Site Details"
        '
        'txtPropertyReferenceNumber
        '
        Me.txtPropertyReferenceNumber.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSite, "PropertyReferenceNumber", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtPropertyReferenceNumber.Location = New System.Drawing.Point(154, 175)
        Me.txtPropertyReferenceNumber.Name = "txtPropertyReferenceNumber"
        Me.txtPropertyReferenceNumber.Size = New System.Drawing.Size(175, 20)
        Me.txtPropertyReferenceNumber.TabIndex = 13
        '
        'bsSite
        '
        Me.bsSite.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports.ReportSite)
        '
        'btnCheckAddress
        '
        Me.btnCheckAddress.Location = New System.Drawing.Point(354, 173)
        Me.btnCheckAddress.Name = "btnCheckAddress"
        Me.btnCheckAddress.Size = New System.Drawing.Size(55, 23)
        Me.btnCheckAddress.TabIndex = 17
        Me.btnCheckAddress.Text = "Check"
        Me.btnCheckAddress.UseVisualStyleBackColor = True
        '
        'txtOccupier
        '
        Me.txtOccupier.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSite, "Occupier", True))
        Me.txtOccupier.Location = New System.Drawing.Point(154, 201)
        Me.txtOccupier.Name = "txtOccupier"
        Me.txtOccupier.Size = New System.Drawing.Size(255, 20)
        Me.txtOccupier.TabIndex = 15
        '
        'txtPostcode
        '
        Me.txtPostcode.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSite, "Postcode", True))
        Me.txtPostcode.Location = New System.Drawing.Point(154, 149)
        Me.txtPostcode.Name = "txtPostcode"
        Me.txtPostcode.Size = New System.Drawing.Size(255, 20)
        Me.txtPostcode.TabIndex = 11
        '
        'txtAddress4
        '
        Me.txtAddress4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSite, "Address4", True))
        Me.txtAddress4.Location = New System.Drawing.Point(154, 123)
        Me.txtAddress4.Name = "txtAddress4"
        Me.txtAddress4.Size = New System.Drawing.Size(255, 20)
        Me.txtAddress4.TabIndex = 9
        '
        'lblOccupier
        '
        Me.lblOccupier.AutoSize = True
        Me.lblOccupier.Location = New System.Drawing.Point(6, 204)
        Me.lblOccupier.Name = "lblOccupier"
        Me.lblOccupier.Size = New System.Drawing.Size(53, 13)
        Me.lblOccupier.TabIndex = 14
        Me.lblOccupier.Text = "Occupier:"
        '
        'txtAddress3
        '
        Me.txtAddress3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSite, "Address3", True))
        Me.txtAddress3.Location = New System.Drawing.Point(154, 97)
        Me.txtAddress3.Name = "txtAddress3"
        Me.txtAddress3.Size = New System.Drawing.Size(255, 20)
        Me.txtAddress3.TabIndex = 7
        '
        'lblUPRN
        '
        Me.lblUPRN.AutoSize = True
        Me.lblUPRN.Location = New System.Drawing.Point(6, 178)
        Me.lblUPRN.Name = "lblUPRN"
        Me.lblUPRN.Size = New System.Drawing.Size(142, 13)
        Me.lblUPRN.TabIndex = 12
        Me.lblUPRN.Text = "Property Reference Number:"
        '
        'txtAddress2
        '
        Me.txtAddress2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSite, "Address2", True))
        Me.txtAddress2.Location = New System.Drawing.Point(154, 71)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(255, 20)
        Me.txtAddress2.TabIndex = 5
        '
        'lblPostcode
        '
        Me.lblPostcode.AutoSize = True
        Me.lblPostcode.Location = New System.Drawing.Point(6, 152)
        Me.lblPostcode.Name = "lblPostcode"
        Me.lblPostcode.Size = New System.Drawing.Size(55, 13)
        Me.lblPostcode.TabIndex = 10
        Me.lblPostcode.Text = "Postcode:"
        '
        'txtName
        '
        Me.txtName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSite, "Name", True))
        Me.txtName.Location = New System.Drawing.Point(154, 19)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(255, 20)
        Me.txtName.TabIndex = 1
        '
        'txtAddress1
        '
        Me.txtAddress1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsSite, "Address1", True))
        Me.txtAddress1.Location = New System.Drawing.Point(154, 45)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(255, 20)
        Me.txtAddress1.TabIndex = 3
        '
        'lblAddress4
        '
        Me.lblAddress4.AutoSize = True
        Me.lblAddress4.Location = New System.Drawing.Point(6, 126)
        Me.lblAddress4.Name = "lblAddress4"
        Me.lblAddress4.Size = New System.Drawing.Size(61, 13)
        Me.lblAddress4.TabIndex = 8
        Me.lblAddress4.Text = "Post Town:"
        '
        'lblAddress3
        '
        Me.lblAddress3.AutoSize = True
        Me.lblAddress3.Location = New System.Drawing.Point(6, 100)
        Me.lblAddress3.Name = "lblAddress3"
        Me.lblAddress3.Size = New System.Drawing.Size(86, 13)
        Me.lblAddress3.TabIndex = 6
        Me.lblAddress3.Text = "Address (Line 4):"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(6, 22)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(116, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Building Name (Line 1):"
        '
        'lblAddress2
        '
        Me.lblAddress2.AutoSize = True
        Me.lblAddress2.Location = New System.Drawing.Point(6, 74)
        Me.lblAddress2.Name = "lblAddress2"
        Me.lblAddress2.Size = New System.Drawing.Size(86, 13)
        Me.lblAddress2.TabIndex = 4
        Me.lblAddress2.Text = "Address (Line 3):"
        '
        'lblAddress1
        '
        Me.lblAddress1.AutoSize = True
        Me.lblAddress1.Location = New System.Drawing.Point(6, 48)
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.Size = New System.Drawing.Size(86, 13)
        Me.lblAddress1.TabIndex = 2
        Me.lblAddress1.Text = "Address (Line 2):"
        '
        'epSiteErrors
        '
        Me.epSiteErrors.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epSiteErrors.ContainerControl = Me
        Me.epSiteErrors.DataSource = Me.bsSite
        '
        'grpInternalEnvironment
        '
        Me.grpInternalEnvironment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInternalEnvironment.Controls.Add(Me.txtInternalOther)
        Me.grpInternalEnvironment.Controls.Add(Me.cmbHVAC)
        Me.grpInternalEnvironment.Controls.Add(Me.cmbInternalEnvironment)
        Me.grpInternalEnvironment.Controls.Add(Me.lblInternalOther)
        Me.grpInternalEnvironment.Controls.Add(Me.lblHVAC)
        Me.grpInternalEnvironment.Controls.Add(Me.lblInternalEnvironment)
        Me.grpInternalEnvironment.Location = New System.Drawing.Point(0, 247)
        Me.grpInternalEnvironment.Name = "grpInternalEnvironment"
        Me.grpInternalEnvironment.Size = New System.Drawing.Size(415, 106)
        Me.grpInternalEnvironment.TabIndex = 1
        Me.grpInternalEnvironment.TabStop = False
        Me.grpInternalEnvironment.Text = "Internal Environment"
        '
        'txtInternalOther
        '
        Me.txtInternalOther.Enabled = False
        Me.txtInternalOther.Location = New System.Drawing.Point(154, 74)
        Me.txtInternalOther.Name = "txtInternalOther"
        Me.txtInternalOther.Size = New System.Drawing.Size(255, 20)
        Me.txtInternalOther.TabIndex = 5
        '
        'cmbHVAC
        '
        Me.cmbHVAC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHVAC.Enabled = False
        Me.cmbHVAC.FormattingEnabled = True
        Me.cmbHVAC.Location = New System.Drawing.Point(154, 47)
        Me.cmbHVAC.Name = "cmbHVAC"
        Me.cmbHVAC.Size = New System.Drawing.Size(255, 21)
        Me.cmbHVAC.TabIndex = 3
        '
        'cmbInternalEnvironment
        '
        Me.cmbInternalEnvironment.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.bsSite, "InternalEnvironment", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbInternalEnvironment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInternalEnvironment.FormattingEnabled = True
        Me.cmbInternalEnvironment.Location = New System.Drawing.Point(154, 20)
        Me.cmbInternalEnvironment.Name = "cmbInternalEnvironment"
        Me.cmbInternalEnvironment.Size = New System.Drawing.Size(255, 21)
        Me.cmbInternalEnvironment.TabIndex = 1
        '
        'lblInternalOther
        '
        Me.lblInternalOther.AutoSize = True
        Me.lblInternalOther.Enabled = False
        Me.lblInternalOther.Location = New System.Drawing.Point(6, 77)
        Me.lblInternalOther.Name = "lblInternalOther"
        Me.lblInternalOther.Size = New System.Drawing.Size(36, 13)
        Me.lblInternalOther.TabIndex = 4
        Me.lblInternalOther.Text = "Other:"
        '
        'lblHVAC
        '
        Me.lblHVAC.AutoSize = True
        Me.lblHVAC.Enabled = False
        Me.lblHVAC.Location = New System.Drawing.Point(6, 50)
        Me.lblHVAC.Name = "lblHVAC"
        Me.lblHVAC.Size = New System.Drawing.Size(76, 13)
        Me.lblHVAC.TabIndex = 2
        Me.lblHVAC.Text = "HVAC System:"
        '
        'lblInternalEnvironment
        '
        Me.lblInternalEnvironment.AutoSize = True
        Me.lblInternalEnvironment.Location = New System.Drawing.Point(6, 23)
        Me.lblInternalEnvironment.Name = "lblInternalEnvironment"
        Me.lblInternalEnvironment.Size = New System.Drawing.Size(107, 13)
        Me.lblInternalEnvironment.TabIndex = 0
        Me.lblInternalEnvironment.Text = "Internal Environment:"
        '
        'AdvisorySiteDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpInternalEnvironment)
        Me.Controls.Add(Me.grpSiteDetails)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "AdvisorySiteDetails"
        Me.Size = New System.Drawing.Size(415, 525)
        Me.grpSiteDetails.ResumeLayout(False)
        Me.grpSiteDetails.PerformLayout()
        CType(Me.bsSite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epSiteErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInternalEnvironment.ResumeLayout(False)
        Me.grpInternalEnvironment.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpSiteDetails As System.Windows.Forms.GroupBox
    Private WithEvents txtPostcode As System.Windows.Forms.TextBox
    Private WithEvents txtAddress4 As System.Windows.Forms.TextBox
    Private WithEvents txtAddress3 As System.Windows.Forms.TextBox
    Private WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Private WithEvents lblPostcode As System.Windows.Forms.Label
    Private WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Private WithEvents lblAddress4 As System.Windows.Forms.Label
    Private WithEvents lblAddress3 As System.Windows.Forms.Label
    Private WithEvents lblAddress2 As System.Windows.Forms.Label
    Private WithEvents lblAddress1 As System.Windows.Forms.Label
    Private WithEvents txtOccupier As System.Windows.Forms.TextBox
    Private WithEvents lblOccupier As System.Windows.Forms.Label
    Private WithEvents lblUPRN As System.Windows.Forms.Label
    Private WithEvents txtName As System.Windows.Forms.TextBox
    Private WithEvents lblName As System.Windows.Forms.Label
    Private WithEvents bsSite As System.Windows.Forms.BindingSource
    Private WithEvents epSiteErrors As System.Windows.Forms.ErrorProvider
    Private WithEvents lblInternalOther As System.Windows.Forms.Label
    Private WithEvents lblHVAC As System.Windows.Forms.Label
    Private WithEvents lblInternalEnvironment As System.Windows.Forms.Label
    Private WithEvents cmbInternalEnvironment As System.Windows.Forms.ComboBox
    Private WithEvents grpInternalEnvironment As System.Windows.Forms.GroupBox
    Private WithEvents cmbHVAC As System.Windows.Forms.ComboBox
    Private WithEvents txtInternalOther As System.Windows.Forms.TextBox
    Private WithEvents btnCheckAddress As System.Windows.Forms.Button
    Private WithEvents txtPropertyReferenceNumber As System.Windows.Forms.TextBox

End Class
