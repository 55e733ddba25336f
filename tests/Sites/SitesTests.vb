Imports System.Reflection
Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.BusinessObjects.Reports
Imports BrivoZa.EnergyCertificates.DataAccess

''' <summary>
''' The site and building windows, the summary reports and the offline database, on a
''' private copy of the stand-in database made the program's database.
''' </summary>
<Collection("Windows Forms")>
Public Class SitesTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own database copy and its
    ''' own pair of windows, and Dispose closes both and deletes the copy.
    ''' </summary>
    Private ReadOnly _em As New EnergyManagerCopy()
    Private ReadOnly _sites As New SiteListForm()
    Private ReadOnly _buildings As New BuildingListForm()

    Public Sub New()
        ' The CIP setting is switched before any window loads data.
        ProgramSettings.UseStandInCip()
        UseDatabase(_em.Program)
    End Sub

    Private Shared Sub UseDatabase(db As Database)
        ' Reflection sets the private shared _defaultDatabase field, so everything that uses the
        ' default database works on the copy. If that field is renamed, GetField returns Nothing
        ' and this line throws.
        GetType(Database).GetField("_defaultDatabase", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, db)
    End Sub

    ''' <summary>Shows the site and building windows joined as the main window joins them.</summary>
    Private Sub ShowLists()
        _sites.Show()
        ' SiteSelector links the building window to the site window, so it follows the selected
        ' site. DoEvents then handles pending messages so both grids are filled before any
        ' assertion.
        _buildings.SiteSelector = _sites
        _buildings.Show()
        Application.DoEvents()
    End Sub

    Private Shared Function Table(form As Control) As DataGridView
        ' Takes the first grid in the depth-first order that AllControls produces.
        Return AllControls(form).OfType(Of DataGridView)().First()
    End Function

    Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Recursive pre-order walk in which each control is followed by all its descendants, so
        ' controls nested in panels or splitters are found.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Function Column(form As Control, index As Integer) As String()
        Dim grid As DataGridView = Table(form)
        ' FormattedValue gives the text as shown, so dates and numbers are compared in the grid's
        ' own format.
        Return Enumerable.Range(0, grid.RowCount).Select(Function(r) CStr(grid(index, r).FormattedValue)).ToArray()
    End Function

    Private Shared Function ToolItem(form As Control, name As String) As ToolStripItem
        ' Single fails when no item, or more than one, has that name on any tool strip of the
        ' form.
        Return AllControls(form).OfType(Of ToolStrip)().SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)()).Single(Function(i) i.Name = name)
    End Function

    ''' <summary>Answers an input box with this text.</summary>
    Private Shared Function Typing(text As String) As Action(Of Form)
        ' Returns a dialog handler that needs exactly one text box and one OK button, ignoring the
        ' "&" mnemonic marker in the caption.
        Return Sub(dialog)
                   AllControls(dialog).OfType(Of TextBox)().Single().Text = text
                   AllControls(dialog).OfType(Of Button)().Single(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
               End Sub
    End Function

    Private Function Certificate(buildingId As Integer, sample As String) As CertificateRecord
        ' Imports a sample lodgement file from the test output, attaches it to the building and
        ' stores it through the copy's DAO.
        Dim record As CertificateRecord = New FileImporter().CreateCertificateRecord(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Certificates", sample))
        record.BuildingId = buildingId
        _em.Dao.Certificates.Add(record)
        Return record
    End Function

    <Fact>
    Public Sub ChoosingAGroupListsItsSitesAndASiteListsItsBuildings()
        ' The building is added before the windows open, so their first load includes it.
        _em.Dao.Buildings.Add(New Building With {.SiteId = 2, .Name = "Annexe"})
        ShowLists()
        Dim groups As ToolStripComboBox = CType(ToolItem(_sites, "tscmbGroup"), ToolStripComboBox)
        Assert.Equal(5, groups.Items.Count)

        ' The group at index 3 lists the same three sites that LoadSiteGroups()(3) takes offline
        ' in the last test.
        groups.SelectedIndex = 3
        Assert.Equal({"Ashford Library", "Birch Primary School", "Old Depot (closed)"}, Column(_sites, 0))
        ' Moving the current cell to row 1 selects Birch Primary School, and the building window's
        ' title and list follow it.
        Table(_sites).CurrentCell = Table(_sites)(0, 1)
        Assert.Equal("Buildings: Birch Primary School", _buildings.Text)
        Assert.Equal({"Annexe"}, Column(_buildings, 0))

        ' OnKeyPress is protected, so it is called by reflection to simulate typing "o", which
        ' moves to the site whose name starts with that letter.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Table(_sites), {New KeyPressEventArgs("o"c)})
        Assert.Equal("Old Depot (closed)", _sites.SelectedSite.Name)
    End Sub

    <Fact>
    Public Sub AGroupWithoutSitesEmptiesTheBuildingList()
        ' Site 1 is the site selected when the lists open, so its building appears at once.
        _em.Dao.Buildings.Add(New Building With {.SiteId = 1, .Name = "Library"})
        ShowLists()
        Assert.Equal({"Library"}, Column(_buildings, 0))

        ' {Sites With Certificates}: no site has a certificate yet.
        CType(ToolItem(_sites, "tscmbGroup"), ToolStripComboBox).SelectedIndex = 2
        Assert.Empty(Column(_sites, 0))
        ' With no site selected, the building window's title drops the site name.
        Assert.Equal("Buildings", _buildings.Text)
        Assert.Empty(Column(_buildings, 0))
    End Sub

    <Fact>
    Public Sub ABuildingIsAddedRenamedAndDeletedWithItsCertificatesAndReports()
        ShowLists()
        ' Dialogs gets no titled answers and a handler that types "Hall" into the input box, and
        ' leaving the Using block ends the interception.
        Using New Dialogs(New Dictionary(Of String, String), Typing("Hall"))
            _buildings.NewBuilding()
        End Using
        ' The new building goes to site 1, the selected site, and Single shows that exactly one
        ' was added.
        Dim hall As Building = _em.Dao.Buildings.LoadBuildings(1).Single()
        Certificate(hall.Id, "Lodgement-cepc.xml")
        ' A certificate and an advisory report are attached so the delete can be shown to remove
        ' them as well.
        _em.Dao.AdvisoryReports.Add(New AdvisoryReportRecord With {.BuildingId = hall.Id, .NominatedDate = #1/1/2026#})

        Using New Dialogs(New Dictionary(Of String, String), Typing("Main Hall"))
            _buildings.EditBuilding()
        End Using
        Assert.Equal("Main Hall", _em.Dao.Buildings.LoadBuildings(1).Single().Name)

        ' "Confirm Delete" is answered "Yes", and Titles records every dialog shown, so exactly
        ' one confirmation is expected.
        Using answers As New Dialogs(New Dictionary(Of String, String) From {{"Confirm Delete", "Yes"}})
            _buildings.DeleteBuilding()
            Assert.Equal({"Confirm Delete"}, answers.Titles)
        End Using
        Assert.Empty(_em.Dao.Buildings.LoadBuildings(1))
        Assert.Empty(_em.Dao.Certificates.LoadCertificateRecords(hall.Id))
        Assert.Empty(_em.Dao.AdvisoryReports.LoadAdvisoryReportRecords(hall.Id))
        ' The building grid is refreshed after the delete and holds no rows.
        Assert.Equal(0, Table(_buildings).RowCount)
    End Sub

    ''' <summary>Renaming and deleting a site sit behind the AdmissionsManager licence; this starts behind that check.</summary>
    <Fact>
    Public Sub ASiteIsRenamedAndDeletedWithItsBuildings()
        ' Add gives the building its Id, so Certificate is called only after it.
        Dim library As New Building With {.SiteId = 1, .Name = "Library"}
        _em.Dao.Buildings.Add(library)
        Certificate(library.Id, "Lodgement-cepc.xml")
        ShowLists()

        Using New Dialogs(New Dictionary(Of String, String), Typing("Ashford Central Library"))
            _sites.EditSite()
        End Using
        Assert.Equal("Ashford Central Library", _em.Dao.Sites.LoadSites(SiteGroup.AllSites).First().Name)

        Using answers As New Dialogs(New Dictionary(Of String, String) From {{"Confirm Delete", "Yes"}})
            _sites.DeleteSite()
            ' Deleting this site, which has a building, shows the confirmation twice, and both are
            ' answered "Yes".
            Assert.Equal({"Confirm Delete", "Confirm Delete"}, answers.Titles)
        End Using
        Assert.Equal({"Birch Primary School", "Civic Centre", "Dale Leisure Centre"}, Column(_sites, 0))
        Assert.Empty(_em.Dao.Buildings.LoadBuildings(1))
        Assert.Empty(_em.Dao.Certificates.LoadCertificateRecords(library.Id))
    End Sub

    <Fact>
    Public Sub EachReportListsTheGroupsRowsWithoutIdColumnsAndPrintsAPreview()
        Dim library As New Building With {.SiteId = 1, .Name = "Library"}
        Dim school As New Building With {.SiteId = 2, .Name = "School"}
        Dim civic As New Building With {.SiteId = 3, .Name = "Civic"}
        For Each b In {library, school, civic}
            _em.Dao.Buildings.Add(b)
        Next
        Certificate(library.Id, "Lodgement-cepc.xml")
        ' Two certificates for one building: the summary lists both, and the most-recent report
        ' keeps only the newer.
        Certificate(library.Id, "Lodgement-old.xml")
        ' Site 3 is not in the chosen group, so this certificate appears in no report.
        Certificate(civic.Id, "Lodgement-cepc-ni.xml")
        _em.Dao.AdvisoryReports.Add(New AdvisoryReportRecord With {.BuildingId = school.Id, .NominatedDate = #3/10/2025#, .Status = CertificateStatus.Completed})
        ' An advisory report that is not Completed shows as "In Progress", and IsTransitional
        ' shows as "Transitional".
        _em.Dao.AdvisoryReports.Add(New AdvisoryReportRecord With {.BuildingId = school.Id, .NominatedDate = #2/1/2026#, .IsTransitional = True})
        Dim north As SiteGroup = _em.Dao.SiteGroups.LoadSiteGroups()(3)
        Dim cip As New CentralInformationPointXmlDAO(StandInCip.CipFile)
        Dim main As New EnergyCertificateManagerForm()
        ' ViewReport is private, so it is invoked by reflection, and each call opens a
        ' ReportViewer as an MDI child of the main form.
        Dim viewReport As MethodInfo = GetType(EnergyCertificateManagerForm).GetMethod("ViewReport", BindingFlags.NonPublic Or BindingFlags.Instance)

        Dim shown As New List(Of String)
        For Each report As SummaryReport In {New SummaryOfCertificatesReport(north, _em.Dao, cip), New MostRecentCertificatesReport(north, _em.Dao, cip),
                                             New SummaryOfAdvisoryReportsReport(north, _em.Dao), New MostRecentAdvisoryReportsReport(north, _em.Dao)}
            viewReport.Invoke(main, {report})
            ' Last() picks the viewer that was just opened.
            Dim viewer As ReportViewer = main.MdiChildren.OfType(Of ReportViewer)().Last()
            Dim grid As DataGridView = Table(viewer)
            Dim columns = grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).ToList()
            Assert.DoesNotContain(columns, Function(c) c.HeaderText.EndsWith("Id"))
            ' Each visible column must be at least as wide as its header text measured in the
            ' grid's font.
            Assert.All(columns, Sub(c) Assert.True(c.Width >= TextRenderer.MeasureText(c.HeaderText, grid.Font).Width, c.HeaderText))
            For r As Integer = 0 To grid.RowCount - 1
                ' The row index is copied so the lambda reads this iteration's value.
                Dim row As Integer = r
                shown.Add(viewer.Text & ": " & String.Join(" | ", columns.Select(Function(c) grid(c.Index, row).FormattedValue)))
            Next
        Next
        ' Rows are compared in order with dates shown as MM/dd/yyyy. For example, the first
        ' certificate runs from 01/31/2026 to 01/30/2027 and the Standard advisory report from
        ' 03/10/2025 to 03/09/2032, and an empty column shows as nothing between two separators.
        Assert.Equal({"Summary of Certificates: Ashford Library | LIB01 | Library | 01/31/2026 | 01/30/2027 | D | 97 | 0000-0000-0000-0000-0001 | Submitted",
                      "Summary of Certificates: Ashford Library | LIB01 | Library | 01/01/2025 | 12/31/2034 | D | 88 | 0000-0000-0000-0000-0003 | Submitted",
                      "Summary of Most Recent Certificates: Ashford Library | LIB01 | Library | 01/31/2026 | 01/30/2027 | D | 97 | 0000-0000-0000-0000-0001 | Submitted",
                      "Summary of Advisory Reports: Birch Primary School | SCH02 | School | 03/10/2025 | 03/09/2032 |  | Completed | Standard",
                      "Summary of Advisory Reports: Birch Primary School | SCH02 | School | 02/01/2026 | 01/31/2027 |  | In Progress | Transitional",
                      "Summary of Most Recent Advisory Reports: Birch Primary School | SCH02 | School | 02/01/2026 | 01/31/2027 |  | In Progress | Transitional"}, shown)

        Dim previews As New List(Of Form)
        ' The handler records each dialog and closes it, so the print preview never waits for a
        ' user.
        Using New Dialogs(New Dictionary(Of String, String), Sub(dialog)
                                                                 previews.Add(dialog)
                                                                 dialog.Close()
                                                             End Sub)
            ToolItem(main.MdiChildren.Last(), "tsbtnPrint").PerformClick()
        End Using
        ' Exactly one dialog opened, and it was a print preview.
        Assert.IsType(Of PrintPreviewDialog)(previews.Single())
        main.Dispose()
    End Sub

    <Fact>
    Public Sub AGroupTakenOfflineLocksItsRecordsAndComesBackWithOnlyTheRecordsAddedOffline()
        Dim library As New Building With {.SiteId = 1, .Name = "Library"}
        _em.Dao.Buildings.Add(library)
        _em.Dao.Buildings.Add(New Building With {.SiteId = 3, .Name = "Civic"})
        Certificate(library.Id, "Lodgement-cepc.xml")
        ' A GUID name keeps the offline file apart from any other test run.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        Try
            ' CreateNew builds an empty offline database at that path, and TakeDataOffline fills
            ' it with the chosen group's records.
            Dim offline As OfflineDatabase = OfflineDatabase.CreateNew(file)
            offline.TakeDataOffline(_em.Dao.SiteGroups.LoadSiteGroups()(3))
            Dim copy As New Database(file, DatabaseType.Access)
            Dim dao As IDatabase = copy.GetOleDbDatabase()
            Assert.Equal({"Ashford Library", "Birch Primary School", "Old Depot (closed)"}, dao.Sites.LoadSites(SiteGroup.AllSites).Select(Function(s) s.Name))
            ' Civic belongs to site 3, outside the group, so only Library is copied.
            Assert.Equal({"Library"}, dao.Buildings.LoadBuildings(SiteGroup.AllSites).Select(Function(b) b.Name))
            Assert.Equal(5, dao.DataSets.LoadDataSets(SiteGroup.AllSites).Count)
            Assert.Equal(96, dao.DataItems.LoadDataItems(SiteGroup.AllSites, DataItemTable.DataElectricity).Count)
            Assert.Single(dao.Certificates.LoadCertificateRecords(library.Id))
            Assert.True(offline.CheckIsOfflineDatabase())
            ' The main copy was never taken offline, so it does not pass the offline check.
            Assert.False(New OfflineDatabase(_em.File).CheckIsOfflineDatabase())

            ' Making the offline copy the default database puts the windows to work on it.
            UseDatabase(copy)
            ShowLists()
            Using answers As New Dialogs(New Dictionary(Of String, String))
                _sites.NewSite()
                _buildings.EditBuilding()
                ' In the offline copy, adding a site is refused and the building taken offline
                ' cannot be edited.
                Assert.Equal({"Offline Database Error", "Cannot Edit"}, answers.Titles)
            End Using
            Dim hall As New Building With {.SiteId = 2, .Name = "Sports Hall"}
            dao.Buildings.Add(hall)
            ' A building added in the offline copy is not locked, unlike the records taken
            ' offline.
            Assert.False(dao.Buildings.IsLockedRecord(hall.Id))
            Dim record As CertificateRecord = New FileImporter().CreateCertificateRecord(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Certificates", "Lodgement-old.xml"))
            record.BuildingId = hall.Id
            dao.Certificates.Add(record)

            ' The main copy must be the default database again before the import.
            UseDatabase(_em.Program)
            Dim results As OfflineDatabaseImportResults = offline.ImportOfflineData()
            Assert.True(results.IsSuccess, results.ErrorMessage)
            ' Only records added offline come back: one building and one certificate, with no
            ' advisory reports or assessors.
            Assert.Equal({1, 1, 0, 0}, {results.BuildingsImported, results.CerificatesImported, results.AdvisoryReportsImported, results.AssessorsImported})
            Dim imported As Building = _em.Dao.Buildings.LoadBuildings(2).Single()
            Assert.Equal("Sports Hall", imported.Name)
            ' The certificate arrives under the imported building's new Id, not the Id it had
            ' offline.
            Assert.Equal("0000-0000-0000-0000-0003", _em.Dao.Certificates.LoadCertificateRecords(imported.Id).Single().ReportReferenceNumber)
        Finally
            ' Finally deletes the offline file even when an assertion fails.
            IO.File.Delete(file)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The windows are disposed before the database copy is deleted.
        _buildings.Dispose()
        _sites.Dispose()
        _em.Dispose()
    End Sub

End Class
