' Guides the user through an ordered list of data-entry screens for one certificate. Each screen
' is paired with a nav bar item whose small image records its last validation result: 0 for
' success, 1 for failure, 2 for warning and -1 for none. NewCertificate or EditExistingCertificate
' must run before anything else, because they load the record and the single CertificateData
' instance that every screen is bound to before it validates. Next and nav bar clicks validate the
' current screen, revalidate the enabled screens after it and refresh the summary icon.
' SaveChanges derives the record's status and rating from the combined icons and writes the record
' to the OLE DB database; LockCertificate and UnlockCertificate change the status around a save.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess
Imports DevExpress.XtraNavBar

Public Class CertificateEntryForm
    ''' <summary>
    ''' Set by SaveChanges and read only when the form closes, so that any save during the form's
    ''' life returns DialogResult.OK.
    ''' </summary>
    Private _hasSaved As Boolean = False
    ''' <summary>
    ''' The certificate content loaded from the record. Every screen is given this same instance
    ''' before binding or validating.
    ''' </summary>
    Private _certificateData As CertificateData
    ''' <summary>
    ''' The stored record that holds the status, reference number, rating and database Id. An Id of
    ''' 0 makes SaveChanges add the record instead of updating it.
    ''' </summary>
    Private _certificateRecord As CertificateRecord
    ''' <summary>
    ''' Ordered screen list built in the constructor with the summary screen last.
    ''' UpdateBenchmarkScreens inserts one SpecialUsesEntry per benchmark just before the
    ''' RenewablesEntry item.
    ''' </summary>
    Private _entryScreens As EntryScreenCollection
    ''' <summary>
    ''' The screen currently shown in pnlDataEntry. It is the one validated by Next, Save and nav
    ''' bar clicks before the user moves on.
    ''' </summary>
    Private _currentScreen As EntryScreenItem

    '******************************************************************************************
    '* Public Properties 
    '******************************************************************************************
    Public ReadOnly Property ReportReferenceNumber As String
        Get
            ' These properties read the record, so they fail until NewCertificate or
            ' EditExistingCertificate has set it.
            Return _certificateRecord.ReportReferenceNumber
        End Get
    End Property
    Public ReadOnly Property CertificateStatus As CertificateStatus
        Get
            Return _certificateRecord.Status
        End Get
    End Property
    Public ReadOnly Property BuildingId As Integer
        Get
            Return _certificateRecord.BuildingId
        End Get
    End Property

    '******************************************************************************************
    '* Initialisation Methods
    '******************************************************************************************
    Public Sub NewCertificate(ByVal data As CertificateRecord)
        _certificateRecord = data
        _certificateData = _certificateRecord.LoadCertificate(New CentralInformationPointXmlDAO(My.Settings.CIPDatabase))
        _certificateData.Assessor = New BusinessObjects.Assessors.Assessor

        ' A new certificate opens on the first screen without validating anything, so every icon
        ' starts unset.
        Me._currentScreen = Me._entryScreens.Item(0)
        Me.ShowEntryScreen(Me._currentScreen)
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub EditExistingCertificate(ByVal data As CertificateRecord)
        _certificateRecord = data
        _certificateData = _certificateRecord.LoadCertificate(New CentralInformationPointXmlDAO(My.Settings.CIPDatabase))

        ' The order matters. The CIP refresh prunes benchmarks before their special-use screens
        ' are rebuilt, and validation runs before the visibility reset. The summary status is
        ' recomputed at the end because disabled sections have their icons cleared to -1, which
        ' changes the combined state.
        Me.UpdateCIPInformation()
        Me.UpdateBenchmarkScreens()
        Me.PerformFullValidation()
        Me.ResetSectionVisibility()
        Me.UpdateSummaryScreenStatus()

        Me._currentScreen = Me._entryScreens.Item(0)
        Me.ShowEntryScreen(Me._currentScreen)
        Me.Cursor = Cursors.Default

        ' UpdateCIPInformation returned early for a submitted record. Here saving is also disabled
        ' and the title is marked.
        If _certificateRecord.Status = CertificateStatus.Submitted Then
            Me.btnSave.Enabled = False
            Me.Text = Me.Text & " : Locked"
        End If
    End Sub
    ''' <summary>
    ''' Binds and silently validates each screen whose item is Enabled, records its icon and enables
    ''' its nav link so the user can jump to any of them. The summary's own icon is then overwritten
    ''' by UpdateSummaryScreenStatus.
    ''' </summary>
    Public Sub PerformFullValidation()
        Dim validationResult As ValidationState

        For Each entryScreenItem As EntryScreenItem In Me._entryScreens
            If Not entryScreenItem.Enabled Then Continue For
            DirectCast(entryScreenItem.EntryScreen, IDataEntry).Certificate = Me._certificateData
            DirectCast(entryScreenItem.EntryScreen, IDataEntry).UpdateBindings()

            validationResult = DirectCast(entryScreenItem.EntryScreen, IDataEntry).PerformValidation(False, False)
            Select Case validationResult
                Case ValidationState.Success
                    entryScreenItem.NavBar.SmallImageIndex = 0
                Case ValidationState.Warning
                    entryScreenItem.NavBar.SmallImageIndex = 2
                Case ValidationState.Failure
                    entryScreenItem.NavBar.SmallImageIndex = 1
            End Select
            entryScreenItem.NavBar.Enabled = True
        Next

        Me.UpdateSummaryScreenStatus()
    End Sub
    ''' <summary>
    ''' Reconciles the certificate's benchmarks with the categories in the CIP file. It drops
    ''' benchmarks that no longer match, strips separable uses where the category no longer allows
    ''' them, and reloads fuels.
    ''' </summary>
    Private Sub UpdateCIPInformation()
        Dim cipDAO As ICentralInformationPointDAO
        Dim results As IList(Of BusinessObjects.CentralInformationPoint.CIPBenchmark)
        Dim oldBenchmarks As BenchmarkCollection
        Dim newBenchmarks As BenchmarkCollection
        Dim errorDisplayed As Boolean

        ' Submitted certificates keep the benchmarks they were locked with. Unlock sets the status
        ' away from Submitted before calling this, so the check runs then.
        If _certificateRecord.Status = CertificateStatus.Submitted Then Exit Sub

        cipDAO = New CentralInformationPointXmlDAO(My.Settings.CIPDatabase)
        results = cipDAO.LoadBenchmarkCategories()

        ' Check the subcategories of each loaded benchmark against the CIP file
        Dim matchFound As Boolean
        ' A benchmark matches a CIP category when the names are equal ignoring case and every
        ' "::"-separated part of its Subcategory appears in that category's list. For example,
        ' "Offices::General" needs both "Offices" and "General" present. The first such category
        ' is taken.
        For Each benchmark As Benchmark In Me._certificateData.Benchmarks
            Dim cipBenchmark As BusinessObjects.CentralInformationPoint.CIPBenchmark = benchmark.CIPBenchmark
            ' Cleared first so that a benchmark with no match is left with Nothing and is dropped
            ' by the filter below.
            benchmark.CIPBenchmark = Nothing
            For Each result As BusinessObjects.CentralInformationPoint.CIPBenchmark In results
                If String.Compare(result.Name, cipBenchmark.Name, True) = 0 Then
                    matchFound = True
                    For Each subcategory As String In benchmark.Subcategory.Split(New String() {"::"}, StringSplitOptions.RemoveEmptyEntries)
                        Dim found As Boolean = False
                        For Each entry As String In result.Subcategories
                            If String.Compare(entry, subcategory, True) = 0 Then
                                found = True
                                Exit For
                            End If
                        Next
                        If Not found Then
                            matchFound = False
                        End If
                    Next

                    If matchFound Then
                        benchmark.CIPBenchmark = result
                        Exit For
                    End If
                End If
            Next
        Next

        oldBenchmarks = Me._certificateData.Benchmarks
        newBenchmarks = New BenchmarkCollection()
        For Each benchmark As Benchmark In oldBenchmarks
            If Not benchmark.CIPBenchmark Is Nothing Then
                newBenchmarks.Add(benchmark)
            End If
        Next

        Me._certificateData.Benchmarks = newBenchmarks
        ' The removal message appears only when at least one benchmark was dropped.
        If newBenchmarks.Count < oldBenchmarks.Count Then
            MessageBox.Show("One or more benchmarks cannot be found in the current CIP file and have been removed. The benchmarks should be checked to ensure that the calculated grade is correct.", "Unknown Benchmark", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        errorDisplayed = False
        For Each benchmark As Benchmark In Me._certificateData.Benchmarks
            ' Every benchmark left here has a CIPBenchmark, because unmatched ones were filtered
            ' out above. A single message covers all the benchmarks that were cleared.
            If Not benchmark.CIPBenchmark.CanHaveSpecialUses And benchmark.SeperableConsumptions.Count > 0 Then
                benchmark.SeperableConsumptions.Clear()
                benchmark.SeperableFloorArea = Nothing
                errorDisplayed = True
            End If
        Next

        If errorDisplayed Then
            MessageBox.Show("One or more benchmarks no longer supports separable consumptions so these have been removed. The separable uses should be checked to ensure that the calculated grade is correct.", "Separable Consumption Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' Preload the fuels against the benchmarks
        For Each entry As FuelData In Me._certificateData.Consumptions
            entry.ReloadCIPFuel()
        Next

        For Each benchmark As Benchmark In Me._certificateData.Benchmarks
            For Each entry As FuelData In benchmark.SeperableConsumptions
                entry.ReloadCIPFuel()
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the special-use screens so there is exactly one SpecialUsesEntry per current
    ''' benchmark, in benchmark order.
    ''' </summary>
    Public Sub UpdateBenchmarkScreens()
        Dim performSpecialUsesValidation As Boolean = False

        ' Runs backwards so that RemoveAt does not shift items not yet visited. If any removed
        ' screen had an icon, the new screens are validated so their state is not lost.
        For i As Integer = Me._entryScreens.Count - 1 To 0 Step -1
            If TypeOf (Me._entryScreens.Item(i).EntryScreen) Is SpecialUsesEntry Then
                If Me._entryScreens.Item(i).NavBar.SmallImageIndex <> -1 Then performSpecialUsesValidation = True
                nbgGroup.ItemLinks.Remove(Me._entryScreens.Item(i).NavBar)
                Me._entryScreens.RemoveAt(i)
            End If
        Next
        ' New nav links go in before the nbiSpecialUses link, each one after the previous link.
        Dim navItemPosition As Integer = -1
        For i As Integer = 0 To Me.nbgGroup.ItemLinks.Count - 1
            If Me.nbgGroup.ItemLinks(i).Item Is nbiSpecialUses Then
                navItemPosition = i
                Exit For
            End If
        Next
        ' New screens go in before RenewablesEntry and copy its enabled state. For example, with
        ' Renewables at index 8 and two benchmarks, the new screens take indexes 8 and 9, and
        ' Renewables moves to 10.
        Dim entryItemPosition As Integer = -1
        Dim renewablesEnabled As Boolean = False
        For i As Integer = 0 To Me._entryScreens.Count - 1
            If TypeOf (Me._entryScreens.Item(i).EntryScreen) Is RenewablesEntry Then
                entryItemPosition = i
                renewablesEnabled = Me._entryScreens.Item(i).NavBar.Enabled
                Exit For
            End If
        Next

        For i As Integer = 0 To Me._certificateData.Benchmarks.Count - 1
            Dim navBarItem As New NavBarItem
            navBarItem.Caption = "Separable Energy:" & ControlChars.NewLine & Me._certificateData.Benchmarks(i).Name
            nbgGroup.ItemLinks.Insert(navItemPosition, navBarItem)
            navItemPosition = navItemPosition + 1

            Dim screen As New SpecialUsesEntry()
            ' The screen locates its benchmark by position, which is why the screens follow the
            ' order of the benchmark collection.
            screen.BenchmarkIndex = i
            navBarItem.Enabled = renewablesEnabled
            Dim screenItem As New EntryScreenItem(screen, navBarItem)
            Me._entryScreens.Insert(entryItemPosition, screenItem)
            entryItemPosition = entryItemPosition + 1

            If performSpecialUsesValidation Then
                screen.Certificate = Me._certificateData
                screen.UpdateBindings()
                Select Case screen.PerformValidation(False, False)
                    Case ValidationState.Success
                        navBarItem.SmallImageIndex = 0
                    Case ValidationState.Failure
                        navBarItem.SmallImageIndex = 1
                    Case ValidationState.Warning
                        navBarItem.SmallImageIndex = 2
                End Select
            End If

            AddHandler navBarItem.LinkClicked, AddressOf navBarItemClicked
        Next
    End Sub


    '******************************************************************************************
    '* Entry Table Management Methods
    '******************************************************************************************

    Private Sub ShowEntryScreen(ByVal screen As EntryScreenItem)
        ' Callers clear the panel before this call. Next is disabled only when the summary (last)
        ' screen is shown; navBarItemClicked turns it back on.
        If screen Is Me._entryScreens.LastScreen Then
            Me.btnNext.Enabled = False
        End If

        Me.pnlDataEntry.Controls.Add(screen.EntryScreen)
        DirectCast(screen.EntryScreen, IDataEntry).Certificate = Me._certificateData
        DirectCast(screen.EntryScreen, IDataEntry).UpdateBindings()
        screen.EntryScreen.Dock = DockStyle.Fill
    End Sub
    ''' <summary>
    ''' A Failure result shows an error and keeps the user on the current screen, and so does
    ''' hasError after any other result. Otherwise the next enabled screen's nav link is enabled,
    ''' which is how links unlock one step at a time.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim hasError As Boolean

        Select Case DirectCast(Me._currentScreen.EntryScreen, IDataEntry).PerformValidation(True, hasError)
            Case ValidationState.Success
                Me._currentScreen.NavBar.SmallImageIndex = 0
            Case ValidationState.Warning
                Me._currentScreen.NavBar.SmallImageIndex = 2
            Case ValidationState.Failure
                MessageBox.Show("One or more errors exist that must be resolved before proceeding.", "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me._currentScreen.NavBar.SmallImageIndex = 1
                Exit Sub
        End Select

        If hasError Then
            Exit Sub
        End If

        Me.ValidateDependentScreens()

        Dim nextScreen As EntryScreenItem = Me._entryScreens.GetNextEnabledScreen(Me._currentScreen)
        nextScreen.NavBar.Enabled = True
        Me.UpdateSummaryScreenStatus()
        Me.pnlDataEntry.Controls.Clear()
        Me.ShowEntryScreen(nextScreen)
        Me._currentScreen = nextScreen
    End Sub
    ''' <summary>
    ''' Visibility is reset first so that sections which are now disabled are skipped. Only enabled
    ''' screens after the current one are rebound and revalidated; earlier screens keep their icons.
    ''' </summary>
    Private Sub ValidateDependentScreens()
        Dim result As ValidationState

        Me.ResetSectionVisibility()

        For i As Integer = Me._entryScreens.IndexOf(Me._currentScreen) + 1 To Me._entryScreens.Count - 1
            Dim entryScreenItem As EntryScreenItem = Me._entryScreens.Item(i)

            ' The check uses the nav link's Enabled state, so screens the user has not yet reached
            ' stay unvalidated.
            If Not entryScreenItem.NavBar.Enabled Then Continue For

            DirectCast(entryScreenItem.EntryScreen, IDataEntry).Certificate = Me._certificateData
            DirectCast(entryScreenItem.EntryScreen, IDataEntry).UpdateBindings()

            result = DirectCast(entryScreenItem.EntryScreen, IDataEntry).PerformValidation(False, False)
            Select Case result
                Case ValidationState.Success
                    entryScreenItem.NavBar.SmallImageIndex = 0
                Case ValidationState.Warning
                    entryScreenItem.NavBar.SmallImageIndex = 2
                Case ValidationState.Failure
                    entryScreenItem.NavBar.SmallImageIndex = 1
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Submitted records are never saved from the button.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If _certificateRecord.Status = CertificateStatus.Submitted Then
            Exit Sub
        End If

        Me.SaveChanges()
    End Sub
    ''' <summary>
    ''' The calculations are taken before validation. The current screen and the later screens are
    ''' revalidated so their icons feed CertificateValidationState.
    ''' </summary>
    Public Sub SaveChanges()
        Dim calculations As CertificateCalculations
        Dim validationResult As ValidationState
        Dim db As DataAccess.IDatabase
        Dim screenResult As Boolean

        calculations = _certificateData.GetCertificateCalculations()

        screenResult = False
        ' Unlike Next, a failure here does not stop the save. The certificate is stored as
        ' InProgress.
        validationResult = DirectCast(_currentScreen.EntryScreen, IDataEntry).PerformValidation(False, screenResult)
        Select Case validationResult
            Case ValidationState.Success
                Me._currentScreen.NavBar.SmallImageIndex = 0
            Case ValidationState.Warning
                Me._currentScreen.NavBar.SmallImageIndex = 2
            Case ValidationState.Failure
                Me._currentScreen.NavBar.SmallImageIndex = 1
        End Select

        Me.ValidateDependentScreens()

        ' A record locked in an offline database stops the save here, after the icons have already
        ' been updated.
        If Me.IsOfflineLocked() Then
            MessageBox.Show("This certificate cannot be updated in an Offline Database.", "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        _certificateRecord.SaveCertificate(_certificateData)
        _certificateRecord.NominatedDate = _certificateData.NominatedDate

        ' The status comes from the combined icons. Success or Warning means Completed with the
        ' calculated rating; Failure means InProgress with the rating cleared.
        Select Case Me.CertificateValidationState
            Case ValidationState.Warning, ValidationState.Success
                ' A Submitted status is never downgraded by saving. The rating fields are still
                ' updated.
                If _certificateRecord.Status <> CertificateStatus.Submitted Then
                    _certificateRecord.Status = CertificateStatus.Completed
                End If
                _certificateRecord.OperationalRating = calculations.OperationalRating
                _certificateRecord.OperationalRatingGrade = calculations.OperationalGrade
            Case ValidationState.Failure
                If _certificateRecord.Status <> CertificateStatus.Submitted Then
                    _certificateRecord.Status = CertificateStatus.InProgress
                End If
                _certificateRecord.OperationalRating = Nothing
                _certificateRecord.OperationalRatingGrade = String.Empty
        End Select
        db = Database.DefaultDatabase.GetOleDbDatabase()
        ' An Id of 0 means the record has never been stored.
        If _certificateRecord.Id = 0 Then
            db.Certificates.Add(_certificateRecord)
        Else
            db.Certificates.Update(_certificateRecord)
        End If
        Me._hasSaved = True
    End Sub

    ''' <summary>
    ''' Works like Next, except that a Failure result does not block navigation; only hasError does.
    ''' The target screen must be found and its item must be Enabled.
    ''' </summary>
    Private Sub navBarItemClicked(sender As Object, e As NavBarLinkEventArgs)
        Dim validationResult As ValidationState
        Dim hasError As Boolean
        Dim entryScreen As EntryScreenItem

        hasError = False
        validationResult = DirectCast(Me._currentScreen.EntryScreen, IDataEntry).PerformValidation(True, hasError)
        Select Case validationResult
            Case ValidationState.Success
                Me._currentScreen.NavBar.SmallImageIndex = 0
            Case ValidationState.Warning
                Me._currentScreen.NavBar.SmallImageIndex = 2
            Case ValidationState.Failure
                Me._currentScreen.NavBar.SmallImageIndex = 1
        End Select

        If hasError Then
            Exit Sub
        End If


        Me.ResetSectionVisibility()
        entryScreen = Me._entryScreens.GetScreenByNavBar(DirectCast(sender, NavBarItem))
        If Not entryScreen Is Nothing AndAlso entryScreen.Enabled Then
            Me.ValidateDependentScreens()
            ' Re-enabled because the target may be an earlier screen; ShowEntryScreen disables it
            ' again if the target is the last screen.
            Me.btnNext.Enabled = True
            Me.UpdateSummaryScreenStatus()

            Me.pnlDataEntry.Controls.Clear()
            Me.ShowEntryScreen(entryScreen)
            Me._currentScreen = entryScreen
        End If
    End Sub


    ''' <summary>
    ''' The order of Add calls defines the flow of screens. The summary screen must be added last
    ''' because LastScreen marks it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._entryScreens = New EntryScreenCollection
        Me._entryScreens.Add(New EntryScreenItem(New AssessorDetails, Me.nbiAssessor))
        Me._entryScreens.Add(New EntryScreenItem(New SiteDetails, Me.nbiSiteDetails))
        Me._entryScreens.Add(New EntryScreenItem(New PreviousDataEntry, Me.nbiPreviousCertificates))
        Me._entryScreens.Add(New EntryScreenItem(New BenchmarkSelection, Me.nbiBenchmarks))
        Me._entryScreens.Add(New EntryScreenItem(New FloorAreaEntry, Me.nbiFloorAreas))
        Me._entryScreens.Add(New EntryScreenItem(New UnconditionedFloorAreaEntry, Me.nbiTotalFloorArea))
        Me._entryScreens.Add(New EntryScreenItem(New OccupanciesEntry, Me.nbiOccupancies))
        Me._entryScreens.Add(New EntryScreenItem(New ConsumptionDataEntry, Me.nbiConsumptionData))
        Me._entryScreens.Add(New EntryScreenItem(New RenewablesEntry, Me.nbiRenewables))
        Me._entryScreens.Add(New EntryScreenItem(New CarbonDioxideFactorEntry, Me.nbiCarbonFactors))
        Me._entryScreens.Add(New EntryScreenItem(New AirConditioningEntry, Me.nbiAirCon))
        Me._entryScreens.Add(New EntryScreenItem(New SummaryScreen, Me.nbiSummary))

        ' Every nav link shares the same click handler, which finds its screen through
        ' GetScreenByNavBar.
        For Each entryScreen As EntryScreenItem In Me._entryScreens
            AddHandler entryScreen.NavBar.LinkClicked, AddressOf navBarItemClicked
            KeepUnsetDates(entryScreen.EntryScreen)
        Next
    End Sub
    ''' <summary>
    ''' Combines the icons of all screens except the summary. Any 1 gives Failure; otherwise any 2
    ''' gives Warning; otherwise the result is Success. Icons of -1 count as success. For example,
    ''' icons 0, 2, 0 and -1 give Warning. If the summary link is disabled, the result is Failure
    ''' whatever the icons are.
    ''' </summary>
    Public ReadOnly Property CertificateValidationState As ValidationState
        Get
            Dim result As ValidationState

            result = ValidationState.Success
            For Each entryScreenItem As EntryScreenItem In Me._entryScreens
                If entryScreenItem Is Me._entryScreens.LastScreen Then
                    If Not entryScreenItem.NavBar.Enabled Then
                        Return ValidationState.Failure
                    End If
                    Exit For
                Else
                    If entryScreenItem.NavBar.SmallImageIndex = 1 Then
                        result = ValidationState.Failure
                    ElseIf entryScreenItem.NavBar.SmallImageIndex = 2 And result = ValidationState.Success Then
                        result = ValidationState.Warning
                    End If
                End If
            Next
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Warning is shown with the success icon on the summary. Nothing changes while the summary
    ''' link is disabled.
    ''' </summary>
    Private Sub UpdateSummaryScreenStatus()
        If Me._entryScreens.LastScreen.NavBar.Enabled Then
            Select Case Me.CertificateValidationState
                Case ValidationState.Success
                    Me._entryScreens.LastScreen.NavBar.SmallImageIndex = 0
                Case ValidationState.Warning
                    Me._entryScreens.LastScreen.NavBar.SmallImageIndex = 0
                Case ValidationState.Failure
                    Me._entryScreens.LastScreen.NavBar.SmallImageIndex = 1
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The save prompt appears only when the user closes the form, the record is not
    ''' offline-locked, it has changes and it is not Submitted. Cancel keeps the form open.
    ''' </summary>
    Private Sub CertificateEntryForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        If Me.IsOfflineLocked() Then Exit Sub

        If Me._certificateRecord.RequiresSave(Me._certificateData) And Me._certificateRecord.Status <> CertificateStatus.Submitted Then
            Select Case MessageBox.Show("Do you wish to save changes to this certificate?", "Save Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Me.SaveChanges()
                Case Windows.Forms.DialogResult.No
                    ' Do nothing
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
        If Me._hasSaved Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' SaveChanges is called directly, so the save runs even though the Save button is now
    ''' disabled.
    ''' </summary>
    Public Sub LockCertificate(ByVal rrn As String)
        ' The status is set before saving so that SaveChanges keeps it Submitted and does not
        ' overwrite it.
        _certificateRecord.Status = CertificateStatus.Submitted
        _certificateRecord.ReportReferenceNumber = rrn
        Me.btnSave.Enabled = False
        Me.Text = "Certificate Entry : Locked"
        Me.SaveChanges()
    End Sub

    ''' <summary>
    ''' UpdateCIPInformation does nothing while the status is Submitted, which is why the status is
    ''' changed before it runs. The benchmark screens are then rebuilt from the refreshed list
    ''' before saving.
    ''' </summary>
    Public Sub UnlockCertificate()
        ' The status is cleared before the reference-data refresh, which does nothing while the
        ' record is Submitted. The save may then set it to InProgress if validation fails.
        _certificateRecord.Status = CertificateStatus.Completed
        _certificateRecord.ReportReferenceNumber = String.Empty
        Me.UpdateCIPInformation()
        Me.UpdateBenchmarkScreens()
        Me.btnSave.Enabled = True
        Me.Text = "Certificate Entry"
        Me.SaveChanges()
    End Sub
    ''' <summary>
    ''' A record with an Id of 0 is never treated as locked. The database is queried on every call.
    ''' </summary>
    Public Function IsOfflineLocked() As Boolean
        Dim db As DataAccess.IDatabase

        db = Database.DefaultDatabase.GetOleDbDatabase

        Return _certificateRecord.Id > 0 AndAlso db.Certificates.IsLockedRecord(_certificateRecord.Id)
    End Function
    ''' <summary>
    ''' An asset-only certificate disables the operational sections and every special-use screen.
    ''' The air-conditioning link is toggled only for Version 2 data; for other versions it is left
    ''' as it is.
    ''' </summary>
    Private Sub ResetSectionVisibility()
        Dim isResidential As Boolean

        isResidential = Me._certificateData.ProduceAssetOnlyCertificate

        Me.SetEnabledStateOfNavbarButton(nbiOccupancies, Not isResidential)
        Me.SetEnabledStateOfNavbarButton(nbiConsumptionData, Not isResidential)
        Me.SetEnabledStateOfNavbarButton(nbiRenewables, Not isResidential)
        Me.SetEnabledStateOfNavbarButton(nbiCarbonFactors, Not isResidential)
        If Me._certificateData.Version = 2 Then
            Me.SetEnabledStateOfNavbarButton(nbiAirCon, Not isResidential)
        End If

        For i As Integer = Me._entryScreens.Count - 1 To 0 Step -1
            If TypeOf (Me._entryScreens(i).EntryScreen) Is SpecialUsesEntry Then
                Me.SetEnabledStateOfNavbarButton(Me._entryScreens(i).NavBar, Not isResidential)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disabling resets the icon to -1 so CertificateValidationState ignores that screen. It also
    ''' sets the screen item's Enabled flag, which PerformFullValidation and navBarItemClicked
    ''' check. The nav item must belong to a screen in the collection.
    ''' </summary>
    Private Sub SetEnabledStateOfNavbarButton(ByVal navBarItem As NavBarItem, ByVal enabled As Boolean)
        navBarItem.Enabled = enabled
        If Not enabled Then
            navBarItem.SmallImageIndex = -1
        End If
        Me._entryScreens.GetScreenByNavBar(navBarItem).Enabled = enabled
    End Sub
End Class
