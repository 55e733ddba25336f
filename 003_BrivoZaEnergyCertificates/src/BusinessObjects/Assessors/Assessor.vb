' Holds an assessor's identity, accreditation, disclosure and insurance details for a report, and
' validates the required ones as they are set. The setters for the name, employer, address,
' accrediting body, assessor number and disclosure fields record or clear an error in BaseObject's
' table before raising PropertyChanged, so a bound view that reads the error sees it up to date.
' Validate reruns every check at once. The disclosure rules depend on the owning report's Version,
' reached through Parent, which is not serialized and must be set again after XML loading for
' those rules to apply.
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions

Namespace BusinessObjects.Assessors

    Public Class Assessor
        Inherits BaseObject

        ''' <summary>
        ''' String fields start empty rather than Nothing, but no check runs on construction, so a
        ''' new assessor reports no errors until a setter or Validate runs.
        ''' </summary>
        Private _name As String = String.Empty
        Private _employer As String = String.Empty
        Private _address1 As String = String.Empty
        Private _accreditingBody As String = String.Empty
        Private _assessorNumber As String = String.Empty
        Private _activationCode As String = String.Empty
        Private _disclosures As String = String.Empty

        ''' <summary>
        ''' Checked only for report versions 3 and later, where it takes the place of the free-text
        ''' _disclosures.
        ''' </summary>
        Private _disclosureReason As RelatedDisclosureType

        Private _hasProfessionalIndemnityInsurance As Boolean
        Private _insurerName As String = String.Empty
        Private _policyNumber As String = String.Empty
        Private _policyEffectiveDate As Date
        Private _policyExpiryDate As Date
        Private _policyLimit As Double
        Private _useCustomEmployerName As Boolean

        Private _register As Register

        Private _parent As IReport
        ''' <summary>
        ''' Kept out of XML output; while it is Nothing, the disclosure checks are skipped entirely.
        ''' </summary>
        <XmlIgnore()> _
        Public Property Parent() As IReport
            Get
                Return _parent
            End Get
            Set(ByVal value As IReport)
                _parent = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                ValidateName()
                OnPropertyChanged("Name")
            End Set
        End Property

        Public Property Employer() As String
            Get
                Return _employer
            End Get
            Set(ByVal value As String)
                _employer = value
                ValidateEmployer()
                OnPropertyChanged("Employer")
            End Set
        End Property

        Public Property Address1() As String
            Get
                Return _address1
            End Get
            Set(ByVal value As String)
                _address1 = value
                ValidateAddress1()
                OnPropertyChanged("Address1")
            End Set
        End Property

        Public Property AccreditingBody() As String
            Get
                Return _accreditingBody
            End Get
            Set(ByVal value As String)
                _accreditingBody = value
                ValidateAccreditingBody()
                OnPropertyChanged("AccreditingBody")
            End Set
        End Property

        Public Property AssessorNumber() As String
            Get
                Return _assessorNumber
            End Get
            Set(ByVal value As String)
                _assessorNumber = value
                ValidateAssessorNumber()
                OnPropertyChanged("AssessorNumber")
            End Set
        End Property

        Public Property ActivationCode() As String
            Get
                Return _activationCode
            End Get
            Set(ByVal value As String)
                ' Neither validated nor announced, so changing it raises no PropertyChanged.
                _activationCode = value
            End Set
        End Property

        Public Property Disclosures() As String
            Get
                Return _disclosures
            End Get
            Set(ByVal value As String)
                _disclosures = value
                ' Both disclosure fields share one check, so changing either one re-evaluates and
                ' clears the errors for the pair.
                ValidateDisclosures()
                OnPropertyChanged("Disclosures")
            End Set
        End Property

        Public Property DisclosureReason() As RelatedDisclosureType
            Get
                Return _disclosureReason
            End Get
            Set(ByVal value As RelatedDisclosureType)
                _disclosureReason = value
                ValidateDisclosures()
                OnPropertyChanged("DisclosureReason")
            End Set
        End Property

        Public Property HasProfessionalIndemnityInsurance() As Boolean
            Get
                Return _hasProfessionalIndemnityInsurance
            End Get
            Set(ByVal value As Boolean)
                ' The insurance fields raise PropertyChanged but have no validation, so they never
                ' add errors.
                _hasProfessionalIndemnityInsurance = value
                OnPropertyChanged("HasProfessionalIndemnityInsurance")
            End Set
        End Property

        Public Property InsurerName() As String
            Get
                Return _insurerName
            End Get
            Set(ByVal value As String)
                _insurerName = value
                OnPropertyChanged("InsurerName")
            End Set
        End Property

        Public Property PolicyNumber() As String
            Get
                Return _policyNumber
            End Get
            Set(ByVal value As String)
                _policyNumber = value
                OnPropertyChanged("PolicyNumber")
            End Set
        End Property

        Public Property PolicyEffectiveDate() As Date
            Get
                Return _policyEffectiveDate
            End Get
            Set(ByVal value As Date)
                _policyEffectiveDate = value
                OnPropertyChanged("PolicyEffectiveDate")
            End Set
        End Property

        Public Property PolicyExpiryDate() As Date
            Get
                Return _policyExpiryDate
            End Get
            Set(ByVal value As Date)
                _policyExpiryDate = value
                OnPropertyChanged("PolicyExpiryDate")
            End Set
        End Property

        Public Property PolicyLimit() As Double
            Get
                Return _policyLimit
            End Get
            Set(ByVal value As Double)
                _policyLimit = value
                OnPropertyChanged("PolicyLimit")
            End Set
        End Property

        ' Flag for Assessor employer {name} text tag
        Public Property UseCustomEmployerName() As Boolean
            Get
                Return _useCustomEmployerName
            End Get
            Set(ByVal value As Boolean)
                _useCustomEmployerName = value
                OnPropertyChanged("UseCustomEmployerName")
            End Set
        End Property

        Public Property Register() As Register
            Get
                Return _register
            End Get
            Set(ByVal value As Register)
                _register = value
                OnPropertyChanged("Register")
            End Set
        End Property

        ''' <summary>
        ''' Parameterless constructor as XmlSerializer requires; it leaves Parent unset.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Links the assessor to its report so the version-dependent disclosure checks can run.
        ''' </summary>
        Public Sub New(ByVal parent As IReport)
            _parent = parent
        End Sub

