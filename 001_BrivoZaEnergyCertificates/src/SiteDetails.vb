' Binds a certificate's site, initial data and heating fuel record to this data entry page, and
' validates them. Setting Certificate stores the object and calls UpdateBindings. UpdateBindings
' points the binding sources at the certificate, creates a heating fuel record when none exists,
' and picks an address lookup service from the assessor number. The combo box handlers push each
' selection straight into the bound object, and the environment and HVAC handlers then enable or
' clear the free-text other field. PerformValidation validates the data, refreshes the error
' providers and may show a warnings dialog that can cancel the move.
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.DataAccess

Public Class SiteDetails
    Implements IDataEntry

#Region "Private Fields"
    ''' <summary>
    ''' Set only through Certificate; the handlers that check it for Nothing can fire while the
    ''' constructor fills the combo boxes, before any certificate is assigned.
    ''' </summary>
    Private _certificate As CertificateData
    ''' <summary>
    ''' Holds Nothing when no service exists for the scheme or it reports itself disabled, which
    ''' hides the address button and makes the lookup do nothing.
    ''' </summary>
    Private _service As IAccreditationSchemeService

#End Region

#Region "Public Properties"
    Public Property Certificate As CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get
        Set(ByVal value As CertificateData)
            _certificate = value
            ' Rebinding here means that assigning a new certificate refreshes every bound control.
            UpdateBindings()
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.  
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'Populate internal environment
        Me.cmbInternalEnvironment.DataSource = ReportSite.GenerateInternalEnvironmentValues()
        ' Setting -1 clears the automatic first-item selection, so nothing shows until the data
        ' bindings supply a value.
        Me.cmbInternalEnvironment.SelectedIndex = -1

        'Populate hvac list
        Me.cmbHVAC.DataSource = CertificateSite.GenerateHVACValues(cmbInternalEnvironment.Text)
        Me.cmbHVAC.SelectedIndex = -1

        Dim cip As ICentralInformationPointDAO = New CentralInformationPointXmlDAO(My.Settings.CIPDatabase)

        'Populate heating fuel data source
        Me.cmbHeatingFuel.DataSource = cip.LoadFuelNames(True)
        Me.cmbHeatingFuel.SelectedIndex = -1

        'Populate assessment period data source
        Me.cmbAssessmentPeriod.DisplayMember = "DisplayText"
        Me.cmbAssessmentPeriod.ValueMember = "Value"
        ' DisplayMember and ValueMember are set before DataSource, so the first fill already shows
        ' DisplayText and binds Value.
        Me.cmbAssessmentPeriod.DataSource = ComboBoxItem.GetEnumMembers(GetType(PeriodAlignment))

        'Populate reason source
        Me.cmbReason.DisplayMember = "DisplayText"
        Me.cmbReason.ValueMember = "Value"
        Me.cmbReason.DataSource = ComboBoxItem.GetEnumMembers(GetType(CreatedReason))
        ' A new certificate's reason, None, is not in the list. Mono writes the empty selection back,
        ' and as None rather than DBNull it can be stored.
        Me.cmbReason.DataBindings.Item("SelectedValue").DataSourceNullValue = CreatedReason.None

    End Sub
#End Region

