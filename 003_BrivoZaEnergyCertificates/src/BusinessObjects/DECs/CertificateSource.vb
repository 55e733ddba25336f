' Records where a certificate came from, written to XML as the digit strings "0" to "2".
Namespace BusinessObjects.DECs
    Public Enum CertificateSource
        <Xml.Serialization.XmlEnum("0")> Unknown
        <Xml.Serialization.XmlEnum("1")> OperationalRatingToolkit
        <Xml.Serialization.XmlEnum("2")> LodgementFile
    End Enum
End Namespace
