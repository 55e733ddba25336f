' Describes one on-site renewable source and turns its generated energy into annualised kWh and a
' CO2 figure. CanBeIncluded reruns Validate on every read, which clears the warnings table and
' rebuilds it from the period length and its alignment with the parent's assessment dates. Any
' warning excludes the source: CorrectedConsumption becomes 0, and so does CorrectedCO2.
' CorrectedCO2 and the alignment check read the parent's heating fuel and data access object.
' Parent is not serialised, so after loading from XML it is Nothing until it is assigned.
Imports System.Xml.Serialization

Namespace BusinessObjects.DECs
Public Class RenewableEnergySource
    Inherits BaseObject

    Private _parent As CertificateData

    Private _energyType As RenewableEnergyTypes
    Private _name As String
    Private _generatedkWh As Double

    Private _periodStart As Date
    Private _periodEnd As Date
    Private _warnings As Hashtable

    <XmlIgnore()> _
    Public Property Parent As CertificateData
        Get
            Return _parent
        End Get
        Set(ByVal value As CertificateData)
            _parent = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property EnergyType As RenewableEnergyTypes
        Get
            Return _energyType
        End Get
        Set(ByVal value As RenewableEnergyTypes)
            _energyType = value
        End Set
    End Property

    Public Property GeneratedkWh As Double
        Get
            Return _generatedkWh
        End Get
        Set(ByVal value As Double)
            _generatedkWh = value
        End Set
    End Property

    Public Property PeriodStart As Date
        Get
            Return _periodStart
        End Get
        Set(ByVal value As Date)
            _periodStart = value
        End Set
    End Property

    Public Property PeriodEnd As Date
        Get
            Return _periodEnd
        End Get
        Set(ByVal value As Date)
            _periodEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the day after the stored inclusive end. Setting 1 Apr stores 31 Mar.
    ''' </summary>
    Public Property PeriodEndDisplay As Date
        Get
            Return PeriodEnd.AddDays(1)
        End Get
        Set(ByVal value As Date)
            PeriodEnd = value.AddDays(-1)
        End Set
    End Property

    Public Sub New()
        _warnings = New Hashtable()
    End Sub

    ''' <summary>
    ''' Starts the source with the heating fuel's period so that it lines up with it. The parent is
    ''' dereferenced directly, so it must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal parent As CertificateData)
        _warnings = New Hashtable()

        _parent = parent

        If Not _parent.HeatingFuel Is Nothing Then
            _periodStart = _parent.HeatingFuel.PeriodStart
            _periodEnd = _parent.HeatingFuel.PeriodEnd
        End If
        
    End Sub

    Public ReadOnly Property CorrectedConsumption As Double
        Get
            If CanBeIncluded = False Then
                Return 0
            End If

            ' The day count is inclusive. For example, 1 Apr 2020 to 31 Mar 2021 gives 365 days,
            ' so 1000 kWh stays 1000. A 182-day period scales 1000 kWh to 2005.49.
            Dim days As Integer = _periodEnd.Subtract(_periodStart).Days + 1
            ' The count is 0 only when the end is the day before the start, which would otherwise
            ' cause a division by zero. Longer reversed periods fail the period check and are
            ' already excluded.
            If days = 0 Then
                Return 0
            Else
                Return Math.Round(_generatedkWh * 365 / days, 2)
            End If
        End Get
    End Property

    Public ReadOnly Property CorrectedCO2 As Double
        Get
          
            If _energyType = RenewableEnergyTypes.Electricity Then
                ' Typical CO2 intensity of this electricity
                Dim electricityFuel As CentralInformationPoint.CIPFuel = _parent.CentralInformationPointDAO.LoadFuel("Electricity")
                ' The annual kWh is multiplied by the carbon intensity of the "Electricity" fuel
                ' loaded from the CIP data.
                Return CorrectedConsumption * electricityFuel.CarbonIntensity
            ElseIf _energyType = RenewableEnergyTypes.Heating Then
                ' Use actual heating fuel carbon intensity, CED fuel efficiency of 0.8 (typical of gas boiler)
                If _parent.HeatingFuel Is Nothing Then Return 0
                ' The heat is divided by 0.8 to give the fuel a boiler would have burned. For
                ' example, 800 kWh of heat becomes 1000 kWh, which is then multiplied by the
                ' heating fuel's CO2Factor.
                Return CorrectedConsumption * _parent.HeatingFuel.CO2Factor / 0.8
            ElseIf _energyType = RenewableEnergyTypes.HeatingHeatPump Then
                ' Use natural gas carbon intensity, CED fuel efficiency of 0.8 (typical of gas boiler)
                Dim gas As CentralInformationPoint.CIPFuel = _parent.CentralInformationPointDAO.LoadFuel("Natural Gas")
                Return CorrectedConsumption * gas.CarbonIntensity / 0.8
            ElseIf _energyType = RenewableEnergyTypes.Cooling Then

                ' Typical CO2 intensity of this electricity
                Dim electricityFuel As CentralInformationPoint.CIPFuel = _parent.CentralInformationPointDAO.LoadFuel("Electricity")
                ' Uses the electricity intensity, with the result divided by 2.25.
                Return CorrectedConsumption * electricityFuel.CarbonIntensity / 2.25
            End If

            ' Any other energy type gives no CO2, even when its consumption is nonzero.
            Return 0

        End Get
    End Property

    Public ReadOnly Property CanBeIncluded As Boolean
        Get
            Validate()

            Return _warnings.Count = 0

        End Get
    End Property

    Private Sub ValidatePeriod()

        _warnings.Remove("CriticalPeriod")
        ' This first value is the absolute limit before critical validation is violated
        Dim maxDeviation As Integer = 15
        ' The count has no +1 here. For example, 1 Apr 2020 to 31 Mar 2021 gives Days = 364, so
        ' the deviation is 1, well within the 15 allowed.
        Dim deviation As Integer = Math.Abs(_periodEnd.Subtract(_periodStart).Days - 365)
        If deviation > maxDeviation Then
            Dim warning As String
            warning = "Invalid measurement period. This renewable energy source cannot be included"
            _warnings("CriticalPeriod") = warning
        End If
    End Sub

    Private Sub ValidateSynchronisation()

        _warnings.Remove("CriticalSynchronisation")
        ' Without a heating fuel, the alignment check is skipped.
        If _parent.HeatingFuel Is Nothing Then Return

        ' This first value is the absolute limit before critical validation is violated
        Dim maxDeviation As Integer = 31
        Dim startDeviation As Integer = Math.Abs(_periodStart.Subtract(_parent.AssessmentStartDate).Days)
        Dim endDeviation As Integer = Math.Abs(_periodEnd.Subtract(_parent.AssessmentEndDate).Days)

        ' Either end lying more than 31 days from the assessment date excludes the source.
        If startDeviation > maxDeviation Or endDeviation > maxDeviation Then
            Dim warning As String
            warning = "Invalid alignment with assessment period. This renewable energy source cannot be deducted."
            _warnings("CriticalSynchronisation") = warning

        End If

    End Sub

    ''' <summary>
    ''' Warnings are cleared first so that stale ones do not survive. The checks write only to the
    ''' warnings table, while the return value reflects HasErrors. CanBeIncluded uses the warning
    ''' count instead.
    ''' </summary>
    Public Function Validate() As Boolean
        _warnings.Clear()

        ValidatePeriod()
        ValidateSynchronisation()

        Return HasErrors = False
    End Function

    ''' <summary>
    ''' Returns the warning stored under a key such as "CriticalPeriod", or Nothing if that key has
    ''' no warning.
    ''' </summary>
    Default Public ReadOnly Property Warnings(ByVal columnName As String) As String
        Get
            Return _warnings(columnName)
        End Get
    End Property

End Class
End Namespace
