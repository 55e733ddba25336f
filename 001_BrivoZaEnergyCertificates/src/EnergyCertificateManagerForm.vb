Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.Reports
Imports BrivoZa.EnergyCertificates.DataAccess

Public Class EnergyCertificateManagerForm

    Const MAIN_TITLE As String = "BrivoZa Operational Rating Toolkit"
    Const MAIN_TITLE_OFFLINE As String = "BrivoZa Operational Rating Toolkit: Offline Mode"

    ''' <summary>
    ''' These fields are replaced whenever the database is changed.
    ''' </summary>
    Private _siteList As SiteListForm
    Private _buildingList As BuildingListForm
    Private _certificateList As CertificateListForm

    ' -------------------------------------------------------------------------
    ' Initialisation.
    ' -------------------------------------------------------------------------

    ''' <summary>
    ''' Set initial application state. For example, create the site and 
    ''' certificate list boxes and configure the menus.
    ''' </summary>
    Private Sub EnergyCertificateManagerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again from inside it when ShowInTaskbar below recreates the handle.
        If _siteList IsNot Nothing Then Exit Sub

        ' Load windows to show the list of sites/certificates
        LoadSiteAndCertificateWindows()

        ' Show the windows
        Me.ShowInTaskbar = True
        ' The designer starts the form minimised and out of the taskbar. It is revealed only once
        ' the child windows exist.
        Me.WindowState = FormWindowState.Maximized

        ' Show warning if this is an evaluation version
        Dim currentLicenseType As LicenseType = Licensing.CurrentLicense.LicenseType
        ' Every licence other than SingleScheme gets the warning window.
        If currentLicenseType <> BusinessObjects.LicenseType.AccreditationScheme Then
            Dim warningForm As New WarningForm
            warningForm.MdiParent = Me
            warningForm.Show()
            ' The position is set after Show() so the MDI default placement does not override it.
            ' It puts the warning 40 pixels in from the right edge and 5 down; for example, with
            ' Right = 940 and a width of 300, X = 600.
            warningForm.Location = New Point(Me.Right - warningForm.Width - 40, 5)
        End If

        ' Set title (for offline mode if it's active)
        UpdateOfflineStatus()

        ' Remove menu items based on current licence
        ConfigureMenus()

        ' Set up the menu items for accreditation scheme configuration
        ConfigureSchemeServices()
    End Sub

    ''' <summary>
    ''' Create new windows to show the list of sites and certificates/advisory
    ''' reports.
    ''' </summary>
    ''' <remarks>Although the windows are MDI child forms, they do not have 
    ''' container controls on them; instead they are given the MDI parent (this
    ''' form) class when created.</remarks>
    Private Sub LoadSiteAndCertificateWindows()
        ' Load the controls
        _siteList = New SiteListForm()
        ' The certificate list is created here but only linked to the building list once that list
        ' exists.
        _certificateList = New CertificateListForm()

        ' Show the site form: we need to do this first so that the selected site
        ' variable is populated after the call to Show() returns.
        _siteList.MdiParent = Me
        ' This must run before the building list is created, because the building list reads the
        ' selected site from it.
        _siteList.Show()

        ' Show the building form: we need to do this before the certificate form 
        ' as the certificate form has to "watch" the building form.
        _buildingList = New BuildingListForm()
        _buildingList.MdiParent = Me
        ' Selection flows from site to building to certificate. Each list is given the one above
        ' it as its selector.
        _buildingList.SiteSelector = _siteList
        _buildingList.Show()

        ' Show the certificate form, watching the building form
        _certificateList.MdiParent = Me
        ' This must be assigned after the building list has been shown, so its selection is
        ' already populated.
        _certificateList.BuildingSelector = _buildingList
        _certificateList.Show()
    End Sub

    ' -------------------------------------------------------------------------
    ' Main menu commands and related methods.
    ' -------------------------------------------------------------------------

#Region "File Menu Commands"

    ''' <summary>
    ''' Close the main window.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Create a new site.
    ''' </summary>
    Private Sub mnuFileNewSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNewSite.Click
        _siteList.NewSite()
    End Sub

    ''' <summary>
    ''' Create a new certificate.
    ''' </summary>
    Private Sub mnuCertificateNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCertificateNew.Click
        _certificateList.NewCertificate()
    End Sub

    ''' <summary>
    ''' Edit an existing certificate.
    ''' </summary>
    Private Sub mnuCertificateEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCertificateEdit.Click
        _certificateList.EditCertificate()
    End Sub

    ''' <summary>
    ''' Delete a certificate.
    ''' </summary>
    Private Sub mnuCertificateDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCertificateDelete.Click
        _certificateList.DeleteCertificate()
    End Sub

    ''' <summary>
    ''' Import a certificate from an XML file.
    ''' </summary>
    Private Sub mnuCertificateImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCertificateImport.Click
        _certificateList.ImportCertificate()
    End Sub

    ''' <summary>
    ''' Export the selected certificate to an XML file.
    ''' </summary>
    Private Sub mnuCertificateExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCertificateExport.Click
        _certificateList.ExportCertificate()
    End Sub

