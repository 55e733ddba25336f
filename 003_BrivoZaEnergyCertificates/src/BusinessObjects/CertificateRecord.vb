' Stores one certificate as a serialized CertificateData XML string, plus summary fields for
' building, nominated date, rating, status and report reference. LoadCertificate parses the
' string, adds CO2 totals to older previous-certificate entries, deserializes it, attaches the
' data-access object, checks and validates it, and upgrades it unless it is submitted.
' SaveCertificate writes data back into the string, and RequiresSave tells whether doing so would
' change it. ExpiryDate is the nominated date plus a year less a day until RefreshExpiryDate
' caches ValidUntil.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Xml
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace BusinessObjects
Public Class CertificateRecord
    Inherits BusinessObject

#Region "Field declarations"
    Private _buildingId As Integer

    Private _nominatedDate As Date

    Private _operationalRating As Integer
    Private _operationalRatingGrade As String = ""

    Private _status As CertificateStatus

    ''' <summary>
    ''' Holds the whole XML from SaveCertificate. LoadCertificate and RefreshExpiryDate parse it, so
    ''' it must contain well-formed CertificateData XML before either is called.
    ''' </summary>
    Private _savedCertificateData As String = ""

    Private _reportReferenceNumber As String = ""

    ''' <summary>
    ''' Midnight on the default date equals Nothing for Date, which ExpiryDate reads as no cached
    ''' value yet.
    ''' </summary>
    Private _calculatedExpiryDate As Date = #12:00:00 AM#

#End Region

#Region "Property definitions"
    Public Property BuildingId() As Integer
        Get
            Return _buildingId
        End Get
        Set(ByVal value As Integer)
            ' Each setter in this region stores the value and raises OnPropertyChanged only when
            ' it differs, so re-assigning the same value sends no notification.
            If _buildingId <> value Then

                _buildingId = value

                OnPropertyChanged("BuildingId")

            End If
        End Set
    End Property

    Public Property NominatedDate() As Date
        Get
            Return _nominatedDate
        End Get
        Set(ByVal value As Date)
            If _nominatedDate <> value Then

                _nominatedDate = value

                OnPropertyChanged("NominatedDate")

            End If
        End Set
    End Property

    Public Property OperationalRating() As Integer
        Get
            Return _operationalRating
        End Get
        Set(ByVal value As Integer)
            If _operationalRating <> value Then

                _operationalRating = value

                OnPropertyChanged("OperationalRating")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows 0 as an empty string, so an unrated record displays blank. Any other value, for
    ''' example 57, becomes "57".
    ''' </summary>
    Public ReadOnly Property DisplayRating() As String

        Get

            If OperationalRating = 0 Then
                Return String.Empty
            End If

            Return OperationalRating.ToString

        End Get

    End Property

    Public Property OperationalRatingGrade() As String
        Get
            Return _operationalRatingGrade
        End Get
        Set(ByVal value As String)
            ' Visual Basic string <> treats Nothing as equal to "", so assigning Nothing to an
            ' empty grade changes nothing and raises no event.
            If _operationalRatingGrade <> value Then

                _operationalRatingGrade = value

                OnPropertyChanged("OperationalRatingGrade")

            End If
        End Set
    End Property

    Public Property Status() As CertificateStatus
        Get
            Return _status
        End Get
        Set(ByVal value As CertificateStatus)
            If _status <> value Then

                _status = value

                OnPropertyChanged("Status")

            End If
        End Set
    End Property

    Public Property SavedCertificateData() As String
        Get
            Return _savedCertificateData
        End Get
        Set(ByVal value As String)
            If _savedCertificateData <> value Then

                _savedCertificateData = value

                OnPropertyChanged("SavedCertificateData")

            End If
        End Set
    End Property

    Public Property ReportReferenceNumber() As String
        Get
            Return _reportReferenceNumber
        End Get
        Set(ByVal value As String)
            If _reportReferenceNumber <> value Then

                _reportReferenceNumber = value

                OnPropertyChanged("ReportReferenceNumber")

            End If
        End Set
    End Property

#End Region

#Region "Expiry Date"
    Public ReadOnly Property ExpiryDate() As Date

        Get

            ' A ValidUntil cached by RefreshExpiryDate wins. Otherwise the expiry is one day short
            ' of a year after the nominated date, so a nominated 10th gives the 9th of the same
            ' month a year later.
            If _calculatedExpiryDate <> Nothing Then
                Return _calculatedExpiryDate
            Else
                Return NominatedDate.AddYears(1).AddDays(-1)
            End If

        End Get

    End Property

    ''' <summary>
    ''' Runs a full LoadCertificate, including validation and any upgrade, only to read ValidUntil.
    ''' The loaded object is then dropped, so nothing from the upgrade reaches the saved XML.
    ''' </summary>
    Public Sub RefreshExpiryDate(ByVal cipDao As ICentralInformationPointDAO)

        Dim data As CertificateData = LoadCertificate(cipDao)
        _calculatedExpiryDate = data.ValidUntil

    End Sub
#End Region

