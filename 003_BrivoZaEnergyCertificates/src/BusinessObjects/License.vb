Imports System.Security.Cryptography

Namespace BusinessObjects
    ''' <summary>
    ''' LoadFromFile restores instances with XmlSerializer, which fills the public read/write
    ''' properties through the implicit parameterless constructor.
    ''' </summary>
    <Serializable()> _
	Public Class License
	    Private _user As String
	    Private _siteLimit As Integer
        Private _licenseType As LicenseType
        Private _accreditationScheme As AccreditationScheme

	#Region " Class Methods "

        #Region " Properties "
        Public Property User As String
            Get
                Return _user
            End Get
            Set(value As String)
                _user = value
            End Set
        End Property

        Public Property SiteLimit As Integer
            Get
                Return _siteLimit
            End Get
            Set(value As Integer)
                _siteLimit = value
            End Set
        End Property

        Public Property LicenseType As LicenseType
            Get
                Return _licenseType
            End Get
            Set(value As LicenseType)
                _licenseType = value
            End Set
        End Property

        Public Property AccreditationScheme As AccreditationScheme
            Get
                Return _accreditationScheme
            End Get
            Set(value As AccreditationScheme)
                _accreditationScheme = value
            End Set
        End Property
        #End Region

        ''' <summary>
        ''' Opens the file, decrypts it on the fly through a CryptoStream using the Rijndael key and
        ''' IV, and deserialises the resulting XML into a License. The key and IV must match those
        ''' used to write the file.
        ''' </summary>
        Public Shared Function LoadFromFile(fileName As String) As License
            ' Placeholder: 32-byte license file key
            Dim fileKey As Byte() = New Byte(31) {}
            ' Placeholder: 16-byte initialisation vector
            Dim IV As Byte() = New Byte(15) {}

            ' Create a new instance of the Rijndael object, from which the key and iv will be used.
            Dim rijndaelKey As ICryptoTransform = (New RijndaelManaged With {.Key = fileKey, .IV = IV}).CreateDecryptor()

            ' Any exception in this block is caught: a missing or unreadable file, a decryption
            ' padding failure, malformed XML or a type mismatch. In each case a trial license is
            ' returned instead, so callers never see a load error and cannot tell a failed load
            ' from a file holding the same trial values.
            Try
                ' Read the license from disk.
                Dim fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)

                ' Decode the information in the license.
                Dim decryptionStream As New CryptoStream(fs, rijndaelKey, CryptoStreamMode.Read)

                ' Restore the license object from the license.
                Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(License))
                Dim license As License = DirectCast(xs.Deserialize(decryptionStream), License)

                ' The crypto stream is closed before the file stream it wraps.
                decryptionStream.Close()
                fs.Close()

                Return license

            Catch
                Return CreateTrialLicense()
            End Try
        End Function

        ''' <summary>
        ''' Fallback license: Trial type, no accreditation scheme, a site limit of 0 and the user
        ''' "Trial User".
        ''' </summary>
        Private Shared Function CreateTrialLicense() As License

            Dim license As New License With {.SiteLimit = 0, _
                .LicenseType = EnergyCertificates.BusinessObjects.LicenseType.Trial, _
                .AccreditationScheme = EnergyCertificates.BusinessObjects.AccreditationScheme.None, _
                .User = "Trial User"}

            Return license
        End Function

	#End Region

	End Class
End Namespace
