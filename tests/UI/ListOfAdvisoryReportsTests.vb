Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.UI

''' <summary>
''' Drives ListOfAdvisoryReports on a shown form, fed by a fake database, and reads what its inner
''' table displays.
''' </summary>
<Collection("Windows Forms")>
Public Class ListOfAdvisoryReportsTests

    Private Shared Function NewReport(buildingId As Integer, status As CertificateStatus, rrn As String) As AdvisoryReportRecord
        Return New AdvisoryReportRecord() With {.BuildingId = buildingId, .Status = status, .ReportReferenceNumber = rrn}
    End Function

    <Fact>
    Public Sub ShowsTheBuildingsReportsWithTheirStatusAndSelectsAnAddedOne()
        ' Building 3 has reports A and C. Report B belongs to building 4 and must be filtered out,
        ' which leaves two rows in source order.
        Dim db = FakeDatabase.Create({}, {}, {NewReport(3, CertificateStatus.Completed, "A"), NewReport(4, CertificateStatus.Submitted, "B"), NewReport(3, CertificateStatus.Submitted, "C")})
        Dim list As New ListOfAdvisoryReports()
        Using host As New GridHost(list)
            list.ResetAdvisoryReportList(db, New Building() With {.Id = 3})
            ' Column 1 shows the status text and column 2 the reference number.
            Assert.Equal({"Completed", "Submitted"}, host.ColumnText(1))
            Assert.Equal({"A", "C"}, host.ColumnText(2))

            Dim added As AdvisoryReportRecord = NewReport(3, CertificateStatus.InProgress, "D")
            ' Adding D makes a third row. The list must select it, so the current cell moves to
            ' row index 2.
            list.AddToList(added)

            Assert.Same(added, list.SelectedAdvisoryReport)
            Assert.Equal(2, host.Table.CurrentCell.RowIndex)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickingARowButNotTheHeaderRaisesAdvisoryReportDoubleClicked()
        ' No database is used here; AddToList alone supplies the single row.
        Dim list As New ListOfAdvisoryReports()
        Using host As New GridHost(list)
            list.AddToList(NewReport(3, CertificateStatus.InProgress, "A"))
            Dim clicks As Integer = 0
            AddHandler list.AdvisoryReportDoubleClicked, Sub(sender, e) clicks += 1

            ' Row -1 aims the double-click at the column header, which must not raise the event.
            ' Row 0 is the only data row and raises it once.
            host.DoubleClick(-1)
            Assert.Equal(0, clicks)
            host.DoubleClick(0)
            Assert.Equal(1, clicks)
        End Using
    End Sub

End Class
