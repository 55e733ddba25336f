Namespace BusinessObjects.EnergyManager
	''' <summary>
	''' Describes a utility by name and units, with flags saying whether it counts as energy and
	''' whether it is custom. Setters store values as given.
	''' </summary>
	Public Class Utility
		Inherits BusinessObject

	    Private _name As String
	    Private _units As String
		Private _isEnergyUtility As Boolean
		Private _isCustomUtility As Boolean


	#Region " Constructors "
		''' <summary>
		''' Name and Units start as empty strings rather than Nothing, and both flags start False.
		''' </summary>
		Public Sub New()
			Name = String.Empty
			Units = String.Empty
		End Sub

		''' <summary>
		''' isCustomUtility comes first, ahead of name, while isEnergyUtility comes last; positional
		''' calls must follow this order.
		''' </summary>
		Public Sub New(isCustomUtility As Boolean, name As String, units As String, isEnergyUtility As Boolean)
			Me.Name = name
			Me.Units = units
			Me.IsEnergyUtility = isEnergyUtility
			Me.IsCustomUtility = isCustomUtility
		End Sub

	#End Region


	#Region " Properties "

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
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


        Public Property IsEnergyUtility As Boolean
            Get
                Return _isEnergyUtility
            End Get
            Set(value As Boolean)
                _isEnergyUtility = value
            End Set
        End Property


        Public Property IsCustomUtility As Boolean
            Get
                Return _isCustomUtility
            End Get
            Set(value As Boolean)
                _isCustomUtility = value
            End Set
        End Property

        #End Region

	End Class
End Namespace
