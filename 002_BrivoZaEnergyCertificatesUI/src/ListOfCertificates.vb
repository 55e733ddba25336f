' A user control that lists a building's certificate records through a binding source.
' ResetCertificateList loads either every record or only submitted ones, depending on
' OnlyShowSubmitted. It then refreshes each record's expiry date through the CIP DAO, rebinds the
' list and restores the earlier selection by id. SelectedCertificate follows the binding source's
' current row, and double-clicks on grid rows raise CertificateDoubleClicked.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess

Public Class ListOfCertificates

    Public Event CertificateDoubleClicked(sender As Object, e As EventArgs)

    Public ReadOnly Property SelectedCertificate() As CertificateRecord
        Get
            Return DirectCast(bsCertificateRecords.Current, CertificateRecord)
        End Get
    End Property

    Public ReadOnly Property HasCertificates As Boolean
        Get
            Return (bsCertificateRecords.Count > 0)
        End Get
    End Property

    Public Property OnlyShowSubmitted As Boolean

    Private Sub ListOfCertificates_Load(sender As Object, e As EventArgs) Handles Me.Load
        ConfigureStatusImages()
    End Sub

    Private Sub ConfigureStatusImages()
        editImages.Items.Clear()
        ' The second argument is the status value matched against the bound column and the third
        ' is the image index, so In Progress shows image 1, Completed image 0 and Submitted image
        ' 2.
        editImages.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("In Progress", CertificateStatus.InProgress, 1))
        editImages.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Completed", CertificateStatus.Completed, 0))
        editImages.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Submitted", CertificateStatus.Submitted, 2))
    End Sub

    Public Sub ResetCertificateList(database As IDatabase, building As Building, cipDao As ICentralInformationPointDAO)

        Dim buildingId As Integer = 0
        ' A missing building is passed on as id 0.
        If building IsNot Nothing Then buildingId = building.Id

        ResetCertificateList(database, buildingId, cipDao)
    End Sub

    Public Sub ResetCertificateList(database As IDatabase, buildingId As Integer, cipDao As ICentralInformationPointDAO)
        ' The id is captured before rebinding because replacing the data source resets the current
        ' row; 0 stands for no selection.
        Dim selectedCertId As Integer = GetSelectedCertificateId()
        Dim certs As BindingList(Of CertificateRecord)
        If _onlyShowSubmitted Then
            certs = database.Certificates.LoadSubmittedCertificateRecords(buildingId)
        Else
            certs = database.Certificates.LoadCertificateRecords(buildingId)
        End If

        For Each c As CertificateRecord In certs
            ' Expiry dates are refreshed before binding, so the grid shows updated values from the
            ' start.
            c.RefreshExpiryDate(cipDao)
        Next
        bsCertificateRecords.Clear()
        bsCertificateRecords.DataSource = certs

        ' If the old id is absent from the new list, the position stays where the rebind left it.
        SelectCertificateById(selectedCertId)
    End Sub

    Private Function GetSelectedCertificateId() As Integer
        If SelectedCertificate Is Nothing Then
            Return 0
        Else
            Return SelectedCertificate.Id
        End If
    End Function

    ''' <summary>
    ''' The first record with a matching id becomes current; an unknown id leaves the position
    ''' unchanged.
    ''' </summary>
    Public Sub SelectCertificateById(id As Integer)
        For i As Integer = 0 To bsCertificateRecords.Count - 1
            Dim c As CertificateRecord = CType(bsCertificateRecords(i), CertificateRecord)
            If c.Id = id Then
                bsCertificateRecords.Position = i
                Exit For
            End If
        Next
    End Sub

    Public Sub AddToList(cert As CertificateRecord)
        bsCertificateRecords.Add(cert)
        ' Making the new record current means SelectedCertificate returns it straight away.
        bsCertificateRecords.MoveLast()
    End Sub

    Public Function GetExistingCompletedCertificate() As CertificateRecord
        ' MaxValue puts no upper limit on the nominated date.
        Return GetExistingCompletedCertificate(DateTime.MaxValue)
    End Function

    Public Function GetExistingCompletedCertificate(maxAllowedDate As Date) As CertificateRecord
        Dim bestDate As DateTime = DateTime.MinValue
        Dim bestCert As CertificateRecord = Nothing

        For Each cert As CertificateRecord In bsCertificateRecords
            ' The strict comparison keeps the earliest-listed record on ties; with submitted
            ' records nominated in March and June and a limit in May, the March record is
            ' returned, and Nothing if none qualifies.
            If cert.Status = CertificateStatus.Submitted _
                And cert.NominatedDate > bestDate _
                And maxAllowedDate >= cert.NominatedDate Then

                bestDate = cert.NominatedDate
                bestCert = cert
            End If
        Next

        Return bestCert
    End Function

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        'Ensure only row double-clicks are detected, not column headers
        Dim pos As Point = gcCertificates.PointToClient(MousePosition)
        Dim iHit As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvMain.CalcHitInfo(pos)

        If iHit.InRow Then RaiseEvent CertificateDoubleClicked(Me, EventArgs.Empty)
    End Sub

End Class
