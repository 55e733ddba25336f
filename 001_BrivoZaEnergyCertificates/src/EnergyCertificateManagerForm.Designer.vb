<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnergyCertificateManagerForm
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
        Me.components = New System.ComponentModel.Container()
        Dim mnuCertificateSep As System.Windows.Forms.ToolStripSeparator
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnergyCertificateManagerForm))
        Me.lafDefault = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNewSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileCreateOffline = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBuilding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBuildingNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBuildingEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBuildingDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCertificate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCertificateNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCertificateEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCertificateDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCertificateImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCertificateExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvisoryReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvisoryReportNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvisoryReportEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvisoryReportDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsSummaryOfCertificates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsMostRecentCertificates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReportsSummaryOfAdvisory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportsMostRecentAdv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettingsSpecifyEM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettingsCIPDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettingsInternetConnectionSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        mnuCertificateSep = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuCertificateSep
        '
        mnuCertificateSep.Name = "mnuCertificateSep"
        mnuCertificateSep.Size = New System.Drawing.Size(173, 6)
        '
        'lafDefault
        '
        Me.lafDefault.LookAndFeel.UseWindowsXPTheme = True
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuBuilding, Me.mnuCertificate, Me.mnuAdvisoryReport, Me.mnuReports, Me.mnuSettings, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(940, 24)
        Me.mnuMain.TabIndex = 1
        Me.mnuMain.Text = "Main Menu"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNewSite, Me.mnuFileSep, Me.mnuFileCreateOffline, Me.mnuFileSep2, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuFileNewSite
        '
        Me.mnuFileNewSite.Name = "mnuFileNewSite"
        Me.mnuFileNewSite.Size = New System.Drawing.Size(170, 22)
        Me.mnuFileNewSite.Text = "New Site..."
        '
        'mnuFileSep
        '
        Me.mnuFileSep.Name = "mnuFileSep"
        Me.mnuFileSep.Size = New System.Drawing.Size(167, 6)
        '
        'mnuFileCreateOffline
        '
        Me.mnuFileCreateOffline.Name = "mnuFileCreateOffline"
        Me.mnuFileCreateOffline.Size = New System.Drawing.Size(170, 22)
        Me.mnuFileCreateOffline.Text = "Offline Database..."
        '
        'mnuFileSep2
        '
        Me.mnuFileSep2.Name = "mnuFileSep2"
        Me.mnuFileSep2.Size = New System.Drawing.Size(167, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(170, 22)
        Me.mnuFileExit.Text = "Exit"
        '
        'mnuBuilding
        '
        Me.mnuBuilding.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBuildingNew, Me.mnuBuildingEdit, Me.mnuBuildingDelete})
        Me.mnuBuilding.Name = "mnuBuilding"
        Me.mnuBuilding.Size = New System.Drawing.Size(63, 20)
        Me.mnuBuilding.Text = "Building"
        '
        'mnuBuildingNew
        '
        Me.mnuBuildingNew.Image = My.Resources.ResourceFiles.NewDocument
        Me.mnuBuildingNew.Name = "mnuBuildingNew"
        Me.mnuBuildingNew.Size = New System.Drawing.Size(107, 22)
        Me.mnuBuildingNew.Text = "New..."
        '
        'mnuBuildingEdit
        '
        Me.mnuBuildingEdit.Image = My.Resources.ResourceFiles.OpenDocument
        Me.mnuBuildingEdit.Name = "mnuBuildingEdit"
        Me.mnuBuildingEdit.Size = New System.Drawing.Size(107, 22)
        Me.mnuBuildingEdit.Text = "Edit..."
        '
        'mnuBuildingDelete
        '
        Me.mnuBuildingDelete.Image = My.Resources.ResourceFiles.Delete
        Me.mnuBuildingDelete.Name = "mnuBuildingDelete"
        Me.mnuBuildingDelete.Size = New System.Drawing.Size(107, 22)
        Me.mnuBuildingDelete.Text = "Delete"
        '
        'mnuCertificate
        '
        Me.mnuCertificate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCertificateNew, Me.mnuCertificateEdit, Me.mnuCertificateDelete, mnuCertificateSep, Me.mnuCertificateImport, Me.mnuCertificateExport})
        Me.mnuCertificate.Name = "mnuCertificate"
        Me.mnuCertificate.Size = New System.Drawing.Size(73, 20)
        Me.mnuCertificate.Text = "Certificate"
        '
        'mnuCertificateNew
        '
        Me.mnuCertificateNew.Image = My.Resources.ResourceFiles.NewDocument
        Me.mnuCertificateNew.Name = "mnuCertificateNew"
        Me.mnuCertificateNew.Size = New System.Drawing.Size(176, 22)
        Me.mnuCertificateNew.Text = "New..."
        '
        'mnuCertificateEdit
        '
        Me.mnuCertificateEdit.Image = My.Resources.ResourceFiles.OpenDocument
        Me.mnuCertificateEdit.Name = "mnuCertificateEdit"
        Me.mnuCertificateEdit.Size = New System.Drawing.Size(176, 22)
        Me.mnuCertificateEdit.Text = "Edit..."
        '
        'mnuCertificateDelete
        '
        Me.mnuCertificateDelete.Image = My.Resources.ResourceFiles.Delete
        Me.mnuCertificateDelete.Name = "mnuCertificateDelete"
        Me.mnuCertificateDelete.Size = New System.Drawing.Size(176, 22)
        Me.mnuCertificateDelete.Text = "Delete"
        '
        'mnuCertificateImport
        '
        Me.mnuCertificateImport.Image = My.Resources.ResourceFiles.Import
        Me.mnuCertificateImport.Name = "mnuCertificateImport"
        Me.mnuCertificateImport.Size = New System.Drawing.Size(176, 22)
        Me.mnuCertificateImport.Text = "Import Certificate..."
        '
        'mnuCertificateExport
        '
        Me.mnuCertificateExport.Image = My.Resources.ResourceFiles.Export
        Me.mnuCertificateExport.Name = "mnuCertificateExport"
        Me.mnuCertificateExport.Size = New System.Drawing.Size(176, 22)
        Me.mnuCertificateExport.Text = "Export Certificate..."
        '
        'mnuAdvisoryReport
        '
        Me.mnuAdvisoryReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdvisoryReportNew, Me.mnuAdvisoryReportEdit, Me.mnuAdvisoryReportDelete})
        Me.mnuAdvisoryReport.Name = "mnuAdvisoryReport"
        Me.mnuAdvisoryReport.Size = New System.Drawing.Size(103, 20)
        Me.mnuAdvisoryReport.Text = "Advisory Report"
        '
        'mnuAdvisoryReportNew
        '
        Me.mnuAdvisoryReportNew.Image = My.Resources.ResourceFiles.NewDocument
        Me.mnuAdvisoryReportNew.Name = "mnuAdvisoryReportNew"
        Me.mnuAdvisoryReportNew.Size = New System.Drawing.Size(107, 22)
        Me.mnuAdvisoryReportNew.Text = "New..."
        '
        'mnuAdvisoryReportEdit
        '
        Me.mnuAdvisoryReportEdit.Image = My.Resources.ResourceFiles.OpenDocument
        Me.mnuAdvisoryReportEdit.Name = "mnuAdvisoryReportEdit"
        Me.mnuAdvisoryReportEdit.Size = New System.Drawing.Size(107, 22)
        Me.mnuAdvisoryReportEdit.Text = "Edit..."
        '
        'mnuAdvisoryReportDelete
        '
        Me.mnuAdvisoryReportDelete.Image = My.Resources.ResourceFiles.Delete
        Me.mnuAdvisoryReportDelete.Name = "mnuAdvisoryReportDelete"
        Me.mnuAdvisoryReportDelete.Size = New System.Drawing.Size(107, 22)
        Me.mnuAdvisoryReportDelete.Text = "Delete"
        '
        'mnuReports
        '
        Me.mnuReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReportsSummaryOfCertificates, Me.mnuReportsMostRecentCertificates, Me.ToolStripSeparator1, Me.mnuReportsSummaryOfAdvisory, Me.mnuReportsMostRecentAdv})
        Me.mnuReports.Name = "mnuReports"
        Me.mnuReports.Size = New System.Drawing.Size(59, 20)
        Me.mnuReports.Text = "Reports"
        '
        'mnuReportsSummaryOfCertificates
        '
        Me.mnuReportsSummaryOfCertificates.Name = "mnuReportsSummaryOfCertificates"
        Me.mnuReportsSummaryOfCertificates.Size = New System.Drawing.Size(241, 22)
        Me.mnuReportsSummaryOfCertificates.Text = "Summary of Certificates..."
        '
        'mnuReportsMostRecentCertificates
        '
        Me.mnuReportsMostRecentCertificates.Name = "mnuReportsMostRecentCertificates"
        Me.mnuReportsMostRecentCertificates.Size = New System.Drawing.Size(241, 22)
        Me.mnuReportsMostRecentCertificates.Text = "Most Recent Certificates..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(238, 6)
        '
        'mnuReportsSummaryOfAdvisory
        '
        Me.mnuReportsSummaryOfAdvisory.Name = "mnuReportsSummaryOfAdvisory"
        Me.mnuReportsSummaryOfAdvisory.Size = New System.Drawing.Size(241, 22)
        Me.mnuReportsSummaryOfAdvisory.Text = "Summary of Advisory Reports..."
        '
        'mnuReportsMostRecentAdv
        '
        Me.mnuReportsMostRecentAdv.Name = "mnuReportsMostRecentAdv"
        Me.mnuReportsMostRecentAdv.Size = New System.Drawing.Size(241, 22)
        Me.mnuReportsMostRecentAdv.Text = "Most Recent Advisory Reports..."
        '
        'mnuSettings
        '
        Me.mnuSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSettingsSpecifyEM, Me.mnuSettingsCIPDatabase, Me.mnuSettingsInternetConnectionSettings})
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(61, 20)
        Me.mnuSettings.Text = "Settings"
        '
        'mnuSettingsSpecifyEM
        '
        Me.mnuSettingsSpecifyEM.Name = "mnuSettingsSpecifyEM"
        Me.mnuSettingsSpecifyEM.Size = New System.Drawing.Size(245, 22)
        Me.mnuSettingsSpecifyEM.Text = "Change Database..."
        '
        'mnuSettingsCIPDatabase
        '
        Me.mnuSettingsCIPDatabase.Name = "mnuSettingsCIPDatabase"
        Me.mnuSettingsCIPDatabase.Size = New System.Drawing.Size(245, 22)
        Me.mnuSettingsCIPDatabase.Text = "Change CIP Database Location..."
        '
        'mnuSettingsInternetConnectionSettings
        '
        Me.mnuSettingsInternetConnectionSettings.Name = "mnuSettingsInternetConnectionSettings"
        Me.mnuSettingsInternetConnectionSettings.Size = New System.Drawing.Size(245, 22)
        Me.mnuSettingsInternetConnectionSettings.Text = "Internet Connection Settings..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUserGuide, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "Help"
        '
        'mnuUserGuide
        '
        Me.mnuUserGuide.Name = "mnuUserGuide"
        Me.mnuUserGuide.Size = New System.Drawing.Size(131, 22)
        Me.mnuUserGuide.Text = "User Guide"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(131, 22)
        Me.mnuHelpAbout.Text = "About..."
        '
        'EnergyCertificateManagerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 647)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "EnergyCertificateManagerForm"
        Me.ShowInTaskbar = False
        Me.Text = "BrivoZa Operational Rating Toolkit"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lafDefault As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Private WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileNewSite As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileSep As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuCertificate As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCertificateNew As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCertificateEdit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCertificateDelete As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuUserGuide As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuSettingsSpecifyEM As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuSettingsCIPDatabase As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuBuilding As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuBuildingNew As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuBuildingEdit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuBuildingDelete As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuAdvisoryReport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuAdvisoryReportNew As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuAdvisoryReportEdit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuAdvisoryReportDelete As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileCreateOffline As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileSep2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuSettingsInternetConnectionSettings As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuReports As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuReportsSummaryOfCertificates As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuReportsMostRecentCertificates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuReportsSummaryOfAdvisory As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuReportsMostRecentAdv As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCertificateImport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCertificateExport As System.Windows.Forms.ToolStripMenuItem

End Class
