Namespace BusinessObjects.EnergyManager
	''' <summary>
	''' Describes a metered data set for a site: utility name, units, a kWh factor that is
	''' normalised when assigned, and its profile factors.
	''' </summary>
	Public Class DataSet
	    Inherits BusinessObject

	    Private _siteId As Integer
	    Private _utility, _number As String
        Private _meterReference, _units As String
        ''' <summary>
        ''' Stays 0 until KWHFactor is assigned, because the correction runs only in the setter.
        ''' </summary>
        Private _kWhFactor As Double
        Private _profileFactors As ProfileFactors


        #Region " Properties "

        Public Property SiteId As Integer
            Get
                Return _siteId
            End Get
            Set(value As Integer)
                _siteId = value
            End Set
        End Property

        Public Property Utility As String
            Get
                Return _utility
            End Get
            Set(value As String)
                _utility = value
            End Set
        End Property

        Public Property Number As String
            Get
                Return _number
            End Get
            Set(value As String)
                _number = value
            End Set
        End Property

        Public Property MeterReference As String
            Get
                Return _meterReference
            End Get
            Set(value As String)
                _meterReference = value
            End Set
        End Property

        Public Property Units As String
            Get
                Return _units
            End Get
            Set(value As String)
                _units = value
            End Set
        End Property


        ''' <summary>
        ''' Set Units first: the correction reads _units at assignment time and does not run again
        ''' when Units changes later.
        ''' </summary>
        Public Property KWHFactor As Double
            Get
                Return _kWhFactor
            End Get
            Set(value As Double)
                _kWhFactor = value
                CorrectkWhFactor()
            End Set
        End Property


        ''' <summary>
        ''' Forces the factor to 1 when the units are kWh in any case, or when the factor is 0. For
        ''' example, units "kWh" with 3.6 store 1, units "m3" with 0 store 1, and units "m3" with
        ''' 11.2 keep 11.2.
        ''' </summary>
        Private Sub CorrectkWhFactor()
            If String.Compare(_units, "kwh", True) = 0 Then
                _kWhFactor = 1
            Else
                If _kWhFactor = 0 Then
                    _kWhFactor = 1
                End If
            End If

        End Sub

        Public Property ProfileFactors As ProfileFactors
            Get
                Return _profileFactors
            End Get
            Set(value As ProfileFactors)
                _profileFactors = value
            End Set
        End Property

        ''' <summary>
        ''' Maps "gas" to "natural gas" and "solid fuel" to "coal" regardless of case, and returns
        ''' any other value unchanged with its original casing. Utility must not be Nothing, since
        ''' ToLower is called on it.
        ''' </summary>
        Public ReadOnly Property MappedUtilityName As String
            Get
                Select Case Me.Utility.ToLower()
                    Case "gas"
                        Return "natural gas"

                    Case "solid fuel"
                        Return "coal"
                End Select

                Return Me.Utility
            End Get
        End Property


        #End Region

        ''' <summary>
        ''' ProfileFactors is never Nothing after construction unless a caller assigns Nothing.
        ''' </summary>
        Public Sub New()
            _profileFactors = New ProfileFactors()
        End Sub
	End Class
End Namespace
