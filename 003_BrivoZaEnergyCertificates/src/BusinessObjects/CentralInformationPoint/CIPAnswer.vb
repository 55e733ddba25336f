' Describes one selectable answer in the reference catalogue: its reference, display text, and
' lists of section, question and recommendation codes tied to it. CIPAdvisoryReport looks answers
' up by Reference and follows RecommendationCodes to find the recommendations that apply.
Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports System.Xml.Serialization

Namespace BusinessObjects.CentralInformationPoint

    Public Class CIPAnswer

        Private _reference As String
        ''' <summary>
        ''' Serialized as an XML attribute rather than as an element.
        ''' </summary>
        <XmlAttribute()> _
        Public Property Reference() As String
            Get
                Return _reference
            End Get
            Set(ByVal value As String)
                _reference = value
            End Set
        End Property

        Private _text As String
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
            End Set
        End Property

        ''' <summary>
        ''' The code lists are get-only but start as empty lists, so XmlSerializer fills them by
        ''' adding to the existing instance, and callers never receive Nothing.
        ''' </summary>
        Private _enableSectionCodes As New BindingList(Of String)
        Public ReadOnly Property EnableSectionCodes() As BindingList(Of String)
            Get
                Return _enableSectionCodes
            End Get
        End Property

        Private _enableQuestionCodes As New BindingList(Of String)
        Public ReadOnly Property EnableQuestionCodes() As BindingList(Of String)
            Get
                Return _enableQuestionCodes
            End Get
        End Property

        Private _recommendationCodes As New BindingList(Of String)
        Public ReadOnly Property RecommendationCodes() As BindingList(Of String)
            Get
                Return _recommendationCodes
            End Get
        End Property

        Public Sub New()

        End Sub

    End Class

End Namespace
