' A user control that edits the previous-certificate section of a certificate: two child controls
' hold the two earlier certificates, and a binding source holds the rest. Assigning Certificate
' rebinds everything through UpdateBindings. Certificate must be set before PerformValidation
' runs, since both read _certificate. PerformValidation stores the asset-only choice, then
' combines the checks from both child controls with the model's own.
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

Public Class PreviousDataEntry
    Inherits System.Windows.Forms.UserControl
    Implements IDataEntry


    Private _certificate As CertificateData
    Public Property Certificate As CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(value As CertificateData)
            _certificate = value
            UpdateBindings()
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' Empty objects give the child controls something to bind to before a certificate is
        ' assigned.
        ucPrevious1.PreviousCertificate = New PreviousCertificateData()
        ucPrevious2.PreviousCertificate = New PreviousCertificateData()
    End Sub

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings
        bsPreviousData.DataSource = _certificate.PreviousData

        ucPrevious1.PreviousCertificate = _certificate.PreviousData.Certificate1
        ucPrevious2.PreviousCertificate = _certificate.PreviousData.Certificate2

        ' Only certificates not yet recorded get a default date, one and two years before the
        ' nominated date.
        If Not _certificate.PreviousData.Certificate1.HasCertificate Then _certificate.PreviousData.Certificate1.NominatedDate = _certificate.NominatedDate.AddYears(-1)
        If Not _certificate.PreviousData.Certificate2.HasCertificate Then _certificate.PreviousData.Certificate2.NominatedDate = _certificate.NominatedDate.AddYears(-2)

        chkAssetOnly.Checked = _certificate.ProduceAssetOnlyCertificate
    End Sub

    Public Function PerformValidation(allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation
        ' Asset-only needs both a valid EPC and the ticked box, so ticking the box without HasEPC
        ' stores False.
        _certificate.ProduceAssetOnlyCertificate = _certificate.PreviousData.HasEPC And chkAssetOnly.Checked

        Dim valid As Boolean
        ' And, unlike AndAlso, evaluates all three, so each validation runs and shows its own
        ' errors.
        valid = ucPrevious1.PerformValidation And ucPrevious2.PerformValidation And (_certificate.PreviousData.Validate)
        ' Refreshes the error provider so the messages from PreviousData.Validate are shown.
        epPreviousDataErrors.UpdateBinding()

        If valid Then
            Return ValidationState.Success
        Else
            Return ValidationState.Failure
        End If
    End Function

    Private Sub chkValidEPC_CheckedChanged(sender As Object, e As EventArgs) Handles chkValidEPC.CheckedChanged
        ' Mono passes the item's change to the controls only during an edit, so HasEPC is written and
        ' the asset rating and asset-only boxes are enabled or disabled here.
        chkValidEPC.DataBindings.Item("Checked").WriteValue()
        ' False re-reads only the values, not the schema, so the bound controls pick up the new
        ' HasEPC.
        bsPreviousData.ResetBindings(False)
    End Sub

End Class