#Region " Validation "

        Private Sub ValidateName()
            CheckFieldIsPopulated(_name, "Name", "A valid assessor name is required")
        End Sub

        Private Sub ValidateEmployer()
            CheckFieldIsPopulated(_employer, "Employer", "A valid employer/trading name is required")
        End Sub

        Private Sub ValidateAddress1()
            CheckFieldIsPopulated(_address1, "Address1", "A valid address is required")
        End Sub

        Private Sub ValidateAccreditingBody()
            CheckFieldIsPopulated(_accreditingBody, "AccreditingBody", "A valid accrediting body is required")
        End Sub

        Private Sub ValidateAssessorNumber()
            ' The format check runs only when a value is present, so an empty number gets just the
            ' required-field message.
            If CheckFieldIsPopulated(_assessorNumber, "AssessorNumber", "A valid assessor number is required") Then
                ' Four characters from uppercase A to Z, underscore or slash, then six digits:
                ' 'ABCD123456' and 'AB/_123456' pass, while 'abcd123456' (lower case) and
                ' 'ABC123456' (three letters) fail.
                If Not Regex.IsMatch(_assessorNumber, "^[_A-Z/]{4}[0-9]{6}$") Then
                    ' CheckFieldIsPopulated has just removed the entry under this key, so the
                    ' format message takes its place.
                    SetError("AssessorNumber", "Assessor number is not in a valid format")
                End If
            End If
        End Sub

        Private Sub ValidateDisclosures()
            ' Clear any existing errors
            SetError("Disclosures", String.Empty)
            SetError("DisclosureReason", String.Empty)

            ' Validate different fields depending on disclosures type
            If _parent IsNot Nothing Then
                ' Version 3 and later require a reason other than NoneMade; earlier versions
                ' instead require non-empty disclosure text, such as N/A.
                If _parent.Version >= 3 Then
                    If _disclosureReason = RelatedDisclosureType.NoneMade Then
                        SetError("DisclosureReason", "A related party disclosure must be made.")
                    End If
                Else
                    CheckFieldIsPopulated(_disclosures, "Disclosures", "Any disclosures must be made. Enter N/A if not applicable")
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs every check even after one fails, so all errors get recorded, then returns True
        ''' only if the error table is empty. The disclosure checks still depend on Parent being
        ''' set.
        ''' </summary>
        Public Function Validate() As Boolean
            ValidateName()
            ValidateEmployer()
            ValidateAddress1()
            ValidateAccreditingBody()
            ValidateAssessorNumber()
            ValidateDisclosures()

            Return Not HasErrors
        End Function

#End Region

    End Class

End Namespace
