<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CertificateListForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.tsCertificates = New System.Windows.Forms.ToolStrip()
        Me.tsLabelCertificate = New System.Windows.Forms.ToolStripLabel()
        Me.tsbtnNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnImport = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnExport = New System.Windows.Forms.ToolStripButton()
        Me.scSplit = New System.Windows.Forms.SplitContainer()
        Me.tsAdvisoryReports = New System.Windows.Forms.ToolStrip()
        Me.tslblAdvisoryReports = New System.Windows.Forms.ToolStripLabel()
        Me.tsbtnNewReport = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnEditReport = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDeleteReport = New System.Windows.Forms.ToolStripButton()
        Me.ucListOfCertificates = New BrivoZa.EnergyCertificates.UI.ListOfCertificates()
        Me.ucListOfAdvisoryReports = New BrivoZa.EnergyCertificates.UI.ListOfAdvisoryReports()
        Dim tsSep As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCertificates.SuspendLayout()
        Me.scSplit.Panel1.SuspendLayout()
        Me.scSplit.Panel2.SuspendLayout()
        Me.scSplit.SuspendLayout()
        Me.tsAdvisoryReports.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsSep
        '
        tsSep.Name = "tsSep"
        tsSep.Size = New System.Drawing.Size(6, 25)
        '
        'tsCertificates
        '
        Me.tsCertificates.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsCertificates.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLabelCertificate, Me.tsbtnNew, Me.tsbtnOpen, Me.tsbtnDelete, tsSep, Me.tsbtnImport, Me.tsbtnExport})
        Me.tsCertificates.Location = New System.Drawing.Point(0, 0)
        Me.tsCertificates.Name = "tsCertificates"
        Me.tsCertificates.Size = New System.Drawing.Size(545, 25)
        Me.tsCertificates.TabIndex = 1
        Me.tsCertificates.Text = "Certificate"
        '
        'tsLabelCertificate
        '
        Me.tsLabelCertificate.AutoSize = False
        Me.tsLabelCertificate.Name = "tsLabelCertificate"
        Me.tsLabelCertificate.Size = New System.Drawing.Size(105, 22)
        Me.tsLabelCertificate.Text = "Display Certificates:"
        '
        'tsbtnNew
        '
        Me.tsbtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNew.Image = My.Resources.ResourceFiles.NewDocument
        Me.tsbtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNew.Name = "tsbtnNew"
        Me.tsbtnNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNew.Text = "New Certificate"
        '
        'tsbtnOpen
        '
        Me.tsbtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnOpen.Image = My.Resources.ResourceFiles.OpenDocument
        Me.tsbtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnOpen.Name = "tsbtnOpen"
        Me.tsbtnOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnOpen.Text = "Open certificate"
        '
        'tsbtnDelete
        '
        Me.tsbtnDelete.AutoToolTip = False
        Me.tsbtnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDelete.Image = My.Resources.ResourceFiles.Delete
        Me.tsbtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelete.Name = "tsbtnDelete"
        Me.tsbtnDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDelete.Text = "Delete Certificate"
        Me.tsbtnDelete.ToolTipText = "Delete the selected certificate"
        '
        'tsbtnImport
        '
        Me.tsbtnImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnImport.Image = My.Resources.ResourceFiles.Import
        Me.tsbtnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnImport.Name = "tsbtnImport"
        Me.tsbtnImport.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnImport.Text = "Import Certificate"
        '
        'tsbtnExport
        '
        Me.tsbtnExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnExport.Image = My.Resources.ResourceFiles.Export
        Me.tsbtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnExport.Name = "tsbtnExport"
        Me.tsbtnExport.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnExport.Text = "Export Certificate"
        '
        'scSplit
        '
        Me.scSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scSplit.Location = New System.Drawing.Point(0, 0)
        Me.scSplit.Name = "scSplit"
        Me.scSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scSplit.Panel1
        '
        Me.scSplit.Panel1.Controls.Add(Me.ucListOfCertificates)
        Me.scSplit.Panel1.Controls.Add(Me.tsCertificates)
        '
        'scSplit.Panel2
        '
        Me.scSplit.Panel2.Controls.Add(Me.ucListOfAdvisoryReports)
        Me.scSplit.Panel2.Controls.Add(Me.tsAdvisoryReports)
        Me.scSplit.Size = New System.Drawing.Size(545, 208)
        Me.scSplit.SplitterDistance = 121
        Me.scSplit.TabIndex = 2
        '
        'tsAdvisoryReports
        '
        Me.tsAdvisoryReports.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsAdvisoryReports.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblAdvisoryReports, Me.tsbtnNewReport, Me.tsbtnEditReport, Me.tsbtnDeleteReport})
        Me.tsAdvisoryReports.Location = New System.Drawing.Point(0, 0)
        Me.tsAdvisoryReports.Name = "tsAdvisoryReports"
        Me.tsAdvisoryReports.Size = New System.Drawing.Size(545, 25)
        Me.tsAdvisoryReports.TabIndex = 2
        Me.tsAdvisoryReports.Text = "Certificate"
        '
        'tslblAdvisoryReports
        '
        Me.tslblAdvisoryReports.AutoSize = False
        Me.tslblAdvisoryReports.Name = "tslblAdvisoryReports"
        Me.tslblAdvisoryReports.Size = New System.Drawing.Size(105, 22)
        Me.tslblAdvisoryReports.Text = "Advisory Reports:"
        '
        'tsbtnNewReport
        '
        Me.tsbtnNewReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNewReport.Image = My.Resources.ResourceFiles.NewDocument
        Me.tsbtnNewReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNewReport.Name = "tsbtnNewReport"
        Me.tsbtnNewReport.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNewReport.Text = "New Advisory Report"
        '
        'tsbtnEditReport
        '
        Me.tsbtnEditReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnEditReport.Image = My.Resources.ResourceFiles.OpenDocument
        Me.tsbtnEditReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditReport.Name = "tsbtnEditReport"
        Me.tsbtnEditReport.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnEditReport.Text = "Open Advisory Report"
        '
        'tsbtnDeleteReport
        '
        Me.tsbtnDeleteReport.AutoToolTip = False
        Me.tsbtnDeleteReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDeleteReport.Image = My.Resources.ResourceFiles.Delete
        Me.tsbtnDeleteReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDeleteReport.Name = "tsbtnDeleteReport"
        Me.tsbtnDeleteReport.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDeleteReport.Text = "Delete Report"
        Me.tsbtnDeleteReport.ToolTipText = "Delete the selected Advisory Report"
        '
        'ucListOfCertificates
        '
        Me.ucListOfCertificates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucListOfCertificates.Location = New System.Drawing.Point(0, 25)
        Me.ucListOfCertificates.Name = "ucListOfCertificates"
        Me.ucListOfCertificates.OnlyShowSubmitted = False
        Me.ucListOfCertificates.Size = New System.Drawing.Size(545, 96)
        Me.ucListOfCertificates.TabIndex = 2
        '
        'ucListOfAdvisoryReports
        '
        Me.ucListOfAdvisoryReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucListOfAdvisoryReports.Location = New System.Drawing.Point(0, 25)
        Me.ucListOfAdvisoryReports.Name = "ucListOfAdvisoryReports"
        Me.ucListOfAdvisoryReports.Size = New System.Drawing.Size(545, 58)
        Me.ucListOfAdvisoryReports.TabIndex = 3
        '
        'CertificateListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 208)
        Me.ControlBox = False
        Me.Controls.Add(Me.scSplit)
        Me.Location = New System.Drawing.Point(5, 360)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CertificateListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Certificates"
        Me.tsCertificates.ResumeLayout(False)
        Me.tsCertificates.PerformLayout()
        Me.scSplit.Panel1.ResumeLayout(False)
        Me.scSplit.Panel1.PerformLayout()
        Me.scSplit.Panel2.ResumeLayout(False)
        Me.scSplit.Panel2.PerformLayout()
        Me.scSplit.ResumeLayout(False)
        Me.tsAdvisoryReports.ResumeLayout(False)
        Me.tsAdvisoryReports.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents tsCertificates As System.Windows.Forms.ToolStrip
    Private WithEvents tsbtnNew As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnOpen As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnDelete As System.Windows.Forms.ToolStripButton
    Private WithEvents scSplit As System.Windows.Forms.SplitContainer
    Private WithEvents tsAdvisoryReports As System.Windows.Forms.ToolStrip
    Private WithEvents tsbtnNewReport As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnEditReport As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnDeleteReport As System.Windows.Forms.ToolStripButton
    Private WithEvents tsLabelCertificate As System.Windows.Forms.ToolStripLabel
    Private WithEvents tslblAdvisoryReports As System.Windows.Forms.ToolStripLabel
    Private WithEvents tsbtnImport As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnExport As System.Windows.Forms.ToolStripButton
    Private WithEvents ucListOfCertificates As UI.ListOfCertificates
    Private WithEvents ucListOfAdvisoryReports As UI.ListOfAdvisoryReports
End Class
