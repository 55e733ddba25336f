' Wraps ORGen.OutputGenerator so that output documents are produced from an XML document into an
' output folder. GenerateDocuments returns a Boolean and gives failure text through ErrorMessage.
' It first clears both fields, then reads the proxy settings and the assessor's register, and then
' calls the generator. An error code of zero stores xmlName as LodgementFile; any other code is
' turned into a message from the ErrorMessages resources.
Imports BrivoZa.EnergyCertificates.BusinessObjects.Assessors

Namespace ORGenInterface
    Public Class DocumentGenerator
#Region " Fields "
        Private _lodgementFile As String
        Private _errorMessage As String
#End Region
#Region " Properties "
        Public Property LodgementFile() As String
            Get
                Return _lodgementFile
            End Get
            Set(ByVal value As String)
                Me._lodgementFile = value
            End Set
        End Property

        Public Property ErrorMessage() As String
            Get
                Return _errorMessage
            End Get
            Set(ByVal value As String)
                Me._errorMessage = value
            End Set
        End Property
#End Region
#Region " Public Methods "
        Public Function GenerateDocuments(ByVal assessor As Assessor, ByVal data As System.Xml.XmlDocument, ByVal outputPath As String, ByRef xmlName As String) As Boolean
            _errorMessage = String.Empty
            _lodgementFile = String.Empty

            Dim errorCode As Int32
            Dim numberOfFilesGenerated As Int32
            Dim errMessage As String = String.Empty
            Dim outFilesDetail As String = String.Empty

            Dim proxySettings As New ProxySettings
            proxySettings.LoadFromUserSettings()

            Dim useManualProxy As Int32 = 0
            If proxySettings.UseManualProxy = True Then
                useManualProxy = 1
            End If

            Dim reportType As String
            ' Only the EnglandAndWales and NorthernIreland registers are accepted; any other value
            ' throws before anything is generated.
            Select Case assessor.Register
                Case Register.EnglandAndWales
                    reportType = "EN_W"
                Case Register.NorthernIreland
                    reportType = "NI"
                Case Else
                    Throw New InvalidOperationException()
            End Select

            Dim generator As New ORGen.OutputGenerator
            ' The generator reports back through the variables passed here, xmlName included; an
            ' errorCode of 0 means success.
            generator.GenerateOutputsBasedOnReportNodes(False, data, outputPath, errorCode, numberOfFilesGenerated, errMessage, outFilesDetail, xmlName)

            If errorCode = 0 Then
                _lodgementFile = xmlName
                Return True
            Else
                Dim resources As Resources.ResourceManager = My.Resources.ErrorMessages.ResourceManager
                ' The error code becomes a resource key, for example 12 gives "Error_Message_12".
                ' ResourceManager.GetString returns Nothing for a missing key, which falls back to
                ' the default message.
                Dim labelName As String = "Error_Message_" & errorCode
                Dim messageForLabel As String = resources.GetString(labelName)

                If String.IsNullOrEmpty(messageForLabel) = True Then
                    _errorMessage = My.Resources.ErrorMessages.Error_Message_Default
                Else
                    _errorMessage = messageForLabel
                End If

                Return False
            End If
        End Function
#End Region
    End Class
End Namespace
