''' <summary>
''' Edits the assessor part of either a display energy certificate or an advisory report, whichever
''' was last assigned, through one shared report reference. UpdateBindings takes that report's
''' assessor into the binding source, so a report must be set and UpdateBindings called before
''' validation, saving or the number lookup run. A combo box lists assessors saved in the OLE DB
''' database, with a placeholder entry first; the buttons copy, save or delete them. Leaving the
''' assessor number field fills in the accrediting body from the scheme list loaded at construction.
''' </summary>
Public Class AssessorDetails
    Implements IDataEntry
    Implements IReportDataEntry

    Public Sub New()
        Me.InitializeComponent()
        Me.PopulateSavedAssessorsList()
        Me.PopulateDisclosuresList()
        Me.PopulateRegistersList()
        ' The accreditation schemes are read once here, from the path in the CIPDatabase setting,
        ' and are used only by UpdateAssessorDetails.
        Dim dao As New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase)
        Me._accreditationSchemes = dao.LoadAccreditationSchemes
    End Sub

    Dim _certificate As BusinessObjects.DECs.CertificateData
    Public Property Certificate() As BusinessObjects.DECs.CertificateData Implements IDataEntry.Certificate
        Get
            Return Me._certificate
        End Get
        Set(ByVal value As BusinessObjects.DECs.CertificateData)
            ' Both setters write the shared report, so whichever of Certificate or Report was set
            ' last is what UpdateBindings and the buttons work on.
            Me._certificate = value
            Me._standardReport = value
        End Set
    End Property

    Dim _report As BusinessObjects.AdvisoryReports.AdvisoryReportData
    Public Property Report() As BusinessObjects.AdvisoryReports.AdvisoryReportData Implements IReportDataEntry.Report
        Get
            Return Me._report
        End Get
        Set(ByVal value As BusinessObjects.AdvisoryReports.AdvisoryReportData)
            Me._report = value
            Me._standardReport = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by UpdateBindings, and it is the object bound to bsAssessor, so the form edits the
    ''' report's own assessor.
    ''' </summary>
    Dim _assessor As BusinessObjects.Assessors.Assessor
    Dim _standardReport As EnergyCertificates.BusinessObjects.IReport

    Dim _accreditationSchemes As IList(Of EnergyCertificates.BusinessObjects.AccreditationSchemeItem)

    Private Sub PopulateSavedAssessorsList()
        Dim newAssessor As New BusinessObjects.SavedAssessor
        ' Placeholder for creating a new saved assessor; the handlers treat an entry with Id 0 as
        ' this placeholder.
        newAssessor.Assessor.Name = "<New Assessor>"

        Dim db As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase
        Dim li As ComponentModel.BindingList(Of BusinessObjects.SavedAssessor) = db.SavedAssessors.LoadSavedAssessors
        ' Inserted at index 0 so the placeholder is the first, default selection after every
        ' reload.
        li.Insert(0, newAssessor)
        Me.cmbSavedAssessors.DataSource = li
        Me.cmbSavedAssessors.DisplayMember = "Name"
        Me.cmbSavedAssessors.ValueMember = "Id"
    End Sub

    Private Sub PopulateDisclosuresList()
        Me.cmbDisclosures.DisplayMember = "DisplayText"
        Me.cmbDisclosures.ValueMember = "Value"
        Me.cmbDisclosures.DataSource = ComboBoxItem.GetEnumMembers(GetType(BusinessObjects.Assessors.RelatedDisclosureType))
    End Sub

    Private Sub PopulateRegistersList()
        Me.cmbRegister.DisplayMember = "DisplayText"
        Me.cmbRegister.ValueMember = "Value"
        Me.cmbRegister.DataSource = ComboBoxItem.GetEnumMembers(GetType(BusinessObjects.Assessors.Register))
    End Sub

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation, IReportDataEntry.PerformValidation
        Dim assessorValid As Boolean
        assessorValid = Me._assessor.Validate
        ' The error provider is refreshed after Validate so that the errors it found show beside
        ' the controls.
        Me.epErrors.UpdateBinding()
        If assessorValid Then
            Return ValidationState.Success
        Else
            Return ValidationState.Warning
        End If
    End Function

    Private Sub btnUseDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUseDetails.Click
        Dim savedAssessor As BusinessObjects.SavedAssessor

        If Me.cmbSavedAssessors.SelectedItem Is Nothing Then
            Exit Sub
        End If

        savedAssessor = DirectCast(Me.cmbSavedAssessors.SelectedItem, BusinessObjects.SavedAssessor)
        ' The placeholder has no stored details to copy, so nothing is done for it.
        If savedAssessor.Id = 0 Then
            Exit Sub
        End If

        Me._standardReport.Assessor = savedAssessor.Assessor
        ' UpdateBindings then rebinds the form to the assessor just copied in.
        Me._standardReport.ResetParents()

        Me.UpdateBindings()

    End Sub

    Private Sub btnSaveAssessor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAssessor.Click
        Dim savedAssessor As BusinessObjects.SavedAssessor
        Dim result As DialogResult
        Dim db As DataAccess.IDatabase
        Dim savedAssessorId As Integer

        If Me.cmbSavedAssessors.SelectedItem Is Nothing Then
            Exit Sub
        End If

        If Me.PerformValidation(False, False) Then
            MessageBox.Show("An assessor cannot be saved when errors are present.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The selected entry takes the form's current assessor, so choosing the placeholder saves
        ' a new record and choosing an existing entry overwrites it.
        savedAssessor = DirectCast(Me.cmbSavedAssessors.SelectedItem, BusinessObjects.SavedAssessor)
        savedAssessor.Assessor = Me._assessor

        db = Database.DefaultDatabase.GetOleDbDatabase

        If savedAssessor.Id = 0 Then
            db.SavedAssessors.Add(savedAssessor)
        Else
            result = MessageBox.Show("This will overwrite the selected assessors details. Are you sure you wish to do this?", "Overwrite details", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.Yes Then
                db.SavedAssessors.Update(savedAssessor)
            End If
        End If

        ' The Id is read before the reload, because reloading replaces the DataSource and drops
        ' the selection; the entry is then selected again by this Id.
        savedAssessorId = savedAssessor.Id

        Me.PopulateSavedAssessorsList()

        Me.cmbSavedAssessors.SelectedValue = savedAssessorId

    End Sub

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings, IReportDataEntry.UpdateBindings
        If Not Me._standardReport Is Nothing Then
            Me._assessor = Me._standardReport.Assessor
            Me.ShowAppropriateDisclosuresControl()
        Else
            Me._assessor = Nothing
        End If

        Me.bsAssessor.DataSource = Me._assessor
    End Sub

    Private Sub ShowAppropriateDisclosuresControl()
        ' Reports before version 3 take disclosures as free text, while later ones pick a value
        ' from the disclosure type list.
        If Me._standardReport.Version < 3 Then
            Me.txtDisclosures.Visible = True
            Me.cmbDisclosures.Visible = False
        Else
            Me.txtDisclosures.Visible = False
            Me.cmbDisclosures.Visible = True
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Dim db As DataAccess.IDatabase
        Dim savedAssessor As BusinessObjects.SavedAssessor
        Dim result As DialogResult
        Dim msgBoxMessage As String

        If Me.cmbSavedAssessors.SelectedItem Is Nothing Then
            Exit Sub
        End If

        savedAssessor = DirectCast(Me.cmbSavedAssessors.SelectedItem, BusinessObjects.SavedAssessor)
        ' The placeholder is not stored in the database, so there is nothing to delete.
        If savedAssessor.Id = 0 Then
            Exit Sub
        End If

        msgBoxMessage = "Are you sure you wish to delete the assessor '{0}' from the database?"
        msgBoxMessage = String.Format(msgBoxMessage, savedAssessor.Name)
        result = MessageBox.Show(msgBoxMessage, "Delete assessor?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = Windows.Forms.DialogResult.Yes Then
            db = Database.DefaultDatabase.GetOleDbDatabase
            db.SavedAssessors.Delete(savedAssessor.Id)

            Me.PopulateSavedAssessorsList()
        End If
    End Sub

    ''' <summary>
    ''' Fills the accrediting body from the first four characters of the assessor number. For
    ''' example, "ABCD1234" gives "ABCD", which is matched against each scheme's Code.
    ''' </summary>
    Private Sub UpdateAssessorDetails()
        Dim accrNumber As String
        Dim accrSchemeItem As BusinessObjects.AccreditationSchemeItem

        ' Numbers shorter than four characters cannot hold a scheme code, so the body is cleared.
        If Me._assessor.AssessorNumber.Length < 4 Then
            Me._assessor.AccreditingBody = String.Empty
            Exit Sub
        End If

        accrNumber = Me._assessor.AssessorNumber.Substring(0, 4)

        ' SingleOrDefault returns Nothing when no scheme has the code and throws when more than
        ' one does.
        accrSchemeItem = Enumerable.SingleOrDefault(Enumerable.Select(Enumerable.Where(Me._accreditationSchemes, Function(a) a.Code = accrNumber), Function(a) a))

        If accrSchemeItem Is Nothing Then
            Me._assessor.AccreditingBody = String.Empty
        Else
            Me._assessor.AccreditingBody = accrSchemeItem.Name
        End If
    End Sub

    Private Sub mtbAssessorNumber_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles mtbAssessorNumber.Validating
        Me.UpdateAssessorDetails()
        ' Mono passes an item's change to the controls only during an edit, so the accrediting body
        ' is shown here.
        Me.bsAssessor.ResetBindings(False)
    End Sub

    Private Sub chkHasInsurance_CheckedChanged(sender As Object, e As EventArgs) Handles chkHasInsurance.CheckedChanged
        ' As for the accrediting body, the insurance fields are enabled or disabled here once the
        ' tick is written.
        Me.chkHasInsurance.DataBindings.Item("Checked").WriteValue()
        ' Passing False refreshes the values in the bound controls without rereading the property
        ' list, so the enabled state of the insurance fields follows the written tick.
        Me.bsAssessor.ResetBindings(False)
    End Sub
End Class
