' Summary panel of the certificate entry form: it shows the certificate's validation result and
' operational rating, generates the verified lodgement files, unlocks a submitted certificate and
' previews the draft documents. The host sets Certificate before anything else, and the panel must
' sit on a CertificateEntryForm, because most members cast ParentForm to that type for the
' validation state, status, reference number and lock calls. Generation runs a chain of checks and
' prompts, re-caches the calculations and hands a writer to a progress dialog. On success it locks
' the certificate under the returned reference number and can pass the lodgement file to the
' scheme's service. Whether the certificate is submitted decides which buttons are enabled and
' whether cached calculations are kept.
Imports System.Xml

Partial Public Class SummaryScreen
    Implements IDataEntry

#Region "Variables"

    ''' <summary>
    ''' Certificate shown and edited by this panel, assigned through Certificate; almost every
    ''' member dereferences it, so it must be set before UpdateBindings or any button handler runs.
    ''' </summary>
    Private _certificate As BusinessObjects.DECs.CertificateData
    ''' <summary>
    ''' Validation state copied from the parent form on each UpdateBindings call; it drives the
    ''' status message, panel enabling and the warnings label.
    ''' </summary>
    Private _status As ValidationState

#End Region

#Region "Public Properties"

    Public Property Certificate() As BusinessObjects.DECs.CertificateData Implements IDataEntry.Certificate
        Get
            Return Me._certificate
        End Get
        Set(ByVal value As BusinessObjects.DECs.CertificateData)
            Me._certificate = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Refreshes bindings for data held on the panel
    ''' </summary>
    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings

        ' Returns before touching any control while the panel is not yet hosted, since later steps
        ' cast ParentForm to CertificateEntryForm.
        If Me.ParentForm Is Nothing Then Return

        ' The combo index is the CertificateLanguage value itself, and SaveLanguage casts it back,
        ' so the combo items must stay in enum order.
        Me.cmbLanguage.SelectedIndex = CInt(Me._certificate.Language)

        ' Degree days are refreshed before the calculations are taken, so the rating shown
        ' reflects the current data.
        Me._certificate.DegreeDays.Update()

        Dim calculations = Me._certificate.GetCertificateCalculations()

        Me._status = CType(Me.ParentForm, CertificateEntryForm).CertificateValidationState

        Me.lblOperationalRatingValue.Text = String.Empty
        Me.lblOperationalGradeValue.Text = String.Empty

        ' Only Failure blocks generation; a Warning falls through to the later branches, so
        ' generation stays enabled and lblDataWarnings is shown instead.
        If Me._status = ValidationState.Failure Then
            Me.lblMessage.Text = "One or more errors exist on the certificate that must be resolved."
            Me.lblMessage.ForeColor = Drawing.Color.Red
            Me.pnlCompleted.Enabled = False
            Me.grpVerifiedFiles.Enabled = False
        ElseIf Me._certificate.ProduceAssetOnlyCertificate Then
            Me.lblMessage.Text = "Data input completed. An asset only DEC will be produced."
            Me.lblMessage.ForeColor = Drawing.Color.Red
            Me.pnlCompleted.Enabled = True
            Me.grpVerifiedFiles.Enabled = True
            Me.lblOperationalRatingValue.Text = "N/A"
            Me.lblOperationalGradeValue.Text = "N/A"
        Else
            Me.lblMessage.Text = "Data input completed."
            Me.lblMessage.ForeColor = Drawing.Color.Black
            Me.pnlCompleted.Enabled = True
            Me.grpVerifiedFiles.Enabled = True
            ' F0 rounds to a whole number, for example 87.6 is shown as 88.
            Me.lblOperationalRatingValue.Text = calculations.OperationalRating.ToString("F0")
            Me.lblOperationalGradeValue.Text = calculations.OperationalGrade
        End If

        Me.lblDataWarnings.Visible = (Me._status = ValidationState.Warning)

        Me.lblGRating.Visible = Me._certificate.AssumeGRating

        ' The technical table preview is enabled only when neither the G rating assumption nor the
        ' asset-only option is set.
        Me.btnPreviewTechnicalTable.Enabled = Not (Me._certificate.AssumeGRating Or Me._certificate.ProduceAssetOnlyCertificate)

        ' Runs on every refresh, so the lock controls and the cached calculations follow the
        ' parent's current status.
        Me.ResetSubmittedStatus()

    End Sub

#End Region

#Region "Private Methods"

    Private Function IsCertificateSubmitted() As Boolean
        ' True only for the Submitted status; Completed or any other status counts as not
        ' submitted.
        Return CType(Me.ParentForm, CertificateEntryForm).CertificateStatus = BusinessObjects.CertificateStatus.Submitted
    End Function

    ''' <summary>
    ''' Updates control based upon whether report has been lodged
    ''' </summary>
    Private Sub ResetSubmittedStatus()

        Dim submitted As Boolean = Me.IsCertificateSubmitted()

        ' A submitted certificate shows its report reference number as a link; otherwise the link
        ' text is cleared and hidden.
        If submitted Then
            Me.linkRRN.Text = CType(Me.ParentForm, CertificateEntryForm).ReportReferenceNumber
        Else
            Me.linkRRN.Text = String.Empty
        End If
        ' Generate and Unlock are never enabled together: generation needs an unlocked certificate
        ' and unlocking needs a submitted one.
        Me.btnGenerateVerified.Enabled = Not submitted
        Me.btnUnlock.Enabled = submitted
        Me.lblAlreadyGenerated.Visible = submitted
        Me.lblRRN.Visible = submitted
        Me.linkRRN.Visible = submitted

        ' Dropping the cache for a certificate that is not submitted makes ratings and previews
        ' use live calculations, while a submitted certificate keeps the values it was generated
        ' with.
        If Not submitted Then Me._certificate.RemoveCachedCalculations()

    End Sub

    ''' <summary>
    ''' Save changes when moving away from dialog
    ''' </summary>
    Private Sub SaveLanguage()
        ' -1 means nothing is selected, and the certificate's language is then left unchanged.
        If Me.cmbLanguage.SelectedIndex = -1 Then Return
        Me._certificate.Language = CType(Me.cmbLanguage.SelectedIndex, BusinessObjects.DECs.CertificateLanguage)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: assessor details, licence, offline lock, blank property
    ''' reference, address match, confirmation and joint lodgement offer. Any refusal returns before
    ''' the folder dialog opens, so no files are written or locked.
    ''' </summary>
    Private Sub btnGenerateVerified_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerateVerified.Click
        Me.SaveLanguage()

        If Not Me._certificate.Assessor.Validate() Then
            MessageBox.Show("The assessor details must be fully completed before a lodgement file can be generated.", "Assessor Details Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' Check licence and accreditation scheme.
        Select Case Licensing.CurrentLicense.LicenseType
            Case BusinessObjects.LicenseType.Trial
                MessageBox.Show("Lodgement files cannot be generated in the trial version." & vbCrLf & vbCrLf & "Please contact BrivoZa for licensing information.", "Trial Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            ' Under a scheme licence, the scheme derived from the assessor number must equal the
            ' licensed scheme; for example, an assessor of another scheme is refused with the
            ' licensed scheme's name in the message.
            Case BusinessObjects.LicenseType.AccreditationScheme
                Dim certificateScheme = BusinessObjects.AccreditationSchemeConverter.SchemeFromAssessorNumber(Me._certificate.Assessor.AssessorNumber)
                If certificateScheme <> Licensing.CurrentLicense.AccreditationScheme Then
                    Dim schemeMessage = "Lodgement files may only be generated for assessors belonging to {0}."
                    schemeMessage = String.Format(schemeMessage, BusinessObjects.AccreditationSchemeConverter.StringFromScheme(Licensing.CurrentLicense.AccreditationScheme))
                    MessageBox.Show(schemeMessage, "Accreditation Scheme Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
        End Select

        If CType(Me.ParentForm, CertificateEntryForm).IsOfflineLocked() Then
            MessageBox.Show("This certificate cannot be generated in an Offline Database.",
                            "Cannot Generate", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If


        ' A blank property reference only needs confirmation; OK continues, and
        ' CheckIfValidAddress then treats the blank reference as valid.
        If String.IsNullOrEmpty(Me._certificate.Site.PropertyReferenceNumber) Then
            If MessageBox.Show("The property reference number has been left blank." & vbCrLf & vbCrLf & "Please confirm that the appropriate address searches have been completed and that a new address needs to be created.", "Empty Property Reference", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Return
        End If

        Dim validAddress As Boolean = False
        ' Any exception from the address service aborts generation, whereas a plain mismatch can
        ' be overridden by the user below.
        Try
            validAddress = CheckIfValidAddress()
        Catch errCheck As Exception
            MessageBox.Show("An error occurred while validating the address used. Please ensure that your accreditation scheme username and password are valid.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        If Not validAddress Then
            If MessageBox.Show("One or more of the site address fields do not match the data held by Landmark for the UPRN. If the address details are not correct, the certificate cannot be lodged." & vbCrLf & vbCrLf & "Do you wish to proceed?", "Address Error", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Return
            End If
        End If

        Dim message As String = "This will generate the required lodgement files and lock the DEC to prevent any further modification." & vbCrLf & vbCrLf & "Are you sure you wish to proceed?"
        If MessageBox.Show(message, "Generate Certificate", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Return

        ' Check for a completed Advisory Report
        Dim jointLodgement As Boolean = False
        ' jointLodgement can only become True when a completed record was found, so record is
        ' never Nothing on the joint path later on.
        Dim record As BusinessObjects.AdvisoryReportRecord = Me.GetFirstCompletedAdvisoryReport()
        If record IsNot Nothing Then
            Dim message1 = "The system has found a completed Advisory Report for this building. A joint lodgement can be made. This consists of:" & vbCrLf & vbCrLf & _
                           "Display Energy Certificate (pdf)" & vbCrLf & _
                           "Advisory Report (pdf)" & vbCrLf & _
                           "Joint Lodgement File (xml)" & vbCrLf & vbCrLf & _
                           "Would you like to generate a joint lodgement file?"
            jointLodgement = MessageBox.Show(message1, "Generate Joint Lodgement", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
        End If

        ' Degree days are refreshed again just before the calculations are re-cached for the
        ' files.
        Me._certificate.DegreeDays.Update()

        Dim folderDialog As New FolderBrowserDialog()
        folderDialog.SelectedPath = My.Settings.VerifiedOutputPath
        folderDialog.Description = "Select the path to save the verified files to:"

        ' A cancelled folder dialog skips generation but still reaches GC.Collect.
        If folderDialog.ShowDialog() = DialogResult.OK Then

            ' Remove cached calculations 
            Me._certificate.RemoveCachedCalculations()
            ' Generate cached calculations
            Me._certificate.CacheCalculations()

            Dim writer As VerifiedDocumentWriter = Nothing
            ' The advisory report is stamped with today's issue date and saved before writing
            ' starts, so that save stands even if generation then fails.
            If jointLodgement Then
                Dim report = record.LoadAdvisoryReport(New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase))
                report.IssueDate = Date.Today
                record.SaveAdvisoryReport(report)

                writer = New VerifiedJointDocumentWriter() With {.Certificate = Me._certificate, .OutputPath = folderDialog.SelectedPath, _
                                                                 .Report = report}
            Else
                writer = New VerifiedCertificateWriter() With {.Certificate = Me._certificate, .OutputPath = folderDialog.SelectedPath}

            End If

            Try

                ' ShowDialog blocks while the progress form runs the writer; its results are read
                ' afterwards from the writer's properties.
                Dim progress As New ProgressForm
                progress.Writer = writer
                progress.ShowDialog()
                progress.Dispose()

                Dim rrn As String
                If jointLodgement Then

                    Dim jointWriter = CType(writer, VerifiedJointDocumentWriter)

                    ' The advisory record is marked Submitted with the report's reference number
                    ' only when the writer reported no error.
                    If String.IsNullOrEmpty(writer.ErrorMessage) Then
                        record.NominatedDate = Date.Today
                        record.ReportReferenceNumber = jointWriter.AdvisoryReportReferenceNumber
                        record.Status = BusinessObjects.CertificateStatus.Submitted
                        Dim oleDb = Database.DefaultDatabase.GetOleDbDatabase()
                        oleDb.AdvisoryReports.Update(record)
                    End If

                    rrn = jointWriter.CertificateReportReferenceNumber
                Else
                    Dim singleWriter = CType(writer, VerifiedCertificateWriter)
                    rrn = singleWriter.ReportReferenceNumber
                End If

                ' The chosen folder is remembered even when the writer reported an error.
                My.Settings.VerifiedOutputPath = folderDialog.SelectedPath
                My.Settings.Save()

                ' A non-empty ErrorMessage means only a draft was produced, so the certificate
                ' stays unlocked. Otherwise it is locked under rrn, the controls are refreshed and
                ' the lodgement file is offered for sending.
                If Not String.IsNullOrEmpty(writer.ErrorMessage) Then
                    MessageBox.Show("An error was reported while generating a verified certificate. A draft certificate has been generated instead." & vbCrLf & vbCrLf & writer.ErrorMessage, "Error Generating Certificate", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    CType(Me.ParentForm, CertificateEntryForm).LockCertificate(rrn)
                    Me.ResetSubmittedStatus()
                    Dim fileName As String = writer.LodgementFile
                    TryToLodgeFile(fileName)
                End If

            Catch

                ' Any exception during writing, locking or sending ends here with a generic
                ' message, and the certificate stays in whatever state it had reached.
                MessageBox.Show("An error occurred while generating the Verified Certificate." & vbCrLf & vbCrLf & "Please contact BrivoZa support.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End If

        GC.Collect()

    End Sub

    ''' <summary>
    ''' Returns True without comparing when the assessor's scheme has no service, the service is
    ''' disabled or the property reference is blank. It returns False when the service finds no
    ''' address for the reference, and otherwise compares six fields with case ignored.
    ''' </summary>
    Private Function CheckIfValidAddress() As Boolean

        ' Check whether the accreditation scheme has an address service available
        Dim scheme = BusinessObjects.AccreditationSchemeConverter.SchemeFromAssessorNumber(Me._certificate.Assessor.AssessorNumber)
        Dim service = ServiceManager.GetServiceForScheme(scheme)
        If service Is Nothing Then Return True
        If Not service.CheckIsEnabled() Then Return True
        If String.IsNullOrWhiteSpace(Me._certificate.Site.PropertyReferenceNumber) Then Return True

        ' Check the address details
        Dim addressDetails = service.GetAddressForUPRN(Me._certificate.Site.PropertyReferenceNumber, Me._certificate.Assessor.Register)
        If addressDetails Is Nothing Then Return False

        ' Test each field to see whether they match
        Dim invalidAddress As Boolean = False
        With Me._certificate.Site
            ' Fields are paired by position: Name with Line1, Address1 to Address3 with Line2 to
            ' Line4, Address4 with Town and Postcode with PostCode. "High Street" matches "HIGH
            ' STREET", but "High St" does not match "High Street".
            invalidAddress = invalidAddress Or (String.Compare(.Name, addressDetails.Line1, True) <> 0)
            invalidAddress = invalidAddress Or (String.Compare(.Address1, addressDetails.Line2, True) <> 0)
            invalidAddress = invalidAddress Or (String.Compare(.Address2, addressDetails.Line3, True) <> 0)
            invalidAddress = invalidAddress Or (String.Compare(.Address3, addressDetails.Line4, True) <> 0)
            invalidAddress = invalidAddress Or (String.Compare(.Address4, addressDetails.Town, True) <> 0)
            invalidAddress = invalidAddress Or (String.Compare(.Postcode, addressDetails.PostCode, True) <> 0)
        End With

        ' If any check is false, return false
        Return Not invalidAddress

    End Function

    ''' <summary>
    ''' Sending is skipped silently when there is no service for the scheme or it is disabled, and
    ''' only proceeds when the user answers Yes.
    ''' </summary>
    Private Sub TryToLodgeFile(ByVal fileName As String)
        Dim scheme = BusinessObjects.AccreditationSchemeConverter.SchemeFromAssessorNumber(Me._certificate.Assessor.AssessorNumber)
        Dim service = ServiceManager.GetServiceForScheme(scheme)
        If service Is Nothing Then Return
        If Not service.CheckIsEnabled() Then Return
        Dim message = "Would you like to automatically send this to {0} for lodgement?"
        If MessageBox.Show(String.Format(message, BusinessObjects.AccreditationSchemeConverter.StringFromScheme(scheme)), "Automatically lodge", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return
        Dim document As New System.Xml.XmlDocument()
        ' With no resolver, loading the file does not fetch external resources such as referenced
        ' DTDs.
        document.XmlResolver = Nothing
        document.Load(fileName)
        Dim progress As New LodgementProgressForm()
        progress.Service = service
        progress.FileXml = document
        progress.ShowDialog()
        progress.Dispose()
    End Sub

    ''' <summary>
    ''' Only a Submitted certificate can be unlocked. The order is upgrade, rebind, clear the cache,
    ''' unlock in the parent, refresh the controls, validate fully and save.
    ''' </summary>
    Private Sub btnUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnlock.Click

        If CType(Me.ParentForm, CertificateEntryForm).CertificateStatus <> BusinessObjects.CertificateStatus.Submitted Then Return

        Dim message As String = "This will unlock the current certificate. This should only be performed if there was an issue with the submission of a certificate, and modifications need to be made." & vbCrLf & vbCrLf & "Are you sure you wish to proceed?"
        If MessageBox.Show(message, "Unlock Certificate", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Return

        Me._certificate.UpgradeToLatestVersion()
        ' UpdateBindings runs while the status is still Submitted, so it keeps the cache; the next
        ' line then drops it explicitly.
        Me.UpdateBindings()
        Me._certificate.RemoveCachedCalculations()
        CType(Me.ParentForm, CertificateEntryForm).UnlockCertificate()
        Me.ResetSubmittedStatus()
        CType(Me.ParentForm, CertificateEntryForm).PerformFullValidation()
        CType(Me.ParentForm, CertificateEntryForm).SaveChanges()

    End Sub

    ''' <summary>
    ''' Gets the first completed advisory report record
    ''' </summary>
    ''' <returns>The first complete Advisory Report record, or nothing if none found</returns>
    Private Function GetFirstCompletedAdvisoryReport() As BusinessObjects.AdvisoryReportRecord
        ' Takes the first Completed record in the order the database returns them for this
        ' building, or Nothing when none is completed.
        Dim record As BusinessObjects.AdvisoryReportRecord = Nothing
        Dim buildingId = CType(Me.ParentForm, CertificateEntryForm).BuildingId
        Dim oleDb = Database.DefaultDatabase.GetOleDbDatabase()
        Dim reports = oleDb.AdvisoryReports.LoadAdvisoryReportRecords(buildingId)
        For Each report In reports
            If report.Status = BusinessObjects.CertificateStatus.Completed Then
                record = report
                Exit For
            End If
        Next
        Return record
    End Function

#End Region

#Region "IDataEntry Implementation"

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation

        ' The language is saved on every validation, even when the certificate then fails.
        Me.SaveLanguage()
        ' Failure is returned only when ProhibitProduction is set; any other case is Success.
        If Me._certificate.ProhibitProduction Then Return ValidationState.Failure
        Return ValidationState.Success

    End Function

#End Region

    Private Sub btnPreviewDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewDraft.Click

        ' The warning is shown only for a submitted certificate with no cached calculations, since
        ' the draft is then built from live calculations.
        If Me.IsCertificateSubmitted And Me._certificate.CachedCertificateCalculations Is Nothing Then
            MessageBox.Show("The draft certificate will be based on up to date information and calculations that may have changed since the original certificate was generated, causing some values to vary." & vbCrLf & vbCrLf & "The original certificate should be referred to for accurate information.", _
                            "Calculation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Me._certificate.DegreeDays.Update()

        ' The draft is built from the certificate's current state and disposed only after the
        ' preview closes.
        Dim draftCertificate As New BusinessObjects.DraftCertificate(My.Resources.ResourceFiles.ApplicationName)
        draftCertificate.Certificate = Me._certificate
        draftCertificate.Generate()

        Dim preview As New UI.PreviewDocument
        preview.Document = draftCertificate
        preview.ShowDialog()
        preview.Close()
        preview.Dispose()

        draftCertificate.Dispose()
        GC.Collect()

    End Sub

    Private Sub btnPreviewTechnicalTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewTechnicalTable.Click

        If Me.IsCertificateSubmitted And Me._certificate.CachedTechnicalTableCalculations Is Nothing Then
            MessageBox.Show("The technical table will be based on up to date information and calculations that may have changed since the original certificate was generated, causing some values to vary." & vbCrLf & vbCrLf & "The original technical table should be referred to for accurate information.", _
                            "Calculation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' The reference number is passed only for a submitted certificate; otherwise the table is
        ' generated with an empty string.
        Dim reportRefNumber As String = String.Empty
        If Me.IsCertificateSubmitted Then
            reportRefNumber = CType(Me.ParentForm, CertificateEntryForm).ReportReferenceNumber
        End If
        Dim technicalTable As New BusinessObjects.DraftTechnicalTable()
        technicalTable.Certificate = Me._certificate
        technicalTable.Generate(reportRefNumber)

        Dim preview As New UI.PreviewDocument
        preview.Document = technicalTable
        preview.ShowDialog()
        preview.Close()
        preview.Dispose()

    End Sub

    Private Sub linkRRN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles linkRRN.Click
        ' Appends the displayed reference number to a fixed lookup address; the link is only
        ' visible when the certificate is submitted.
        Dim GoTo_url As String = "https://find-energy-certificate.digital.communities.gov.uk/energy-certificate/" & Me.linkRRN.Text
        OpenWithSystem(GoTo_url)
    End Sub

End Class
