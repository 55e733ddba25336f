' Plain data holder for a building's name and site; unlike the inherited Id, these setters raise
' no PropertyChanged, so changing them does not mark the object as modified.
Namespace BusinessObjects

    Public Class Building
        Inherits BusinessObject

        Private _siteId As Integer
        Private _name As String

        Public Sub New()

        End Sub

        Public Property SiteId() As Integer
            Get
                Return _siteId
            End Get
            Set(ByVal value As Integer)
                _siteId = value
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

    End Class

End Namespace
