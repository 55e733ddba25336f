' A named fuel with its carbon intensity. Each setter stores the value and then raises
' BaseObject's OnPropertyChanged with the property's name, even when the new value equals the old
' one.
Namespace BusinessObjects.CentralInformationPoint
Public Class CIPFuel
    Inherits BaseObject

    Private _name As String
    Private _carbonIntensity As Double

    Public Sub New()

    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)

            _name = value
            OnPropertyChanged("Name")

        End Set
    End Property

    Public Property CarbonIntensity() As Double
        Get
            Return _carbonIntensity
        End Get
        Set(ByVal value As Double)

            _carbonIntensity = value
            OnPropertyChanged("CarbonIntensity")

        End Set
    End Property

End Class
End Namespace