#Region "Load Certificate Data"

    Public Function LoadCertificate(ByVal cipDao As ICentralInformationPointDAO) As CertificateData

        Dim dataReader As StringReader = GetUpdatedCertificateData()

        Dim deserializer As New XmlSerializer(GetType(CertificateData))
        Dim data As CertificateData = CType(deserializer.Deserialize(dataReader), CertificateData)
        ' The data-access object is attached before CheckVersion, ResetParents and
        ' PerformFullValidation run on the freshly deserialized object.
        data.CentralInformationPointDAO = cipDao
        data.CheckVersion()
        data.ResetParents()
        data.PerformFullValidation()

        dataReader.Close()

        ' Submitted certificates keep their stored version. Any other status is upgraded in the
        ' returned object on each load, and the stored XML changes only when SaveCertificate is
        ' called.
        If Status <> CertificateStatus.Submitted Then
            data.UpgradeToLatestVersion()
        End If

        Return data

    End Function

    ''' <summary>
    ''' Parses the stored XML into a document so that previous-certificate entries can be patched,
    ''' then hands the patched text to XmlSerializer as a reader.
    ''' </summary>
    Private Function GetUpdatedCertificateData() As StringReader

        Dim xmlDoc As New XmlDocument
        ' With no resolver set, LoadXml does not fetch external DTDs or entities referenced by the
        ' stored XML.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(_savedCertificateData)

        UpdatePreviousCertificateRecords(xmlDoc)

        Return New StringReader(xmlDoc.OuterXml)

    End Function
    Private Sub UpdatePreviousCertificateRecords(ByVal xmlDoc As XmlDocument)

        UpdatePreviousCertificate(xmlDoc.SelectSingleNode("/CertificateData/PreviousData/Certificate1"))
        UpdatePreviousCertificate(xmlDoc.SelectSingleNode("/CertificateData/PreviousData/Certificate2"))

    End Sub

    ''' <summary>
    ''' Older records store CO2 values per fuel, and the presence of CO2Anthracite marks that
    ''' layout. Totals are appended to the in-memory XML only. Every listed element must exist and
    ''' parse as an XML double, otherwise an exception is thrown. For example, NaturalGas 10
    ''' and Oil 5 with the other fuels at 0 gives TotalCO2Heating 15.
    ''' </summary>
    Private Sub UpdatePreviousCertificate(ByVal xmlNode As XmlNode)

        If xmlNode Is Nothing Then Exit Sub

        If xmlNode.SelectSingleNode("CO2Anthracite") IsNot Nothing Then

            Dim totalElectricity As Double
            totalElectricity += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2Electricity").InnerText)

            Dim totalHeating As Double
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2NaturalGas").InnerText)
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2LPG").InnerText)
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2Biogas").InnerText)
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2Oil").InnerText)
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2Coal").InnerText)
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2Anthracite").InnerText)
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2SmokelessFuel").InnerText)
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2Biomass").InnerText)
            totalHeating += XmlConvert.ToDouble(xmlNode.SelectSingleNode("CO2Other").InnerText)

            Dim totalCO2ElectricityNode As XmlNode = xmlNode.OwnerDocument.CreateNode(XmlNodeType.Element, "TotalCO2Electrical", Nothing)
            totalCO2ElectricityNode.InnerText = XmlConvert.ToString(totalElectricity)
            xmlNode.AppendChild(totalCO2ElectricityNode)

            Dim totalCO2HeatingNode As XmlNode = xmlNode.OwnerDocument.CreateNode(XmlNodeType.Element, "TotalCO2Heating", Nothing)
            totalCO2HeatingNode.InnerText = XmlConvert.ToString(totalHeating)
            xmlNode.AppendChild(totalCO2HeatingNode)

        End If

    End Sub

#End Region

#Region "Save Certificate Data"

    ''' <summary>
    ''' Serializes the given data the same way SaveCertificate does and compares the text ordinally
    ''' with the stored string. Any difference in the output, not only an edited value, returns
    ''' True.
    ''' </summary>
    Public Function RequiresSave(ByVal data As CertificateData) As Boolean

        Dim serializer As New XmlSerializer(GetType(CertificateData))
        Dim dataStringBuilder As New StringBuilder
        Dim dataWriter As New StringWriter(dataStringBuilder)
        serializer.Serialize(dataWriter, data)
        dataWriter.Close()

        Dim currentData As String = dataStringBuilder.ToString

        Return (String.CompareOrdinal(_savedCertificateData, currentData) <> 0)

    End Function

    ''' <summary>
    ''' Overwrites the field directly instead of going through the SavedCertificateData setter. No
    ''' change notification is raised, and a cached expiry date is left as it was.
    ''' </summary>
    Public Sub SaveCertificate(ByVal data As CertificateData)

        Dim serializer As New XmlSerializer(GetType(CertificateData))
        Dim dataStringBuilder As New StringBuilder
        Dim dataWriter As New StringWriter(dataStringBuilder)
        serializer.Serialize(dataWriter, data)
        dataWriter.Close()

        _savedCertificateData = dataStringBuilder.ToString

    End Sub

#End Region

End Class
End Namespace
