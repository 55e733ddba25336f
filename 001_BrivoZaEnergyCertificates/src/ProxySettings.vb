''' <summary>
''' Provides a means of loading and saving proxy settings.
''' </summary>
Public Class ProxySettings
    ''' <summary>
    ''' Gets or sets a value indicating whether to use 
    ''' a manual proxy configuration.
    ''' </summary>
    ''' <value>
    ''' <c>True</c> to use a manual proxy configuration; 
    ''' otherwise, <c>false</c>. The default value is <c>false</c>.
    ''' </value>
    Public Property UseManualProxy() As Boolean
        Get
            Return _useManualProxy
        End Get
        Set(ByVal value As Boolean)
            _useManualProxy = value
        End Set
    End Property
    Private _useManualProxy As Boolean

    ''' <summary>
    ''' Gets or sets a value indicating whether to bypass the 
    ''' proxy server for local addresses.
    ''' </summary>
    ''' <value>
    ''' <c>True</c> to bypass the proxy server for local 
    ''' addresses; otherwise, <c>false</c>. The default value 
    ''' is <c>false</c>.
    ''' </value>
    Public Property BypassForLocal() As Boolean
        Get
            Return _bypassForLocal
        End Get
        Set(ByVal value As Boolean)
            _bypassForLocal = value
        End Set
    End Property
    Private _bypassForLocal As Boolean

    ''' <summary>
    ''' Gets or sets the address of the proxy server.
    ''' </summary>
    ''' <value>The proxy server address.</value>
    Public Property Address() As String
        Get
            Return _address
        End Get
        Set(ByVal value As String)
            _address = value
        End Set
    End Property
    Private _address As String

    ''' <summary>
    ''' Gets or sets the port number of the proxy server.
    ''' </summary>
    ''' <value>The port number of the proxy server.</value>
    Public Property Port() As Integer
        Get
            Return _port
        End Get
        Set(ByVal value As Integer)
            _port = value
        End Set
    End Property
    Private _port As Integer

    ''' <summary>
    ''' Gets or sets the username for authenticating with the 
    ''' proxy server.
    ''' </summary>
    ''' <value>The username for authenticating with the proxy server.</value>
    Public Property Username() As String
        Get
            Return _username
        End Get
        Set(ByVal value As String)
            _username = value
        End Set
    End Property
    Private _username As String

    ''' <summary>
    ''' Gets or sets the password for authenticating with the 
    ''' proxy server.
    ''' </summary>
    ''' <value>The password for authenticating with the proxy server.</value>
    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property
    Private _password As String

    ''' <summary>
    ''' Loads the proxy settings from user settings.
    ''' </summary>
    Public Sub LoadFromUserSettings()
        UseManualProxy = My.Settings.ProxyUseManual
        BypassForLocal = My.Settings.ProxyBypassForLocal
        Address = My.Settings.ProxyAddress
        Port = My.Settings.ProxyPort
        Username = My.Settings.ProxyUsername
        Password = My.Settings.ProxyPassword
    End Sub

    ''' <summary>
    ''' Saves the proxy settings to user settings.
    ''' </summary>
    Public Sub SaveToUserSettings()
        My.Settings.ProxyUseManual = UseManualProxy
        ' Turning manual proxy off clears the stored address, port and credentials. Switching
        ' it back on later starts from blank values, not the earlier ones.
        If UseManualProxy Then
            My.Settings.ProxyBypassForLocal = BypassForLocal
            My.Settings.ProxyAddress = Me.Address
            My.Settings.ProxyPort = Me.Port
            My.Settings.ProxyUsername = Me.Username
            My.Settings.ProxyPassword = Me.Password
        Else
            My.Settings.ProxyBypassForLocal = False
            My.Settings.ProxyAddress = String.Empty
            ' A port of 0 is what gets stored whenever no manual proxy is configured.
            My.Settings.ProxyPort = 0
            My.Settings.ProxyUsername = String.Empty
            My.Settings.ProxyPassword = String.Empty
        End If
        ' Without this call the changed values are lost when the application exits.
        My.Settings.Save()
    End Sub
End Class
