' Holds the figures from one earlier certificate as a bindable object: whether it exists, its
' nominated date, operational rating, LZC savings and electrical and heating CO2 totals. Every
' setter raises a change notification through BaseObject. Only the operational rating is
' validated, both when it is set and when Validate is called, and the error is stored under the
' property name through SetError.
Namespace BusinessObjects.DECs
Public Class PreviousCertificateData
    Inherits BaseObject

#Region "Members"
    Private _hasCertificate As Boolean
    Private _nominatedDate As Date
    Private _operationalRating As Integer
    Private _lzcSavings As Double
    Private _totalCO2Electrical As Double
    Private _totalCO2Heating As Double
#End Region

#Region "Properties"
    Public Property HasCertificate As Boolean
        Get
            Return _hasCertificate
        End Get
        Set(value As Boolean)
            _hasCertificate = value
            OnPropertyChanged("HasCertificate")
        End Set
    End Property
    Public Property NominatedDate As Date
        Get
            Return _nominatedDate
        End Get
        Set(value As Date)
            _nominatedDate = value
            OnPropertyChanged("NominatedDate")
        End Set
    End Property
    Public Property OperationalRating As Integer
        Get
            Return _operationalRating
        End Get
        Set(value As Integer)
            _operationalRating = value

            ' The rule runs before the notification, so listeners that read the error state see
            ' the new result.
            ValidateOperationalRating()

            OnPropertyChanged("OperationalRating")
        End Set
    End Property
    Public Property LZCSavings As Double
        Get
            Return _lzcSavings
        End Get
        Set(value As Double)
            _lzcSavings = value
            OnPropertyChanged("LZCSavings")
        End Set
    End Property
    Public Property TotalCO2Electrical As Double
        Get
            Return _totalCO2Electrical
        End Get
        Set(value As Double)
            _totalCO2Electrical = value
            OnPropertyChanged("TotalCO2Electrical")
        End Set
    End Property
    Public Property TotalCO2Heating As Double
        Get
            Return _totalCO2Heating
        End Get
        Set(value As Double)
            _totalCO2Heating = value
            OnPropertyChanged("TotalCO2Heating")
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Validation"

    Private Sub ValidateOperationalRating()
        ' The accepted range is inclusive. For example, -1 or 10000 records the error, while 0 and
        ' 9999 pass. Passing String.Empty clears the entry, so a corrected value removes the
        ' earlier message.
        If _operationalRating < 0 Or _operationalRating > 9999 Then
            SetError("OperationalRating", "Operational Rating must be between 0 and 9999")
        Else
            SetError("OperationalRating", String.Empty)
        End If
    End Sub

#End Region


#Region "IDataErrorInfo"


    ''' <summary>
    ''' The setter only checks a value when it is assigned, so a new object still holding the
    ''' default 0 has no recorded check until this runs. The result is the inverse of HasErrors, so
    ''' any error set on this object makes it False.
    ''' </summary>
    Public Function Validate() As Boolean
        ValidateOperationalRating()


        Return HasErrors = False
    End Function


#End Region

End Class
End Namespace
