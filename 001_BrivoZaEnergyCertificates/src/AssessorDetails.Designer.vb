<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssessorDetails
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
        Me.epErrors = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.bsAssessor = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblEmployer = New System.Windows.Forms.Label()
        Me.txtEmployer = New System.Windows.Forms.TextBox()
        Me.lblAddress1 = New System.Windows.Forms.Label()
        Me.lblAccreditationBody = New System.Windows.Forms.Label()
        Me.lblSavedAssessors = New System.Windows.Forms.Label()
        Me.lblAssessorNumber = New System.Windows.Forms.Label()
        Me.txtAddress1 = New System.Windows.Forms.TextBox()
        Me.lblDisclosures = New System.Windows.Forms.Label()
        Me.txtDisclosures = New System.Windows.Forms.TextBox()
        Me.cmbSavedAssessors = New System.Windows.Forms.ComboBox()
        Me.btnUseDetails = New System.Windows.Forms.Button()
        Me.btnSaveAssessor = New System.Windows.Forms.Button()
        Me.pnlLine = New System.Windows.Forms.Panel()
        Me.mtbAssessorNumber = New System.Windows.Forms.MaskedTextBox()
        Me.grpAssessorDetails = New System.Windows.Forms.GroupBox()
        Me.cmbRegister = New System.Windows.Forms.ComboBox()
        Me.lblRegister = New System.Windows.Forms.Label()
        Me.cmbDisclosures = New System.Windows.Forms.ComboBox()
        Me.txtAccreditationBody = New System.Windows.Forms.TextBox()
        Me.pnlInsurance = New System.Windows.Forms.Panel()
        Me.dtpExpiryDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpPolicyEffective = New System.Windows.Forms.DateTimePicker()
        Me.lblLimit = New System.Windows.Forms.Label()
        Me.lblPolicyExpiryDate = New System.Windows.Forms.Label()
        Me.lblPolicyEffective = New System.Windows.Forms.Label()
        Me.lblPolicyNum = New System.Windows.Forms.Label()
        Me.lblInsurerName = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.txtInsurerName = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.chkHasInsurance = New System.Windows.Forms.CheckBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        CType(Me.epErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAssessor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAssessorDetails.SuspendLayout()
        Me.pnlInsurance.SuspendLayout()
        Me.SuspendLayout()
        '
        'epErrors
        '
        Me.epErrors.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epErrors.ContainerControl = Me
        Me.epErrors.DataSource = Me.bsAssessor
        '
        'bsAssessor
        '
        Me.bsAssessor.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.Assessors.Assessor)
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(6, 142)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 11
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "Name", True))
        Me.txtName.Location = New System.Drawing.Point(147, 139)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(243, 20)
        Me.txtName.TabIndex = 12
        '
        'lblEmployer
        '
        Me.lblEmployer.AutoSize = True
        Me.lblEmployer.Location = New System.Drawing.Point(6, 191)
        Me.lblEmployer.Name = "lblEmployer"
        Me.lblEmployer.Size = New System.Drawing.Size(125, 13)
        Me.lblEmployer.TabIndex = 14
        Me.lblEmployer.Text = "Employer/Trading Name:"
        '
        'txtEmployer
        '
        Me.txtEmployer.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "Employer", True))
        Me.txtEmployer.Location = New System.Drawing.Point(147, 188)
        Me.txtEmployer.Name = "txtEmployer"
        Me.txtEmployer.Size = New System.Drawing.Size(243, 20)
        Me.txtEmployer.TabIndex = 15
        '
        'lblAddress1
        '
        Me.lblAddress1.AutoSize = True
        Me.lblAddress1.Location = New System.Drawing.Point(6, 217)
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.Size = New System.Drawing.Size(135, 13)
        Me.lblAddress1.TabIndex = 16
        Me.lblAddress1.Text = "Employer/Trading Address:"
        '
        'lblAccreditationBody
        '
        Me.lblAccreditationBody.AutoSize = True
        Me.lblAccreditationBody.Location = New System.Drawing.Point(6, 243)
        Me.lblAccreditationBody.Name = "lblAccreditationBody"
        Me.lblAccreditationBody.Size = New System.Drawing.Size(99, 13)
        Me.lblAccreditationBody.TabIndex = 18
        Me.lblAccreditationBody.Text = "Accreditation Body:"
        '
        'lblSavedAssessors
        '
        Me.lblSavedAssessors.AutoSize = True
        Me.lblSavedAssessors.Location = New System.Drawing.Point(6, 22)
        Me.lblSavedAssessors.Name = "lblSavedAssessors"
        Me.lblSavedAssessors.Size = New System.Drawing.Size(91, 13)
        Me.lblSavedAssessors.TabIndex = 0
        Me.lblSavedAssessors.Text = "Saved Assessors:"
        '
        'lblAssessorNumber
        '
        Me.lblAssessorNumber.AutoSize = True
        Me.lblAssessorNumber.Location = New System.Drawing.Point(6, 115)
        Me.lblAssessorNumber.Name = "lblAssessorNumber"
        Me.lblAssessorNumber.Size = New System.Drawing.Size(92, 13)
        Me.lblAssessorNumber.TabIndex = 6
        Me.lblAssessorNumber.Text = "Assessor Number:"
        '
        'txtAddress1
        '
        Me.txtAddress1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "Address1", True))
        Me.txtAddress1.Location = New System.Drawing.Point(147, 214)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(243, 20)
        Me.txtAddress1.TabIndex = 17
        '
        'lblDisclosures
        '
        Me.lblDisclosures.AutoSize = True
        Me.lblDisclosures.Location = New System.Drawing.Point(6, 270)
        Me.lblDisclosures.Name = "lblDisclosures"
        Me.lblDisclosures.Size = New System.Drawing.Size(126, 13)
        Me.lblDisclosures.TabIndex = 20
        Me.lblDisclosures.Text = "Related Party Disclosure:"
        '
        'txtDisclosures
        '
        Me.txtDisclosures.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "Disclosures", True))
        Me.txtDisclosures.Location = New System.Drawing.Point(147, 267)
        Me.txtDisclosures.Multiline = True
        Me.txtDisclosures.Name = "txtDisclosures"
        Me.txtDisclosures.Size = New System.Drawing.Size(243, 39)
        Me.txtDisclosures.TabIndex = 21
        '
        'cmbSavedAssessors
        '
        Me.cmbSavedAssessors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSavedAssessors.FormattingEnabled = True
        Me.cmbSavedAssessors.Location = New System.Drawing.Point(147, 19)
        Me.cmbSavedAssessors.Name = "cmbSavedAssessors"
        Me.cmbSavedAssessors.Size = New System.Drawing.Size(243, 21)
        Me.cmbSavedAssessors.TabIndex = 1
        '
        'btnUseDetails
        '
        Me.btnUseDetails.Location = New System.Drawing.Point(315, 46)
        Me.btnUseDetails.Name = "btnUseDetails"
        Me.btnUseDetails.Size = New System.Drawing.Size(75, 23)
        Me.btnUseDetails.TabIndex = 4
        Me.btnUseDetails.Text = "Use Details"
        Me.btnUseDetails.UseVisualStyleBackColor = True
        '
        'btnSaveAssessor
        '
        Me.btnSaveAssessor.Location = New System.Drawing.Point(231, 46)
        Me.btnSaveAssessor.Name = "btnSaveAssessor"
        Me.btnSaveAssessor.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveAssessor.TabIndex = 3
        Me.btnSaveAssessor.Text = "Save Details"
        Me.btnSaveAssessor.UseVisualStyleBackColor = True
        '
        'pnlLine
        '
        Me.pnlLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLine.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.pnlLine.Location = New System.Drawing.Point(6, 78)
        Me.pnlLine.Name = "pnlLine"
        Me.pnlLine.Size = New System.Drawing.Size(411, 1)
        Me.pnlLine.TabIndex = 5
        '
        'mtbAssessorNumber
        '
        Me.mtbAssessorNumber.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mtbAssessorNumber.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "AssessorNumber", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.mtbAssessorNumber.Location = New System.Drawing.Point(147, 112)
        Me.mtbAssessorNumber.Mask = ">&&&&000000"
        Me.mtbAssessorNumber.Name = "mtbAssessorNumber"
        Me.mtbAssessorNumber.ResetOnPrompt = False
        Me.mtbAssessorNumber.Size = New System.Drawing.Size(86, 20)
        Me.mtbAssessorNumber.TabIndex = 7
        '
        'grpAssessorDetails
        '
        Me.grpAssessorDetails.Controls.Add(Me.cmbRegister)
        Me.grpAssessorDetails.Controls.Add(Me.lblRegister)
        Me.grpAssessorDetails.Controls.Add(Me.cmbDisclosures)
        Me.grpAssessorDetails.Controls.Add(Me.txtAccreditationBody)
        Me.grpAssessorDetails.Controls.Add(Me.pnlInsurance)
        Me.grpAssessorDetails.Controls.Add(Me.chkHasInsurance)
        Me.grpAssessorDetails.Controls.Add(Me.btnDelete)
        Me.grpAssessorDetails.Controls.Add(Me.mtbAssessorNumber)
        Me.grpAssessorDetails.Controls.Add(Me.pnlLine)
        Me.grpAssessorDetails.Controls.Add(Me.btnSaveAssessor)
        Me.grpAssessorDetails.Controls.Add(Me.btnUseDetails)
        Me.grpAssessorDetails.Controls.Add(Me.cmbSavedAssessors)
        Me.grpAssessorDetails.Controls.Add(Me.txtDisclosures)
        Me.grpAssessorDetails.Controls.Add(Me.lblDisclosures)
        Me.grpAssessorDetails.Controls.Add(Me.txtAddress1)
        Me.grpAssessorDetails.Controls.Add(Me.lblAssessorNumber)
        Me.grpAssessorDetails.Controls.Add(Me.lblSavedAssessors)
        Me.grpAssessorDetails.Controls.Add(Me.lblAccreditationBody)
        Me.grpAssessorDetails.Controls.Add(Me.lblAddress1)
        Me.grpAssessorDetails.Controls.Add(Me.txtEmployer)
        Me.grpAssessorDetails.Controls.Add(Me.lblEmployer)
        Me.grpAssessorDetails.Controls.Add(Me.txtName)
        Me.grpAssessorDetails.Controls.Add(Me.lblName)
        Me.grpAssessorDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAssessorDetails.Location = New System.Drawing.Point(0, 0)
        Me.grpAssessorDetails.Name = "grpAssessorDetails"
        Me.grpAssessorDetails.Size = New System.Drawing.Size(423, 525)
        Me.grpAssessorDetails.TabIndex = 0
        Me.grpAssessorDetails.TabStop = False
        Me.grpAssessorDetails.Text = "Assessor Details"
        '
        'cmbRegister
        '
        Me.cmbRegister.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsAssessor, "Register", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbRegister.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegister.FormattingEnabled = True
        Me.cmbRegister.Location = New System.Drawing.Point(147, 85)
        Me.cmbRegister.Name = "cmbRegister"
        Me.cmbRegister.Size = New System.Drawing.Size(243, 21)
        Me.cmbRegister.TabIndex = 26
        '
        'lblRegister
        '
        Me.lblRegister.AutoSize = True
        Me.lblRegister.Location = New System.Drawing.Point(6, 88)
        Me.lblRegister.Name = "lblRegister"
        Me.lblRegister.Size = New System.Drawing.Size(49, 13)
        Me.lblRegister.TabIndex = 25
        Me.lblRegister.Text = "Register:"
        '
        'cmbDisclosures
        '
        Me.cmbDisclosures.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsAssessor, "DisclosureReason", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbDisclosures.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDisclosures.DropDownWidth = 400
        Me.cmbDisclosures.FormattingEnabled = True
        Me.cmbDisclosures.Location = New System.Drawing.Point(147, 267)
        Me.cmbDisclosures.Name = "cmbDisclosures"
        Me.cmbDisclosures.Size = New System.Drawing.Size(243, 21)
        Me.cmbDisclosures.TabIndex = 24
        '
        'txtAccreditationBody
        '
        Me.txtAccreditationBody.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "AccreditingBody", True))
        Me.txtAccreditationBody.Location = New System.Drawing.Point(147, 240)
        Me.txtAccreditationBody.Name = "txtAccreditationBody"
        Me.txtAccreditationBody.ReadOnly = True
        Me.txtAccreditationBody.Size = New System.Drawing.Size(243, 20)
        Me.txtAccreditationBody.TabIndex = 19
        '
        'pnlInsurance
        '
        Me.pnlInsurance.Controls.Add(Me.dtpExpiryDate)
        Me.pnlInsurance.Controls.Add(Me.dtpPolicyEffective)
        Me.pnlInsurance.Controls.Add(Me.lblLimit)
        Me.pnlInsurance.Controls.Add(Me.lblPolicyExpiryDate)
        Me.pnlInsurance.Controls.Add(Me.lblPolicyEffective)
        Me.pnlInsurance.Controls.Add(Me.lblPolicyNum)
        Me.pnlInsurance.Controls.Add(Me.lblInsurerName)
        Me.pnlInsurance.Controls.Add(Me.TextBox5)
        Me.pnlInsurance.Controls.Add(Me.txtInsurerName)
        Me.pnlInsurance.Controls.Add(Me.TextBox2)
        Me.pnlInsurance.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.bsAssessor, "HasProfessionalIndemnityInsurance", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.pnlInsurance.Location = New System.Drawing.Point(7, 343)
        Me.pnlInsurance.Name = "pnlInsurance"
        Me.pnlInsurance.Size = New System.Drawing.Size(410, 135)
        Me.pnlInsurance.TabIndex = 23
        '
        'dtpExpiryDate
        '
        Me.dtpExpiryDate.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.bsAssessor, "PolicyExpiryDate", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.dtpExpiryDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpExpiryDate.Location = New System.Drawing.Point(140, 82)
        Me.dtpExpiryDate.Name = "dtpExpiryDate"
        Me.dtpExpiryDate.Size = New System.Drawing.Size(86, 20)
        Me.dtpExpiryDate.TabIndex = 7
        '
        'dtpPolicyEffective
        '
        Me.dtpPolicyEffective.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.bsAssessor, "PolicyEffectiveDate", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.dtpPolicyEffective.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPolicyEffective.Location = New System.Drawing.Point(140, 56)
        Me.dtpPolicyEffective.Name = "dtpPolicyEffective"
        Me.dtpPolicyEffective.Size = New System.Drawing.Size(86, 20)
        Me.dtpPolicyEffective.TabIndex = 5
        '
        'lblLimit
        '
        Me.lblLimit.AutoSize = True
        Me.lblLimit.Location = New System.Drawing.Point(-1, 111)
        Me.lblLimit.Name = "lblLimit"
        Me.lblLimit.Size = New System.Drawing.Size(139, 13)
        Me.lblLimit.TabIndex = 8
        Me.lblLimit.Text = "Professional Indemnity Limit:"
        '
        'lblPolicyExpiryDate
        '
        Me.lblPolicyExpiryDate.AutoSize = True
        Me.lblPolicyExpiryDate.Location = New System.Drawing.Point(-1, 86)
        Me.lblPolicyExpiryDate.Name = "lblPolicyExpiryDate"
        Me.lblPolicyExpiryDate.Size = New System.Drawing.Size(95, 13)
        Me.lblPolicyExpiryDate.TabIndex = 6
        Me.lblPolicyExpiryDate.Text = "Policy Expiry Date:"
        '
        'lblPolicyEffective
        '
        Me.lblPolicyEffective.AutoSize = True
        Me.lblPolicyEffective.Location = New System.Drawing.Point(-1, 60)
        Me.lblPolicyEffective.Name = "lblPolicyEffective"
        Me.lblPolicyEffective.Size = New System.Drawing.Size(109, 13)
        Me.lblPolicyEffective.TabIndex = 4
        Me.lblPolicyEffective.Text = "Policy Effective Date:"
        '
        'lblPolicyNum
        '
        Me.lblPolicyNum.AutoSize = True
        Me.lblPolicyNum.Location = New System.Drawing.Point(-1, 32)
        Me.lblPolicyNum.Name = "lblPolicyNum"
        Me.lblPolicyNum.Size = New System.Drawing.Size(113, 13)
        Me.lblPolicyNum.TabIndex = 2
        Me.lblPolicyNum.Text = "Insurer Policy Number:"
        '
        'lblInsurerName
        '
        Me.lblInsurerName.AutoSize = True
        Me.lblInsurerName.Location = New System.Drawing.Point(-1, 6)
        Me.lblInsurerName.Name = "lblInsurerName"
        Me.lblInsurerName.Size = New System.Drawing.Size(73, 13)
        Me.lblInsurerName.TabIndex = 0
        Me.lblInsurerName.Text = "Insurer Name:"
        '
        'TextBox5
        '
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "PolicyLimit", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "C2"))
        Me.TextBox5.Location = New System.Drawing.Point(140, 108)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(86, 20)
        Me.TextBox5.TabIndex = 9
        '
        'txtInsurerName
        '
        Me.txtInsurerName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "InsurerName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtInsurerName.Location = New System.Drawing.Point(140, 3)
        Me.txtInsurerName.Name = "txtInsurerName"
        Me.txtInsurerName.Size = New System.Drawing.Size(243, 20)
        Me.txtInsurerName.TabIndex = 1
        '
        'TextBox2
        '
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsAssessor, "PolicyNumber", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TextBox2.Location = New System.Drawing.Point(140, 29)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(243, 20)
        Me.TextBox2.TabIndex = 3
        '
        'chkHasInsurance
        '
        Me.chkHasInsurance.AutoSize = True
        Me.chkHasInsurance.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.bsAssessor, "HasProfessionalIndemnityInsurance", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkHasInsurance.Location = New System.Drawing.Point(9, 320)
        Me.chkHasInsurance.Name = "chkHasInsurance"
        Me.chkHasInsurance.Size = New System.Drawing.Size(304, 17)
        Me.chkHasInsurance.TabIndex = 22
        Me.chkHasInsurance.Text = "Does the assessor have Professional Indemnity Insurance?"
        Me.chkHasInsurance.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(147, 46)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'AssessorDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpAssessorDetails)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "AssessorDetails"
        Me.Size = New System.Drawing.Size(423, 525)
        CType(Me.epErrors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAssessor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAssessorDetails.ResumeLayout(False)
        Me.grpAssessorDetails.PerformLayout()
        Me.pnlInsurance.ResumeLayout(False)
        Me.pnlInsurance.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents bsAssessor As System.Windows.Forms.BindingSource
    Private WithEvents epErrors As System.Windows.Forms.ErrorProvider
    Private WithEvents grpAssessorDetails As System.Windows.Forms.GroupBox
    Private WithEvents mtbAssessorNumber As System.Windows.Forms.MaskedTextBox
    Private WithEvents pnlLine As System.Windows.Forms.Panel
    Private WithEvents btnSaveAssessor As System.Windows.Forms.Button
    Private WithEvents btnUseDetails As System.Windows.Forms.Button
    Private WithEvents cmbSavedAssessors As System.Windows.Forms.ComboBox
    Private WithEvents txtDisclosures As System.Windows.Forms.TextBox
    Private WithEvents lblDisclosures As System.Windows.Forms.Label
    Private WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Private WithEvents lblAssessorNumber As System.Windows.Forms.Label
    Private WithEvents lblSavedAssessors As System.Windows.Forms.Label
    Private WithEvents lblAccreditationBody As System.Windows.Forms.Label
    Private WithEvents lblAddress1 As System.Windows.Forms.Label
    Private WithEvents txtEmployer As System.Windows.Forms.TextBox
    Private WithEvents lblEmployer As System.Windows.Forms.Label
    Private WithEvents txtName As System.Windows.Forms.TextBox
    Private WithEvents lblName As System.Windows.Forms.Label
    Private WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Private WithEvents pnlInsurance As System.Windows.Forms.Panel
    Private WithEvents lblInsurerName As System.Windows.Forms.Label
    Private WithEvents lblPolicyNum As System.Windows.Forms.Label
    Private WithEvents txtInsurerName As System.Windows.Forms.TextBox
    Private WithEvents dtpPolicyEffective As System.Windows.Forms.DateTimePicker
    Private WithEvents lblPolicyEffective As System.Windows.Forms.Label
    Private WithEvents dtpExpiryDate As System.Windows.Forms.DateTimePicker
    Private WithEvents lblPolicyExpiryDate As System.Windows.Forms.Label
    Private WithEvents lblLimit As System.Windows.Forms.Label
    Private WithEvents txtAccreditationBody As System.Windows.Forms.TextBox
    Private WithEvents chkHasInsurance As System.Windows.Forms.CheckBox
    Private WithEvents cmbDisclosures As System.Windows.Forms.ComboBox
    Private WithEvents lblRegister As Label
    Private WithEvents cmbRegister As ComboBox
End Class
