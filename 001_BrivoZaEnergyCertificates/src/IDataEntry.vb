''' <summary>
''' Contracts for data-entry views: certificate and advisory-report editors validate and refresh
''' their bindings, question controls collect answers, restore saved ones and raise selection
''' events, and a site selector exposes its current site with a change event; ValidationState ranks
''' outcomes as Success, Warning or Failure.
''' </summary>
Public Interface IDataEntry
    Property Certificate() As BusinessObjects.DECs.CertificateData

    ''' <summary>
    ''' cancelMove is ByRef, so the implementation can set it for the caller to read back alongside
    ''' the returned state.
    ''' </summary>
    Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState

    Sub UpdateBindings()
End Interface
Public Interface IQuestion

    Property Question As BusinessObjects.CentralInformationPoint.CIPQuestion

    Function GetAnswers() As BusinessObjects.AdvisoryReports.QuestionResponse

    Sub PopulateSavedAnswers(ByVal answers As System.ComponentModel.BindingList(Of BusinessObjects.AdvisoryReports.QuestionResponse))

    Event SectionSelectionChanged As System.EventHandler
    Event QuestionSelectionChanged As System.EventHandler
End Interface
Public Interface IReportDataEntry

    Property Report() As BusinessObjects.AdvisoryReports.AdvisoryReportData

    Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState

    Sub UpdateBindings()
End Interface
Public Interface ISiteSelector
    ReadOnly Property SelectedSite As BusinessObjects.EnergyManager.Site

    Event SelectedSiteChanged As System.EventHandler
End Interface
Public Enum ValidationState
    Success
    Warning
    Failure
End Enum
