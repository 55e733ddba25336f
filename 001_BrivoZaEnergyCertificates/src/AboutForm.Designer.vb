<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents Label2_1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Label2_1 = New System.Windows.Forms.Label()
        Me.Label2_2 = New System.Windows.Forms.Label()
        Me.Label2_3 = New System.Windows.Forms.Label()
        Me.Label2_4 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblDisclaimer = New System.Windows.Forms.Label()
        Me.Line1_1 = New System.Windows.Forms.Label()
        Me.lnkWeb = New System.Windows.Forms.LinkLabel()
        Me.lblLicensedToLabel = New System.Windows.Forms.Label()
        Me.lblLicensedTo = New System.Windows.Forms.Label()
        Me.lblAllowedCertificatesLabel = New System.Windows.Forms.Label()
        Me.lblAllowedCertificates = New System.Windows.Forms.Label()
        Me.lblUsedSitesLabel = New System.Windows.Forms.Label()
        Me.lblUsedSites = New System.Windows.Forms.Label()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIcon
        '
        Me.picIcon.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picIcon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(20, 17)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picIcon.Size = New System.Drawing.Size(32, 32)
        Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIcon.TabIndex = 1
        Me.picIcon.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(126, 243)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Tag = "OK"
        Me.cmdOK.Text = "OK"
        '
        'Label2_1
        '
        Me.Label2_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2_1.Location = New System.Drawing.Point(12, 177)
        Me.Label2_1.Name = "Label2_1"
        Me.Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2_1.Size = New System.Drawing.Size(309, 27)
        Me.Label2_1.TabIndex = 8
        Me.Label2_1.Text = "This product is licensed to be used only by the licensee named"
        Me.Label2_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2_2
        '
        Me.Label2_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2_2.Location = New System.Drawing.Point(12, 191)
        Me.Label2_2.Name = "Label2_2"
        Me.Label2_2.Size = New System.Drawing.Size(309, 26)
        Me.Label2_2.TabIndex = 7
        Me.Label2_2.Text = "on the Startup Screen and is protected by copyright law."
        Me.Label2_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2_3
        '
        Me.Label2_3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2_3.Location = New System.Drawing.Point(12, 208)
        Me.Label2_3.Name = "Label2_3"
        Me.Label2_3.Size = New System.Drawing.Size(309, 17)
        Me.Label2_3.TabIndex = 6
        Me.Label2_3.Text = "Unauthorised reproduction or distribution of this product, for"
        Me.Label2_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2_4
        '
        Me.Label2_4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2_4.Location = New System.Drawing.Point(12, 222)
        Me.Label2_4.Name = "Label2_4"
        Me.Label2_4.Size = New System.Drawing.Size(309, 23)
        Me.Label2_4.TabIndex = 5
        Me.Label2_4.Text = "purposes other than making backup copies, is illegal."
        Me.Label2_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(68, 15)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(192, 13)
        Me.lblTitle.TabIndex = 4
        Me.lblTitle.Tag = "Application Title"
        Me.lblTitle.Text = "BrivoZa Operational Rating Toolkit"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(68, 35)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(241, 14)
        Me.lblVersion.TabIndex = 3
        Me.lblVersion.Tag = "Version"
        Me.lblVersion.Text = "Version"
        '
        'lblDisclaimer
        '
        Me.lblDisclaimer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDisclaimer.Location = New System.Drawing.Point(17, 151)
        Me.lblDisclaimer.Name = "lblDisclaimer"
        Me.lblDisclaimer.Size = New System.Drawing.Size(290, 14)
        Me.lblDisclaimer.TabIndex = 2
        Me.lblDisclaimer.Tag = "Warning: ..."
        Me.lblDisclaimer.Text = "Warning:"
        '
        'Line1_1
        '
        Me.Line1_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Line1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Line1_1.Location = New System.Drawing.Point(3, 140)
        Me.Line1_1.Name = "Line1_1"
        Me.Line1_1.Size = New System.Drawing.Size(325, 1)
        Me.Line1_1.TabIndex = 10
        '
        'lnkWeb
        '
        Me.lnkWeb.AutoSize = True
        Me.lnkWeb.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnkWeb.Location = New System.Drawing.Point(68, 57)
        Me.lnkWeb.Name = "lnkWeb"
        Me.lnkWeb.Size = New System.Drawing.Size(105, 13)
        Me.lnkWeb.TabIndex = 11
        Me.lnkWeb.TabStop = True
        Me.lnkWeb.Text = "© 2011 BrivoZa"
        '
        'lblLicensedToLabel
        '
        Me.lblLicensedToLabel.AutoSize = True
        Me.lblLicensedToLabel.Location = New System.Drawing.Point(17, 83)
        Me.lblLicensedToLabel.Name = "lblLicensedToLabel"
        Me.lblLicensedToLabel.Size = New System.Drawing.Size(65, 13)
        Me.lblLicensedToLabel.TabIndex = 12
        Me.lblLicensedToLabel.Text = "Licensed to:"
        '
        'lblLicensedTo
        '
        Me.lblLicensedTo.AutoSize = True
        Me.lblLicensedTo.Location = New System.Drawing.Point(105, 83)
        Me.lblLicensedTo.Name = "lblLicensedTo"
        Me.lblLicensedTo.Size = New System.Drawing.Size(27, 13)
        Me.lblLicensedTo.TabIndex = 12
        Me.lblLicensedTo.Text = "N/A"
        '
        'lblAllowedCertificatesLabel
        '
        Me.lblAllowedCertificatesLabel.AutoSize = True
        Me.lblAllowedCertificatesLabel.Location = New System.Drawing.Point(17, 100)
        Me.lblAllowedCertificatesLabel.Name = "lblAllowedCertificatesLabel"
        Me.lblAllowedCertificatesLabel.Size = New System.Drawing.Size(80, 13)
        Me.lblAllowedCertificatesLabel.TabIndex = 12
        Me.lblAllowedCertificatesLabel.Text = "Maximum Sites:"
        '
        'lblAllowedCertificates
        '
        Me.lblAllowedCertificates.AutoSize = True
        Me.lblAllowedCertificates.Location = New System.Drawing.Point(105, 100)
        Me.lblAllowedCertificates.Name = "lblAllowedCertificates"
        Me.lblAllowedCertificates.Size = New System.Drawing.Size(27, 13)
        Me.lblAllowedCertificates.TabIndex = 12
        Me.lblAllowedCertificates.Text = "N/A"
        '
        'lblUsedSitesLabel
        '
        Me.lblUsedSitesLabel.AutoSize = True
        Me.lblUsedSitesLabel.Location = New System.Drawing.Point(17, 117)
        Me.lblUsedSitesLabel.Name = "lblUsedSitesLabel"
        Me.lblUsedSitesLabel.Size = New System.Drawing.Size(61, 13)
        Me.lblUsedSitesLabel.TabIndex = 12
        Me.lblUsedSitesLabel.Text = "Used Sites:"
        '
        'lblUsedSites
        '
        Me.lblUsedSites.AutoSize = True
        Me.lblUsedSites.Location = New System.Drawing.Point(105, 117)
        Me.lblUsedSites.Name = "lblUsedSites"
        Me.lblUsedSites.Size = New System.Drawing.Size(27, 13)
        Me.lblUsedSites.TabIndex = 12
        Me.lblUsedSites.Text = "N/A"
        '
        'AboutForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(333, 279)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblUsedSites)
        Me.Controls.Add(Me.lblAllowedCertificates)
        Me.Controls.Add(Me.lblLicensedTo)
        Me.Controls.Add(Me.lblUsedSitesLabel)
        Me.Controls.Add(Me.lblAllowedCertificatesLabel)
        Me.Controls.Add(Me.lblLicensedToLabel)
        Me.Controls.Add(Me.lnkWeb)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Label2_4)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.Label2_3)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Line1_1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblDisclaimer)
        Me.Controls.Add(Me.Label2_2)
        Me.Controls.Add(Me.Label2_1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Private WithEvents Label2_2 As System.Windows.Forms.Label
    Private WithEvents lblVersion As System.Windows.Forms.Label
    Private WithEvents lblDisclaimer As System.Windows.Forms.Label
    Private WithEvents picIcon As System.Windows.Forms.PictureBox
    Private WithEvents Label2_3 As System.Windows.Forms.Label
    Private WithEvents Label2_4 As System.Windows.Forms.Label
    Private WithEvents Line1_1 As System.Windows.Forms.Label
    Private WithEvents lnkWeb As System.Windows.Forms.LinkLabel
    Private WithEvents lblLicensedToLabel As System.Windows.Forms.Label
    Private WithEvents lblLicensedTo As System.Windows.Forms.Label
    Private WithEvents lblAllowedCertificatesLabel As System.Windows.Forms.Label
    Private WithEvents lblAllowedCertificates As System.Windows.Forms.Label
    Private WithEvents lblUsedSitesLabel As System.Windows.Forms.Label
    Private WithEvents lblUsedSites As System.Windows.Forms.Label
End Class
