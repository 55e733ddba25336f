''' <summary>
''' Stroma login details and an enabled flag, kept in the application's user settings.
''' LoadConfiguration copies the settings into a new instance. It sets _isConfigured directly, since
''' IsConfigured has no setter. It then tries to turn the stored password back into text by
''' Base64-decoding it and calling ProtectedData.Unprotect with CurrentUser scope. If the text is
''' not valid Base64 (FormatException) or cannot be decrypted for this user
''' (CryptographicException), the password read from settings is kept unchanged. Save reverses this:
''' it encodes the password as UTF-8, protects it for the current user and stores it Base64-encoded.
''' It then writes every setting, persists them and marks the instance configured. The configured
''' flag is stored as True on every save, even when the service is disabled.
''' </summary>
Public Class StromaConfiguration
    Private _isConfigured As Boolean
    Public ReadOnly Property IsConfigured As Boolean
        Get
            Return _isConfigured
        End Get
    End Property

    Private _isEnabled As Boolean = False
    Public Property IsEnabled As Boolean
        Get
            Return _isEnabled
        End Get
        Set(value As Boolean)
            _isEnabled = value
        End Set
    End Property

    Private _userName As String
    Public Property Username As String
        Get
            Return _userName
        End Get
        Set(value As String)
            _userName = value
        End Set
    End Property

    Private _password As String
    Public Property Password As String
        Get
            Return _password
        End Get
        Set(value As String)
            _password = value
        End Set
    End Property

    Public Shared Function LoadConfiguration() As StromaConfiguration
        Dim result As New StromaConfiguration
        With result
            ._isConfigured = My.Settings.StromaIsConfigured
            .IsEnabled = My.Settings.StromaIsEnabled
            .Username = My.Settings.StromaUsername
            .Password = My.Settings.StromaPassword
            ' Save keeps the password encrypted for this user; one saved as plain text before that
            ' stays as it was read.
            Try
                .Password = Text.Encoding.UTF8.GetString(Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(.Password), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
            Catch ex As FormatException
            Catch ex As Security.Cryptography.CryptographicException
            End Try
        End With
        Return result
    End Function

    Public Sub Save()
        My.Settings.StromaIsConfigured = True
        My.Settings.StromaIsEnabled = Me.IsEnabled
        My.Settings.StromaUsername = Me.Username
        My.Settings.StromaPassword = Convert.ToBase64String(Security.Cryptography.ProtectedData.Protect(Text.Encoding.UTF8.GetBytes(Me.Password), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
        My.Settings.Save()
        _isConfigured = True
    End Sub
End Class
