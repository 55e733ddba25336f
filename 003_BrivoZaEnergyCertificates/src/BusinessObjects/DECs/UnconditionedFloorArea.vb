' One named area with a floor area. Each value is checked when it is set and again by Validate,
' and errors are recorded per property through SetError.
Namespace BusinessObjects.DECs
Public Class UnconditionedFloorArea : Inherits BaseObject

    Private _name As String
    Private _area As Double

    Public Sub New()
    End Sub

    Public Property Name As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            ValidateName()
            OnPropertyChanged("Name")
        End Set
    End Property

    Public Property Area As Double
        Get
            Return _area
        End Get
        Set(ByVal value As Double)
            _area = value
            ValidateFloorArea()
            OnPropertyChanged("Area")
        End Set
    End Property

#Region "Validation"
    Private Sub ValidateName()
        If String.IsNullOrEmpty(_name) Then
            SetError("Name", "A valid floor area type must be specified.")
        Else
            SetError("Name", String.Empty)
        End If
    End Sub

    Private Sub ValidateFloorArea()
        ' Zero and negative areas are rejected. For example, 0.5 passes.
        If _area <= 0 Then
            SetError("Area", "A valid floor area must be specified.")
        Else
            SetError("Area", String.Empty)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs both checks, so a new object that was never assigned reports both errors.
    ''' </summary>
    Public Function Validate() As Boolean
        ValidateName()
        ValidateFloorArea()
        Return HasErrors = False
    End Function

End Class
End Namespace
