Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess

''' <summary>
''' Shows a building's advisory reports through bsAdvisoryReportRecords; callers fill it with
''' ResetAdvisoryReportList and read SelectedAdvisoryReport after AdvisoryReportDoubleClicked.
''' </summary>
Public Class ListOfAdvisoryReports

    Public Event AdvisoryReportDoubleClicked(sender As Object, e As EventArgs)

    Public ReadOnly Property SelectedAdvisoryReport() As AdvisoryReportRecord
        Get
            ' Current is Nothing on an empty list, so this then returns Nothing.
            Return DirectCast(bsAdvisoryReportRecords.Current, AdvisoryReportRecord)
        End Get
    End Property

    Private Sub ListOfAdvisoryReports_Load(sender As Object, e As EventArgs) Handles Me.Load
        editImages.Items.Clear()
        ' The third argument is the image index: Completed shows image 0, In Progress 1 and
        ' Submitted 2.
        editImages.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("In Progress", CertificateStatus.InProgress, 1))
        editImages.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Completed", CertificateStatus.Completed, 0))
        editImages.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Submitted", CertificateStatus.Submitted, 2))
    End Sub

    ''' <summary>
    ''' With no building the list loads the reports of building id 0, which is none.
    ''' </summary>
    Public Sub ResetAdvisoryReportList(database As IDatabase, building As Building)
        Dim buildingId As Integer = 0
        If building IsNot Nothing Then buildingId = building.Id

        ' Replacing the DataSource drops the previous building's records and moves Current to the
        ' first loaded record, if any.
        bsAdvisoryReportRecords.DataSource = database.AdvisoryReports.LoadAdvisoryReportRecords(buildingId)
    End Sub

    Public Sub AddToList(report As AdvisoryReportRecord)
        bsAdvisoryReportRecords.Add(report)
        ' Select the newly added row.
        bsAdvisoryReportRecords.MoveLast()
    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        'Ensure only row double-clicks are detected, not column headers
        Dim pos As Point = gcReports.PointToClient(MousePosition)
        ' MousePosition is in screen coordinates; PointToClient turns it into the grid control's
        ' own, the frame CalcHitInfo takes.
        If gvMain.CalcHitInfo(pos).InRow Then RaiseEvent AdvisoryReportDoubleClicked(Me, EventArgs.Empty)
    End Sub

End Class
