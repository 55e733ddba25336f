<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvisorySummaryScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvisorySummaryScreen))
    Me.grpSummary = New System.Windows.Forms.GroupBox()
    Me.lblWarning = New System.Windows.Forms.Label()
    Me.btnPreviewDraft = New System.Windows.Forms.Button()
    Me.lblMessage = New System.Windows.Forms.Label()
    Me.grpVerifiedFiles = New System.Windows.Forms.GroupBox()
    Me.lblReportType = New System.Windows.Forms.Label()
    Me.lblAdvisoryReportType = New System.Windows.Forms.Label()
    Me.btnUnlock = New System.Windows.Forms.Button()
    Me.linkRRN = New System.Windows.Forms.LinkLabel()
    Me.lblAlreadyGenerated = New System.Windows.Forms.Label()
    Me.lblRRN = New System.Windows.Forms.Label()
    Me.btnGenerateVerified = New System.Windows.Forms.Button()
    Me.lblWatermark = New System.Windows.Forms.Label()
    Me.grpSummary.SuspendLayout()
    Me.grpVerifiedFiles.SuspendLayout()
    Me.SuspendLayout()
    '
    'grpSummary
    '
    Me.grpSummary.Controls.Add(Me.lblWarning)
    Me.grpSummary.Controls.Add(Me.btnPreviewDraft)
    Me.grpSummary.Controls.Add(Me.lblMessage)
    Me.grpSummary.Location = New System.Drawing.Point(0, 0)
    Me.grpSummary.Name = "grpSummary"
    Me.grpSummary.Size = New System.Drawing.Size(440, 122)
    Me.grpSummary.TabIndex = 0
    Me.grpSummary.TabStop = False
    Me.grpSummary.Text = "Summary"
    '
    'lblWarning
    '
    Me.lblWarning.ForeColor = System.Drawing.Color.Red
    Me.lblWarning.Location = New System.Drawing.Point(7, 43)
    Me.lblWarning.Name = "lblWarning"
    Me.lblWarning.Size = New System.Drawing.Size(427, 36)
    Me.lblWarning.TabIndex = 5
    Me.lblWarning.Text = "One or more questions have not been answered. The lists of available recommendatio" & _
    "ns may not be complete."
    Me.lblWarning.Visible = False
    '
    'btnPreviewDraft
    '
    Me.btnPreviewDraft.Location = New System.Drawing.Point(10, 82)
    Me.btnPreviewDraft.Name = "btnPreviewDraft"
    Me.btnPreviewDraft.Size = New System.Drawing.Size(124, 23)
    Me.btnPreviewDraft.TabIndex = 4
    Me.btnPreviewDraft.Text = "Preview Report"
    Me.btnPreviewDraft.UseVisualStyleBackColor = True
    '
    'lblMessage
    '
    Me.lblMessage.AutoSize = True
    Me.lblMessage.Location = New System.Drawing.Point(7, 20)
    Me.lblMessage.Name = "lblMessage"
    Me.lblMessage.Size = New System.Drawing.Size(108, 13)
    Me.lblMessage.TabIndex = 0
    Me.lblMessage.Text = "Data input completed"
    '
    'grpVerifiedFiles
    '
    Me.grpVerifiedFiles.Controls.Add(Me.lblWatermark)
    Me.grpVerifiedFiles.Controls.Add(Me.lblReportType)
    Me.grpVerifiedFiles.Controls.Add(Me.lblAdvisoryReportType)
    Me.grpVerifiedFiles.Controls.Add(Me.btnUnlock)
    Me.grpVerifiedFiles.Controls.Add(Me.linkRRN)
    Me.grpVerifiedFiles.Controls.Add(Me.lblAlreadyGenerated)
    Me.grpVerifiedFiles.Controls.Add(Me.lblRRN)
    Me.grpVerifiedFiles.Controls.Add(Me.btnGenerateVerified)
    Me.grpVerifiedFiles.Location = New System.Drawing.Point(0, 128)
    Me.grpVerifiedFiles.Name = "grpVerifiedFiles"
    Me.grpVerifiedFiles.Size = New System.Drawing.Size(440, 187)
    Me.grpVerifiedFiles.TabIndex = 4
    Me.grpVerifiedFiles.TabStop = False
    Me.grpVerifiedFiles.Text = "Verified Files"
    '
    'lblReportType
    '
    Me.lblReportType.AutoSize = True
    Me.lblReportType.Location = New System.Drawing.Point(172, 156)
    Me.lblReportType.Name = "lblReportType"
    Me.lblReportType.Size = New System.Drawing.Size(40, 13)
    Me.lblReportType.TabIndex = 9
    Me.lblReportType.Text = "Normal"
    '
    'lblAdvisoryReportType
    '
    Me.lblAdvisoryReportType.AutoSize = True
    Me.lblAdvisoryReportType.Location = New System.Drawing.Point(7, 156)
    Me.lblAdvisoryReportType.Name = "lblAdvisoryReportType"
    Me.lblAdvisoryReportType.Size = New System.Drawing.Size(112, 13)
    Me.lblAdvisoryReportType.TabIndex = 7
    Me.lblAdvisoryReportType.Text = "Advisory Report Type:"
    '
    'btnUnlock
    '
    Me.btnUnlock.Enabled = False
    Me.btnUnlock.Location = New System.Drawing.Point(149, 25)
    Me.btnUnlock.Name = "btnUnlock"
    Me.btnUnlock.Size = New System.Drawing.Size(133, 23)
    Me.btnUnlock.TabIndex = 6
    Me.btnUnlock.Text = "Unlock Report"
    '
    'linkRRN
    '
    Me.linkRRN.AutoSize = True
    Me.linkRRN.Location = New System.Drawing.Point(172, 134)
    Me.linkRRN.Name = "linkRRN"
    Me.linkRRN.Size = New System.Drawing.Size(139, 13)
    Me.linkRRN.TabIndex = 4
    Me.linkRRN.TabStop = True
    Me.linkRRN.Text = "0000-0000-0000-0000-0000"
    '
    'lblAlreadyGenerated
    '
    Me.lblAlreadyGenerated.AutoSize = True
    Me.lblAlreadyGenerated.Location = New System.Drawing.Point(7, 113)
    Me.lblAlreadyGenerated.Name = "lblAlreadyGenerated"
    Me.lblAlreadyGenerated.Size = New System.Drawing.Size(303, 13)
    Me.lblAlreadyGenerated.TabIndex = 3
    Me.lblAlreadyGenerated.Text = "This certificate has already been generated and is now locked."
    '
    'lblRRN
    '
    Me.lblRRN.AutoSize = True
    Me.lblRRN.Location = New System.Drawing.Point(7, 134)
    Me.lblRRN.Name = "lblRRN"
    Me.lblRRN.Size = New System.Drawing.Size(135, 13)
    Me.lblRRN.TabIndex = 3
    Me.lblRRN.Text = "Report Reference Number:"
    '
    'btnGenerateVerified
    '
    Me.btnGenerateVerified.Location = New System.Drawing.Point(10, 25)
    Me.btnGenerateVerified.Name = "btnGenerateVerified"
    Me.btnGenerateVerified.Size = New System.Drawing.Size(133, 23)
    Me.btnGenerateVerified.TabIndex = 2
    Me.btnGenerateVerified.Text = "Generate Verified Files"
    '
    'lblWatermark
    '
    Me.lblWatermark.Location = New System.Drawing.Point(7, 62)
    Me.lblWatermark.Name = "lblWatermark"
    Me.lblWatermark.Size = New System.Drawing.Size(427, 39)
    Me.lblWatermark.TabIndex = 10
    Me.lblWatermark.Text = resources.GetString("lblWatermark.Text")
    '
    'AdvisorySummaryScreen
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.grpVerifiedFiles)
    Me.Controls.Add(Me.grpSummary)
    Me.Name = "AdvisorySummaryScreen"
    Me.Size = New System.Drawing.Size(440, 525)
    Me.grpSummary.ResumeLayout(False)
    Me.grpSummary.PerformLayout()
    Me.grpVerifiedFiles.ResumeLayout(False)
    Me.grpVerifiedFiles.PerformLayout()
    Me.ResumeLayout(False)

End Sub
  Private WithEvents grpSummary As System.Windows.Forms.GroupBox
  Private WithEvents btnPreviewDraft As System.Windows.Forms.Button
  Private WithEvents lblMessage As System.Windows.Forms.Label
  Private WithEvents lblWarning As System.Windows.Forms.Label
  Private WithEvents grpVerifiedFiles As System.Windows.Forms.GroupBox
  Private WithEvents linkRRN As System.Windows.Forms.LinkLabel
  Private WithEvents lblAlreadyGenerated As System.Windows.Forms.Label
  Private WithEvents lblRRN As System.Windows.Forms.Label
  Private WithEvents btnGenerateVerified As System.Windows.Forms.Button
  Private WithEvents btnUnlock As System.Windows.Forms.Button
  Private WithEvents lblAdvisoryReportType As System.Windows.Forms.Label
  Private WithEvents lblReportType As System.Windows.Forms.Label
  Private WithEvents lblWatermark As System.Windows.Forms.Label
End Class
