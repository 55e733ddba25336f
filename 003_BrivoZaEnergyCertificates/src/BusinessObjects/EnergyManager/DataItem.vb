Namespace BusinessObjects.EnergyManager
	''' <summary>
	''' Holds one reading record: two dates, a reading code, base units, consumption and eight meter
	''' values. Every setter stores its value as given, with no validation or cross-checks.
	''' </summary>
	Public Class DataItem
	    ''' <summary>
	    ''' DataSetId is a plain integer; no reference to a data set object is kept.
	    ''' </summary>
	    Private _id, _dataSetId As Integer
	    Private _dataMode As DataMode
	    ''' <summary>
	    ''' Both dates default to Date.MinValue until assigned, so an unset date can be recognised
	    ''' only by comparing with that value.
	    ''' </summary>
	    Private _date, _previousDate As Date
	    ''' <summary>
	    ''' ReadingCode is the only reference-type field, and the constructor sets it to
	    ''' String.Empty, so it is Nothing only if a caller assigns Nothing.
	    ''' </summary>
	    Private _readingCode As String
	    ''' <summary>
	    ''' Numeric fields start at 0, and nothing in this class ties Consumption to BaseUnits or to
	    ''' the meter values.
	    ''' </summary>
	    Private _baseUnits, _consumption As Double
	    ''' <summary>
	    ''' Meter1 to Meter8 are eight independent slots, each exposed through its own property.
	    ''' </summary>
	    Private _meter1, _meter2 As Double
	    Private _meter3, _meter4 As Double
	    Private _meter5, _meter6 As Double
        Private _meter7, _meter8 As Double


        Public Property Id As Integer
            Get
                Return _id
            End Get
            Set(value As Integer)
                _id = value
            End Set
        End Property

        Public Property DataSetId As Integer
            Get
                Return _dataSetId
            End Get
            Set(value As Integer)
                _dataSetId = value
            End Set
        End Property

        ''' <summary>
        ''' DataMode is stored as given; no other member reacts to it.
        ''' </summary>
        Public Property DataMode As DataMode
            Get
                Return _dataMode
            End Get
            Set(value As DataMode)
                _dataMode = value
            End Set
        End Property


        ''' <summary>
        ''' The brackets escape Date, a Visual Basic keyword, so the property can carry that name.
        ''' </summary>
        Public Property [Date] As Date
            Get
                Return _date
            End Get
            Set(value As Date)
                _date = value
            End Set
        End Property

        Public Property PreviousDate As Date
            Get
                Return _previousDate
            End Get
            Set(value As Date)
                _previousDate = value
            End Set
        End Property

        Public Property ReadingCode As String
            Get
                Return _readingCode
            End Get
            Set(value As String)
                _readingCode = value
            End Set
        End Property


        Public Property BaseUnits As Double
            Get
                Return _baseUnits
            End Get
            Set(value As Double)
                _baseUnits = value
            End Set
        End Property

        Public Property Consumption As Double
            Get
                Return _consumption
            End Get
            Set(value As Double)
                _consumption = value
            End Set
        End Property

        Public Property Meter1 As Double
            Get
                Return _meter1
            End Get
            Set(value As Double)
                _meter1 = value
            End Set
        End Property

        Public Property Meter2 As Double
            Get
                Return _meter2
            End Get
            Set(value As Double)
                _meter2 = value
            End Set
        End Property

        Public Property Meter3 As Double
            Get
                Return _meter3
            End Get
            Set(value As Double)
                _meter3 = value
            End Set
        End Property

        Public Property Meter4 As Double
            Get
                Return _meter4
            End Get
            Set(value As Double)
                _meter4 = value
            End Set
        End Property

        Public Property Meter5 As Double
            Get
                Return _meter5
            End Get
            Set(value As Double)
                _meter5 = value
            End Set
        End Property

        Public Property Meter6 As Double
            Get
                Return _meter6
            End Get
            Set(value As Double)
                _meter6 = value
            End Set
        End Property

        Public Property Meter7 As Double
            Get
                Return _meter7
            End Get
            Set(value As Double)
                _meter7 = value
            End Set
        End Property

        Public Property Meter8 As Double
            Get
                Return _meter8
            End Get
            Set(value As Double)
                _meter8 = value
            End Set
        End Property


        ''' <summary>
        ''' Only ReadingCode needs setting here; every other field already holds its type's default.
        ''' </summary>
        Public Sub New()
            _readingCode = String.Empty
        End Sub
	End Class
End Namespace
