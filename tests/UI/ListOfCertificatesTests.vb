Imports System.IO
Imports System.Xml.Serialization
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.UI

''' <summary>
''' Drives ListOfCertificates on a shown form, backed by a fake database and a central information
''' point DAO read from a file.
''' </summary>
<Collection("Windows Forms")>
Public Class ListOfCertificatesTests

    Private Shared Function NewCertificate(buildingId As Integer, status As CertificateStatus) As CertificateRecord
        Dim text As New StringWriter()
        ' Each record's saved data is a serialized CertificateData built from
        ' StandInCip.OfficeCertificate, so the list can read it back.
        Call New XmlSerializer(GetType(CertificateData)).Serialize(text, StandInCip.OfficeCertificate())
        Return New CertificateRecord() With {.BuildingId = buildingId, .Status = status, .SavedCertificateData = text.ToString()}
    End Function

    ''' <summary>
    ''' Shared by the tests and passed to ResetCertificateList; it reads its data from
    ''' StandInCip.CipFile.
    ''' </summary>
    Private Shared ReadOnly Cip As ICentralInformationPointDAO = New CentralInformationPointXmlDAO(StandInCip.CipFile)

    <Fact>
    Public Sub ShowsTheBuildingsCertificatesWithTheirStatusAndSelectsAnAddedOne()
        Dim building As New Building() With {.Id = 5}
        ' Building 5 has a Submitted and an InProgress certificate. The Completed one belongs to
        ' building 6 and must be left out.
        Dim db = FakeDatabase.Create({}, {NewCertificate(5, CertificateStatus.Submitted), NewCertificate(6, CertificateStatus.Completed), NewCertificate(5, CertificateStatus.InProgress)}, {})
        Dim list As New ListOfCertificates()
        Using host As New GridHost(list)
            list.ResetCertificateList(db, building, Cip)
            ' Column 1 shows the status text, and InProgress is displayed as "In Progress".
            Assert.Equal({"Submitted", "In Progress"}, host.ColumnText(1))

            Dim added As CertificateRecord = NewCertificate(5, CertificateStatus.Completed)
            ' The added certificate becomes the third row at index 2, and also the selected
            ' certificate.
            list.AddToList(added)

            Assert.Same(added, list.SelectedCertificate)
            Assert.Equal(2, host.Table.CurrentCell.RowIndex)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickingARowButNotTheHeaderRaisesCertificateDoubleClicked()
        ' No database is used here; AddToList alone gives the single row that the double-clicks
        ' target.
        Dim list As New ListOfCertificates()
        Using host As New GridHost(list)
            list.AddToList(NewCertificate(5, CertificateStatus.InProgress))
            Dim clicks As Integer = 0
            AddHandler list.CertificateDoubleClicked, Sub(sender, e) clicks += 1

            ' A double-click on the header (-1) must leave the count at 0. A double-click on row 0
            ' raises CertificateDoubleClicked exactly once.
            host.DoubleClick(-1)
            Assert.Equal(0, clicks)
            host.DoubleClick(0)
            Assert.Equal(1, clicks)
        End Using
    End Sub

End Class
