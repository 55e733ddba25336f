Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports

Namespace BusinessObjects.DECs
	''' <summary>
	''' Contains specific information for a DEC site
	''' </summary>
	''' <remarks></remarks>
	Public Class CertificateSite
        Inherits ReportSite

#Region "Properties"
		Private _hvac As String
		Private _internalEnvironmentOther As String


        Public Property HVAC() As String
            Get
                Return _hvac
            End Get
            Set(ByVal Value As String)
                _hvac = Value
                ValidateHVAC()
                OnPropertyChanged("HVAC")
            End Set
        End Property

        Public Property InternalEnvironmentOther() As String
            Get
                Return _internalEnvironmentOther
            End Get
            Set(ByVal Value As String)
                _internalEnvironmentOther = Value
                ValidateInternalEnvironmentOther()
                OnPropertyChanged("InternalEnvironmentOther")
            End Set
        End Property

#End Region

#Region "Constructors"


        Public Sub New()
            MyBase.New()
        End Sub


        Public Sub New(ByVal parent As IReport)
            MyBase.New(parent)
        End Sub

#End Region

#Region "HVAC Options"
		''' <summary>
		''' For a given enviornment, generates a set of acceptable HVAC options
		''' </summary>
		''' <param name="environment">The internal enviornment of the site to create HVAC options for</param>
		''' <returns>A string array of all HVAC values available to this HVAC environment</returns>
		''' <remarks>If brought into the GUI, probably appropriate to have the HVAC as an explicit Type rather than a string</remarks>
		Public Shared Function GenerateHVACValues(ByVal environment As String) As String()

			Dim oValid As New List(Of String)
			oValid.Add("Radiators")
			oValid.Add("Under-floor Heating")
			oValid.Add("Convectors")
			oValid.Add("Local System")

			oValid.Add("Partially Centralised")
			oValid.Add("Centralised")
            ' Choosing "Other" makes InternalEnvironmentOther required.
            oValid.Add("Other")

			Return oValid.ToArray()


		End Function

#End Region

#Region "Validation"

		''' <summary>
		''' Validates that a valid HVAC system has been selected for the site
		''' </summary>
		Private Sub ValidateHVAC()
			Dim oValidHvacs() As String = GenerateHVACValues(Me.InternalEnvironment)
			' A match must be exact and case-sensitive through Array.IndexOf, so Nothing or any
			' variant spelling fails.
			Dim iIndex As Integer = Array.IndexOf(oValidHvacs, _hvac)
			If iIndex < 0 Then
				SetError("HVAC", "A valid HVAC system must be selected")
			Else
				SetError("HVAC", String.Empty)
			End If
		End Sub

        Private Sub ValidateInternalEnvironmentOther()
            ' Text is needed when either the HVAC or the environment is "Other", and an empty
            ' string counts as missing. The HVAC setter does not run this check, so changing HVAC
            ' alone does not update this error until Validate runs or this property is set.
            If (_hvac = "Other" Or Me.InternalEnvironment = "Other") And String.IsNullOrEmpty(_internalEnvironmentOther) Then
                SetError("InternalEnvironmentOther", "Other must be specified")
            Else
                SetError("InternalEnvironmentOther", String.Empty)
            End If

        End Sub

        Public Overrides Function Validate() As Boolean
            ' Base validation runs first, and its errors add to HasErrors below.
            MyBase.Validate()

            ValidateHVAC()
            ValidateInternalEnvironmentOther()

            Return Not Me.HasErrors
        End Function

#End Region


	End Class

End Namespace