#End Region

#Region "Settings Menu Commands"

    Private Function CheckBuildingSelected() As Boolean
        ' This guards the edit and delete commands, which both need a selected building.
        If _buildingList.SelectedBuilding Is Nothing Then
            MessageBox.Show("A building must be selected.", "Edit Building", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Select a new EnergyManager database to use.
    ''' </summary>
    Public Shared Function SelectEnergyManagerFolder(ByRef cancel As Boolean) As Boolean
        ' Only OK counts as success. Cancel also sets the ByRef flag. Any other result returns
        ' False and leaves the flag untouched.
        Dim locateWindow As New LocateEnergyManager()
        Dim result As DialogResult = locateWindow.ShowDialog()
        If result = DialogResult.OK Then
            Return True
        ElseIf result = DialogResult.Cancel Then
            ' The flag is only ever set to True here, never reset, so callers must initialise it
            ' to False.
            cancel = True
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Select a file to be used as a CIP database XML file.
    ''' </summary>
    ''' <remarks>This is usually called when starting up, but can also be
    ''' called by the user manually.</remarks>
    Public Shared Function SelectCIPFile(ByRef cancel As Boolean) As Boolean
        Dim fileDialog As New OpenFileDialog()
        fileDialog.Title = "Please select CIP database:"
        ' The dialog is pre-filled with the currently saved path.
        fileDialog.FileName = My.Settings.CIPDatabase

        ' Prompt user to locate CIP database
        fileDialog.Filter = "CIP Database Files (*.xml)|*.xml"
        Dim result As DialogResult = fileDialog.ShowDialog()
        ' Any result other than OK is treated as a cancellation.
        If result <> DialogResult.OK Then
            cancel = True
            Return False
        End If

        ' Check a valid CIP database has been selected
        Const CIP_INSTRUCTIONS1 As String = "The specified file is not a valid and up to date CIP database."
        Const CIP_INSTRUCTIONS2 As String = CIP_INSTRUCTIONS1 & vbNewLine & vbNewLine & _
            "Please obtain a new CIP database from your accreditation scheme."
        ' An invalid file returns False without setting cancel, so callers can tell a rejected
        ' file from a cancelled dialog. The old setting is kept.
        Dim valid As Boolean = DataAccess.CentralInformationPointXmlDAO.CheckDatabase(fileDialog.FileName)
        If Not valid Then
            MessageBox.Show(CIP_INSTRUCTIONS2, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Warn if this is a dummy database
        Const DUMMY_MESSAGE As String = "The selected CIP database is for testing purposes only and should " & _
            "not be used to generate certificates." & vbNewLine & vbNewLine & _
            "Please obtain a CIP database from your accreditation scheme."
        ' A dummy database only triggers a warning. It is still accepted and saved below.
        Dim dummy As Boolean = CentralInformationPointXmlDAO.IsDummyCIP(fileDialog.FileName)
        If dummy Then
            MessageBox.Show(DUMMY_MESSAGE, "Dummy CIP Database", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' Save setting
        My.Settings.CIPDatabase = fileDialog.FileName
        My.Settings.Save()

        Return True
    End Function

    ''' <summary>
    ''' Select a new EnergyManager database to use.
    ''' </summary>
    Private Sub mnuSettingsSpecifyEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettingsSpecifyEM.Click
        Dim cancelled As Boolean = False
        Dim success As Boolean = SelectEnergyManagerFolder(cancelled)
        If success Then
            ' Load the new database
            Database.ReloadDefaultDatabase()

            ' Close the existing windows
            _certificateList.Close()
            _buildingList.Close()
            _siteList.Close()

            ' Reload the sites/certificates...
            LoadSiteAndCertificateWindows()

            ' Update Offline status
            UpdateOfflineStatus()
        End If
    End Sub

    ''' <summary>
    ''' Select a file to be used as a CIP database XML file.
    ''' </summary>
    ''' <remarks>This is usually called when starting up, but can also be
    ''' called by the user manually.</remarks>
    Private Sub mnuSettingsCIPDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettingsCIPDatabase.Click
        Dim cancel As Boolean = False
        ' The result is ignored; from the menu there is nothing further to do on failure or
        ' cancel.
        SelectCIPFile(cancel)
    End Sub

#End Region

#Region "Help Menu Commands"

    ''' <summary>
    ''' Show About dialog.
    ''' </summary>
    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim aboutWindow As New AboutForm()
        aboutWindow.ShowDialog()
    End Sub

#End Region

    ' -------------------------------------------------------------------------
    ' Event handlers aimed at selected objects (e.g. site, building, etc.)
    ' -------------------------------------------------------------------------

#Region "Building Events"

    ''' <summary>
    ''' Add a new building: a site must be selected first.
    ''' </summary>
    Private Sub mnuBuildingNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBuildingNew.Click
        ' A new building belongs to a site, so one must be selected first.
        If Me._siteList.SelectedSite Is Nothing Then
            MessageBox.Show("A site must be selected to add a new building.", "New Building", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        _buildingList.NewBuilding()
    End Sub

    ''' <summary>
    ''' Edit a building: a single building must be selected.
    ''' </summary>
    Private Sub mnuBuildingEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBuildingEdit.Click
        If CheckBuildingSelected() = False Then Exit Sub
        _buildingList.EditBuilding()
    End Sub

    ''' <summary>
    ''' Remove a building: a building must be selected.
    ''' </summary>
    Private Sub mnuBuildingDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBuildingDelete.Click
        If CheckBuildingSelected() = False Then Exit Sub
        _buildingList.DeleteBuilding()
    End Sub

#End Region

#Region "Advisory Report Events"

    ''' <summary>
    ''' Create new advisory report.
    ''' </summary>
    Private Sub mnuAdvisoryReportNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdvisoryReportNew.Click
        _certificateList.NewAdvisoryReport()
    End Sub

    ''' <summary>
    ''' Edit selected advisory report.
    ''' </summary>
    Private Sub mnuAdvisoryReportEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdvisoryReportEdit.Click
        _certificateList.EditAdvisoryReport()
    End Sub

    ''' <summary>
    ''' Delete the selected advisory report.
    ''' </summary>
    Private Sub mnuAdvisoryReportDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdvisoryReportDelete.Click
        _certificateList.DeleteAdvisoryReport()
    End Sub

#End Region

    ' -------------------------------------------------------------------------
    ' Miscellaneous
    ' -------------------------------------------------------------------------

#Region "Open User Guide and Other Help Files"

    ''' <summary>
    ''' Open the user guide.
    ''' </summary>
    Private Sub mnuUserGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserGuide.Click
        Dim userGuideFile As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "User Guide.pdf")
        ' The PDF is expected in the application folder and is opened with whatever program is
        ' associated with .pdf files.
        OpenWithSystem(userGuideFile)
    End Sub

#End Region

#Region "Offline"

    ''' <summary>
    ''' Create an offline database.
    ''' </summary>
    Private Sub mnuFileCreateOffline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileCreateOffline.Click
        Dim window As New CreateOfflineDatabase()
        window.ShowDialog()
    End Sub

    ''' <summary>
    ''' Enable/disable offline access depending on whether it is currently 
    ''' active.
    ''' </summary>
    Private Sub UpdateOfflineStatus()
        ' Creating an offline database is disabled while one is already in use.
        Dim offline As Boolean = My.Settings.UseOfflineDatabase
        If offline Then
            Me.Text = MAIN_TITLE_OFFLINE
        Else
            Me.Text = MAIN_TITLE
        End If

        mnuFileCreateOffline.Enabled = Not offline
    End Sub

#End Region

#Region "Internet Settings"

    ''' <summary>
    ''' Edit Internet connection settings.
    ''' </summary>
    Private Sub mnuSettingsInternetConnectionSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettingsInternetConnectionSettings.Click
        Dim window As New ProxyConfiguration()
        window.ShowDialog()
    End Sub

#End Region

#Region "Configure Menus"

    ''' <summary>
    ''' Remove menu items based on what the current licence allows.
    ''' </summary>
    Private Sub ConfigureMenus()
        ' Single-scheme licences cannot switch databases or create offline databases. The
        ' separator is hidden too, so the File menu does not show an empty divider above Exit.
        If Licensing.CurrentLicense.LicenseType = BusinessObjects.LicenseType.AccreditationScheme Then
            mnuSettingsSpecifyEM.Visible = False
            mnuSettingsSpecifyEM.Enabled = False

            mnuFileCreateOffline.Visible = False
            mnuFileCreateOffline.Enabled = False
            mnuFileSep2.Visible = False
        End If
    End Sub

#End Region

#Region "Accreditation Scheme Services"

    ''' <summary>
    ''' Create all services to deal with scheme-specific functionality. These
    ''' are used for things like generating certificates.
    ''' </summary>
    Private Sub ConfigureSchemeServices()
        ' Get list of available services and initialise them
        Dim services As List(Of IAccreditationSchemeService) = ServiceManager.GetAvailableServices()
        ' Each service that needs configuration gets its own submenu, appended after the fixed
        ' Settings items and titled with its scheme name.
        For Each service As IAccreditationSchemeService In services
            If service.RequiresConfigurationMenu Then
                Dim itemTitle As String = AccreditationSchemeConverter.StringFromScheme(service.AccreditationScheme)

                Dim item As New ToolStripMenuItem(itemTitle)
                mnuSettings.DropDownItems.Add(item)

                ' The service fills in its own submenu.
                service.RegisterMenuItems(item)
            End If
        Next
    End Sub

#End Region

#Region "MDI Window Events"

    ''' <summary>
    ''' Prevent form maximisation unless it's a full MDI child.
    ''' </summary>
    Private Sub EnergyCertificateManagerForm_MdiChildActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        ' When one MDI child is maximised, Windows maximises any child activated after it.
        ' Fixed-border children are restored here so they keep their own size.
        Dim childForm As Form = Me.ActiveMdiChild
        If childForm Is Nothing Then Exit Sub

        ' Allow maximisation if it's a full MDI child
        Select Case childForm.FormBorderStyle
            ' Only resizable children are allowed to stay maximised.
            Case Windows.Forms.FormBorderStyle.Sizable, Windows.Forms.FormBorderStyle.SizableToolWindow

                ' Do nothing....

            Case Else

                ' Restore window if it's maximised
                If childForm.WindowState = FormWindowState.Maximized Then childForm.WindowState = FormWindowState.Normal

        End Select
    End Sub

    ''' <summary>
    ''' Now that the window has been shown, we can carry out some initial 
    ''' processing.
    ''' </summary>
    Private Sub EnergyCertificateManagerForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Register the current accreditation scheme
        If Licensing.CurrentLicense.LicenseType = LicenseType.AccreditationScheme Then
            ' This runs in Shown rather than Load so that any configuration dialog appears over
            ' the visible main window. If no service exists for the scheme, nothing happens.
            Dim service As IAccreditationSchemeService = ServiceManager.GetServiceForScheme(Licensing.CurrentLicense.AccreditationScheme)
            If service IsNot Nothing AndAlso (Not service.IsConfigured) Then
                service.Configure()
            End If
        End If
    End Sub

#End Region

#Region "Reports"

    Private Sub mnuReportsSummaryOfCertificates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsSummaryOfCertificates.Click
        ' The CIP database is opened from the saved path each time a report is run, so a path
        ' changed in Settings takes effect immediately.
        Dim cipDao As New CentralInformationPointXmlDAO(My.Settings.CIPDatabase)
        ViewReport(New SummaryOfCertificatesReport(GetSelectedSiteGroup(), Database.DefaultDatabase.GetOleDbDatabase(), cipDao))
    End Sub

    Private Sub mnuReportsMostRecentCertificates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsMostRecentCertificates.Click
        Dim cipDao As New CentralInformationPointXmlDAO(My.Settings.CIPDatabase)
        ViewReport(New MostRecentCertificatesReport(GetSelectedSiteGroup(), Database.DefaultDatabase.GetOleDbDatabase(), cipDao))
    End Sub

    Private Sub mnuReportsSummaryOfAdvisory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsSummaryOfAdvisory.Click
        ' Advisory report summaries take no CIP database, only the main database.
        ViewReport(New SummaryOfAdvisoryReportsReport(GetSelectedSiteGroup(), Database.DefaultDatabase.GetOleDbDatabase()))
    End Sub

    Private Sub mnuReportsMostRecentAdv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsMostRecentAdv.Click
        ViewReport(New MostRecentAdvisoryReportsReport(GetSelectedSiteGroup(), Database.DefaultDatabase.GetOleDbDatabase()))
    End Sub

    Private Sub ViewReport(ByVal report As SummaryReport)
        Dim reportWindow As New ReportViewer()
        ' The report is executed before the window is shown, so a slow query delays the window
        ' appearing.
        reportWindow.Data = report.Execute()
        reportWindow.Text = report.Name
        reportWindow.MdiParent = Me
        reportWindow.Show()

        ' Hide certain columns...
        reportWindow.AdjustColumnWidths()
        reportWindow.HideColumns(New String() {"siteid", "certificateid", "advisoryreportid"})
    End Sub

    Private Function GetSelectedSiteGroup() As BusinessObjects.EnergyManager.SiteGroup
        ' Reports are limited to the site group currently selected in the site list.
        Return _siteList.SelectedGroup
    End Function

#End Region

End Class
