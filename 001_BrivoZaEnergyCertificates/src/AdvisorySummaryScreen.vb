' Shows the final step of advisory report entry and produces the verified lodgement files.
' UpdateBindings reads the validation state and current answers from the parent
' AdvisoryReportEntryForm and enables or disables the preview and generation controls.
' ResetSubmittedStatus then switches the screen between its editable layout and its Submitted
' layout. The generate handler runs a chain of checks and prompts, optionally pairs the report
' with a Completed DEC of the same building for a joint file, and runs a writer through a progress
' form. It then locks the report and offers automatic lodgement through the assessor's scheme
' service; every handler assumes Report has been set and the control sits on an
' AdvisoryReportEntryForm.
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

Public Class AdvisorySummaryScreen
  Implements IReportDataEntry

  ''' <summary>
  ''' The report that every handler reads and edits; it is dereferenced without a null check, so
  ''' Report must be assigned before UpdateBindings or any button click.
  ''' </summary>
  Private _report As AdvisoryReportData
  ''' <summary>
  ''' Copy of the parent form's validation state, refreshed on each UpdateBindings call and used
  ''' there to choose which controls are enabled.
  ''' </summary>
  Private _status As ValidationState
  Private _cipData As CentralInformationPoint.CIPAdvisoryReport

  Public Sub UpdateBindings() Implements IReportDataEntry.UpdateBindings
    ' Without a parent form there is no validation state or response set to read, so the screen is
    ' left unchanged.
    If ParentForm Is Nothing Then
      Return
    End If

    UpdateTransitionalText()
    _status = DirectCast(ParentForm, AdvisoryReportEntryForm).ReportValidationState
    ' The answers held by the parent form are copied onto the report here, so a preview or
    ' generation started from this screen uses the latest edits.
    _report.Questions = DirectCast(ParentForm, AdvisoryReportEntryForm).GetCurrentResponses()

    ' Failure blocks both draft preview and verified generation; Warning and Success both enable
    ' them, and Warning also shows lblWarning.
    If _status = ValidationState.Failure Then
      lblMessage.Text = "One or more errors exist on the Advisory Report that must be resolved."

      lblMessage.ForeColor = Color.Red
      btnPreviewDraft.Enabled = False
      grpVerifiedFiles.Enabled = False
    Else
      lblMessage.Text = ("Data input completed.")

      lblMessage.ForeColor = Color.Black
      btnPreviewDraft.Enabled = True
      grpVerifiedFiles.Enabled = True
    End If

    lblWarning.Visible = _status = ValidationState.Warning
    ' Runs after UpdateTransitionalText, which only sets the report type text; whether that label
    ' is visible is decided here by the Submitted status.
    ResetSubmittedStatus()
  End Sub

  Private Sub UpdateTransitionalText()
    If _report.IsTransitional Then
      lblReportType.Text = "Transitional Report"
    Else
      lblReportType.Text = "Standard Report"
    End If
  End Sub

  Private Sub ResetSubmittedStatus()
    ' Only Submitted counts as locked. Completed is a different status, used below to find a DEC for
    ' joint lodgement.
    Dim alreadyCompleted As Boolean = (DirectCast(ParentForm, AdvisoryReportEntryForm).ReportStatus = CertificateStatus.Submitted)
    If alreadyCompleted Then
      linkRRN.Text = DirectCast(ParentForm, AdvisoryReportEntryForm).ReportReferenceNumber
    Else
      linkRRN.Text = String.Empty
    End If

    ' Generation and unlocking exclude each other: a Submitted report can only be unlocked, and
    ' any other status can only be generated. The RRN and report type labels appear only for
    ' Submitted.
    btnGenerateVerified.Enabled = Not alreadyCompleted
    btnUnlock.Enabled = alreadyCompleted

    lblAlreadyGenerated.Visible = alreadyCompleted
    lblRRN.Visible = alreadyCompleted
    linkRRN.Visible = alreadyCompleted

    lblReportType.Visible = alreadyCompleted
    lblAdvisoryReportType.Visible = alreadyCompleted
  End Sub

  Private Sub btnGenerateVerified_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles btnGenerateVerified.Click
    ' Checks run in a fixed order, and each one ends the handler before anything is changed:
    ' assessor details, licence type and offline lock, then two confirmable warnings about the
    ' property reference and the address.
    If Not _report.Assessor.Validate() Then
      MessageBox.Show("The assessor details must be fully completed before a lodgement file can be generated.", "Assessor Details Error", _
                      MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return
    End If

    'Check whether they can generate validation files
    Select Case Licensing.CurrentLicense.LicenseType
      Case LicenseType.Trial
        MessageBox.Show("Lodgement files cannot be generated in the trial version." & vbNewLine & vbNewLine & _
                          "Please contact BrivoZa for licensing information.", "Trial Warning", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
      Case LicenseType.AccreditationScheme
        ' Under a scheme licence the scheme is derived from the assessor number and must equal the
        ' licensed scheme; licence types other than Trial and AccreditationScheme pass through
        ' this Select untouched.
        Dim accred As AccreditationScheme = AccreditationSchemeConverter.SchemeFromAssessorNumber(_report.Assessor.AssessorNumber)
        If accred <> Licensing.CurrentLicense.AccreditationScheme Then
          Dim msg As String = "Lodgement files may only be generated for assessors belonging to {0}."
          msg = String.Format(msg, AccreditationSchemeConverter.StringFromScheme(Licensing.CurrentLicense.AccreditationScheme))
          MessageBox.Show(msg, "Accreditation Scheme Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Sub
        End If
    End Select

    'Check that we are not editing an offline report
    If DirectCast(ParentForm, AdvisoryReportEntryForm).IsOfflineLocked() Then
      MessageBox.Show("This Advisory Report cannot be generated in an Offline Database.", "Cannot Generate", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End If

    'Check whether they have put anything in the Property Reference Number
    If String.IsNullOrEmpty(_report.Site.PropertyReferenceNumber) Then
      ' A blank reference is allowed once the user confirms it; Cancel stops generation.
      If MessageBox.Show("The property reference number has been left blank." & vbNewLine & vbNewLine & _
                         "Please confirm that the appropriate address searches have been completed and that a new address needs to be created.", "Empty Property Reference", _
                         MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
        Return
      End If
    End If

    'if we are using a UPRN, make sure the site address matches the data held for it
    If Not CheckIfValidAddress() Then
      If MessageBox.Show("One or more of the site address fields do not match the data held by Landmark for the UPRN. If the address details are not correct, the certificate cannot be lodged." & vbNewLine & vbNewLine & _
                         "Do you wish to proceed?", "Address Error", _
                         MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
        Return
      End If
    End If

    'If the report is transitional, change it to a standard report
    If _report.IsTransitional Then
      MessageBox.Show("Transitional Reports can no longer be generated. The report type has been changed to a standard report.", "ORToolkit", _
                      MessageBoxButtons.OK, MessageBoxIcon.Information)
      ' Cleared so that the writers below produce a standard report; the label is refreshed by
      ' UpdateTransitionalText at the end of the handler.
      _report.IsTransitional = False

    End If

    Dim msg2 As String = "This will generate the required lodgement files and lock the Advisory Report to prevent any further modification." & vbNewLine & vbNewLine & _
                         "Are you sure you wish to proceed?"
    If MessageBox.Show(msg2, "Generate Advisory Report", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
      Exit Sub
    End If

    'Check to see if there is a DEC for this to allow a joint lodgement file to be generated 
    Dim generateJointFile As Boolean = False
    ' The DEC must be Completed, not Submitted. If none is found, Nothing is returned and no joint file
    ' is offered.
    Dim completeRecord As CertificateRecord = GetFirstCompletedDEC()

    ' The joint option is offered only when such a DEC exists; declining keeps generateJointFile
    ' False, and the advisory report is written alone.
    If Not completeRecord Is Nothing Then
      Dim msg3 As String = "The system has found a completed Advisory Report for this building. A joint lodgement can be made. This consists of:" & vbNewLine & vbNewLine & _
                            "Display Energy Certificate (pdf)" & vbNewLine & _
                            "Advisory Report (pdf)" & vbNewLine & _
                            "Joint Lodgement File (xml)" & vbNewLine & vbNewLine & _
                            "Would you like to generate a joint lodgement file?"

      generateJointFile = MessageBox.Show(msg3, "Generate Joint Lodgement", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End If

    'Update the issue and nominated dates to today
    _report.IssueDate = Date.Today
    ' Both dates are set to today before the folder prompt, so they are on the report handed to
    ' either writer.
    _report.NominatedDate = Date.Today

    Using fileBox As FolderBrowserDialog = New FolderBrowserDialog()
    fileBox.SelectedPath = My.Settings.VerifiedOutputPath
    fileBox.Description = "Select the path to save the verified files to:"
    ' Cancelling the folder dialog skips writing, locking and lodgement entirely.
    If fileBox.ShowDialog() = DialogResult.OK Then
      Dim writer As VerifiedDocumentWriter = Nothing

      If generateJointFile Then
        'Load the certificate
        Dim dec As DECs.CertificateData = completeRecord.LoadCertificate(New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase))
        dec.DegreeDays.Update()
        dec.RemoveCachedCalculations()
        dec.CacheCalculations()
        completeRecord.SaveCertificate(dec)

        Dim jointWriter As VerifiedJointDocumentWriter = New VerifiedJointDocumentWriter()
        jointWriter.Certificate = dec
        jointWriter.OutputPath = fileBox.SelectedPath
        jointWriter.Report = _report
        ' Both writers are held through the common VerifiedDocumentWriter type so the progress
        ' form and the error and lodgement file checks below treat them alike; the concrete type
        ' is recovered later from generateJointFile.
        writer = jointWriter
      Else
        Dim reportWriter As VerifiedReportWriter = New VerifiedReportWriter()
        reportWriter.Report = _report
        reportWriter.OutputPath = fileBox.SelectedPath
        writer = reportWriter
      End If

      Try
        Dim progress As ProgressForm = New ProgressForm()
        progress.Writer = writer
        ' The writer's results are read only after this modal dialog closes, so its ErrorMessage
        ' and reference numbers are available on the following lines.
        progress.ShowDialog()
        progress.Dispose()

        Dim rrn As String
        If generateJointFile Then
          Dim jointWriter As VerifiedJointDocumentWriter = DirectCast(writer, VerifiedJointDocumentWriter)
          'Save changes to the Display Energy Certificate
          If String.IsNullOrEmpty(jointWriter.ErrorMessage) Then
            ' On a clean joint run the DEC record takes its own reference number and is stored as
            ' Submitted, so GetFirstCompletedDEC will not offer it again.
            completeRecord.ReportReferenceNumber = jointWriter.CertificateReportReferenceNumber
            completeRecord.Status = CertificateStatus.Submitted

            Dim db As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase()
            db.Certificates.Update(completeRecord)
          End If
          ' The advisory report's own reference number, used below to lock the report.
          rrn = jointWriter.AdvisoryReportReferenceNumber
        Else
          Dim reportWriter As VerifiedReportWriter = DirectCast(writer, VerifiedReportWriter)
          rrn = reportWriter.ReportReferenceNumber
        End If

        'Save the properties
        My.Settings.VerifiedOutputPath = fileBox.SelectedPath
        ' The chosen folder is remembered even when the writer reported an error, and it becomes
        ' the starting folder of the next dialog.
        My.Settings.Save()

        ' A writer error leaves the report unlocked and skips lodgement, so the user can correct
        ' the report and generate again.
        If Not String.IsNullOrEmpty(writer.ErrorMessage) Then
          MessageBox.Show("An error was reported while generating a verified report. A draft report has been generated instead." & _
                          vbNewLine & vbNewLine & writer.ErrorMessage, _
                          "Error Generating Certificate", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
          ' The lock must come before ResetSubmittedStatus, so that it reads Submitted and shows this
          ' RRN.
          DirectCast(ParentForm, AdvisoryReportEntryForm).LockReport(rrn)
          ResetSubmittedStatus()
          Dim lodgementFile As String = writer.LodgementFile
          ' Lodgement is offered only after the report is locked, using the file path the writer
          ' exposes.
          TryToLodgeFile(lodgementFile)
        End If
      Catch
        ' Any exception from loading, writing, saving or lodging lands here with a generic
        ' message; a lock applied before the exception stays in place.
        MessageBox.Show("An error occurred while generating the Verified Report." & vbNewLine & vbNewLine & _
                        "Please contact BrivoZa support.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
    End If
    End Using

    'In case this report was transitional, force the change in status
    UpdateTransitionalText()
    GC.Collect()
  End Sub

  ''' <summary>
  ''' Returns True, meaning no warning, whenever no comparison is possible: there is no service for
  ''' the assessor's scheme, the service is disabled, or the reference is blank. Otherwise it looks
  ''' up the address for the reference on the assessor's register, and finding no address counts as
  ''' a mismatch.
  ''' </summary>
  Private Function CheckIfValidAddress() As Boolean

    Dim accred As AccreditationScheme = AccreditationSchemeConverter.SchemeFromAssessorNumber(_report.Assessor.AssessorNumber)
    Dim service As IAccreditationSchemeService = ServiceManager.GetServiceForScheme(accred)

    'no service so don't try
    If service Is Nothing Then
      Return True
    End If

    If Not service.CheckIsEnabled() Then
      Return True
    End If

    If String.IsNullOrWhiteSpace(_report.Site.PropertyReferenceNumber) Then
      Return True
    End If

    Dim address As LandmarkAddress = service.GetAddressForUPRN(_report.Site.PropertyReferenceNumber, _report.Assessor.Register)

    If address Is Nothing Then
      Return False
    Else
      Dim isChanged As Boolean = False
      With _report.Site
        ' Site fields map one step down the looked-up lines: Name to Line1, Address1 to Line2, and
        ' on through Address4 to Town, plus Postcode. The comparisons ignore case, so "High St"
        ' against "HIGH ST" matches, but any other difference in any one field makes the result
        ' False.
        isChanged = isChanged Or String.Compare(.Name, address.Line1, True) <> 0
        isChanged = isChanged Or String.Compare(.Address1, address.Line2, True) <> 0
        isChanged = isChanged Or String.Compare(.Address2, address.Line3, True) <> 0
        isChanged = isChanged Or String.Compare(.Address3, address.Line4, True) <> 0
        isChanged = isChanged Or String.Compare(.Address4, address.Town, True) <> 0
        isChanged = isChanged Or String.Compare(.Postcode, address.PostCode, True) <> 0
      End With
      Return Not isChanged
    End If
  End Function

  ''' <summary>
  ''' Does nothing when the scheme has no service or the service is disabled; otherwise it asks the
  ''' user, loads the writer's lodgement file as XML and passes it to a modal upload form.
  ''' </summary>
  Private Sub TryToLodgeFile(ByVal fileName As String)
    'Get the scheme service
    Dim accred As AccreditationScheme = AccreditationSchemeConverter.SchemeFromAssessorNumber(_report.Assessor.AssessorNumber)
    Dim service As IAccreditationSchemeService = ServiceManager.GetServiceForScheme(accred)

    If service Is Nothing Then Return
    If Not service.CheckIsEnabled() Then Return

    Dim autoLodgeMsg As String = "Would you like to automatically send this to {0} for lodgement?"
    Dim diagRes As DialogResult = MessageBox.Show(String.Format(autoLodgeMsg, AccreditationSchemeConverter.StringFromScheme(accred)), _
                    "Automatically lodge", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    If diagRes = DialogResult.No Then Return

    Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
    ' With no resolver, references to external resources inside the file are not fetched while it
    ' loads.
    xmlDoc.XmlResolver = Nothing
    xmlDoc.Load(fileName)

    Dim uploadForm As LodgementProgressForm = New LodgementProgressForm()
    uploadForm.Service = service
    uploadForm.FileXml = xmlDoc
    uploadForm.ShowDialog()
    uploadForm.Dispose()
  End Sub

  ''' <summary>
  ''' Walks the building's certificate records in the order the database returns them and takes the
  ''' first Completed one. Submitted and other statuses are ignored, and Nothing is returned when no
  ''' record matches.
  ''' </summary>
  Private Function GetFirstCompletedDEC() As CertificateRecord
    Dim current As CertificateRecord = Nothing

    ' The parent form's BuildingId links this report to the DECs of the same building.
    Dim buildingID As Integer = DirectCast(ParentForm, AdvisoryReportEntryForm).BuildingId
    Dim db As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase()
    Dim certificateRecords As System.ComponentModel.BindingList(Of CertificateRecord) = db.Certificates.LoadCertificateRecords(buildingID)
    For Each record As CertificateRecord In certificateRecords
      If record.Status = CertificateStatus.Completed Then
        current = record
        Exit For
      End If
    Next

    Return current
  End Function

  ''' <summary>
  ''' This screen has no checks of its own, so it always reports Success and never sets cancelMove,
  ''' whatever allowDialogs says.
  ''' </summary>
  Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) _
      As ValidationState Implements IReportDataEntry.PerformValidation
    Return ValidationState.Success
  End Function

  Private Sub btnPreviewDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewDraft.Click
    ' Preview sets only the issue date and leaves the nominated date as it is, unlike verified
    ' generation. The draft is built from the same report object, so it shows the answers copied
    ' in by the last UpdateBindings.
    _report.IssueDate = Date.Today
    Dim report As DraftAdvisoryReport = New DraftAdvisoryReport(My.Resources.ResourceFiles.ApplicationName)
    report.Report = _report
    report.Generate()

    Dim viewer As UI.PreviewDocument = New UI.PreviewDocument()
    viewer.Document = report
    viewer.ShowDialog()
    viewer.Close()
    viewer.Dispose()
  End Sub

  Private Sub linkRRN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linkRRN.Click
    ' The link is only visible when the report is Submitted, so the text is an RRN here.
    Dim url As String = "https://find-energy-certificate.digital.communities.gov.uk/energy-certificate/" & linkRRN.Text
    ' Appends the reference number to a fixed base address and opens the result through
    ' OpenWithSystem.
    OpenWithSystem(url)
  End Sub

  Private Sub btnUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnlock.Click
    ' Repeats the button's enabled rule, so a click on a report that is not Submitted does
    ' nothing.
    If DirectCast(ParentForm, AdvisoryReportEntryForm).ReportStatus <> CertificateStatus.Submitted Then Return

    Dim msg As String = "This will unlock the current Advisory Report. This should only be performed if there was an issue with the submission of an Advisory Report, and modifications need to be made." & vbNewLine & vbNewLine & _
                        "Are you sure you wish to proceed?"
    If MessageBox.Show(msg, "Unlock Report", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
      Return
    End If

    ' The report is upgraded before rebinding so the screen shows the upgraded data.
    ' UpdateBindings still sees Submitted here, which is why ResetSubmittedStatus runs again after
    ' unlocking.
    _report.UpgradeToLatestVersion()
    UpdateBindings()

    ' Once unlocked the status is no longer Submitted, so ResetSubmittedStatus re-enables
    ' generation, and a full validation recomputes errors for the upgraded data.
    DirectCast(ParentForm, AdvisoryReportEntryForm).UnlockReport()
    ResetSubmittedStatus()
    DirectCast(ParentForm, AdvisoryReportEntryForm).PerformFullValidation()
  End Sub

  ''' <summary>
  ''' Set by the parent before binding; the handlers change this object's Questions, dates and
  ''' transitional flag directly.
  ''' </summary>
  Public Property Report() As AdvisoryReportData Implements IReportDataEntry.Report
    Get
      Return _report
    End Get
    Set(ByVal value As AdvisoryReportData)
      _report = value
    End Set
  End Property

  Public Property CipData() As CentralInformationPoint.CIPAdvisoryReport
    Get
      Return _cipData
    End Get
    Set(ByVal Value As CentralInformationPoint.CIPAdvisoryReport)
      _cipData = Value
    End Set
  End Property
End Class
