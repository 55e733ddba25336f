Namespace BusinessObjects.EnergyManager
	''' <summary>
	''' Site record with a name, address parts and a code. Each setter stores the value and raises
	''' OnPropertyChanged with the property's own name only when the value differs, so listeners
	''' hear once per real change.
	''' </summary>
	Public Class Site
	    Inherits BusinessObject


	    ''' <summary>
	    ''' All fields start as Nothing, so the first assignment of a non-empty value raises a
	    ''' notification.
	    ''' </summary>
	    Private _name As String
        Private _address1, _address2 As String
        Private _town, _county, _postcode As String
        Private _code As String

	#Region " Public Methods "
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Visual Basic string comparison treats Nothing and "" as equal. Assigning "" to a
                ' field that is Nothing therefore leaves it Nothing and raises no notification.
                If _name <> value Then
                    _name = value
                    OnPropertyChanged("Name")
                End If
            End Set
        End Property


        Public Property Address1 As String
            Get
                Return _address1
            End Get
            Set(value As String)
                If _address1 <> value Then
                    _address1 = value
                    OnPropertyChanged("Address1")
                End If
            End Set
        End Property


        Public Property Address2 As String
            Get
                Return _address2
            End Get
            Set(value As String)
                If _address2 <> value Then
                    _address2 = value
                    OnPropertyChanged("Address2")
                End If
            End Set
        End Property


        Public Property Town As String
            Get
                Return _town
            End Get
            Set(value As String)
                If _town <> value Then
                    _town = value
                    OnPropertyChanged("Town")
                End If
            End Set
        End Property


        Public Property County As String
            Get
                Return _county
            End Get
            Set(value As String)
                If _county <> value Then
                    _county = value
                    OnPropertyChanged("County")
                End If
            End Set
        End Property


        Public Property Postcode As String
            Get
                Return _postcode
            End Get
            Set(value As String)
                If _postcode <> value Then
                    _postcode = value
                    OnPropertyChanged("Postcode")
                End If
            End Set
        End Property


        Public Property Code As String
            Get
                Return _code
            End Get
            Set(value As String)
                If _code <> value Then
                    _code = value
                    OnPropertyChanged("Code")
                End If
            End Set
        End Property

        #End Region

	End Class
End Namespace