#Region "Private Methods"

    Private Sub cmbHVAC_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbHVAC.SelectedIndexChanged
        If _certificate Is Nothing Then Exit Sub
        ' WriteValue pushes the selection into the bound object at once, so
        ' RefreshIntervalOtherEnabled reads current data rather than waiting for validation.
        cmbHVAC.DataBindings.Item("SelectedItem").WriteValue()
        RefreshIntervalOtherEnabled()
    End Sub

    Private Sub cmbInternalEnvironment_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbInternalEnvironment.SelectedIndexChanged
        If _certificate Is Nothing Then Exit Sub
        cmbInternalEnvironment.DataBindings.Item("SelectedItem").WriteValue()
        RefreshIntervalOtherEnabled()
    End Sub

    Private Sub RefreshIntervalOtherEnabled()

        ' The field is enabled if either combo shows Other; for example, environment Other with
        ' any HVAC value gives True.
        Dim e As Boolean = (cmbInternalEnvironment.Text = "Other") Or (cmbHVAC.Text = "Other")
        lblInternalOther.Enabled = e
        txtInternalOther.Enabled = e

        ' When neither combo shows Other, both the stored text and the box are cleared, so no
        ' stale text stays with the certificate.
        If Not e Then
            _certificate.Site.InternalEnvironmentOther = String.Empty
            txtInternalOther.Text = ""
        End If

    End Sub

    Private Sub txtPostcode_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtPostcode.Validating
        txtPostcode.Text = ReportSite.ReformatPostCode(txtPostcode.Text)
    End Sub

    Private Sub dtpHeatingFuelEndDate_Validated(sender As Object, e As EventArgs) Handles dtpHeatingFuelEndDate.Validated
        Me.UpdateWarnings()
    End Sub

    Private Sub dtpHeatingFuelStartDate_Validated(sender As Object, e As EventArgs) Handles dtpHeatingFuelStartDate.Validated
        Me.UpdateWarnings()
    End Sub

    Private Sub UpdateWarnings()
        ' Warnings are looked up by key; an empty message clears the icon on the end date.
        If Not String.IsNullOrEmpty(_certificate.HeatingFuel.Warnings("PeriodEnd")) Then
            Me.epHeatingFuelWarnings.SetError(Me.dtpHeatingFuelEndDate, _certificate.HeatingFuel.Warnings("PeriodEnd"))
        Else
            Me.epHeatingFuelWarnings.SetError(Me.dtpHeatingFuelEndDate, "")
        End If
        Me.epHeatingFuelWarnings.SetError(Me.dtpHeatingFuelStartDate, _certificate.HeatingFuel.Warnings("PeriodStart"))

    End Sub
#End Region

