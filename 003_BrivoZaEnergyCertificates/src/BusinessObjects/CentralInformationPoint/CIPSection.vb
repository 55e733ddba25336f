' A named section holding an ordered list of questions. Its reference and enabled-by-default flag
' are stored as XML attributes.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace BusinessObjects.CentralInformationPoint
Public Class CIPSection
    Private _reference As String
    Private _name As String
    ''' <summary>
    ''' True unless set otherwise, so a section deserialized without this attribute starts enabled.
    ''' </summary>
    Private _enabledByDefault As Boolean = True
    Private _questions As New BindingList(Of CIPQuestion)
    Public Sub New()

    End Sub

#Region "Property definitions"

    <XmlAttribute()> _
    Public Property Reference() As String
        Get
            Return _reference
        End Get
        Set(ByVal value As String)
            _reference = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property EnabledByDefault() As Boolean
        Get
            Return _enabledByDefault
        End Get
        Set(ByVal value As Boolean)
            _enabledByDefault = value
        End Set
    End Property

    ''' <summary>
    ''' Created with the section and never replaced. Questions are added to this list and keep the
    ''' order in which they were added or read from XML.
    ''' </summary>
    Public ReadOnly Property Questions() As BindingList(Of CIPQuestion)
        Get
            Return _questions
        End Get
    End Property

#End Region

End Class
End Namespace
