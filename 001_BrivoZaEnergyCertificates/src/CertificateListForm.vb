''' <summary>
''' Shows the certificates and advisory reports of the building chosen in a linked BuildingListForm,
''' and lets the user create, edit, delete, import and export them. Assigning BuildingSelector, or
''' that selector raising SelectedBuildingChanged, runs ResetLists, which sets the caption and
''' rebuilds both list controls from the default OLE DB database. Toolbar buttons and double-clicks
''' call the public action methods. The create paths check the license site limit, build the data,
''' store it in a new record and then open a modal entry form. The window's client size and location
''' are read from My.Settings on load and written back on close.
''' </summary>
Public Class CertificateListForm
    ''' <summary>
    ''' Declared WithEvents so that the Handles clause below attaches to whichever selector is
    ''' assigned and detaches from the one it replaces; it may be Nothing, which ResetLists and the
    ''' Reset helpers allow for.
    ''' </summary>
    Private WithEvents _buildingSelector As BuildingListForm

    Public Property BuildingSelector() As BuildingListForm
        Get
            Return _buildingSelector
        End Get
        Set(ByVal value As BuildingListForm)
            _buildingSelector = value
            ' Refreshes at once, so the caption and lists show the new selector's current building
            ' without waiting for its next change event.
            ResetLists()
        End Set
    End Property

    Public ReadOnly Property SelectedAdvisoryReport() As BusinessObjects.AdvisoryReportRecord
        Get
            ' Passes through to the report list control; DeleteAdvisoryReport reads the selection
            ' through this property.
            Return Me.ucListOfAdvisoryReports.SelectedAdvisoryReport
        End Get
    End Property

    Private Sub _buildingSelector_SelectedBuildingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _buildingSelector.SelectedBuildingChanged
        ResetLists()
    End Sub

    Private Sub ResetLists()
        ' Falls back to the plain caption both when no selector is assigned and when the selector
        ' has no building chosen.
        If _buildingSelector Is Nothing OrElse Nothing Is _buildingSelector.SelectedBuilding Then
            Text = "Certificates"
        Else
            Text = String.Format("Certificates: {0}", _buildingSelector.SelectedBuilding.Name)
        End If
        ' Mono repaints the caption of an MDI child without a control box only when its border is set.
        FormBorderStyle = FormBorderStyle

        ' Both lists read the same selected building, so after this call the certificate and
        ' report lists always refer to one building.
        ResetCertificateList()
        ResetAdvisoryReportList()
    End Sub

    Private Sub ResetCertificateList()
        ' Stays Nothing when no selector is assigned, and the list control is then given a Nothing
        ' building.
        Dim selectedBuilding As BusinessObjects.Building = Nothing

        If _buildingSelector IsNot Nothing Then
            selectedBuilding = _buildingSelector.SelectedBuilding
        End If
        ' A new CIP XML DAO is built from the CIPDatabase setting on each reset; the report list
        ' below is not given one.
        ucListOfCertificates.ResetCertificateList(Database.DefaultDatabase.GetOleDbDatabase, selectedBuilding, _
            New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase))
    End Sub

    Private Sub ResetAdvisoryReportList()
        Dim selectedBuilding As BusinessObjects.Building = Nothing

        If _buildingSelector IsNot Nothing Then
            selectedBuilding = _buildingSelector.SelectedBuilding
        End If
        ucListOfAdvisoryReports.ResetAdvisoryReportList(Database.DefaultDatabase.GetOleDbDatabase, selectedBuilding)
    End Sub

    Public Sub NewCertificate()
        ' Reads _buildingSelector without a Nothing check, so BuildingSelector must be assigned
        ' before this or the other create and import methods run.
        If _buildingSelector.SelectedBuilding Is Nothing Then
            MessageBox.Show("A valid building must be selected before adding a certificate.", "Invalid Building", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The limit check runs only when the list already holds certificates and SiteLimit is
        ' positive; a limit of zero or less skips it. `And` evaluates both sides. With a limit of
        ' 5, a count of 5 stops here, and a count of 4 lets creation go on.
        If Me.ucListOfCertificates.HasCertificates And Licensing.CurrentLicense.SiteLimit > 0 Then
            'check that site can be added to license
            Dim db As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase
            If db.Sites.GetSitesWithCertificatesCount >= Licensing.CurrentLicense.SiteLimit Then
                MessageBox.Show(String.Format("The licensed number of sites has been exceeded.{0}{0}Before new sites can have certificates, an updated license is required.", ControlChars.NewLine), _
                                "Site Limit Exceeded", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' The wait cursor covers the prompt, the data building and the modal entry form, and is
        ' reset once the dialog closes.
        Me.Cursor = Cursors.WaitCursor

        'create new certificate record
        Dim building As BusinessObjects.Building = _buildingSelector.SelectedBuilding
        'check for previous record
        Dim existingCert As BusinessObjects.CertificateRecord = Me.ucListOfCertificates.GetExistingCompletedCertificate
        If existingCert IsNot Nothing Then
            Dim result As DialogResult = MessageBox.Show("Would you like to carry details forward from the previous certificate?", _
                                "New Certificate", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Any answer but Yes discards the candidate, so a blank certificate is built and the
            ' entry form opens in new mode.
            If result <> Windows.Forms.DialogResult.Yes Then
                existingCert = Nothing
            End If
        End If

        Dim newCert As New BusinessObjects.CertificateRecord
        newCert.BuildingId = building.Id

        'create certificate data
        Dim certificateData As BusinessObjects.DECs.CertificateData
        If existingCert Is Nothing Then
            'create new certificate
            certificateData = CreateBlankCertificate()
        Else
            'create renewal certificate
            certificateData = CreateCertificateRenewal(existingCert)
        End If
        ' The data is stored in the record before the entry form opens. The record is added to the
        ' visible list only if the form returns OK.
        newCert.SaveCertificate(certificateData)

        Dim entryForm As New CertificateEntryForm()
        ' A renewal opens through EditExistingCertificate because its data is already filled in
        ' from the earlier certificate.
        If existingCert Is Nothing Then
            entryForm.NewCertificate(newCert)
        Else
            entryForm.EditExistingCertificate(newCert)
        End If

        If entryForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.ucListOfCertificates.AddToList(newCert)
        End If

        Me.Cursor = Cursors.Default

        ' The report list is rebuilt whatever the dialog returned.
        ResetAdvisoryReportList()
    End Sub

    ''' <summary>
    ''' Builds empty certificate data whose site block comes from the selected building and site.
    ''' The building name becomes the site name and every site address field moves down one slot:
    ''' the site name goes to Address1, the site's Address1 to Address2, its Address2 to Address3
    ''' and its Town to Address4.
    ''' </summary>
    Private Function CreateBlankCertificate() As BusinessObjects.DECs.CertificateData
        Dim certificate As New BusinessObjects.DECs.CertificateData(True)
        certificate.CentralInformationPointDAO = New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase)

        Dim selectedBuilding As BusinessObjects.Building = _buildingSelector.SelectedBuilding
        ' SelectedSite is used without a Nothing check, so a site must accompany the selected
        ' building.
        Dim selectedSite As BusinessObjects.EnergyManager.Site = _buildingSelector.SelectedSite

        certificate.Site.Name = selectedBuilding.Name
        certificate.Site.Address1 = selectedSite.Name
        certificate.Site.Address2 = selectedSite.Address1
        certificate.Site.Address3 = selectedSite.Address2
        certificate.Site.Address4 = selectedSite.Town
        certificate.Site.Postcode = selectedSite.Postcode

        Return certificate
    End Function

    ''' <summary>
    ''' Loads the chosen completed certificate as Year 1. It then asks the list for a completed
    ''' certificate using the day before Year 1's nominated date, and uses that one as Year 2. Year
    ''' 2 may be missing, in which case ChangeToRenewal receives Nothing.
    ''' </summary>
    Private Function CreateCertificateRenewal(ByVal existingCertificate As BusinessObjects.CertificateRecord) As BusinessObjects.DECs.CertificateData
        Dim previousCert As BusinessObjects.DECs.CertificateData = Nothing
        Dim previousCertRecord As BusinessObjects.CertificateRecord
        previousCertRecord = Me.ucListOfCertificates.GetExistingCompletedCertificate(existingCertificate.NominatedDate.AddDays(-1))
        If previousCertRecord IsNot Nothing Then
            previousCert = previousCertRecord.LoadCertificate(New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase))
        End If

        Dim newCert As BusinessObjects.DECs.CertificateData = existingCertificate.LoadCertificate(New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase))

        ' The message is built before ChangeToRenewal runs, so the Year 1 text comes from the
        ' certificate as it was loaded.
        Dim message As String = String.Format("The following have been used as the previous certificates:{0}{0}" & _
                                      "Year 1: {1}{0}Year 2: {2}{0}{0}" & _
                                      "If these details are incorrect, please select the appropriate certificates on the Previous Certificates screen. Please also check that the correct emission figures have been imported.", _
                                      ControlChars.NewLine, GetYearText(newCert), GetYearText(previousCert))

        newCert.ChangeToRenewal(previousCert)

        ' The prompt is shown after the conversion and is for information only; the user corrects
        ' the year choice later on the Previous Certificates screen.
        MessageBox.Show(message, "Previous Certificates", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Return newCert
    End Function

    ''' <summary>
    ''' Formats the operational grade and short nominated date of one year, or returns a fixed
    ''' notice when the certificate is Nothing, as Year 2 can be.
    ''' </summary>
    Private Shared Function GetYearText(ByVal certificate As BusinessObjects.DECs.CertificateData) As String
        Dim result As String = "No certificate found."
        If certificate IsNot Nothing Then
            result = String.Format("Grade - {0}  Nominated Date - {1}", _
                                   certificate.GetCertificateCalculations.OperationalGrade, _
                                   certificate.NominatedDate.ToShortDateString)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Edits the selected record in place through the entry form. The dialog result is ignored, and
    ''' only the report list is refreshed afterwards.
    ''' </summary>
    Public Sub EditCertificate()
        If Me.ucListOfCertificates.SelectedCertificate Is Nothing Then
            MessageBox.Show("A certificate must be selected for editing.", "No Certificate Selected", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim entryForm As New CertificateEntryForm()
        entryForm.EditExistingCertificate(Me.ucListOfCertificates.SelectedCertificate)
        entryForm.ShowDialog()

        Me.Cursor = Cursors.Default

        ResetAdvisoryReportList()
    End Sub

    ''' <summary>
    ''' A record locked in an Offline Database cannot be deleted. Any other record needs two
    ''' separate Yes answers before Delete runs, and both lists are then rebuilt.
    ''' </summary>
    Public Sub DeleteCertificate()
        If Me.ucListOfCertificates.SelectedCertificate Is Nothing Then
            MessageBox.Show("A certificate must be selected for deleting.", "No Certificate Selected", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim db As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase
        Dim result As DialogResult

        'check if locked
        If db.Certificates.IsLockedRecord(Me.ucListOfCertificates.SelectedCertificate.Id) Then
            MessageBox.Show("This certificate cannot be deleted in an Offline Database.", _
                            "Cannot Delete", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        result = MessageBox.Show("Are you sure you wish to delete the selected certificate?", _
                        "Delete Certificate", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = Windows.Forms.DialogResult.Yes Then
            result = MessageBox.Show("Please confirm the wish to delete this certificate. Deleted records cannot be recovered.", _
                            "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If result = Windows.Forms.DialogResult.Yes Then
                'delete the certificate
                db.Certificates.Delete(Me.ucListOfCertificates.SelectedCertificate.Id)
                'reset the lists
                ResetLists()
            End If
        End If
    End Sub

    Private Sub tsbtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNew.Click
        NewCertificate()
    End Sub

    Private Sub tsbtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnOpen.Click
        EditCertificate()
    End Sub

    Private Sub tsbtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDelete.Click
        DeleteCertificate()
    End Sub

    Private Sub CertificateListForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Saved on every close, so the next CertificateListForm_Load restores the same client size
        ' and position.
        My.Settings.CertificateListWindowClientSize = Me.ClientSize
        My.Settings.CertificateListWindowLocation = Me.Location
        My.Settings.Save()
    End Sub

    Private Sub CertificateListForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ClientSize = My.Settings.CertificateListWindowClientSize
        Me.Location = My.Settings.CertificateListWindowLocation
    End Sub

    Private Sub tsbtnNewReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNewReport.Click
        NewAdvisoryReport()
    End Sub

    Private Sub tsbtnEditReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnEditReport.Click
        EditAdvisoryReport()
    End Sub

    Private Sub tsbtnDeleteReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDeleteReport.Click
        DeleteAdvisoryReport()
    End Sub

    ''' <summary>
    ''' Follows the same building and site-limit checks as NewCertificate, then builds an advisory
    ''' report that can be filled in from the selected DEC.
    ''' </summary>
    Public Sub NewAdvisoryReport()

        If _buildingSelector.SelectedBuilding Is Nothing Then
            MessageBox.Show("A valid building must be selected before adding an Advisory Report.", "Invalid Building", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Me.ucListOfCertificates.HasCertificates And Licensing.CurrentLicense.SiteLimit > 0 Then
            'check that site can be added to license
            Dim db As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase
            If db.Sites.GetSitesWithCertificatesCount >= Licensing.CurrentLicense.SiteLimit Then
                MessageBox.Show(String.Format("The licensed number of sites has been exceeded.{0}{0}Before new sites can have Advisory Reports, an updated license is required.", ControlChars.NewLine), _
                                "Site Limit Exceeded", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        Dim building As BusinessObjects.Building = _buildingSelector.SelectedBuilding

        Dim populateData As Boolean = True
        ' Copying is offered only when the selected certificate is Completed or Submitted. Cancel
        ' on that prompt aborts before the wait cursor is set or anything is created.
        If Me.ucListOfCertificates.SelectedCertificate IsNot Nothing AndAlso _
            (Me.ucListOfCertificates.SelectedCertificate.Status = BusinessObjects.CertificateStatus.Completed Or _
             Me.ucListOfCertificates.SelectedCertificate.Status = BusinessObjects.CertificateStatus.Submitted) Then

            Dim response As DialogResult = MessageBox.Show("Would you like all information to be copied from the selected DEC?", "Copy Data", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Select Case response
                Case Windows.Forms.DialogResult.Yes
                    populateData = True
                Case Windows.Forms.DialogResult.No
                    populateData = False
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        Else
            ' With no usable DEC the report starts empty, and the user must still confirm with OK
            ' or the method exits.
            populateData = False
            Dim response As DialogResult = MessageBox.Show("No completed DEC is selected. No details will be will be automatically populated." & vbCrLf & vbCrLf & "Please confirm you wish to proceed?", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Stop)
            If response = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

        End If

        Me.Cursor = Cursors.WaitCursor

        'create new advisory report record
        Dim report As New BusinessObjects.AdvisoryReportRecord
        report.BuildingId = building.Id

        'create report
        Dim reportData As New BusinessObjects.AdvisoryReports.AdvisoryReportData

        'check whether to copy data
        If populateData Then
            'copy across key site data
            Dim cert As BusinessObjects.DECs.CertificateData = Me.ucListOfCertificates.SelectedCertificate.LoadCertificate(New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase))
            ' Copies the assessor and every site field across, including the occupier, property
            ' reference and internal environment that a blank certificate never sets.
            reportData.Assessor = cert.Assessor
            reportData.Site.Name = cert.Site.Name
            reportData.Site.Address1 = cert.Site.Address1
            reportData.Site.Address2 = cert.Site.Address2
            reportData.Site.Address3 = cert.Site.Address3
            reportData.Site.Address4 = cert.Site.Address4
            reportData.Site.Postcode = cert.Site.Postcode
            reportData.Site.Occupier = cert.Site.Occupier
            reportData.Site.PropertyReferenceNumber = cert.Site.PropertyReferenceNumber
            reportData.Site.InternalEnvironment = cert.Site.InternalEnvironment

            'copy summary data
            Dim calculations As BusinessObjects.DECs.CertificateCalculations = cert.GetCertificateCalculations
            'Vital Statistics
            reportData.SummaryData.FloorArea = calculations.TotalBenchmarkFloorArea
            'Renewables
            Dim renewables As New List(Of String)
            ' Lists only sources whose CanBeIncluded is true. Each entry is formatted with the
            ' consumption rounded to whole kWh, so a source named PV with 1234.6 kWh of
            ' Electricity gives "PV: 1235 kWh Electricity". An energy type not listed below throws
            ' NotSupportedException.
            For Each re As BusinessObjects.DECs.RenewableEnergySource In cert.RenewableEnergySources
                If re.CanBeIncluded Then
                    Dim energyText As String
                    Select Case re.EnergyType
                        Case BusinessObjects.DECs.RenewableEnergyTypes.Electricity
                            energyText = "Electricity"
                        Case BusinessObjects.DECs.RenewableEnergyTypes.Heating
                            energyText = "Heating"
                        Case BusinessObjects.DECs.RenewableEnergyTypes.Cooling
                            energyText = "Cooling"
                        Case BusinessObjects.DECs.RenewableEnergyTypes.HeatingHeatPump
                            energyText = "HeatingHeatPump"
                        Case Else
                            Throw New System.NotSupportedException
                    End Select
                    renewables.Add(String.Format("{0}: {1:f0} kWh {2}", re.Name, re.CorrectedConsumption, energyText))
                End If
            Next
            ' Entries are separated by a semicolon and a line break; with no includable sources
            ' the text is the empty string.
            reportData.SummaryData.Renewables = String.Join(";" & vbCrLf, renewables.ToArray)
            'Seperables
            Dim seperables As New List(Of String)
            ' For each benchmark, the first separable consumption of each fuel name with a
            ' non-zero Consumption is kept, and later entries with the same fuel name are dropped.
            ' The zero test uses Consumption, but the shown figure is ElectricityConsumption plus
            ' ThermalConsumption.
            For Each b As BusinessObjects.DECs.Benchmark In cert.Benchmarks
                Dim temp As New List(Of String)
                Dim seenFuels As New List(Of String)
                For Each consumption As BusinessObjects.DECs.FuelData In b.SeperableConsumptions
                    If consumption.Consumption <> 0 And Not seenFuels.Contains(consumption.FuelName) Then
                        seenFuels.Add(consumption.FuelName)
                        temp.Add(String.Format("{0:f0} kWh {1}", consumption.ElectricityConsumption + consumption.ThermalConsumption, consumption.FuelName))
                    End If
                Next
                ' Benchmarks with no kept consumptions leave no entry at all, not an empty name.
                If temp.Count > 0 Then
                    seperables.Add(String.Format("{0}: {1}", b.Name, String.Join(", ", temp.ToArray)))
                End If
            Next
            reportData.SummaryData.Seperables = String.Join(";" & vbCrLf, seperables.ToArray)
            'Benchmarks
            reportData.SummaryData.BenchmarkTypes = cert.Benchmarks.GetBenchmarkNames
            'Top Fuels
            Dim fuels As New List(Of BusinessObjects.DECs.FuelData)
            ' Insertion sort by Consumption, highest first. The strict less-than puts a fuel after
            ' any fuel of equal Consumption, so ties keep their input order. For inputs of 50, 80
            ' and a second 50, the list goes [50], then [80, 50], then [80, 50, second 50].
            For Each f As BusinessObjects.DECs.FuelData In cert.Consumptions
                Dim added As Boolean = False
                For i As Integer = 0 To fuels.Count - 1
                    If fuels(i).Consumption < f.Consumption Then
                        fuels.Insert(i, f)
                        added = True
                        Exit For
                    End If
                Next
                If Not added Then
                    fuels.Add(f)
                End If
            Next

            ' Only the top three fuels are copied. With fewer fuels, the later Fuel and
            ' Consumption slots are left as the new report data set them.
            If fuels.Count >= 1 Then
                reportData.SummaryData.Fuel1 = fuels(0).FuelName
                ' Ranking uses Consumption, but the stored figure is ElectricityConsumption plus
                ' ThermalConsumption, as in the separables text.
                reportData.SummaryData.Consumption1 = fuels(0).ElectricityConsumption + fuels(0).ThermalConsumption
            End If
            If fuels.Count >= 2 Then
                reportData.SummaryData.Fuel2 = fuels(1).FuelName
                reportData.SummaryData.Consumption2 = fuels(1).ElectricityConsumption + fuels(1).ThermalConsumption
            End If
            If fuels.Count >= 3 Then
                reportData.SummaryData.Fuel3 = fuels(2).FuelName
                reportData.SummaryData.Consumption3 = fuels(2).ElectricityConsumption + fuels(2).ThermalConsumption
            End If

            'set dates
            reportData.NominatedDate = cert.NominatedDate
            ' The nominated and inspection dates are copied only on the populate path; an
            ' unpopulated report keeps its defaults.
            reportData.InspectionDate = cert.InspectionDate

        End If

        'save report data
        report.SaveAdvisoryReport(reportData)

        ' The report data is stored in the record before the form opens. The record joins the
        ' visible report list only when the form returns OK.
        Dim entryForm As New AdvisoryReportEntryForm()
        entryForm.NewReport(report)

        'show entry form
        If entryForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            'add to list if required
            Me.ucListOfAdvisoryReports.AddToList(report)

        End If

        'refresh existing list
        ResetCertificateList()

        ' The certificate list is rebuilt before the cursor resets, whatever the entry form
        ' returned.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Edits the selected report in place. The dialog result is ignored, and afterwards the
    ''' certificate list is rebuilt, not the report list.
    ''' </summary>
    Public Sub EditAdvisoryReport()
        If Me.ucListOfAdvisoryReports.SelectedAdvisoryReport Is Nothing Then
            MessageBox.Show("An advisory report must be selected for editing.", "No Report Selected", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim entryForm As New AdvisoryReportEntryForm()
        entryForm.EditExistingReport(Me.ucListOfAdvisoryReports.SelectedAdvisoryReport)
        entryForm.ShowDialog()

        'refresh existing list
        ResetCertificateList()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Uses the same lock check and two-step confirmation as DeleteCertificate, then rebuilds both
    ''' lists.
    ''' </summary>
    Public Sub DeleteAdvisoryReport()
        If SelectedAdvisoryReport Is Nothing Then
            MessageBox.Show("An advisory report must be selected for deleting.", "No Report Selected", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim db As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase
        Dim result As DialogResult

        'check if locked
        If db.AdvisoryReports.IsLockedRecord(SelectedAdvisoryReport.Id) Then
            MessageBox.Show("This Advisory Report cannot be deleted in an Offline Database.", _
                            "Cannot Delete", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        result = MessageBox.Show("Are you sure you wish to delete the selected advisory report?", _
                        "Delete Advisory Report", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = Windows.Forms.DialogResult.Yes Then
            result = MessageBox.Show("Please confirm the wish to delete this advisory report. Deleted records cannot be recovered.", _
                            "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If result = Windows.Forms.DialogResult.Yes Then
                'delete the advisory report
                db.AdvisoryReports.Delete(SelectedAdvisoryReport.Id)
                'reset the lists
                ResetLists()
            End If
        End If
    End Sub

    Private Sub tsbtnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnImport.Click
        ImportCertificate()
    End Sub

    ''' <summary>
    ''' The certificate list control is passed to ImportManager together with the building id, so
    ''' the import itself can update the list.
    ''' </summary>
    Public Sub ImportCertificate()
        If _buildingSelector.SelectedBuilding Is Nothing Then
            MessageBox.Show("A valid building must be selected before importing a certificate.", "Invalid Building", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim importManager As New ImportManager
        importManager.PerformImport(Database.DefaultDatabase.GetOleDbDatabase, _buildingSelector.SelectedBuilding.Id, Me.ucListOfCertificates)
    End Sub

    Private Sub tsbtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnExport.Click
        ExportCertificate()
    End Sub

    ''' <summary>
    ''' Cancelling the save dialog exports nothing; only the .ort filter is offered.
    ''' </summary>
    Public Sub ExportCertificate()
        If Me.ucListOfCertificates.SelectedCertificate Is Nothing Then
            MessageBox.Show("A certificate must be selected for exporting.", "No Certificate Selected", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim dialog As New SaveFileDialog()
        dialog.Filter = "BrivoZa Certificate Files (*.ort)|*.ort"
        Dim result As DialogResult = dialog.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Dim export As New FileExporter()
            export.ExportCertificateRecord(Me.ucListOfCertificates.SelectedCertificate, dialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' A double-click takes the same path as the Open button, so a double-click with no selection
    ''' shows the same error.
    ''' </summary>
    Private Sub ucListOfCertificates_CertificateDoubleClicked(sender As Object, e As EventArgs) Handles ucListOfCertificates.CertificateDoubleClicked
        EditCertificate()
    End Sub

    ''' <summary>
    ''' A double-click on a report takes the same path as the Edit Report button.
    ''' </summary>
    Private Sub ucListOfAdvisoryReports_AdvisoryReportDoubleClicked(sender As Object, e As EventArgs) Handles ucListOfAdvisoryReports.AdvisoryReportDoubleClicked
        EditAdvisoryReport()
    End Sub
End Class
