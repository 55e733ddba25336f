Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

Public Class SummaryInformationEntry
    Inherits System.Windows.Forms.UserControl
    Implements IReportDataEntry

    Private _report As AdvisoryReportData
    Public Property Report() As AdvisoryReportData Implements IReportDataEntry.Report
        Get
            Return _report
        End Get

        Set(ByVal Value As AdvisoryReportData)
            _report = Value
        End Set
    End Property

    Public Function PerformValidation(ByVal allowDialogs As Boolean, _
                                      ByRef cancelMove As Boolean) As ValidationState Implements IReportDataEntry.PerformValidation

        _report.InspectionDate = dtpInspectionDate.Value

    End Function

    Public Sub UpdateBindings() Implements IReportDataEntry.UpdateBindings
        ' Report must be set first. The date picker is unbound, so its value is copied here and
        ' back in PerformValidation.
        bsSummary.DataSource = _report.SummaryData
        dtpInspectionDate.Value = _report.InspectionDate
    End Sub

    ''' <summary>
    ''' The chosen fuel is written to the report at once: Mono's binding writes a drop-down list's
    ''' Text neither on change nor on validation.
    ''' </summary>
    Private Sub cmbFuel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFuel1.SelectedIndexChanged, cmbFuel2.SelectedIndexChanged, cmbFuel3.SelectedIndexChanged
        DirectCast(sender, ComboBox).DataBindings("Text").WriteValue()
    End Sub

    Private Shared Function GetFuels() As List(Of String)
        Dim dao As DataAccess.ICentralInformationPointDAO = New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase)
        Dim fuels As New List(Of String)
        fuels.AddRange(dao.LoadFuelNames(False))
        ' The constructor selects index 0, so the placeholder must stay first.
        fuels.Insert(0, "Not Used")
        Return fuels
    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cmbFuel1.DataSource = GetFuels()
        ' Each box gets its own list, because boxes sharing one list share one currency manager,
        ' so choosing a fuel in one would change the others.
        cmbFuel2.DataSource = GetFuels()
        cmbFuel3.DataSource = GetFuels()

        cmbFuel1.SelectedIndex = 0
        cmbFuel2.SelectedIndex = 0
        cmbFuel3.SelectedIndex = 0

    End Sub

End Class
