' A user control edits a previous-certificate record shown through the binding source
' bsPreviousCertificate1. Three buttons fill that record: one from a stored certificate chosen for
' the parent form's building, one from a DEC summary XML file, and one that resets it. Each
' handler writes into the shared _previousCertificate object and then calls ResetBindings so the
' bound controls show the new values. Assigning PreviousCertificate swaps that object and rebinds
' the source, so later button clicks edit the caller's instance.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports ORGen

Public Class PreviousCertificateControl

#Region "Properties"

    Private _previousCertificate As PreviousCertificateData
    <Browsable(False)> _
    Public Property PreviousCertificate() As PreviousCertificateData
        Get
            Return _previousCertificate
        End Get
        Set(ByVal value As PreviousCertificateData)
            _previousCertificate = value
            ' Keeping the field and the DataSource on the same instance is what lets the handlers
            ' change the field and have ResetBindings show it.
            bsPreviousCertificate1.DataSource = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return grpPreviousCertificate1.Text
        End Get
        Set(ByVal value As String)
            grpPreviousCertificate1.Text = value
        End Set
    End Property

#End Region

#Region "Validation"

    Public Function PerformValidation() As Boolean
        Return True
    End Function

#End Region

#Region "Construction"

    Public Sub New()
        InitializeComponent()
        ' Gives the handlers an object to write to before any caller sets PreviousCertificate;
        ' this line does not attach it to the binding source.
        _previousCertificate = New PreviousCertificateData()
    End Sub

#End Region

#Region "Event Members"

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim certRecord As BusinessObjects.CertificateRecord
        Using x As New SelectCertificateFromList
            ' The control must sit on a CertificateEntryForm; otherwise the cast or the BuildingId
            ' access throws.
            x.BuildingId = CType(ParentForm, CertificateEntryForm).BuildingId
            ' Cancelling the dialog leaves the current record untouched.
            If x.ShowDialog() <> DialogResult.OK Then Return
            ' The selection is read before the Using block disposes the dialog.
            certRecord = x.SelectedCertificate
        End Using
        If certRecord Is Nothing Then
            MessageBox.Show("No certificate selected.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        _previousCertificate.HasCertificate = True

        ' The full certificate is loaded through the XML data-access object opened on the
        ' CIPDatabase setting, because the CO2 totals come from its calculations rather than from
        ' the record.
        Dim certData As BusinessObjects.DECs.CertificateData = certRecord.LoadCertificate(New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase))

        _previousCertificate.NominatedDate = certRecord.NominatedDate
        ' Without measured consumptions no CO2 figures exist, so the rating is a fixed value
        ' chosen by certificate version (version 3 or later gives 9999, version 2 gives 200) and
        ' all three totals are zero.
        If certData.HasMeasuredConsumptions Then
            Dim certCalcs As CertificateCalculations = certData.GetCertificateCalculations()
            _previousCertificate.OperationalRating = certRecord.OperationalRating
            _previousCertificate.TotalCO2Electrical = certCalcs.TotalTCO2Electrical
            _previousCertificate.TotalCO2Heating = certCalcs.TotalTCO2Thermal
            _previousCertificate.LZCSavings = certCalcs.TotalTCO2OSR
        Else
            If certData.Version >= 3 Then
                _previousCertificate.OperationalRating = 9999
            Else
                _previousCertificate.OperationalRating = 200
            End If
            _previousCertificate.TotalCO2Electrical = 0
            _previousCertificate.TotalCO2Heating = 0
            _previousCertificate.LZCSavings = 0
        End If
        ' Mono's BindingSource passes on no property change of the item it holds, so the
        ' controls are refreshed here and after each change below.
        bsPreviousCertificate1.ResetBindings(False)


    End Sub

    Private Sub btnLoadFromSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoadFromSummary.Click
        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.Filter = "DEC Summary File (*.xml)|*.xml"
        openFileDialog.Title = "Please select a DEC summary file"
        openFileDialog.CheckFileExists = True
        If openFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            'No file to load
            Return
        End If

        Dim summaryDoc As New Xml.XmlDocument
        ' With no resolver, external DTDs and entities named in the file are not fetched while
        ' loading.
        summaryDoc.XmlResolver = Nothing
        Try
            summaryDoc.Load(openFileDialog.FileName)
        Catch
            MessageBox.Show("An error occurred while reading the selected file. Please check the file is in the correct format.", "Previous Certificate Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        Dim summaryData As SummaryFileData = Nothing
        Try
            ' A file can be well-formed XML yet still fail here if it holds no readable summary.
            Dim summaryReader As New SummaryFileImporter(summaryDoc)
            summaryData = summaryReader.ReadSummaryData()
        Catch
            MessageBox.Show("The selected file does not appear to contain a valid certificate summary. Please check the correct file has been selected.", "No Certificate Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        'Fill The Data 
        _previousCertificate.HasCertificate = True
        ' Unlike the select path, every value is copied straight from the summary, with no version
        ' fallback.
        _previousCertificate.NominatedDate = summaryData.NominatedDate
        _previousCertificate.OperationalRating = summaryData.OperationalRating
        _previousCertificate.TotalCO2Electrical = summaryData.TotalTCO2Electrical
        _previousCertificate.TotalCO2Heating = summaryData.TotalTCO2Thermal
        _previousCertificate.LZCSavings = summaryData.TotalTCO2OSR
        bsPreviousCertificate1.ResetBindings(False)
    End Sub


    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click

        ' NominatedDate is not reset; only the flag and the four numeric fields are cleared.
        _previousCertificate.HasCertificate = False
        _previousCertificate.OperationalRating = 0
        _previousCertificate.TotalCO2Electrical = 0
        _previousCertificate.TotalCO2Heating = 0
        _previousCertificate.LZCSavings = 0
        bsPreviousCertificate1.ResetBindings(False)

    End Sub

#End Region

End Class
