Imports System.Reflection
Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

''' <summary>
''' The advisory report entry form on a private copy of the stand-in database, driven through its own
''' buttons and question controls as a user drives it.
''' </summary>
Friend Class ReportEntry
    Implements IDisposable

    Public ReadOnly Property Database As New EnergyManagerCopy()
    Public ReadOnly Property Building As New Building With {.SiteId = 1, .Name = "Main block"}
    Public Property Form As AdvisoryReportEntryForm

    ''' <summary>Where the program keeps the database it opened from its settings.</summary>
    Private Shared ReadOnly DefaultDatabase As FieldInfo = GetType(Database).GetField("_defaultDatabase", BindingFlags.NonPublic Or BindingFlags.Static)

    Public Sub New()
        ProgramSettings.UseStandInCip()
        DefaultDatabase.SetValue(Nothing, Database.Program)
        Database.Dao.Buildings.Add(Building)
    End Sub

    ''' <summary>A report of the building, filled in as a finished one is, not yet stored.</summary>
    Public Function CompletedReport() As AdvisoryReportRecord
        Dim data As New AdvisoryReportData()
        With data.Assessor
            .Name = "Ann Assessor" : .Employer = "Assess Ltd" : .Address1 = "1 High Street, Leeds" : .AccreditingBody = "Stroma Certification Ltd"
            .AssessorNumber = "STRO000123" : .DisclosureReason = Assessors.RelatedDisclosureType.NotRelatedToOccupier
            .PolicyEffectiveDate = #1/1/2026# : .PolicyExpiryDate = #12/31/2026#
        End With
        With data.Site
            .Name = "Ashford Library" : .Address1 = "12 Mill Lane" : .Address4 = "London" : .Postcode = "SW1A 1AA"
            .Occupier = "Ashford Council" : .InternalEnvironment = "Heating and Natural Ventilation" : .PropertyReferenceNumber = "UPRN-000000000123"
        End With
        With data.SummaryData
            .FloorArea = 1000 : .BuildingDescription = "Two storey library." : .BenchmarkTypes = "Public buildings with light usage"
            .Fuel1 = "Natural Gas" : .Consumption1 = 150000 : .Fuel2 = "Electricity" : .Consumption2 = 80000
            .Renewables = "PV: 1200 kWh Electricity" : .Seperables = ""
        End With
        data.InspectionDate = #3/2/2026#
        For Each answers In {"0001-002", "0002-001", "0003-002", "0004-001/yes 0004-002/no 0004-003/dontknow", "0005-003", "0006-001 0006-003",
                             "0009-003", "0010-003", "0011-001", "0012-002", "0013-002 0013-004", "0014-001"}
            Dim response As New QuestionResponse() With {.QuestionReference = answers.Substring(0, 4)}
            For Each answer In answers.Split(" "c)
                response.SelectedAnswers.Add(answer)
            Next
            data.Questions.Add(response)
        Next
        data.ShortTermRecommendations.Add(New Recommendation() With {.Reference = "R-S01", .Text = "Fit optimum start and stop control to the heating.", .PaybackYears = 2, .CarbonImpact = CarbonImpact.Medium})
        data.LongTermRecommendations.Add(New Recommendation() With {.Reference = "R-L01", .Text = "Replace the boilers with high efficiency condensing boilers.", .PaybackYears = 9, .CarbonImpact = CarbonImpact.High})
        data.OtherRecommendations.Add(New Recommendation() With {.Text = "Train the caretaker in the heating controls.", .CarbonImpact = CarbonImpact.Low})
        Dim record As New AdvisoryReportRecord() With {.BuildingId = Building.Id, .Status = CertificateStatus.InProgress}
        record.SaveAdvisoryReport(data)
        Return record
    End Function

    ''' <summary>Opens the report as Edit and a double-click do, and shows the form.</summary>
    Public Sub Edit(record As AdvisoryReportRecord)
        Form = New AdvisoryReportEntryForm()
        Form.EditExistingReport(record)
        Form.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Saves the entry form opened as a dialog, and closes it as its user does.</summary>
    Public Sub SaveAndClose(dialog As Form)
        Form = DirectCast(dialog, AdvisoryReportEntryForm)
        Click("btnSave")
        dialog.Close()
    End Sub

    Public Function Find(Of T As Control)(name As String) As T
        Return DirectCast(Form.Controls.Find(name, True).Single(), T)
    End Function

    Public Sub Click(button As String)
        Find(Of Button)(button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The screen now shown.</summary>
    Public Function Screen() As Control
        Return Find(Of Panel)("pnlDataEntry").Controls(0)
    End Function

    ''' <summary>Clicks Next until the screen shown is a T that matches.</summary>
    Public Function Reach(Of T As Control)(Optional match As Func(Of T, Boolean) = Nothing) As T
        For i As Integer = 0 To 30
            Dim shown As T = TryCast(Screen(), T)
            If shown IsNot Nothing AndAlso (match Is Nothing OrElse match(shown)) Then Return shown
            Click("btnNext")
        Next
        Throw New InvalidOperationException("Screen not reached: " & GetType(T).Name)
    End Function

    ''' <summary>The question section screen of this name.</summary>
    Public Function Section(name As String) As AdvisoryReportEntry
        Return Reach(Of AdvisoryReportEntry)(Function(s) s.Section.Name = name)
    End Function

    Public Function NavItem(caption As String) As DevExpress.XtraNavBar.NavBarItem
        Return Find(Of DevExpress.XtraNavBar.NavBarControl)("nbProgress").Groups(0).ItemLinks.Cast(Of DevExpress.XtraNavBar.NavBarItemLink)().Single(Function(l) l.Item.Caption = caption).Item
    End Function

    ''' <summary>Clicks the nav bar item of this caption.</summary>
    Public Sub Navigate(caption As String)
        GetType(DevExpress.XtraNavBar.NavBarItem).GetMethod("PerformClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(NavItem(caption), Nothing)
        Application.DoEvents()
    End Sub

    ''' <summary>The question control of this reference on the screen shown.</summary>
    Public Function Question(Of T As Control)(reference As String) As T
        Return Screen().Controls.Find("fpBody", True).Single().Controls.OfType(Of T)().Single(Function(q) CType(q, IQuestion).Question.Reference = reference)
    End Function

    ''' <summary>The report as now stored in the database for the building.</summary>
    Public Function Stored() As AdvisoryReportRecord
        Return Database.Dao.AdvisoryReports.LoadAdvisoryReportRecords(Building.Id).Single()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        DefaultDatabase.SetValue(Nothing, Nothing)
        Database.Dispose()
    End Sub

End Class

''' <summary>The site list window: the stand-in database's first site chosen.</summary>
Friend Class SiteChoice
    Implements ISiteSelector

    Public Event SelectedSiteChanged As EventHandler Implements ISiteSelector.SelectedSiteChanged
    Public ReadOnly Property SelectedSite As EnergyManager.Site Implements ISiteSelector.SelectedSite

    Public Sub New(entry As ReportEntry)
        SelectedSite = entry.Database.Dao.Sites.LoadSites(EnergyManager.SiteGroup.AllSites).Single(Function(s) s.Id = entry.Building.SiteId)
    End Sub

End Class
