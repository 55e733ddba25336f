Public Class SelectOtherRecommendations
    Implements IReportDataEntry


    Private _report As BusinessObjects.AdvisoryReports.AdvisoryReportData
    ''' <summary>
    ''' Setting the report does not rebind the grid; UpdateBindings must be called afterwards.
    ''' </summary>
    Public Property Report As BusinessObjects.AdvisoryReports.AdvisoryReportData Implements IReportDataEntry.Report
        Get
            Return _report
        End Get
        Set(value As BusinessObjects.AdvisoryReports.AdvisoryReportData)
            _report = value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing until the control sits on a form, so the caller must call it again once hosted.
    ''' Report must be set by then.
    ''' </summary>
    Public Sub UpdateBindings() Implements IReportDataEntry.UpdateBindings

        ' Only continue if we have a parent (indicates that we've been initialized)
        If Me.ParentForm Is Nothing Then Exit Sub

        ' Set data for other recommendations
        bsRecommendations.DataSource = _report.OtherRecommendations

    End Sub

    Public Function PerformValidation(allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IReportDataEntry.PerformValidation

    End Function

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        ' Has the user reached the maximum?
        If bsRecommendations.Count >= GetMaximumRecordCount() Then

            MessageBox.Show(String.Format("A maximum of {0} may be included for this payback category.", GetMaximumRecordCount()), "Unable to add", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            ' Add a new recommendation
            Dim newRec As New BusinessObjects.AdvisoryReports.Recommendation
            bsRecommendations.Add(newRec)

            ' Move to the new record
            bsRecommendations.MoveLast()

        End If

    End Sub

    ''' <summary>
    ''' The Add button refuses once the count reaches this value, so the list holds at most 10 rows.
    ''' </summary>
    Private Function GetMaximumRecordCount() As Integer

        ' Table allows a maximum of 10 records
        Return 10

    End Function

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click

        ' Remove the currently selected recommendation
        If bsRecommendations.Current Is Nothing Then Exit Sub
        Dim recommendation As BusinessObjects.AdvisoryReports.Recommendation
        recommendation = DirectCast(bsRecommendations.Current, BusinessObjects.AdvisoryReports.Recommendation)
        ' Current is Nothing when the list is empty, which the check above covers.
        bsRecommendations.Remove(recommendation)

    End Sub

End Class
