Imports System.Runtime.InteropServices
Imports System.IO

Public Class IniFile

#Region "Provides access to EM.ini file"

    ''' <summary>
    ''' Created when the class is first used. An invalid EnergyManagerInstallation setting makes
    ''' the constructor throw at that point, surfacing as a type initialisation error.
    ''' </summary>
    Private Shared _emIniFile As New IniFile(Path.Combine( _
        My.Settings.EnergyManagerInstallation, _
        "EM.ini"))

    Public Shared ReadOnly Property EM() As IniFile
        Get
            Return _emIniFile
        End Get
    End Property

#End Region

    Private _path As String

    Public Sub New(ByVal filePath As String)

        If (filePath Is Nothing) Then
            Throw New ArgumentNullException("filePath")
        End If

        ' Only checks that the path can be resolved. The file does not have to exist yet.
        If Not IsValidFilePath(filePath) Then
            Throw New ArgumentException("A valid path must be specified.", "filePath")
        End If

        _path = filePath

    End Sub

    ''' <summary>
    ''' Returns an integer value from an ini file.
    ''' </summary>
    ''' <returns>
    ''' If the value is a integer, the return value is the value of the key. 
    ''' Otherwise, it returns the value specified by the defaultInteger parameter.
    ''' </returns>
    ''' <param name="section">Ini file section.</param>
    ''' <param name="key">Ini file key.</param>
    ''' <param name="defaultInteger">Default value if key not found or not an integer.</param>
    Public Function GetInteger(ByVal section As String, ByVal key As String, ByVal defaultInteger As Integer) As Integer

        If (section Is Nothing) Then
            Throw New ArgumentNullException("section")
        End If

        If (key Is Nothing) Then
            Throw New ArgumentNullException("key")
        End If

        'Gets the key as a string.
        Dim keyString As String = GetStringFromFile(section, key, defaultInteger.ToString, _path)

        'Returns the string if it is an integer, otherwise default value.
        Dim parsedInteger As Integer
        ' Text that is present but not an integer, such as "12a" or "", also falls back to
        ' defaultInteger.
        If Not Integer.TryParse(keyString, parsedInteger) Then
            parsedInteger = defaultInteger
        End If
        Return parsedInteger

    End Function

    ''' <summary>
    ''' Returns a string value from an ini file.
    ''' </summary>
    ''' <returns>If the key exists, returns the value for the key. Otherwise, returns the value specified by the defaultString parameter.</returns>
    ''' <param name="section">Ini file section.</param>
    ''' <param name="key">Ini file key.</param>
    ''' <param name="defaultString">Default value if key not found.</param>
    Public Function GetString(ByVal section As String, ByVal key As String, ByVal defaultString As String) As String

        If (section Is Nothing) Then
            Throw New ArgumentNullException("section")
        End If

        If (key Is Nothing) Then
            Throw New ArgumentNullException("key")
        End If

        If (defaultString Is Nothing) Then
            Throw New ArgumentNullException("defaultString")
        End If

        Return GetStringFromFile(section, key, defaultString, _path)

    End Function

    ''' <summary>
    ''' Returns a string value from an encrypted key in an ini file.
    ''' </summary>
    ''' <returns>If the key exists, returns the value for the key. Otherwise, returns the value specified by the defaultString parameter.</returns>
    ''' <param name="section">Ini file section.</param>
    ''' <param name="key">Ini file key.</param>
    ''' <param name="defaultString">Default value if key not found.</param>
    Public Function GetEncryptedString(ByVal section As String, ByVal key As String, ByVal defaultString As String) As String
        ' The value is stored as Base64 of UTF-16 bytes. The default is decoded too, so
        ' defaultString must itself be valid Base64, or FormatException is thrown.
        Dim result As String = GetString(section, key, defaultString)
        Dim encoding As Text.Encoding = System.Text.Encoding.Unicode
        Return encoding.GetString(Convert.FromBase64String(result))
    End Function

    Public Sub Write(ByVal section As String, ByVal key As String, ByVal value As String)

        If (section Is Nothing) Then
            Throw New ArgumentNullException("section")
        End If

        If (key Is Nothing) Then
            Throw New ArgumentNullException("key")
        End If

        If (value Is Nothing) Then
            Throw New ArgumentNullException("value")
        End If

        ' WritePrivateProfileString creates the section and key if they are not already there.
        NativeMethods.WritePrivateProfileString(section, key, value, _path)

    End Sub

    ''' <summary>
    ''' section and key are checked by Write. Only value needs checking before it is encoded.
    ''' </summary>
    Public Sub WriteEncrypted(ByVal section As String, ByVal key As String, ByVal value As String)

        If (value Is Nothing) Then
            Throw New ArgumentNullException("value")
        End If

        Dim encoding As Text.Encoding = System.Text.Encoding.Unicode
        ' For example, "A" becomes UTF-16 bytes 41 00, stored as "QQA=".
        Dim encodedValue As String = Convert.ToBase64String(encoding.GetBytes(value))
        Write(section, key, encodedValue)

    End Sub

    'Copied from Microsoft support article: http://support.microsoft.com/kb/306022
    Private Shared Function GetStringFromFile(ByVal section As String, ByVal value As String, ByVal defaultString As String, ByVal fileName As String) As String

        ' Errors in this function are not raised to callers. Execution carries on with the
        ' next statement.
        On Error Resume Next

        Dim bufferCapacity As Integer = 1024
        Dim buffer As Text.StringBuilder
        Dim charactersCopied As Integer

        'Loops until all characters are copied properly.
        Do
            buffer = New Text.StringBuilder(bufferCapacity)

            ' When the key is missing, defaultString is copied into the buffer instead.
            charactersCopied = NativeMethods.GetPrivateProfileString(section, value, defaultString, buffer, bufferCapacity, fileName)

            If charactersCopied >= bufferCapacity - 1 Then
                bufferCapacity = bufferCapacity * 2
            Else
                Exit Do
            End If
        Loop

        Return buffer.ToString()

    End Function

    Private Function IsValidFilePath(ByVal filePath As String) As Boolean

        If (filePath Is Nothing) Then
            Throw New ArgumentNullException("filePath")
        End If

        Try
            ' An empty string or one with invalid path characters makes GetFullPath throw, so
            ' it counts as invalid.
            IO.Path.GetFullPath(filePath)
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

End Class
