' Implements the accreditation scheme service by calling the Stroma_EPC SOAP client: it adds
' Configuration and Lodge file menu items, lodges a chosen XML file through LodgementProgressForm,
' validates credentials and looks up addresses by UPRN. Settings come from StromaConfiguration,
' which is loaded lazily and then reused. Each network entry point first calls
' InitialiseServiceInstance, which creates a new client with the proxy taken from application
' settings. RegisterMenuItems must run before Configure, because both call UpdateMenuItems, and
' that method touches the lodge menu item.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Services.Protocols
Imports System.Xml
Imports Newtonsoft.Json.Linq

Public Class StromaServices
    Implements IAccreditationSchemeService

    Private _configuration As StromaConfiguration

    ''' <summary>
    ''' Loads the configuration on first access and returns the same instance after that. Configure
    ''' hands this instance to the form, and UpdateMenuItems then reads IsEnabled from it.
    ''' </summary>
    Private ReadOnly Property Configuration As StromaConfiguration
        Get
            If _configuration Is Nothing Then
                _configuration = StromaConfiguration.LoadConfiguration
            End If
            Return _configuration
        End Get
    End Property

    Public ReadOnly Property AccreditationScheme As BusinessObjects.AccreditationScheme Implements IAccreditationSchemeService.AccreditationScheme
        Get
            Return BusinessObjects.AccreditationScheme.Stroma
        End Get
    End Property

    Public ReadOnly Property RequiresConfigurationMenu As Boolean Implements IAccreditationSchemeService.RequiresConfigurationMenu
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' InitialiseServiceInstance replaces _service on every call. _lodgeFileMenu stays Nothing
    ''' until RegisterMenuItems runs.
    ''' </summary>
    Private _service As BrivoZa.EnergyCertificates.WebServices.Stroma.Stroma_EPC
    Private _lodgeFileMenu As ToolStripMenuItem

    Public Sub New()
    End Sub

    Public Sub RegisterMenuItems(ByVal menu As System.Windows.Forms.ToolStripMenuItem) Implements IAccreditationSchemeService.RegisterMenuItems
        Dim configureMenu As New ToolStripMenuItem("Configuration...")
        menu.DropDownItems.Add(configureMenu)
        AddHandler configureMenu.Click, AddressOf ConfigurationMenuClick

        _lodgeFileMenu = New ToolStripMenuItem("Lodge file...")
        menu.DropDownItems.Add(_lodgeFileMenu)
        AddHandler _lodgeFileMenu.Click, AddressOf LodgeFileMenuClick
        ' Sets the lodge item's initial enabled state. The state is refreshed again each time the
        ' Configure dialog closes.
        UpdateMenuItems()
    End Sub

    Private Sub UpdateMenuItems()
        _lodgeFileMenu.Enabled = Configuration.IsEnabled
    End Sub

    Private Sub ConfigurationMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Configure()
    End Sub

    Private Sub LodgeFileMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectAndLodgeFile()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the menu refresh that follows reflects whatever
    ''' the form left in the configuration.
    ''' </summary>
    Public Sub Configure() Implements IAccreditationSchemeService.Configure
        Dim configForm As New StromaConfigurationForm()
        configForm.Configuration = Configuration
        configForm.ShowDialog()
        UpdateMenuItems()
    End Sub

    Public ReadOnly Property IsConfigured As Boolean Implements IAccreditationSchemeService.IsConfigured
        Get
            Return Configuration.IsConfigured
        End Get
    End Property

    Public Function CheckIsEnabled() As Boolean Implements IAccreditationSchemeService.CheckIsEnabled
        Return Configuration.IsEnabled
    End Function

    ''' <summary>
    ''' Lets the user pick an XML file and hands the parsed document, together with this service
    ''' instance, to LodgementProgressForm. If the dialog is cancelled or the file fails to parse,
    ''' the method stops here and no lodgement is attempted.
    ''' </summary>
    Private Sub SelectAndLodgeFile()
        Dim dlgOpenFile As New OpenFileDialog()
        dlgOpenFile.Filter = "Lodgement File (*.xml)|*.xml"

        If dlgOpenFile.ShowDialog() <> DialogResult.OK Then
            Return
        End If

        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        Try
            doc.Load(dlgOpenFile.FileName)
        Catch ex As Exception
            MessageBox.Show("An error occured while attempting to open the Lodgement File. Please check it is in the correct format.", "Open Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        Dim progressForm As New LodgementProgressForm()
        progressForm.Service = Me
        progressForm.FileXml = doc
        progressForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Checks the configured credentials first, then sends the document's XML text. Success is
    ''' recognised only by the reply "epc is lodged successfully.", compared in lower case. Any
    ''' other reply counts as a failure: if it parses as JSON, the title of each entry in its errors
    ''' array is listed; otherwise the raw reply text is shown. Only SoapException is caught, so
    ''' other exceptions reach the caller.
    ''' </summary>
    Public Function LodgeFile(ByVal file As XmlDocument) As LodgementResult Implements IAccreditationSchemeService.LodgeFile
        InitialiseServiceInstance()

        If (Not CheckUserIsAuthorised()) Then
            Return New LodgementResult(False, "The configured username and password are not valid. Please check the Stroma Configuration and try again.")
        End If

        Dim xmlS As String = file.OuterXml
        Dim result As String
        Try
            result = _service.LodgeXML(xmlS, True, Configuration.Username, Configuration.Password, 1, False)
        Catch ex As SoapException
            Return New LodgementResult(False, String.Format("An error occurred while attempting to lodge the file. Please contact support with the following error information:" & vbCrLf & vbCrLf &
                                  "{0}:" & vbCrLf &
                                  "{1}", ex.GetType.Name, ex.Message))
        End Try

        If result.ToLower = "epc is lodged successfully." Then
            Return New LodgementResult(True, String.Empty)
        End If

        Dim errorMessageFormat As String = "An error occured while attempting to lodge the file. Please contact support with the following error information:" & vbCrLf &
                        vbCrLf &
                        "{0}"

        Dim resultJSON As JObject
        Try
            resultJSON = JObject.Parse(result)
        Catch ex As Exception
            Return New LodgementResult(False, String.Format(errorMessageFormat, result))
        End Try

        Dim errs As String = String.Empty
        ' For a reply of {"errors":[{"title":"A"},{"title":"B"}]}, errs becomes "A", CRLF, "B",
        ' CRLF, and this is placed under the fixed message heading.
        For Each err As JToken In resultJSON.Item("errors")
            errs &= String.Format("{0}{1}", err.Item("title").ToString(), vbCrLf)
        Next err

        Return New LodgementResult(False, String.Format(errorMessageFormat, errs))
    End Function

        Private Shared Sub ShowErrorMessage(ByVal message As String)
            MessageBox.Show(message, "Lodgement Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        ''' <summary>
        ''' Gathers every ERR:Exception element in the DCLG-CEPC/Exceptions namespace, at any depth,
        ''' into a heading followed by one "code - message" line per exception. With no such
        ''' elements, the result is just the heading and a blank line.
        ''' </summary>
        Private Shared Function BuildErrorMessageFromLandmarkResponse(ByVal returnedXml As XmlDocument) As String
            Dim nsmgr As New XmlNamespaceManager(returnedXml.NameTable)
            nsmgr.AddNamespace("ERR", "DCLG-CEPC/Exceptions")

            Dim exceptionNodes As XmlNodeList = returnedXml.SelectNodes("//ERR:Exception", nsmgr)
            Dim errorList As New StringBuilder()
            errorList.AppendLine("The file has not lodged because Landmark has reported one or more validation errors:")
            errorList.AppendLine()
            For Each exNode As XmlNode In exceptionNodes
                errorList.Append(exNode.SelectSingleNode("ERR:ErrorCode", nsmgr).InnerText)
                errorList.Append(" - ")
                errorList.Append(exNode.SelectSingleNode("ERR:ErrorMessage", nsmgr).InnerText)
                errorList.AppendLine()
            Next

            Return errorList.ToString()
        End Function

    ''' <summary>
    ''' Uses the current _service without creating one, so it relies on LodgeFile having called
    ''' InitialiseServiceInstance just before.
    ''' </summary>
    Private Function CheckUserIsAuthorised() As Boolean
        Return _service.ValidateUser(Configuration.Username, Configuration.Password)
    End Function

    ''' <summary>
    ''' Takes explicit credentials and, unlike the private overload, creates its own client first,
    ''' so it can be called on its own.
    ''' </summary>
    Public Function CheckUserIsAuthorised(ByVal userName As String, ByVal password As String) As Boolean
        InitialiseServiceInstance()
        Return _service.ValidateUser(userName, password)
    End Function

    ''' <summary>
    ''' With the manual proxy setting, the proxy's address, port, local bypass and credentials all
    ''' come from My.Settings. Otherwise the system proxy is used with the current user's default
    ''' credentials.
    ''' </summary>
    Private Sub InitialiseServiceInstance()
        _service = New BrivoZa.EnergyCertificates.WebServices.Stroma.Stroma_EPC()
        If My.Settings.ProxyUseManual Then
            Dim proxy As New WebProxy(My.Settings.ProxyAddress, My.Settings.ProxyPort)
            proxy.BypassProxyOnLocal = My.Settings.ProxyBypassForLocal
            proxy.Credentials = New NetworkCredential(My.Settings.ProxyUsername, My.Settings.ProxyPassword)
            _service.Proxy = proxy
        Else
            _service.Proxy = WebRequest.GetSystemWebProxy
            _service.Proxy.Credentials = CredentialCache.DefaultCredentials
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing on a SOAP fault, an unsuccessful reply or an empty address list; otherwise
    ''' only the first address is converted. The NorthernIreland register points the client at a
    ''' different endpoint URL, and that choice lasts only until the next InitialiseServiceInstance
    ''' call. The request's Country field stays England for every register.
    ''' </summary>
    Public Function GetAddressForUPRN(ByVal uprn As String, ByVal register As BusinessObjects.Assessors.Register) As LandmarkAddress Implements IAccreditationSchemeService.GetAddressForUPRN
        InitialiseServiceInstance()

        If register = BusinessObjects.Assessors.Register.NorthernIreland Then
            _service.Url = "http://www.stromamembers.co.uk/StromaNIEPC.asmx"
        End If

        Dim addressResp As WebServices.Stroma.AddressResult = Nothing
        Try
            Dim addressRequest As New WebServices.Stroma.AddressRequest()

            addressRequest.Security = New WebServices.Stroma.SecurityClass()
            addressRequest.Security.Encryption = "YOUR_STROMA_ENCRYPTION_KEY"
            addressRequest.Security.Transaction = "YOUR_STROMA_TRANSACTION_ID"

            addressRequest.Selection = New WebServices.Stroma.SelectionClass()
            addressRequest.Selection.Assessment = WebServices.Stroma.AssessmentType.EPC
            addressRequest.Selection.Country = WebServices.Stroma.CountryType.England
            addressRequest.Selection.language = WebServices.Stroma.languageType.English
            addressRequest.Selection.Environment = WebServices.Stroma.EnviornmentType.LIVE

            addressResp = _service.GetAddressBy_UPRN(uprn, addressRequest)

        Catch ex As SoapException
            Return Nothing
        End Try

        If Not addressResp.Success Then Return Nothing
        If addressResp.Address.Length = 0 Then Return Nothing
        Return CopyStromaAddressToStandard(addressResp.Address(0))
    End Function

    ''' <summary>
    ''' Copies the returned address fields one to one onto LandmarkAddress, with City becoming Town.
    ''' </summary>
    Private Shared Function CopyStromaAddressToStandard(ByVal address As WebServices.Stroma.AddressDetails) As LandmarkAddress
        Dim newAddress As LandmarkAddress

        newAddress = New LandmarkAddress()
        With newAddress
            .Line1 = address.AddressLine1
            .Line2 = address.AddressLine2
            .Line3 = address.AddressLine3
            .Line4 = address.AddressLine4
            .Town = address.City
            .PostCode = address.PostCode
            .Uprn = address.UPRN
        End With

        Return newAddress
    End Function
End Class
