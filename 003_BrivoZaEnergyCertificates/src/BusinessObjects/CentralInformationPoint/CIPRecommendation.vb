' A recommendation with a reference, text and a payback period in whole years. PaybackGroup turns
' that period into a short, medium or long-term band for grouping.
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports System.Xml.Serialization

Namespace BusinessObjects.CentralInformationPoint
Public Class CIPRecommendation

    Private _reference As String
    Private _text As String
    Private _paybackYears As Integer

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

    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property

    <XmlAttribute()> _
    Public Property PaybackYears() As Integer
        Get
            Return _paybackYears
        End Get
        Set(ByVal value As Integer)
            _paybackYears = value
        End Set
    End Property

    ''' <summary>
    ''' Bands by payback years: 3 or fewer is ShortTerm, 4 to 7 is MediumTerm, and 8 or more is
    ''' LongTerm. For example, 3 gives ShortTerm, 7 MediumTerm and 8 LongTerm, and 0 or a negative
    ''' value also falls in ShortTerm. Being read-only, it is not written by XmlSerializer.
    ''' </summary>
    Public ReadOnly Property PaybackGroup() As PaybackGroup

        Get

            Select Case _paybackYears
                Case Is <= 3
                    Return Global.BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports.PaybackGroup.ShortTerm
                Case Is <= 7
                    Return Global.BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports.PaybackGroup.MediumTerm
                Case Else
                    Return Global.BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports.PaybackGroup.LongTerm
            End Select

        End Get

    End Property

#End Region

End Class
End Namespace
