' Hosts a multi-step data-entry wizard for an advisory report, with one screen per navigation-bar
' item, built from a question specification deserialized from an embedded resource. The
' constructor builds every screen once, in a fixed order. NewReport or EditExistingReport then
' binds a record, loads its data and sets which sections are enabled. Moving between screens
' validates the current screen and all later enabled screens, and shows the result as icons on the
' navigation bar (0 success, 1 failure, 2 warning, -1 none). Saving reads those icons to derive
' the record's status before writing it through the OLE DB data access layer.
Imports System.Windows.Forms
Imports System.Xml
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint
Imports BrivoZa.EnergyCertificates.DataAccess
Imports DevExpress.XtraNavBar

Public Class AdvisoryReportEntryForm

    ' Report record, data and screens.
    Private _hasSaved As Boolean = False
    Private _reportData As AdvisoryReportData
    Private _reportRecord As AdvisoryReportRecord
    Private _entryScreens As EntryScreenCollection
    Private _currentScreen As EntryScreenItem
    ''' <summary>
    ''' Question specification shared by the section screens, the recommendation selection screens
    ''' and the summary screen, and read by ResetSectionVisibility to find which answers enable
    ''' which sections.
    ''' </summary>
    Private _cipData As CIPAdvisoryReport

    ''' <summary>
    ''' Gets the report reference number.
    ''' </summary>
    ''' <value>The report reference number.</value>
    Public ReadOnly Property ReportReferenceNumber() As String
        Get
            ' This and the next two properties read _reportRecord, so they throw
            ' NullReferenceException until NewReport or EditExistingReport has assigned a record.
            Return _reportRecord.ReportReferenceNumber
        End Get
    End Property

    ''' <summary>
    ''' The defined Advisory Report certificate status.
    ''' </summary>
    ''' <value>The report status.</value>
    Public ReadOnly Property ReportStatus() As CertificateStatus
        Get
            Return _reportRecord.Status
        End Get
    End Property

    ''' <summary>
    ''' Gets the id of the building.
    ''' </summary>
    ''' <value>The id of the building.</value>
    Public ReadOnly Property BuildingId() As Integer
        Get
            Return _reportRecord.BuildingId
        End Get
    End Property

    Public Sub NewReport(data As AdvisoryReportRecord)
        _reportRecord = data
        _reportData = _reportRecord.LoadAdvisoryReport(New CentralInformationPointXmlDao(My.Settings.CipDatabase))
        ' The screen collection is filled in the constructor, so index 0 is always the Assessor
        ' Details screen.
        _currentScreen = _entryScreens(0)

        ShowEntryScreen(_currentScreen)
        ' Answers are pushed into the section screens before visibility is reset, because
        ' ResetSectionVisibility reads the selected answers back out of those screens.
        PopulateSavedAnswers()
        ResetSectionVisibility()

        Cursor = Cursors.Default
        btnNext.Enabled = True
    End Sub

    Public Sub EditExistingReport(data As AdvisoryReportRecord)
        _reportRecord = data
        _reportData = _reportRecord.LoadAdvisoryReport(New CentralInformationPointXmlDao(My.Settings.CipDatabase))

        ' Clear the response values for questions no longer associated with the report
        For Each response In _reportData.Questions
            ' Removes only the first matching code in each response; Exit For also stops the loop
            ' before it indexes past the shortened list.
            For index = 0 To response.SelectedAnswers.Count - 1
                Dim selectedAnswer = response.SelectedAnswers(index)
                If selectedAnswer = "0051-001" OrElse selectedAnswer = "0009-001" Then
                    response.SelectedAnswers.RemoveAt(index)
                    Exit For
                End If
            Next
        Next


        ' Push populated data to form
        PopulateSavedAnswers()
        ResetSectionVisibility()

        ' Update screen visibility and push data into other screens
        For Each entry In _entryScreens
            ' Every screen is bound and validated up front, so the navigation icons reflect the
            ' saved data before the user visits any screen.
            Dim reportSource = DirectCast(entry.EntryScreen, IReportDataEntry)
            reportSource.Report = _reportData
            reportSource.UpdateBindings()

            ' Disabled screens get no icon and stay unclickable; they are skipped before
            ' validation so they cannot affect ReportValidationState.
            If Not entry.Enabled Then
                entry.NavBar.Enabled = False
                entry.NavBar.SmallImageIndex = -1
                Continue For
            End If

            Dim validationSource = DirectCast(entry.EntryScreen, IReportDataEntry)
            Select Case validationSource.PerformValidation(False, False)
                Case ValidationState.Success
                    entry.NavBar.SmallImageIndex = 0
                Case ValidationState.Warning
                    entry.NavBar.SmallImageIndex = 2
                Case ValidationState.Failure
                    entry.NavBar.SmallImageIndex = 1
            End Select

            entry.NavBar.Enabled = True
        Next

        UpdateSummaryScreenStatus()

        _currentScreen = _entryScreens(0)
        ShowEntryScreen(_currentScreen)

        Cursor = Cursors.Default
        btnNext.Enabled = True

        ' A submitted report opens read-only: saving is disabled here, and btnSave_Click and the
        ' closing prompt also check the status.
        If _reportRecord.Status = CertificateStatus.Submitted Then
            btnSave.Enabled = False
            Text = Text & " : Locked"
        End If
    End Sub

    Private Sub PopulateSavedAnswers()
        For Each entry In _entryScreens
            Dim aren = TryCast(entry.EntryScreen, AdvisoryReportEntry)

            If aren IsNot Nothing Then
                aren.PopulateSavedAnswers(_reportData.Questions)
            End If
        Next
    End Sub

    Private Sub ShowEntryScreen(screen As EntryScreenItem)
        ' Only disables Next; callers that leave the last screen must re-enable it, as
        ' navBarItemClicked does. The panel is not cleared here, so callers clear it first.
        If screen Is _entryScreens.LastScreen Then btnNext.Enabled = False
        pnlDataEntry.Controls.Add(screen.EntryScreen)
        Dim ir = DirectCast(screen.EntryScreen, IReportDataEntry)
        ir.Report = _reportData
        ir.UpdateBindings()

        screen.EntryScreen.Dock = DockStyle.Fill
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Dim hasErrors As Boolean = False
        ' A Failure result blocks moving forward and shows an error. A Warning still allows it.
        ' Navigation also stops if the call leaves hasErrors True.
        Select Case DirectCast(_currentScreen.EntryScreen, IReportDataEntry).PerformValidation(True, hasErrors)
            Case ValidationState.Success
                _currentScreen.NavBar.SmallImageIndex = 0
            Case ValidationState.Warning
                _currentScreen.NavBar.SmallImageIndex = 2
            Case ValidationState.Failure
                MessageBox.Show("One or more errors exist that must be resolved before proceeding.", "Errors", MessageBoxButtons.OK, MessageBoxIcon.[Error])
                _currentScreen.NavBar.SmallImageIndex = 1
                Exit Sub
        End Select

        If hasErrors = True Then Exit Sub

        ' Later screens may depend on answers just entered, so their icons are refreshed before
        ' the next screen is unlocked.
        ValidateDependentScreens()

        Dim nextScreen As EntryScreenItem = _entryScreens.GetNextEnabledScreen(_currentScreen)
        ' Screens become clickable only as the user reaches them with Next, which is how the
        ' wizard order is kept for new reports.
        nextScreen.NavBar.Enabled = True
        nbProgress.Refresh()
        UpdateSummaryScreenStatus()

        pnlDataEntry.Controls.Clear()
        ShowEntryScreen(nextScreen)
        _currentScreen = nextScreen
    End Sub

    Private Sub ValidateDependentScreens()
        ' Covers every screen after the current one, up to and including the last. Earlier screens
        ' keep their existing icons.
        ValidateRangeOfScreens(_entryScreens.IndexOf(_currentScreen) + 1, _entryScreens.Count - 1)
    End Sub

    Public Sub PerformFullValidation()
        ValidateRangeOfScreens(0, _entryScreens.Count - 1)
    End Sub

    Private Sub ValidateRangeOfScreens(startIndex As Integer, endIndex As Integer)
        For index = startIndex To endIndex
            ValidateIndividualScreen(index)
        Next
        nbProgress.Refresh()
    End Sub

    Private Sub ValidateIndividualScreen(index As Integer)
        Dim screen As EntryScreenItem = _entryScreens(index)
        ' Screens whose navigation item is disabled are skipped. They keep an icon of -1 and never
        ' take part in the overall validation state.
        If Not screen.NavBar.Enabled Then Exit Sub

        Dim reportSource = DirectCast(screen.EntryScreen, IReportDataEntry)
        ' The screen is rebound before validating so it checks the current report data, not what
        ' it held when last shown.
        reportSource.Report = _reportData
        reportSource.UpdateBindings()

        Select Case DirectCast(screen.EntryScreen, IReportDataEntry).PerformValidation(False, False)
            Case ValidationState.Success
                screen.NavBar.SmallImageIndex = 0
            Case ValidationState.Warning
                screen.NavBar.SmallImageIndex = 2
            Case ValidationState.Failure
                screen.NavBar.SmallImageIndex = 1
        End Select
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If _reportRecord.Status = CertificateStatus.Submitted Then Exit Sub
        SaveChanges()
    End Sub

    Private Sub SaveChanges()
        ' Responses are gathered from the screens first, so validation and saving see unsaved
        ' edits. Answers on disabled sections are dropped from the saved data.
        Dim currentResponses As BindingList(Of QuestionResponse) = GetCurrentResponses()
        _reportData.Questions = currentResponses

        Select Case DirectCast(_currentScreen.EntryScreen, IReportDataEntry).PerformValidation(False, False)
            Case ValidationState.Success
                _currentScreen.NavBar.SmallImageIndex = 0
            Case ValidationState.Warning
                _currentScreen.NavBar.SmallImageIndex = 2
            Case ValidationState.Failure
                _currentScreen.NavBar.SmallImageIndex = 1
        End Select

        ' Validation runs before the offline-lock check, so the icons update even when the save is
        ' then refused.
        ValidateDependentScreens()

        If IsOfflineLocked() Then
            MessageBox.Show("This Advisory Report cannot be updated in an Offline Database.", "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        _reportRecord.SaveAdvisoryReport(_reportData)
        _reportRecord.NominatedDate = _reportData.NominatedDate
        _reportRecord.IsTransitional = _reportData.IsTransitional

        ' The status comes from the navigation icons. For example, one screen at warning (2), the
        ' rest at success (0) and the summary enabled gives Warning, so Completed. Any failure
        ' icon gives InProgress.
        If _reportRecord.Status <> CertificateStatus.Submitted Then
            Select Case ReportValidationState
                Case ValidationState.Success, ValidationState.Warning
                    _reportRecord.Status = CertificateStatus.Completed
                Case ValidationState.Failure
                    _reportRecord.Status = CertificateStatus.InProgress
            End Select
        End If

        Dim dao = Database.DefaultDatabase.GetOleDbDatabase
        ' An Id of 0 marks a record that has never been stored, so it is added. Otherwise the
        ' existing row is updated.
        If _reportRecord.Id = 0 Then
            dao.AdvisoryReports.Add(_reportRecord)
        Else
            dao.AdvisoryReports.Update(_reportRecord)
        End If

        _hasSaved = True
    End Sub

    ''' <summary>
    ''' Collects answers only from enabled section screens, in screen order. Other screen types are
    ''' skipped because they hold no question answers.
    ''' </summary>
    Public Function GetCurrentResponses() As BindingList(Of QuestionResponse)
        Dim result As New BindingList(Of QuestionResponse)

        For Each screen In _entryScreens
            If Not screen.Enabled Then Continue For
            Dim aren = TryCast(screen.EntryScreen, AdvisoryReportEntry)
            If aren Is Nothing Then Continue For

            Dim answers = aren.GetSelectedAnswers
            For Each answer In answers
                result.Add(answer)
            Next
        Next

        Return result
    End Function

    Private Sub navBarItemClicked(sender As Object, e As NavBarLinkEventArgs)
        ' Unlike btnNext_Click, a Failure result does not block jumping to another screen. Only
        ' hasErrors set by the validation call does.
        Dim nextScreen As EntryScreenItem = _entryScreens.GetScreenByNavBar(DirectCast(sender, NavBarItem))

        Dim hasErrors As Boolean = False
        Select Case DirectCast(_currentScreen.EntryScreen, IReportDataEntry).PerformValidation(True, hasErrors)
            Case ValidationState.Success
                _currentScreen.NavBar.SmallImageIndex = 0
            Case ValidationState.Warning
                _currentScreen.NavBar.SmallImageIndex = 2
            Case ValidationState.Failure
                _currentScreen.NavBar.SmallImageIndex = 1
        End Select

        If hasErrors Then Exit Sub
        ValidateDependentScreens()

        ' Re-enables Next in case the user is leaving the last screen, where ShowEntryScreen
        ' disabled it.
        btnNext.Enabled = True
        UpdateSummaryScreenStatus()

        pnlDataEntry.Controls.Clear()
        ShowEntryScreen(nextScreen)
        _currentScreen = nextScreen
    End Sub

    ''' <summary>
    ''' The question specification is read from an embedded XML resource with XmlSerializer, so its
    ''' shape must match the CIPAdvisoryReport type.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        _entryScreens = New EntryScreenCollection

        Dim xmlData = My.Resources.ResourceFiles.QuestionSpec

        Dim stringReader As New IO.StringReader(xmlData)
        Dim serializer As New Xml.Serialization.XmlSerializer(GetType(CIPAdvisoryReport))

        Dim cipData As CIPAdvisoryReport = serializer.Deserialize(stringReader)
        stringReader.Close()

        _cipData = cipData

        BuildInterface()
        _entryScreens.ForEach(Sub(screen) KeepUnsetDates(screen.EntryScreen))
    End Sub

    Private Sub BuildInterface()
        ' Add standard screens
        Dim assessorScreenNavItem As New NavBarItem("Assessor Details")
        nbgGroup.ItemLinks.Add(assessorScreenNavItem)
        AddHandler assessorScreenNavItem.LinkClicked, AddressOf navBarItemClicked
        _entryScreens.Add(New EntryScreenItem(New AssessorDetails, assessorScreenNavItem))

        Dim siteScreenNavItem As New NavBarItem("Site Details")
        siteScreenNavItem.Enabled = False
        nbgGroup.ItemLinks.Add(siteScreenNavItem)
        AddHandler siteScreenNavItem.LinkClicked, AddressOf navBarItemClicked
        _entryScreens.Add(New EntryScreenItem(New AdvisorySiteDetails, siteScreenNavItem))

        Dim summaryNavItem As New NavBarItem("Summary Information")
        summaryNavItem.Enabled = False
        nbgGroup.ItemLinks.Add(summaryNavItem)
        AddHandler summaryNavItem.LinkClicked, AddressOf navBarItemClicked
        _entryScreens.Add(New EntryScreenItem(New SummaryInformationEntry, summaryNavItem))

        ' Add each section to the interface
        For Each section In _cipData.Sections
            Dim arEntry As New AdvisoryReportEntry
            arEntry.Section = section
            AddHandler arEntry.SectionSelectionChanged, AddressOf Control_SectionSelectionChanged
            Dim navItem As New NavBarItem(section.Name)
            navItem.Enabled = False
            nbgGroup.ItemLinks.Add(navItem)
            AddHandler navItem.LinkClicked, AddressOf navBarItemClicked
            _entryScreens.Add(New EntryScreenItem(arEntry, navItem))
        Next
        
        ' Add each screen for recommendation selection
        AddSelectionScreen("Short Payback Recommendations", PaybackGroup.ShortTerm)
        AddSelectionScreen("Medium Payback Recommendations", PaybackGroup.MediumTerm)
        AddSelectionScreen("Long Payback Recommendations", PaybackGroup.LongTerm)
        Dim otherNavItem As New NavBarItem("Other Recommendations")
        otherNavItem.Enabled = False
        nbgGroup.ItemLinks.Add(otherNavItem)
        AddHandler otherNavItem.LinkClicked, AddressOf navBarItemClicked
        _entryScreens.Add(New EntryScreenItem(New SelectOtherRecommendations, otherNavItem))

        ' Add summary screen
        Dim sumNavItem As New NavBarItem("Summary")
        sumNavItem.Enabled = False
        nbgGroup.ItemLinks.Add(sumNavItem)
        AddHandler sumNavItem.LinkClicked, AddressOf navBarItemClicked
        Dim arSummary As New AdvisorySummaryScreen
        arSummary.CipData = _cipData
        _entryScreens.Add(New EntryScreenItem(arSummary, sumNavItem))
    End Sub

    Private Sub AddSelectionScreen(navBarText As String, payback As PaybackGroup)
        Dim nextScreen As New SelectRecommendations
        nextScreen.CIPData = _cipData
        nextScreen.Payback = payback

        Dim navItem As New NavBarItem(navBarText)
        navItem.Enabled = False
        nbgGroup.ItemLinks.Add(navItem)
        AddHandler navItem.LinkClicked, AddressOf navBarItemClicked
        _entryScreens.Add(New EntryScreenItem(nextScreen, navItem))
    End Sub

    ''' <summary>
    ''' Combines the icons of all screens except the last. Failure always wins, and Warning only
    ''' replaces Success. For example, icons 0, 2, 0 give Warning, while 0, 1, 2 give Failure. If
    ''' the summary item is still disabled, the result is Failure whatever the icons show.
    ''' </summary>
    Public ReadOnly Property ReportValidationState As ValidationState
        Get
            Dim result As ValidationState = ValidationState.Success

            For Each item In _entryScreens
                If item Is _entryScreens.LastScreen Then
                    Return If(item.NavBar.Enabled, result, ValidationState.Failure)
                End If

                If item.NavBar.SmallImageIndex = 1 Then
                    result = ValidationState.Failure
                ElseIf item.NavBar.SmallImageIndex = 2 And result = ValidationState.Success Then
                    result = ValidationState.Warning
                End If
            Next

            Return result
        End Get
    End Property

    Private Sub UpdateSummaryScreenStatus()
        If _entryScreens.LastScreen.NavBar.Enabled Then
            ' A Warning is shown with the same icon as Success on the summary item. Only a Failure
            ' gets a different icon.
            Select Case ReportValidationState
                Case ValidationState.Success
                    _entryScreens.LastScreen.NavBar.SmallImageIndex = 0
                Case ValidationState.Warning
                    _entryScreens.LastScreen.NavBar.SmallImageIndex = 0
                Case ValidationState.Failure
                    _entryScreens.LastScreen.NavBar.SmallImageIndex = 1
            End Select
        End If

        nbProgress.Refresh()
    End Sub

    Private Sub CertificateEntryForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Programmatic closes, such as application shutdown or an owner closing the form, skip the
        ' save prompt.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub

        ' Do not save when database is offline locked
        If IsOfflineLocked() Then Exit Sub

        ' Ask to save changes of report, unless locked. If locked, all changes are lost.
        If _reportRecord.RequiresSave(_reportData) And _reportRecord.Status <> CertificateStatus.Submitted Then
            Select Case MessageBox.Show("Do you wish to save changes to this report?", "Save Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    SaveChanges()
                Case DialogResult.No
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If

        If _hasSaved Then DialogResult = DialogResult.OK
    End Sub


    Private Sub Control_SectionSelectionChanged(sender As Object, e As EventArgs)
        ResetSectionVisibility()
    End Sub

    Private Sub ResetSectionVisibility()
        ' Answers are collected once, before the loop, so a section enabled in this pass adds no
        ' answers until the next call. Answers on sections that are still disabled can never
        ' enable other sections.
        Dim existingAnswers = GetCurrentResponses()
        For Each screen In _entryScreens
            If TypeOf screen.EntryScreen Is AdvisoryReportEntry Then
                Dim sectionData = DirectCast(screen.EntryScreen, AdvisoryReportEntry).Section
                Dim enabled As Boolean = sectionData.EnabledByDefault

                ' Sections enabled by default are never changed here, even if no answer refers to
                ' them.
                If enabled Then Continue For

                ' Check if this section should be enabled by other screens
                For Each section In _cipData.Sections
                    For Each question In section.Questions
                        If question.Type = CIPQuestionType.RadioButton Then
                            For Each answer In question.Answers
                                For Each sectionCode In answer.EnableSectionCodes
                                    If sectionCode = sectionData.Reference Then
                                        ' A section is enabled by a radio-button answer that lists
                                        ' its reference. For example, an answer with reference "A"
                                        ' that lists section "S" enables S when "A/yes" is among
                                        ' the selected answer codes.
                                        Dim expectedAnswerCode = answer.Reference & "/yes"
                                        If IsAnswerSelected(existingAnswers, expectedAnswerCode) Then
                                            enabled = True
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    Next
                Next

                screen.Enabled = enabled
                screen.NavBar.Enabled = enabled
                ' A hidden section loses its icon, so it no longer counts toward
                ' ReportValidationState.
                If Not enabled Then screen.NavBar.SmallImageIndex = -1
            End If
        Next
        nbProgress.Refresh()
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive string match across every selected code of every response. Returns
    ''' False for an empty list.
    ''' </summary>
    Private Function IsAnswerSelected(answers As BindingList(Of QuestionResponse), expectedAnswerCode As String) As Boolean
        For Each response In answers
            For Each answerCode In response.SelectedAnswers
                If answerCode = expectedAnswerCode Then
                    Return True
                End If
            Next
        Next

        Return False
    End Function

    Public Sub LockReport(reportReferenceNumber As String)
        ' The status must be Submitted before SaveChanges runs, so that SaveChanges does not replace
        ' it with a status from validation. This path bypasses the locked check in btnSave_Click.
        _reportRecord.Status = CertificateStatus.Submitted
        _reportRecord.ReportReferenceNumber = reportReferenceNumber
        btnSave.Enabled = False
        Text = "Report Entry : Locked"

        SaveChanges()
    End Sub

    Public Sub UnlockReport()
        ' Completed is only a starting value: SaveChanges recomputes the status because it is no
        ' longer Submitted, so a report with a failing screen is saved as InProgress.
        _reportRecord.Status = CertificateStatus.Completed
        _reportRecord.ReportReferenceNumber = String.Empty
        btnSave.Enabled = True
        Text = "Report Entry"

        SaveChanges()
    End Sub

    Public Function IsOfflineLocked() As Boolean
        Dim dao = Database.DefaultDatabase.GetOleDbDatabase
        ' Records never stored (Id 0) are never treated as locked, and AndAlso skips the database
        ' query for them.
        Return _reportRecord.Id > 0 AndAlso dao.AdvisoryReports.IsLockedRecord(_reportRecord.Id)
    End Function

End Class
