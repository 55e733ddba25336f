' Wraps an Assessor as a business object, starting from a new empty Assessor and exposing its
' name.
Imports BrivoZa.EnergyCertificates.BusinessObjects.Assessors

Namespace BusinessObjects
    Public Class SavedAssessor
        Inherits BusinessObject

#Region "Member Variables"
        Private _assessor As New Assessor
#End Region ' Member Variables

#Region "Properties"
        Public Property Assessor() As Assessor
            Get
                Return _assessor
            End Get
            Set(ByVal value As Assessor)
                _assessor = value
            End Set
        End Property
        Public ReadOnly Property Name() As String
            Get
                ' Reads through to whichever Assessor is currently set, so the value changes when
                ' the Assessor property is replaced.
                Return _assessor.Name
            End Get
        End Property
#End Region ' Properties

    End Class
End Namespace
