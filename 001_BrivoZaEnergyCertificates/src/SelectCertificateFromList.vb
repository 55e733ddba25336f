Imports BrivoZa.EnergyCertificates.DataAccess

''' <summary>
''' Lists the submitted certificates available in the building and allows the user to select one.
''' </summary>
''' <remarks></remarks>
Public Class SelectCertificateFromList

    ''' <summary>
    ''' Stays 0 if never set, and the list is then loaded with building id 0.
    ''' </summary>
    Private _buildingId As Integer

    ''' <summary>
    ''' Gets or sets the id of the building to use to list the certificates.
    ''' </summary>
    ''' <value>The id of the building.</value>
    ''' <returns>The id of the building.</returns>
    ''' <remarks></remarks>
    Public Property BuildingId() As Integer
        Get
            Return Me._buildingId
        End Get
        Set(ByVal value As Integer)
            Me._buildingId = value
        End Set
    End Property

    ''' <summary>
    ''' Initializes this instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Set again now that the caption has its text, as in SelectConsumptions.
        Me.ClientSize = Me.ClientSize

    End Sub

    ''' <summary>
    ''' Shows the data in the dialog.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectCertificateFromList_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ucListOfCertificates.OnlyShowSubmitted = True
        ' The list is loaded on Shown rather than in the constructor, so BuildingId must be set
        ' after construction and before the dialog is shown. Changing it later does not reload the
        ' list.
        ucListOfCertificates.ResetCertificateList(Database.DefaultDatabase.GetOleDbDatabase(), Me._buildingId, New CentralInformationPointXmlDAO(My.Settings.CIPDatabase))
    End Sub

    ''' <summary>
    ''' Gets the selected certificate.
    ''' </summary>
    ''' <value>A Certificate object, representing the selected certificate.</value>
    ''' <returns>A Certificate object, representing the selected certificate.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedCertificate() As BusinessObjects.CertificateRecord
        Get
            Return Me.ucListOfCertificates.SelectedCertificate
        End Get
    End Property

    ''' <summary>
    ''' Handles the Click event of the btnImport control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    ''' <remarks></remarks>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim importManager As New ImportManager
        ' The import uses the same building id as the listing.
        importManager.PerformImport(Database.DefaultDatabase.GetOleDbDatabase(), Me._buildingId, ucListOfCertificates)
    End Sub

    Private Sub ucListOfCertificates_CertificateDoubleClicked(sender As Object, e As EventArgs) Handles ucListOfCertificates.CertificateDoubleClicked
        ' Setting DialogResult on a form opened with ShowDialog closes it, so a double-click ends
        ' the dialog the same way as the Ok button.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
