' Records the air-conditioning answers for a certificate: whether it exists, whether total output
' is known, the known or estimated output, and the inspection state. Validate first calls
' UpdateFieldsState to clear answers made irrelevant by earlier ones, then checks that each answer
' still needed is given. Validate reads Parent, which XmlSerializer skips, so Parent must be
' assigned through the constructor or the property before validating.
Imports System.Xml.Serialization

Namespace BusinessObjects.DECs
Public Class AirConditioningInspection
    Inherits BaseObject

#Region "Field declarations"

    Private _hasAirConditioning As YesNoAnswer
    Private _isTotalOutputKnown As YesNoAnswer
    Private _totalKnownOutput As Double
    Private _estimatedOutput As EstimatedOutputAnswer
    Private _inspectionState As AirConditioningInspectionState

    Private _parent As CertificateData
#End Region

#Region "Property definitions"
    Public Property HasAirConditioning() As YesNoAnswer
        Get
            Return _hasAirConditioning
        End Get
        Set(ByVal Value As YesNoAnswer)
            _hasAirConditioning = Value
        End Set
    End Property

    Public Property IsTotalOutputKnown() As YesNoAnswer
        Get
            Return _isTotalOutputKnown
        End Get
        Set(ByVal Value As YesNoAnswer)
            _isTotalOutputKnown = Value
        End Set
    End Property

    Public Property TotalKnownOutput() As Double
        Get
            Return _totalKnownOutput
        End Get
        Set(ByVal Value As Double)
            ' Rounds to a whole number, then drops the sign. Math.Round rounds halves to even, so
            ' 2.5 stores 2, 3.5 stores 4 and -2.6 stores 3.
            _totalKnownOutput = Math.Abs(Math.Round(Value, 0))
            OnPropertyChanged("TotalKnownOutput")
        End Set
    End Property

    Public Property EstimatedOutput() As EstimatedOutputAnswer
        Get
            Return _estimatedOutput
        End Get
        Set(ByVal Value As EstimatedOutputAnswer)
            _estimatedOutput = Value
        End Set
    End Property

    Public Property InspectionState() As AirConditioningInspectionState
        Get
            Return _inspectionState
        End Get
        Set(ByVal Value As AirConditioningInspectionState)
            _inspectionState = Value
        End Set
    End Property

#End Region

#Region "Parent Property"
    <XmlIgnore()> _
    Public Property Parent() As CertificateData
        Get
            Return _parent
        End Get
        Set(ByVal Value As CertificateData)
            _parent = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New(parent As CertificateData)

        ' set the parent
        _parent = parent
    End Sub
#End Region

#Region "Methods"
    Public Function Validate() As Boolean

        ' If we are only producing the asset certificate then return true
        If (_parent.Version = 2) And (_parent.ProduceAssetOnlyCertificate) Then
            Return True
        End If

        ' Clears dependent answers that no longer apply before checking. This changes the stored
        ' fields without raising change notifications.
        UpdateFieldsState()

        Select Case _hasAirConditioning
            Case YesNoAnswer.Unanswered
                Return False
            ' Yes falls through to the output and inspection checks below.
            Case YesNoAnswer.Yes

            Case YesNoAnswer.No
                Return True
        End Select

        Select Case _isTotalOutputKnown
            Case YesNoAnswer.Unanswered
                Return False
            Case YesNoAnswer.Yes
                ' A known output of 0 counts as unanswered. Because the setter rounds, an entry of
                ' 0.4 also fails here.
                If _totalKnownOutput = 0 Then
                    Return False
                End If
            Case YesNoAnswer.No
                If _estimatedOutput = EstimatedOutputAnswer.Unanswered Then
                    Return False
                End If
        End Select

        Select Case _inspectionState
            Case AirConditioningInspectionState.Unanswered
                Return False
            Case Else
                Return True
        End Select

    End Function

    ''' <summary>
    ''' For example, HasAirConditioning No resets IsTotalOutputKnown to Unanswered, which in turn
    ''' sets TotalKnownOutput to 0. An IsTotalOutputKnown of Yes clears EstimatedOutput instead.
    ''' </summary>
    Private Sub UpdateFieldsState()

        If _hasAirConditioning <> YesNoAnswer.Yes Then
            _isTotalOutputKnown = YesNoAnswer.Unanswered
        End If

        If _isTotalOutputKnown <> YesNoAnswer.Yes Then
            _totalKnownOutput = 0
        Else
            _estimatedOutput = EstimatedOutputAnswer.Unanswered
        End If

        ' Choosing to estimate the output without giving an estimate also clears the inspection
        ' state.
        If (_isTotalOutputKnown = YesNoAnswer.No) And (_estimatedOutput = EstimatedOutputAnswer.Unanswered) Then
            _inspectionState = AirConditioningInspectionState.Unanswered
        End If

    End Sub
#End Region
End Class
End Namespace
