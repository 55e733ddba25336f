' Provides a data-entry control for the site details of an advisory report. Setting Report rebinds
' the site fields and chooses an address lookup service from the assessor's scheme. The postcode
' is reformatted when the field loses focus, and the internal environment choice is written
' straight to the site. PerformValidation runs the site's own validation and refreshes the error
' display. The check-address button looks up an address by UPRN through the chosen service and
' copies it into the site.
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

Public Class AdvisorySiteDetails
    Implements IReportDataEntry

#Region "Member Variables"
    ''' <summary>
    ''' Assigned through Report, and other members read it without a null check, so Report must be
    ''' set before the control is used.
    ''' </summary>
    Private _report As AdvisoryReportData
    ''' <summary>
    ''' Nothing when the scheme has no service or its service reports itself disabled, and the
    ''' check-address button is shown only when this is set.
    ''' </summary>
    Private _service As IAccreditationSchemeService
#End Region

#Region "Properties"

    Public Property Report() As AdvisoryReportData Implements IReportDataEntry.Report
        Get
            Return _report
        End Get
        Set(ByVal value As AdvisoryReportData)
            _report = value
            UpdateBindings()
        End Set
    End Property

#End Region

#Region "Constructor(s)"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        cmbInternalEnvironment.DataSource = ReportSite.GenerateInternalEnvironmentValues()
        ' Clears the default first-item selection so that no environment is chosen until the user
        ' picks one.
        cmbInternalEnvironment.SelectedIndex = -1
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub txtPostcode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPostcode.Validating
        ' Running on Validating puts the reformatted text in place before the binding writes it to
        ' the site.
        txtPostcode.Text = ReportSite.ReformatPostCode(txtPostcode.Text)
    End Sub

    ''' <summary>
    ''' As in SiteDetails: the choice is written to the site at once, since Mono's binding writes a
    ''' SelectedItem bound OnPropertyChanged neither on change nor on validation.
    ''' </summary>
    Private Sub cmbInternalEnvironment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbInternalEnvironment.SelectedIndexChanged
        cmbInternalEnvironment.DataBindings.Item("SelectedItem").WriteValue()
    End Sub

#End Region

    Public Sub UpdateBindings() Implements IReportDataEntry.UpdateBindings
        bsSite.DataSource = _report.Site
        ' The scheme comes from the assessor number, so a change of assessor needs UpdateBindings
        ' to run again.
        Dim scheme As AccreditationScheme = AccreditationSchemeConverter.SchemeFromAssessorNumber(_report.Assessor.AssessorNumber)
        _service = ServiceManager.GetServiceForScheme(scheme)
        ' A disabled service is treated the same as having no service.
        If (_service IsNot Nothing AndAlso Not _service.CheckIsEnabled()) Then _service = Nothing
        btnCheckAddress.Visible = (_service IsNot Nothing)
    End Sub

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IReportDataEntry.PerformValidation
        Dim isValid As Boolean = _report.Site.Validate()
        ' Refreshes the error provider whether or not validation passed, so the site's current
        ' messages always show.
        epSiteErrors.UpdateBinding()
        If (isValid) Then Return ValidationState.Success
        Return ValidationState.Failure
    End Function

    Private Sub btnCheckAddress_Click(sender As Object, e As EventArgs) Handles btnCheckAddress.Click
        ImportAddressDetailsFromLandmark()
    End Sub
    Private Sub ImportAddressDetailsFromLandmark()
        ' Item returns the site's own error text for "PropertyReferenceNumber". A blank reference
        ' or any non-empty text means the reference failed validation, so no lookup is attempted.
        If (String.IsNullOrWhiteSpace(_report.Site.PropertyReferenceNumber) OrElse Not String.IsNullOrEmpty(CType(_report.Site, System.ComponentModel.IDataErrorInfo).Item("PropertyReferenceNumber"))) Then
            MessageBox.Show("A valid UPRN must be entered.", "Invalid UPRN", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' Stops without a message when no enabled service exists.
        If (_service Is Nothing) Then Return

        Dim address As LandmarkAddress = _service.GetAddressForUPRN(_report.Site.PropertyReferenceNumber, _report.Assessor.Register)
        If (address Is Nothing) Then
            MessageBox.Show("No valid address found for the entered UPRN.", "Address Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' The address lines shift down by one field: Line1 becomes the site name, Line2 to Line4
        ' become Address1 to Address3, and the town goes into Address4.
        With _report.Site
            .Name = address.Line1
            .Address1 = address.Line2
            .Address2 = address.Line3
            .Address3 = address.Line4
            .Address4 = address.Town
            .Postcode = address.PostCode
        End With
        ' The values were set on the site object rather than through the controls, so the binding
        ' source must re-read them; False means the property layout has not changed.
        bsSite.ResetBindings(False)
        MessageBox.Show("Site address successfully updated.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