#Region "Public Methods"
    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings
        bsSite.DataSource = _certificate.Site
        bsInitialData.DataSource = _certificate

        If _certificate.HeatingFuel Is Nothing Then
            ' When HeatingFuel is Nothing, a new FuelData flagged as heating is added to
            ' Consumptions, and HeatingFuel is then read again for the binding source.
            Dim fuel As New FuelData(_certificate)
            fuel.IsHeating = True
            _certificate.Consumptions.Add(fuel)
        End If

        bsHeatingFuel.DataSource = _certificate.HeatingFuel

        ' The scheme comes from the assessor number, and a service that fails CheckIsEnabled is
        ' dropped.
        Dim scheme As AccreditationScheme = AccreditationSchemeConverter.SchemeFromAssessorNumber(_certificate.Assessor.AssessorNumber)
        _service = ServiceManager.GetServiceForScheme(scheme)

        If Not _service Is Nothing AndAlso Not _service.CheckIsEnabled() Then
            _service = Nothing
        End If

        btnCheckAddress.Visible = (Not _service Is Nothing)

        ' Only version 3 or later shows the reason; a version 2 certificate hides both the combo
        ' and its label.
        Dim v3 As Boolean = _certificate.Version >= 3

        cmbReason.Visible = v3
        lblReason.Visible = v3
    End Sub

    Public Function PerformValidation(allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation
        ' And is used rather than AndAlso, so both Validate calls run and every field error is
        ' produced even when the site already fails.
        Dim valid As Boolean = _certificate.Site.Validate() And _certificate.Validate()

        ' Degree days and the heating fuel are updated before the error providers refresh, even
        ' when validation has failed.
        _certificate.DegreeDays.Update()
        _certificate.HeatingFuel.Validate()

        ' force error providers to refresh

        epSiteErrors.UpdateBinding()
        epInitialDataErrors.UpdateBinding()
        epHeatingFuelErrors.UpdateBinding()

        ' Errors block the move outright; the warnings below only downgrade the result.
        If Not valid Then Return ValidationState.Failure

        Dim fuel As FuelData = _certificate.HeatingFuel
        fuel.Validate()

        ' Each warning kind is made up of a period check and a synchronisation check; either
        ' non-empty message sets the flag.
        Dim criticalWarning As Boolean = Not String.IsNullOrEmpty(fuel.Warnings("CriticalPeriod")) Or Not String.IsNullOrEmpty(fuel.Warnings("CriticalSynchronisation"))
        Dim nonCriticalWarning As Boolean = Not String.IsNullOrEmpty(fuel.Warnings("NonCriticalPeriod")) Or Not String.IsNullOrEmpty(fuel.Warnings("NonCriticalSynchronisation"))

        ' Without the dialog, either warning kind returns Warning and no warnings return Success.
        Dim showWarningsDialog As Boolean = allowDialogs And (criticalWarning Or nonCriticalWarning)

        If Not showWarningsDialog Then
            If criticalWarning Then
                Return ValidationState.Warning
            ElseIf nonCriticalWarning Then
                Return ValidationState.Warning
            Else
                Return ValidationState.Success
            End If
        Else
            Using cwf As New DataQualityWarnings
            ' Default certificates are allowed in the dialog only for versions below 4.
            cwf.AllowDefaultCertificates = _certificate.Version < 4
            cwf.FuelCollection = _certificate.Consumptions
            cwf.ShowNonCriticalErrors = True

            ' Only a No answer sets cancelMove; every other answer still returns Warning.
            If cwf.ShowDialog = Windows.Forms.DialogResult.No Then
                cancelMove = True
            End If
            End Using
            Return ValidationState.Warning
        End If
    End Function

#End Region

#Region "Event Handlers"
    Private Sub cmbHeatingFuel_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbHeatingFuel.SelectedIndexChanged
        ' Writes the chosen fuel name to the heating fuel record at once.
        cmbHeatingFuel.DataBindings.Item("SelectedItem").WriteValue()
    End Sub

    Private Sub btnCheckAddress_Click(sender As System.Object, e As System.EventArgs) Handles btnCheckAddress.Click
        ImportAddressDetailsFromLandmark()
    End Sub

    Private Sub ImportAddressDetailsFromLandmark()
        ' A blank property reference number, or a non-empty IDataErrorInfo message for it, means
        ' the reference is invalid, so no lookup is made.
        If String.IsNullOrWhiteSpace(_certificate.Site.PropertyReferenceNumber) OrElse Not String.IsNullOrEmpty(CType(_certificate.Site, System.ComponentModel.IDataErrorInfo).Item("PropertyReferenceNumber")) Then
            MessageBox.Show("A valid UPRN must be entered.", "Invalid UPRN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' With no enabled service the button is hidden, so this returns silently.
            If _service Is Nothing Then
                Return
            End If

            ' The assessor's register is passed with the reference for the lookup.
            Dim address As LandmarkAddress = _service.GetAddressForUPRN(_certificate.Site.PropertyReferenceNumber, _certificate.Assessor.Register)

            If address Is Nothing Then
                MessageBox.Show("No valid address found for the entered UPRN.", "Address Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' The lookup lines shift down one field: Line1 becomes the site name, Line2 to
                ' Line4 become Address1 to Address3, and Town goes to Address4.
                With _certificate.Site
                    .Name = address.Line1
                    .Address1 = address.Line2
                    .Address2 = address.Line3
                    .Address3 = address.Line4
                    .Address4 = address.Town
                    .Postcode = address.PostCode
                End With
                ' ResetBindings is needed because the site was changed directly rather than
                ' through the controls, so the controls must reread their values.
                bsSite.ResetBindings(False)

                MessageBox.Show("Site address successfully updated.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        End If
    End Sub
#End Region

End Class
