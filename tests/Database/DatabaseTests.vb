Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.DataAccess

''' <summary>The program's database code (001 Database, 003 OleDb DAOs) on the Jet stand-in (stubs/OleDb).</summary>
Public Class DatabaseTests

    Private Shared Function Names(sites As IEnumerable(Of Site)) As String()
        ' Names are returned in the order the DAO gives, so the assertions also check the sorting.
        Return sites.Select(Function(s) s.Name).ToArray()
    End Function

    <Fact>
    Public Sub AddRequiredTablesUpgradesAnEnergyManagerDatabaseOnce()
        ' The copy is made without the program's tables: the file exists, but the required-tables
        ' check fails.
        Using em As New EnergyManagerCopy(addRequiredTables:=False)
            Assert.True(em.Program.CheckDatabaseExists())
            Assert.False(em.Program.CheckDatabaseContainsRequiredTables())

            ' If the call fails, the database's ErrorMessage is shown in the assertion failure.
            Assert.True(em.Program.AddRequiredTables(), em.Program.ErrorMessage)
            Dim schema As String = em.Schema()
            Assert.True(em.Program.CheckDatabaseContainsRequiredTables())
            Assert.Contains("[Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Name] VARCHAR(255) COLLATE NOCASE, [Employer]", schema)
            Assert.Contains("[Is_Transitional] BIT, CONSTRAINT [FK_AdvisoryReports] FOREIGN KEY ([Building_Id]) REFERENCES [Buildings] ([Id]) ON DELETE CASCADE)", schema)

            Assert.True(em.Program.AddRequiredTables(), em.Program.ErrorMessage)
            ' A second upgrade succeeds and leaves the schema exactly as the first one wrote it.
            Assert.Equal(schema, em.Schema())
        End Using
    End Sub

    <Fact>
    Public Sub SitesOfEachGroupAreListedByNameWhateverTheirCase()
        Using em As New EnergyManagerCopy()
            Dim groups = em.Dao.SiteGroups.LoadSiteGroups()
            ' The three braced groups are listed before the named regions.
            Assert.Equal({"{All Sites}", "{Hidden Sites}", "{Sites With Certificates}", "North Region", "South Region"}, groups.Select(Function(g) g.Name))
            Assert.Equal("South Region", em.Dao.SiteGroups.LoadSiteGroup(2).Name)

            em.Dao.Sites.Add(New Site With {.Name = "abbey mill"})

            ' The order ignores case. An ordinal sort would put "Ashford Library" before "abbey
            ' mill", because uppercase letters sort before lowercase ones.
            Assert.Equal({"abbey mill", "Ashford Library", "Birch Primary School", "Civic Centre", "Dale Leisure Centre"}, Names(em.Dao.Sites.LoadSites(SiteGroup.AllSites)))
            Assert.Equal({"Old Depot (closed)"}, Names(em.Dao.Sites.LoadSites(SiteGroup.HiddenSites)))
            ' Index 3 of the groups listed above is North Region, and its list includes a hidden
            ' site.
            Assert.Equal({"Ashford Library", "Birch Primary School", "Old Depot (closed)"}, Names(em.Dao.Sites.LoadSites(groups(3))))
            ' No site has a certificate yet. The delete test below shows that storing one makes
            ' its site appear here.
            Assert.Empty(em.Dao.Sites.LoadSites(SiteGroup.CertificateSites))
        End Using
    End Sub

    <Fact>
    Public Sub ADeletedBuildingsIdIsNeverGivenAgain()
        Using em As New EnergyManagerCopy()
            Dim first As New Building With {.SiteId = 1, .Name = "Main Building"}
            em.Dao.Buildings.Add(first)
            em.Dao.Buildings.Delete(first.Id)
            Dim second As New Building With {.SiteId = 1, .Name = "Annexe"}
            em.Dao.Buildings.Add(second)
            second.Name = "North Annexe"
            em.Dao.Buildings.Update(second)

            ' The deleted building's Id is not reused, so the next building gets the following
            ' number.
            Assert.Equal(first.Id + 1, second.Id)
            ' Only the renamed building is left at site 1, which shows that both the delete and
            ' the update reached the database.
            Assert.Equal({"North Annexe"}, em.Dao.Buildings.LoadBuildings(1).Select(Function(b) b.Name))
        End Using
    End Sub

    <Fact>
    Public Sub DeletingASiteDeletesItsBuildingsCertificatesAndReports()
        Using em As New EnergyManagerCopy()
            Dim site As New Site With {.Name = "Temporary Site"}
            em.Dao.Sites.Add(site)
            Dim building As New Building With {.SiteId = site.Id, .Name = "Main Building"}
            em.Dao.Buildings.Add(building)
            Dim certificate As New CertificateRecord With {.BuildingId = building.Id, .NominatedDate = #6/30/2025#,
                .OperationalRating = 97, .OperationalRatingGrade = "D", .Status = CertificateStatus.Completed}
            em.Dao.Certificates.Add(certificate)
            Dim report As New AdvisoryReportRecord With {.BuildingId = building.Id, .NominatedDate = #6/30/2025#, .IsTransitional = True}
            em.Dao.AdvisoryReports.Add(report)

            Assert.Equal(#6/30/2025#, em.Dao.Certificates.LoadCertificateRecord(certificate.Id).NominatedDate)
            Assert.True(em.Dao.AdvisoryReports.LoadAdvisoryReportRecord(report.Id).IsTransitional)
            Assert.Equal({"Temporary Site"}, Names(em.Dao.Sites.LoadSites(SiteGroup.CertificateSites)))

            ' Deleting the site must also remove its buildings, and with them the certificate and
            ' advisory report stored for them.
            em.Dao.Sites.Delete(site.Id)

            Assert.Empty(em.Dao.Buildings.LoadBuildings(site.Id))
            Assert.Null(em.Dao.Certificates.LoadCertificateRecord(certificate.Id))
            Assert.Null(em.Dao.AdvisoryReports.LoadAdvisoryReportRecord(report.Id))
        End Using
    End Sub

    <Fact>
    Public Sub ReadingsOfABuildingsDataSetsAreTakenBetweenTwoDates()
        Using em As New EnergyManagerCopy()
            Dim library As New Building With {.SiteId = 1, .Name = "Library"}
            em.Dao.Buildings.Add(library)
            Dim civic As New Building With {.SiteId = 3, .Name = "Civic Centre"}
            em.Dao.Buildings.Add(civic)

            Dim sets = em.Dao.DataSets.LoadDataSets(library.Id)
            ' The building, added just now, already has Electricity and Gas data sets, in that
            ' order.
            Assert.Equal({"Electricity", "Gas"}, sets.Select(Function(s) s.Utility))
            Dim invoices = em.Dao.DataItems.LoadDataItems(sets(0), DataMode.Invoice, #3/31/2024#, #6/30/2024#)
            Assert.Equal({#4/30/2024#, #5/31/2024#, #6/30/2024#}, invoices.Select(Function(i) i.Date))
            ' Direct mode also returns three items between the same two dates.
            Assert.Equal(3, em.Dao.DataItems.LoadDataItems(sets(0), DataMode.Direct, #3/31/2024#, #6/30/2024#).Count)

            Dim civicSets = em.Dao.DataSets.LoadDataSets(civic.Id)
            ' The factor is converted with CSng and compared with a Single, so the comparison is
            ' made at single precision.
            Assert.Equal(11.2F, CSng(civicSets(1).KWHFactor))
            Dim january = em.Dao.DataItems.LoadDataItems(civicSets(0), DataMode.Profile, #1/1/2025#, #1/31/2025#)
            ' Profile mode returns one row for each of the month's 31 days.
            Assert.Equal(31, january.Count)
            Assert.Equal(742.25, january(0).BaseUnits)
        End Using
    End Sub

    <Fact>
    Public Sub ASavedAssessorIsReadBackAsWritten()
        Using em As New EnergyManagerCopy()
            Dim saved As New SavedAssessor()
            saved.Assessor.Name = "Jo Bloggs"
            saved.Assessor.HasProfessionalIndemnityInsurance = True
            saved.Assessor.PolicyEffectiveDate = #1/1/2025#
            saved.Assessor.PolicyExpiryDate = #12/31/2025#
            ' A fractional limit shows that the stored value is read back without rounding.
            saved.Assessor.PolicyLimit = 1000000.5
            saved.Assessor.Register = Assessors.Register.NorthernIreland
            em.Dao.SavedAssessors.Add(saved)

            Dim loaded = em.Dao.SavedAssessors.LoadSavedAssessors().Single()
            ' Add fills in the Id, and the loaded assessor carries the same one.
            Assert.Equal(saved.Id, loaded.Id)
            Assert.Equal(#12/31/2025#, loaded.Assessor.PolicyExpiryDate)
            Assert.Equal(1000000.5, loaded.Assessor.PolicyLimit)
            Assert.Equal(Assessors.Register.NorthernIreland, loaded.Assessor.Register)
        End Using
    End Sub

    <Fact>
    Public Sub AnOfflineCopyLocksTheIdsItWasMadeWith()
        Using em As New EnergyManagerCopy("BlankDatabase.mdb")
            ' The site is added with its given Id of 7, which the buildings below refer to.
            em.Dao.Sites.Add(New Site With {.Id = 7, .Name = "Ashford Library"}, True)
            Dim locked As New Building With {.SiteId = 7, .Name = "Library"}
            ' This building exists before the offline data is made, so its Id is the locked one.
            em.Dao.Buildings.Add(locked)
            em.Program.AddOfflineTable()
            em.Program.AddOfflineData()
            Dim added As New Building With {.SiteId = 7, .Name = "Store"}
            em.Dao.Buildings.Add(added)

            Dim offline = em.Program.GetOleDbDatabase()
            Assert.True(offline.IsOfflineDatabase)
            Assert.Equal(locked.Id, offline.OfflineData.GetOfflineLockedId("buildings"))
            ' The lookup names the buildings table in lowercase. Assessors, with none stored,
            ' gives 0.
            Assert.Equal(0, offline.OfflineData.GetOfflineLockedId("Assessors"))
            ' Only the building added after the offline data was made counts as an offline
            ' building.
            Assert.Equal({added.Id}, offline.Buildings.LoadOfflineBuildings().Select(Function(b) b.Id))
        End Using
    End Sub

    <Fact>
    Public Sub TheEnergyManagerFolderIsOpenedThroughItsIniFile()
        ' A unique folder name keeps parallel or repeated runs apart.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each name As String In {"EM.ini", "EM.exe", "EM.mdb"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EnergyManager", name), Path.Combine(folder, name))
        Next
        Try
            Dim ini As New IniFile(Path.Combine(folder, "EM.ini"))
            ' The default of "x" shows that "None" was read from the file.
            Assert.Equal("None", ini.GetString("options", "SQL_connection_string", "x"))
            Dim program As New Database(folder)
            Assert.True(program.CheckDatabaseExists(), program.ErrorMessage)
            Assert.True(program.AddRequiredTables(), program.ErrorMessage)
            ' With the tables added, the folder's database lists four sites in the all-sites
            ' group.
            Assert.Equal(4, program.GetOleDbDatabase().Sites.LoadSites(SiteGroup.AllSites).Count)

            ini.Write("options", "database_path", Path.Combine(folder, "elsewhere"))
            Dim moved As New Database(folder)
            ' Once the ini file names another folder, the database is looked for there, and the
            ' error message names that path.
            Assert.False(moved.CheckDatabaseExists())
            Assert.Contains("elsewhere", moved.ErrorMessage)
        Finally
            ' The folder is deleted in Finally, even when an assertion fails.
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub EngineErrorsSurfaceAsOleDbException()
        Dim missing As New Database(Path.Combine(Path.GetTempPath(), "no-such-file.mdb"), DatabaseType.Access)
        Assert.False(missing.CheckDatabaseExists())
        ' A missing file is reported through ErrorMessage rather than by throwing.
        Assert.StartsWith("Could not find file", missing.ErrorMessage)

        Using em As New EnergyManagerCopy()
            Dim connection = em.Program.GetConnection()
            Dim command = connection.CreateCommand()
            ' The column does not exist, so the error comes from the database engine when the
            ' command runs.
            command.CommandText = "SELECT [No_Such_Column] FROM [Contacts]"
            connection.Open()
            ' The engine's error must surface as OleDbException when the reader is opened.
            Assert.Throws(Of OleDbException)(Sub() command.ExecuteReader())
            connection.Close()
        End Using
    End Sub

End Class
