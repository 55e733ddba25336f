Namespace BusinessObjects.EnergyManager
	''' <summary>
	''' Holds three single-precision factors, which CombinedFactor combines into one multiplier.
	''' </summary>
	Public Class ProfileFactors
	    Private _kWhFactor As Single
	    Private _correctionFactor As Single
	    Private _calorificValue As Single


        #Region " Properties "

        Public Property KWHFactor As Single
            Get
                Return _kWhFactor
            End Get
            Set(value As Single)
                _kWhFactor = value
            End Set
        End Property

        Public Property CorrectionFactor As Single
            Get
                Return _correctionFactor
            End Get
            Set(value As Single)
                _correctionFactor = value
            End Set
        End Property


        Public Property CalorificValue As Single
            Get
                Return _calorificValue
            End Get
            Set(value As Single)
                _calorificValue = value
            End Set
        End Property


        ''' <summary>
        ''' When both calorific value and correction factor are 0, returns KWHFactor alone;
        ''' otherwise returns the product, so if only one of them is 0 the result is 0. For example,
        ''' 2 × 0.5 × 10 gives 10. The product is computed in Single and widened to Double on
        ''' return.
        ''' </summary>
        Public ReadOnly Property CombinedFactor As Double
            Get
                If CalorificValue = 0 And CorrectionFactor = 0 Then
                    Return KWHFactor
                End If

                Return KWHFactor * CorrectionFactor * CalorificValue
            End Get
        End Property

        #End Region

        ''' <summary>
        ''' With KWHFactor at 1 and the other two factors at 0, a new instance's CombinedFactor is
        ''' 1.
        ''' </summary>
        Public Sub New()
            'Initialise to default values
            KWHFactor = 1
        End Sub
	End Class
End Namespace
