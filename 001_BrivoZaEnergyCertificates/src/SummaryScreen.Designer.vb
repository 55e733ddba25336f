<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SummaryScreen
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
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.pnlCompleted = New System.Windows.Forms.Panel()
        Me.lblOperationalGradeValue = New System.Windows.Forms.Label()
        Me.lblGRating = New System.Windows.Forms.Label()
        Me.lblDataWarnings = New System.Windows.Forms.Label()
        Me.lblOperationalRatingValue = New System.Windows.Forms.Label()
        Me.lblOperationalGrade = New System.Windows.Forms.Label()
        Me.lblOperationalRating = New System.Windows.Forms.Label()
        Me.btnPreviewDraft = New System.Windows.Forms.Button()
        Me.btnPreviewTechnicalTable = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnGenerateVerified = New System.Windows.Forms.Button()
        Me.grpVerifiedFiles = New System.Windows.Forms.GroupBox()
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.btnUnlock = New System.Windows.Forms.Button()
        Me.linkRRN = New System.Windows.Forms.LinkLabel()
        Me.lblAlreadyGenerated = New System.Windows.Forms.Label()
        Me.lblRRN = New System.Windows.Forms.Label()
        Me.lblWatermark = New System.Windows.Forms.Label()
        Me.grpSummary.SuspendLayout()
        Me.pnlCompleted.SuspendLayout()
        Me.grpVerifiedFiles.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSummary
        '
        Me.grpSummary.Controls.Add(Me.pnlCompleted)
        Me.grpSummary.Controls.Add(Me.lblMessage)
        Me.grpSummary.Location = New System.Drawing.Point(0, 0)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Size = New System.Drawing.Size(440, 194)
        Me.grpSummary.TabIndex = 0
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Summary"
        '
        'pnlCompleted
        '
        Me.pnlCompleted.Controls.Add(Me.lblOperationalGradeValue)
        Me.pnlCompleted.Controls.Add(Me.lblGRating)
        Me.pnlCompleted.Controls.Add(Me.lblDataWarnings)
        Me.pnlCompleted.Controls.Add(Me.lblOperationalRatingValue)
        Me.pnlCompleted.Controls.Add(Me.lblOperationalGrade)
        Me.pnlCompleted.Controls.Add(Me.lblOperationalRating)
        Me.pnlCompleted.Controls.Add(Me.btnPreviewDraft)
        Me.pnlCompleted.Controls.Add(Me.btnPreviewTechnicalTable)
        Me.pnlCompleted.Location = New System.Drawing.Point(3, 36)
        Me.pnlCompleted.Name = "pnlCompleted"
        Me.pnlCompleted.Size = New System.Drawing.Size(433, 150)
        Me.pnlCompleted.TabIndex = 6
        '
        'lblOperationalGradeValue
        '
        Me.lblOperationalGradeValue.AutoSize = True
        Me.lblOperationalGradeValue.Location = New System.Drawing.Point(114, 9)
        Me.lblOperationalGradeValue.Name = "lblOperationalGradeValue"
        Me.lblOperationalGradeValue.Size = New System.Drawing.Size(15, 13)
        Me.lblOperationalGradeValue.TabIndex = 6
        Me.lblOperationalGradeValue.Text = "G"
        '
        'lblGRating
        '
        Me.lblGRating.ForeColor = System.Drawing.Color.Red
        Me.lblGRating.Location = New System.Drawing.Point(145, 9)
        Me.lblGRating.Name = "lblGRating"
        Me.lblGRating.Size = New System.Drawing.Size(273, 13)
        Me.lblGRating.TabIndex = 0
        Me.lblGRating.Text = "Due to data quality issues, a G rating is being assumed."
        Me.lblGRating.Visible = False
        '
        'lblDataWarnings
        '
        Me.lblDataWarnings.ForeColor = System.Drawing.Color.Red
        Me.lblDataWarnings.Location = New System.Drawing.Point(3, 51)
        Me.lblDataWarnings.Name = "lblDataWarnings"
        Me.lblDataWarnings.Size = New System.Drawing.Size(427, 26)
        Me.lblDataWarnings.TabIndex = 0
        Me.lblDataWarnings.Text = "One or more data quality warnings exist. These may have an adverse effect on your" & _
            " Operational Rating."
        '
        'lblOperationalRatingValue
        '
        Me.lblOperationalRatingValue.AutoSize = True
        Me.lblOperationalRatingValue.Location = New System.Drawing.Point(114, 29)
        Me.lblOperationalRatingValue.Name = "lblOperationalRatingValue"
        Me.lblOperationalRatingValue.Size = New System.Drawing.Size(25, 13)
        Me.lblOperationalRatingValue.TabIndex = 6
        Me.lblOperationalRatingValue.Text = "200"
        '
        'lblOperationalGrade
        '
        Me.lblOperationalGrade.AutoSize = True
        Me.lblOperationalGrade.Location = New System.Drawing.Point(3, 9)
        Me.lblOperationalGrade.Name = "lblOperationalGrade"
        Me.lblOperationalGrade.Size = New System.Drawing.Size(96, 13)
        Me.lblOperationalGrade.TabIndex = 6
        Me.lblOperationalGrade.Text = "Operational Grade:"
        '
        'lblOperationalRating
        '
        Me.lblOperationalRating.AutoSize = True
        Me.lblOperationalRating.Location = New System.Drawing.Point(3, 29)
        Me.lblOperationalRating.Name = "lblOperationalRating"
        Me.lblOperationalRating.Size = New System.Drawing.Size(98, 13)
        Me.lblOperationalRating.TabIndex = 6
        Me.lblOperationalRating.Text = "Operational Rating:"
        '
        'btnPreviewDraft
        '
        Me.btnPreviewDraft.Location = New System.Drawing.Point(6, 92)
        Me.btnPreviewDraft.Name = "btnPreviewDraft"
        Me.btnPreviewDraft.Size = New System.Drawing.Size(132, 23)
        Me.btnPreviewDraft.TabIndex = 4
        Me.btnPreviewDraft.Text = "Preview Certificate"
        Me.btnPreviewDraft.UseVisualStyleBackColor = True
        '
        'btnPreviewTechnicalTable
        '
        Me.btnPreviewTechnicalTable.Location = New System.Drawing.Point(6, 121)
        Me.btnPreviewTechnicalTable.Name = "btnPreviewTechnicalTable"
        Me.btnPreviewTechnicalTable.Size = New System.Drawing.Size(132, 23)
        Me.btnPreviewTechnicalTable.TabIndex = 5
        Me.btnPreviewTechnicalTable.Text = "Preview Technical table"
        Me.btnPreviewTechnicalTable.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(6, 20)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(108, 13)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Data input completed"
        '
        'btnGenerateVerified
        '
        Me.btnGenerateVerified.Location = New System.Drawing.Point(6, 55)
        Me.btnGenerateVerified.Name = "btnGenerateVerified"
        Me.btnGenerateVerified.Size = New System.Drawing.Size(133, 23)
        Me.btnGenerateVerified.TabIndex = 2
        Me.btnGenerateVerified.Text = "Generate Verified Files"
        '
        'grpVerifiedFiles
        '
        Me.grpVerifiedFiles.Controls.Add(Me.lblWatermark)
        Me.grpVerifiedFiles.Controls.Add(Me.cmbLanguage)
        Me.grpVerifiedFiles.Controls.Add(Me.lblLanguage)
        Me.grpVerifiedFiles.Controls.Add(Me.btnUnlock)
        Me.grpVerifiedFiles.Controls.Add(Me.linkRRN)
        Me.grpVerifiedFiles.Controls.Add(Me.lblAlreadyGenerated)
        Me.grpVerifiedFiles.Controls.Add(Me.lblRRN)
        Me.grpVerifiedFiles.Controls.Add(Me.btnGenerateVerified)
        Me.grpVerifiedFiles.Location = New System.Drawing.Point(0, 200)
        Me.grpVerifiedFiles.Name = "grpVerifiedFiles"
        Me.grpVerifiedFiles.Size = New System.Drawing.Size(440, 181)
        Me.grpVerifiedFiles.TabIndex = 3
        Me.grpVerifiedFiles.TabStop = False
        Me.grpVerifiedFiles.Text = "Verified Files"
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Items.AddRange(New Object() {"English", "Welsh"})
        Me.cmbLanguage.Location = New System.Drawing.Point(145, 25)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(133, 21)
        Me.cmbLanguage.TabIndex = 7
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Location = New System.Drawing.Point(6, 28)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(108, 13)
        Me.lblLanguage.TabIndex = 6
        Me.lblLanguage.Text = "Certificate Language:"
        '
        'btnUnlock
        '
        Me.btnUnlock.Enabled = False
        Me.btnUnlock.Location = New System.Drawing.Point(145, 55)
        Me.btnUnlock.Name = "btnUnlock"
        Me.btnUnlock.Size = New System.Drawing.Size(133, 23)
        Me.btnUnlock.TabIndex = 5
        Me.btnUnlock.Text = "Unlock Certificate"
        '
        'linkRRN
        '
        Me.linkRRN.AutoSize = True
        Me.linkRRN.Location = New System.Drawing.Point(171, 156)
        Me.linkRRN.Name = "linkRRN"
        Me.linkRRN.Size = New System.Drawing.Size(139, 13)
        Me.linkRRN.TabIndex = 4
        Me.linkRRN.TabStop = True
        Me.linkRRN.Text = "0000-0000-0000-0000-0000"
        '
        'lblAlreadyGenerated
        '
        Me.lblAlreadyGenerated.AutoSize = True
        Me.lblAlreadyGenerated.Location = New System.Drawing.Point(6, 136)
        Me.lblAlreadyGenerated.Name = "lblAlreadyGenerated"
        Me.lblAlreadyGenerated.Size = New System.Drawing.Size(303, 13)
        Me.lblAlreadyGenerated.TabIndex = 3
        Me.lblAlreadyGenerated.Text = "This certificate has already been generated and is now locked."
        '
        'lblRRN
        '
        Me.lblRRN.AutoSize = True
        Me.lblRRN.Location = New System.Drawing.Point(6, 156)
        Me.lblRRN.Name = "lblRRN"
        Me.lblRRN.Size = New System.Drawing.Size(135, 13)
        Me.lblRRN.TabIndex = 3
        Me.lblRRN.Text = "Report Reference Number:"
        '
        'lblWatermark
        '
        Me.lblWatermark.Location = New System.Drawing.Point(6, 88)
        Me.lblWatermark.Name = "lblWatermark"
        Me.lblWatermark.Size = New System.Drawing.Size(427, 39)
        Me.lblWatermark.TabIndex = 8
        Me.lblWatermark.Text = "Certificates generated with this tool will contain a ""Not for display"" watermark." & _
            " Certificates without the watermark can be obtained from the central register onc" & _
            "e the DEC has been lodged." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'SummaryScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpVerifiedFiles)
        Me.Controls.Add(Me.grpSummary)
        Me.Name = "SummaryScreen"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.grpSummary.ResumeLayout(False)
        Me.grpSummary.PerformLayout()
        Me.pnlCompleted.ResumeLayout(False)
        Me.pnlCompleted.PerformLayout()
        Me.grpVerifiedFiles.ResumeLayout(False)
        Me.grpVerifiedFiles.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpSummary As System.Windows.Forms.GroupBox
    Private WithEvents btnGenerateVerified As System.Windows.Forms.Button
    Private WithEvents btnPreviewDraft As System.Windows.Forms.Button
    Private WithEvents lblMessage As System.Windows.Forms.Label
    Private WithEvents btnPreviewTechnicalTable As System.Windows.Forms.Button
    Private WithEvents lblOperationalRating As System.Windows.Forms.Label
    Private WithEvents lblOperationalRatingValue As System.Windows.Forms.Label
    Private WithEvents lblOperationalGrade As System.Windows.Forms.Label
    Private WithEvents pnlCompleted As System.Windows.Forms.Panel
    Private WithEvents lblOperationalGradeValue As System.Windows.Forms.Label
    Private WithEvents lblDataWarnings As System.Windows.Forms.Label
    Private WithEvents lblGRating As System.Windows.Forms.Label
    Private WithEvents grpVerifiedFiles As System.Windows.Forms.GroupBox
    Private WithEvents lblRRN As System.Windows.Forms.Label
    Private WithEvents lblAlreadyGenerated As System.Windows.Forms.Label
    Private WithEvents linkRRN As System.Windows.Forms.LinkLabel
    Private WithEvents btnUnlock As System.Windows.Forms.Button
    Private WithEvents lblLanguage As System.Windows.Forms.Label
    Private WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Private WithEvents lblWatermark As System.Windows.Forms.Label
End Class
