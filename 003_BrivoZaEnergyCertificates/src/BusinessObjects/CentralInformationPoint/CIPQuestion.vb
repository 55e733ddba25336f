' Describes one question: its number, reference, text, question type, whether it must be answered,
' whether it starts enabled, and its list of answers. Properties marked XmlAttribute are written
' as attributes when serialized with XmlSerializer, while Text and Answers become child elements.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace BusinessObjects.CentralInformationPoint
Public Class CIPQuestion

    Private _number As Integer
    Private _reference As String
    Private _text As String
    Private _type As CIPQuestionType
    Private _required As Boolean
    ''' <summary>
    ''' Defaults to True, so a question read back from XML without this attribute starts enabled.
    ''' </summary>
    Private _enabledByDefault As Boolean = True
    Private _answers As New BindingList(Of CIPAnswer)

#Region "Property definitions"

    <XmlAttribute()> _
    Public Property Number() As Integer
        Get
            Return _number
        End Get
        Set(ByVal value As Integer)
            _number = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Reference() As String
        Get
            Return _reference
        End Get
        Set(ByVal value As String)
            _reference = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Type() As CIPQuestionType
        Get
            Return _type
        End Get
        Set(ByVal value As CIPQuestionType)
            _type = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property Required() As Boolean
        Get
            Return _required
        End Get
        Set(ByVal value As Boolean)
            _required = value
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
    ''' Read-only and created with the object, so callers and XmlSerializer add items to this one
    ''' BindingList rather than replacing it. Controls bound to it get ListChanged events as answers
    ''' are added or removed.
    ''' </summary>
    Public ReadOnly Property Answers() As BindingList(Of CIPAnswer)
        Get
            Return _answers
        End Get
    End Property

#End Region

End Class
End Namespace
