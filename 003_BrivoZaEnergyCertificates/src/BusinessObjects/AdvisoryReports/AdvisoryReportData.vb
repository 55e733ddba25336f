' Holds one advisory report: its question responses, recommendation lists grouped by payback term,
' assessor, site, summary figures and dates, plus the steps that bring a loaded report to the
' current version. The report creates its Assessor and ReportSite with itself as Parent. The site
' reaches the CIP data access object through that link to check postcodes, and because the site's
' link is not serialised, ResetParents must run after loading. On load, CheckVersion marks a
' report with no stored version as 1, and FixBadQuestionCodes acts only below version 3, so it
' must run before UpgradeToLatestVersion lifts the version to 3.
Imports BrivoZa.EnergyCertificates.BusinessObjects.Assessors
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint
Imports BrivoZa.EnergyCertificates.DataAccess
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace BusinessObjects.AdvisoryReports
    Public Class AdvisoryReportData
        Implements IReport

#Region "Public Properties"

        ''' <summary>
        ''' Version of the report's data layout. The constructor sets 3 for new reports, while a
        ''' loaded report gets whatever the Version setter receives, and both UpgradeToLatestVersion
        ''' and FixBadQuestionCodes branch on this value.
        ''' </summary>
        Private _version As Integer
        ''' <summary>
        ''' Becomes True only when the Version setter runs. The constructor writes _version directly
        ''' and leaves this False, so calling CheckVersion on a freshly constructed report would
        ''' drop its version from 3 to 1.
        ''' </summary>
        Private _versionLoaded As Boolean

        ''' <summary>
        ''' Question responses for the Advisory Report
        ''' </summary>
        ''' <remarks></remarks>
        Private _questions As BindingList(Of QuestionResponse)
        ''' <summary>
        ''' Each response pairs a question reference with its selected answer codes.
        ''' IsAnswerSelected and FixBadQuestionCodes both walk this list, and the constructor starts
        ''' it empty rather than Nothing.
        ''' </summary>
        Public Property Questions() As BindingList(Of QuestionResponse)
            Get
                Return _questions
            End Get
            Set(ByVal value As BindingList(Of QuestionResponse))
                _questions = value
            End Set
        End Property

        ''' <summary>
        ''' Short Term Recommendations (pay by 1 year)
        ''' </summary>
        ''' <remarks></remarks>
        Private _shortTermRecommendations As BindingList(Of Recommendation)
        ''' <summary>
        ''' Callers fill the four recommendation lists separately; nothing in this class checks a
        ''' recommendation's PaybackYears against the list it sits in.
        ''' </summary>
        Public Property ShortTermRecommendations() As BindingList(Of Recommendation)
            Get
                Return _shortTermRecommendations
            End Get
            Set(ByVal Value As BindingList(Of Recommendation))
                _shortTermRecommendations = Value
            End Set
        End Property

        ''' <summary>
        ''' Medium Term Recommendations (Pay by 4 years)
        ''' </summary>
        ''' <remarks></remarks>
        Private _mediumTermRecommendations As BindingList(Of Recommendation)
        Public Property MediumTermRecommendations() As BindingList(Of Recommendation)
            Get
                Return _mediumTermRecommendations
            End Get
            Set(ByVal value As BindingList(Of Recommendation))
                _mediumTermRecommendations = value
            End Set
        End Property

        ''' <summary>
        ''' Long Term Recommendations (Pay by 7 years)
        ''' </summary>
        ''' <remarks></remarks>
        Private _longTermRecommendations As BindingList(Of Recommendation)
        Public Property LongTermRecommendations() As BindingList(Of Recommendation)
            Get
                Return _longTermRecommendations
            End Get
            Set(ByVal value As BindingList(Of Recommendation))
                _longTermRecommendations = value
            End Set
        End Property

        ''' <summary>
        ''' Other (non-Energy savings) Recommendations
        ''' </summary>
        ''' <remarks></remarks>
        Private _otherRecommendations As BindingList(Of Recommendation)
        Public Property OtherRecommendations() As BindingList(Of Recommendation)
            Get
                Return _otherRecommendations
            End Get
            Set(ByVal value As BindingList(Of Recommendation))
                _otherRecommendations = value
            End Set
        End Property

        ''' <summary>
        ''' The person who carried out the inspection
        ''' </summary>
        ''' <remarks></remarks>
        Private _assessor As Assessor
        ''' <summary>
        ''' The constructor creates this with the report as its parent. If it is replaced with
        ''' another Assessor, that object is only linked to this report once ResetParents is called.
        ''' </summary>
        Public Property Assessor() As Assessor Implements IReport.Assessor
            Get
                Return _assessor
            End Get
            Set(ByVal value As Assessor)
                _assessor = value
            End Set
        End Property

        ''' <summary>
        ''' The site information
        ''' </summary>
        ''' <remarks></remarks>
        Private _site As ReportSite
        ''' <summary>
        ''' Ownership works as it does for Assessor: the site needs its parent to reach the CIP
        ''' lookup during postcode validation, so ResetParents should follow any site assigned here.
        ''' </summary>
        Public Property Site() As ReportSite
            Get
                Return _site
            End Get
            Set(ByVal value As ReportSite)
                _site = value
            End Set
        End Property

        Private _summaryData As SummaryData
        ''' <summary>
        ''' Built with its parameterless constructor, so its three fuel slots start as "Not Used".
        ''' </summary>
        Public Property SummaryData() As SummaryData
            Get
                Return _summaryData
            End Get
            Set(ByVal Value As SummaryData)
                _summaryData = Value
            End Set
        End Property

        ''' <summary>
        ''' The date on which the report was generated
        ''' </summary>
        ''' <remarks></remarks>
        Private _issueDate As Date = Date.Today
        ''' <summary>
        ''' Defaults to the day the object is constructed, until a stored or entered value replaces
        ''' it.
        ''' </summary>
        Public Property IssueDate() As Date
            Get
                Return _issueDate
            End Get
            Set(ByVal value As Date)
                _issueDate = value
            End Set
        End Property

        ''' <summary>
        ''' The date the Assessor nominated the site for Advisory Report duties
        ''' </summary>
        ''' <remarks></remarks>
        Private _nominatedDate As Date = Date.Today
        ''' <summary>
        ''' ValidUntil counts from this date, not from IssueDate or InspectionDate.
        ''' </summary>
        Public Property NominatedDate() As Date
            Get
                Return _nominatedDate
            End Get
            Set(ByVal value As Date)
                _nominatedDate = value
            End Set
        End Property

        ''' <summary>
        ''' The date the Assessor inspected the site
        ''' </summary>
        ''' <remarks></remarks>
        Private _inspectionDate As Date = Date.Today
        Public Property InspectionDate() As Date
            Get
                Return _inspectionDate
            End Get
            Set(ByVal value As Date)
                _inspectionDate = value
            End Set
        End Property

        ''' <summary>
        ''' Whether this is a new or a transitional Advisory Report - used to calculate How Long Is My Certificate Valid
        ''' </summary>
        ''' <remarks></remarks>
        Private _isTransitional As Boolean
        ''' <summary>
        ''' Chooses the one-year rather than the ten-year validity period in ValidUntil.
        ''' </summary>
        Public Property IsTransitional() As Boolean
            Get
                Return _isTransitional
            End Get
            Set(ByVal value As Boolean)
                _isTransitional = value
            End Set
        End Property

        ''' <summary>
        ''' Calculates the period for which the report is deemed valid
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public ReadOnly Property ValidUntil() As Date
            Get
                ' A transitional report is valid for one year less a day from nomination, so a
                ' nomination on the 1st of a month runs to the last day of the previous month one
                ' year on. AddYears moves 29 February to 28 February when the target year is not a
                ' leap year.
                If _isTransitional Then
                    Return _nominatedDate.AddYears(1).AddDays(-1)
                End If

                ' Other reports run ten years less a day. The value is recalculated on each read,
                ' so a change to NominatedDate or IsTransitional takes effect at once.
                Return _nominatedDate.AddYears(10).AddDays(-1)
            End Get
        End Property

        ''' <summary>
        ''' Excluded from XML, so a loaded report has no data access object until one is assigned.
        ''' Without it, ReportSite.CheckPostCodeAgainstCIP returns False and every well-formed
        ''' postcode is reported as not found.
        ''' </summary>
        Private _centralInformationPointDAO As ICentralInformationPointDAO
        <Xml.Serialization.XmlIgnore()> _
        Public Property CentralInformationPointDAO() As ICentralInformationPointDAO Implements IReport.CentralInformationPointDAO
            Get
                Return _centralInformationPointDAO
            End Get
            Set(ByVal value As ICentralInformationPointDAO)
                _centralInformationPointDAO = value
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Starts every collection empty and links the child objects back to this report, so
        ''' callers can add to them without checking for Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            Me._questions = New BindingList(Of QuestionResponse)()
            Me._shortTermRecommendations = New BindingList(Of Recommendation)()
            Me._mediumTermRecommendations = New BindingList(Of Recommendation)()
            Me._longTermRecommendations = New BindingList(Of Recommendation)()
            Me._otherRecommendations = New BindingList(Of Recommendation)()

            ' Passing Me sets the parent on creation; ResetParents repeats this after loading.
            Me._assessor = New Assessor(Me)
            Me._site = New ReportSite(Me)
            Me._summaryData = New SummaryData()

            ' New reports start at the latest version, so UpgradeToLatestVersion leaves them
            ' unchanged and FixBadQuestionCodes skips them.
            Me._version = 3

        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Re-links both children to this report. This is needed after deserialisation or after
        ''' Assessor or Site is replaced, and it assumes neither child is Nothing.
        ''' </summary>
        Public Sub ResetParents() Implements IReport.ResetParents
            Me._assessor.Parent = Me
            Me._site.Parent = Me
        End Sub

#Region "IsAnswerSelected"
        ''' <summary>
        ''' Checks if the given answer was selected in the report.
        ''' </summary>
        ''' <param name="answerReference">The answer reference.</param>
        ''' <returns></returns>
        Public Function IsAnswerSelected(ByVal answerReference As String) As Boolean
            ' Checks every answer of every response and returns True on the first exact string
            ' match, whichever question the answer belongs to; an empty Questions list gives
            ' False.
            For Each response As BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports.QuestionResponse In Me.Questions
                For Each answer In response.SelectedAnswers
                    If answer = answerReference Then
                        Return True
                    End If
                Next
            Next

            Return False
        End Function
#End Region

#End Region

#Region "Versioning"

        ''' <summary>
        ''' Any assignment, including one made while loading, marks the version as loaded. This is
        ''' how CheckVersion tells a stored version from a missing one.
        ''' </summary>
        Public Property Version() As Integer Implements IReport.Version
            Get
                Return Me._version
            End Get
            Set(ByVal value As Integer)
                Me._version = value
                Me._versionLoaded = True
            End Set
        End Property
        ''' <summary>
        ''' This _should_ only ever be used on the deserialise, when loading a report.
        ''' </summary>
        Public Sub CheckVersion()
            ' When no Version was stored the setter never ran, so the report is treated as version
            ' 1; otherwise the stored value stands.
            If _versionLoaded = False Then Me._version = 1
        End Sub
        ''' <summary>
        ''' Upgrades the object Version to the latest.
        ''' </summary>
        ''' <remarks>For use on report load, as each upgrade occurs this can be done in a cumulative manner to bring the report object up to the latest version.</remarks>
        Public Sub UpgradeToLatestVersion()
            ' The steps are cumulative: each checks the version the previous step may have
            ' produced. A version 1 report becomes 2 with no data change and then becomes 3, while
            ' versions of 3 or more, or of 0 and below, pass through untouched.
            If Me._version = 1 Then
                Me._version = 2
            End If
            If Me._version = 2 Then
                ' The step from 2 to 3 clears the assessor's disclosure text and records that no
                ' disclosure was made, which gives older reports a defined value for these fields.
                Me._assessor.Disclosures = String.Empty
                Me._assessor.DisclosureReason = RelatedDisclosureType.NoneMade
                Me._version = 3
            End If
        End Sub

#Region "BAD QUESTION CODES"
        ''' <summary>
        ''' These two questions were set up incorrectly (answer codes) - fix them (when "fixable")
        ''' This simply swaps the answers round - bad but seemed the lesser of two evils
        ''' 0017: 0017-004 should be 0017-002
        ''' 0052: 0052-002 should be 0052-001 and vice-versa
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub FixBadQuestionCodes()
            ' Acts only on reports below version 3, and UpgradeToLatestVersion raises 1 and 2 to
            ' 3, so this must run before the upgrade to have any effect. Running it twice on the
            ' same old report would swap the 0052 answers back again.
            If _version < 3 Then
                For Each response As QuestionResponse In _questions
                    If response.QuestionReference = "0017" Then
                        ' An index loop lets each item be replaced in place while the collection
                        ' is being walked.
                        For answerCode As Integer = 0 To response.SelectedAnswers.Count - 1
                            ' The mapping is one-way: "0017-004" becomes "0017-002", and an
                            ' existing "0017-002" stays as it is.
                            If response.SelectedAnswers.Item(answerCode) = "0017-004" Then
                                response.SelectedAnswers.Item(answerCode) = "0017-002"
                            End If
                        Next
                    End If
                    If response.QuestionReference = "0052" Then
                        For answerCode As Integer = 0 To response.SelectedAnswers.Count - 1
                            ' The Else stops a code just changed to "0052-002" from being swapped
                            ' back in the same step, so ["0052-001", "0052-002"] becomes
                            ' ["0052-002", "0052-001"].
                            If response.SelectedAnswers.Item(answerCode) = "0052-001" Then
                                response.SelectedAnswers.Item(answerCode) = "0052-002"
                            Else
                                If response.SelectedAnswers.Item(answerCode) = "0052-002" Then
                                    response.SelectedAnswers.Item(answerCode) = "0052-001"
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End Sub
#End Region
#End Region

    End Class


    ''' <summary>
    ''' One answered question: a reference such as "0017" and the answer codes chosen for it, such
    ''' as "0017-002". The constructor creates an empty answer collection, so SelectedAnswers is
    ''' never Nothing on a new object.
    ''' </summary>
    Public Class QuestionResponse

#Region "Public Properties"

        ''' <summary>
        ''' Reference of the question
        ''' </summary>
        ''' <remarks></remarks>
        Private _questionReference As String
        Public Property QuestionReference() As String
            Get
                Return _questionReference
            End Get
            Set(ByVal value As String)
                _questionReference = value
            End Set
        End Property

        ''' <summary>
        ''' The selected answer references to the response to the question
        ''' </summary>
        ''' <remarks></remarks>
        Private _response As Collection(Of String)
        ''' <summary>
        ''' May hold several codes; IsAnswerSelected and FixBadQuestionCodes both compare them as
        ''' exact strings.
        ''' </summary>
        Public Property SelectedAnswers() As Collection(Of String)
            Get
                Return _response
            End Get
            Set(ByVal value As Collection(Of String))
                _response = value
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
            Me._response = New Collection(Of String)()
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' A single recommendation line, with its reference, text, payback period and carbon impact,
    ''' either entered directly or copied from a CIP recommendation.
    ''' </summary>
    Public Class Recommendation

#Region "Public Properties"

        Private _reference As String
        Public Property Reference() As String
            Get
                Return _reference
            End Get
            Set(ByVal value As String)
                _reference = value
            End Set
        End Property


        Private _text As String
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
            End Set
        End Property


        Private _paybackYears As Double
        ''' <summary>
        ''' Stored as given, with no rounding or range check.
        ''' </summary>
        Public Property PaybackYears() As Double
            Get
                Return _paybackYears
            End Get
            Set(ByVal value As Double)
                _paybackYears = value
            End Set
        End Property

        Private _carbonImpact As CarbonImpact
        ''' <summary>
        ''' The parameterless constructor leaves this at the enum's default value; only the CIP
        ''' constructor sets it explicitly.
        ''' </summary>
        Public Property CarbonImpact() As CarbonImpact
            Get
                Return _carbonImpact
            End Get
            Set(ByVal value As CarbonImpact)
                _carbonImpact = value
            End Set
        End Property

        Private _carbonImpactNotes As String
        Public Property CarbonImpactNotes() As String
            Get
                Return _carbonImpactNotes
            End Get
            Set(ByVal value As String)
                _carbonImpactNotes = value
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies the reference, text and payback period from the CIP record. Carbon impact is
        ''' always set to High, and CarbonImpactNotes stays Nothing.
        ''' </summary>
        Public Sub New(ByVal cipRec As CIPRecommendation)
            ' MyClass.New runs this class's own parameterless constructor, which calls the base
            ' constructor before the fields are copied.
            MyClass.New()
            Me._reference = cipRec.Reference
            Me._text = cipRec.Text
            Me._paybackYears = cipRec.PaybackYears
            Me._carbonImpact = CarbonImpact.High
        End Sub

#End Region

    End Class


    ''' <summary>
    ''' Class to store site information
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ReportSite
        Inherits BaseObject

#Region "Public Properties"

#Region "Name"
        ''' <summary>
        ''' Holds the site's address and details for editing. Each setter stores the value,
        ''' revalidates it and then raises PropertyChanged through BaseObject, so the error state is
        ''' already current when listeners hear of the change.
        ''' </summary>
        Private _name As String
        ''' <summary>
        ''' Name (part of address)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                ' A change to any of the five address parts revalidates the whole group, because
                ' the rule is that at least one of them must be filled.
                ValidateAddress()

                OnPropertyChanged("Name")
            End Set
        End Property
#End Region

#Region "Address1"
        Private _address1 As String
        ''' <summary>
        ''' Address line 1 (part of address)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Address1() As String
            Get
                Return _address1
            End Get
            Set(ByVal value As String)
                _address1 = value
                ValidateAddress()

                OnPropertyChanged("Address1")
            End Set
        End Property
#End Region

#Region "Address2"
        Private _address2 As String
        ''' <summary>
        ''' Address line 2 (part of address)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Address2() As String
            Get
                Return _address2
            End Get
            Set(ByVal value As String)
                _address2 = value
                ValidateAddress()

                OnPropertyChanged("Address2")
            End Set
        End Property
#End Region

#Region "Address3"
        Private _address3 As String
        ''' <summary>
        ''' Address line 3 (part of address)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Address3() As String
            Get
                Return _address3
            End Get
            Set(ByVal value As String)
                _address3 = value
                ValidateAddress()

                OnPropertyChanged("Address3")
            End Set
        End Property
#End Region

#Region "Address4"
        Private _address4 As String
        ''' <summary>
        ''' Address line 4 (part of address)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Address4() As String
            Get
                Return _address4
            End Get
            Set(ByVal value As String)
                _address4 = value
                ValidateAddress()

                OnPropertyChanged("Address4")
            End Set
        End Property
#End Region

#Region "Postcode"
        Private _postcode As String
        ''' <summary>
        ''' Postcode (part of address)
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Postcode() As String
            Get
                Return _postcode
            End Get
            Set(ByVal value As String)
                _postcode = value
                ' The value is stored as given, but validation requires upper case with a single
                ' space, so input such as "sw1a1aa" should go through ReformatPostCode first.
                ValidatePostcode()

                OnPropertyChanged("Postcode")
            End Set
        End Property
#End Region

#Region "UPRN"
        ''' <summary>
        ''' Obsolete: Validate does not check it, so its 12-digit rule applies only when this setter
        ''' runs.
        ''' </summary>
        Private _uprn As String
        ''' <summary>
        ''' UPRN (Universal Property Reference Number)
        ''' </summary>
        ''' <remarks></remarks>
        <Obsolete()> _
        Public Property UPRN() As String
            Get
                Return _uprn
            End Get
            Set(ByVal value As String)
                _uprn = value
                ValidateUPRN()

                OnPropertyChanged("UPRN")
            End Set
        End Property
#End Region

#Region "PropertyReferenceNumber"

        Private _propertyReferenceNumber As String
        Public Property PropertyReferenceNumber() As String
            Get
                Return _propertyReferenceNumber
            End Get
            Set(ByVal value As String)
                _propertyReferenceNumber = value
                ' An empty value is allowed here, so this check never reports the field as
                ' missing.
                ValidatePropertyReferenceNumber()

                OnPropertyChanged("PropertyReferenceNumber")
            End Set
        End Property
#End Region

#Region "Occupier"
        Private _occupier As String
        ''' <summary>
        ''' Occupier
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Occupier() As String
            Get
                Return _occupier
            End Get
            Set(ByVal value As String)
                _occupier = value
                ValidateOccupier()

                OnPropertyChanged("Occupier")
            End Set
        End Property
#End Region

#Region "InternalEnvironment"
        Private _internalEnvironment As String
        ''' <summary>
        ''' The internal environment of the building
        ''' </summary>
        ''' <remarks></remarks>
        Public Property InternalEnvironment() As String
            Get
                Return _internalEnvironment
            End Get
            Set(ByVal value As String)
                _internalEnvironment = value
                ' The value must exactly match one of the entries from
                ' GenerateInternalEnvironmentValues.
                ValidateInternalEnvironment()

                OnPropertyChanged("InternalEnvironment")
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Not serialised. Either the constructor or the report's ResetParents sets it, and
        ''' postcode validation reports "not found" while it is Nothing.
        ''' </summary>
        Private _parent As IReport
        ''' <summary>
        ''' The parent report
        ''' </summary>
        ''' <remarks></remarks>
        <Xml.Serialization.XmlIgnore()> _
        Public Property Parent() As IReport
            Get
                Return _parent
            End Get
            Set(ByVal value As IReport)
                _parent = value
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The parameterless set-up runs first, then the parent is stored without running any
        ''' validation.
        ''' </summary>
        Public Sub New(ByVal parent As IReport)
            MyClass.New()
            _parent = parent
        End Sub

#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Returns a new array on each call, so a caller can change the array without affecting
        ''' later validation. ValidateInternalEnvironment searches this list.
        ''' </summary>
        Public Shared Function GenerateInternalEnvironmentValues() As String()
            Return New String() {"Air Conditioning", "Heating and Natural Ventilation", _
                                 "Heating and Mechanical Ventilation", _
                                 "Mixed-mode with Natural Ventilation", _
                                 "Mixed-mode with Mechanical Ventilation", "Natural Ventilation Only", _
                                 "Mechanical Ventilation Only"}
        End Function

        ''' <summary>
        ''' Formats the post code with a space in the right place if it is missing (or adds such if the post code
        ''' is correct but without the space)
        ''' </summary>
        ''' <param name="enteredCode">The post code entered by the user</param>
        ''' <returns>The original post code, or the code with the correct spacing if altered</returns>
        ''' <remarks>If Regex matching fails, error handling is done elsewhere (in ValidatePostCode())</remarks>
        Public Shared Function ReformatPostCode(ByVal enteredCode As String) As String
            ' Nothing or empty input gives an empty string rather than Nothing.
            If String.IsNullOrEmpty(enteredCode) Then Return ""

            ' Uppercasing first lets lower-case input match the upper-case pattern, and the result
            ' stays upper-cased even when no space is added.
            enteredCode = enteredCode.ToUpper()

            ' Only unspaced codes match, and a space goes before the last three characters:
            ' "sw1a1aa" becomes "SW1A 1AA" and "m11ae" becomes "M1 1AE". Input that already has a
            ' space, or that does not match, is returned upper-cased but otherwise unchanged.
            If Text.RegularExpressions.Regex.IsMatch(enteredCode, "^[A-Z]{1,2}[0-9R][0-9A-Z]?[0-9][A-Z]{2}$") Then
                enteredCode = enteredCode.Insert(enteredCode.Length - 3, " ")
            End If

            Return enteredCode
        End Function

#End Region


        Private Sub ValidateAddress()
            ' One shared message is set on all five fields, so when any field is filled the empty
            ' message clears the error from every one of them.
            Dim message As String = String.Empty

            If String.IsNullOrEmpty(_name) And String.IsNullOrEmpty(_address1) _
                And String.IsNullOrEmpty(_address2) And String.IsNullOrEmpty(_address3) _
                And String.IsNullOrEmpty(_address4) Then
                message = "At least one of the address fields must be populated"
            End If

            SetError("Name", message)
            SetError("Address1", message)
            SetError("Address2", message)
            SetError("Address3", message)
            SetError("Address4", message)
        End Sub

        Private Sub ValidatePostcode()
            ' The format and CIP checks run only when CheckFieldIsPopulated returns True for the
            ' postcode.
            If CheckFieldIsPopulated(_postcode, "Postcode", "A valid postcode is required") Then
                ' Unlike the pattern in ReformatPostCode, this one requires the single space and
                ' upper case: "SW1A 1AA" passes, while "SW1A1AA" and "sw1a 1aa" fail.
                If Not Text.RegularExpressions.Regex.IsMatch(_postcode, "^[A-Z]{1,2}[0-9R][0-9A-Z]? [0-9][A-Z]{2}$") Then
                    SetError("Postcode", "Postcode is not in a valid format")
                Else
                    ' The CIP lookup runs only for a well-formed postcode.
                    If Not CheckPostCodeAgainstCIP() Then SetError("Postcode", "Postcode cannot be found in the CIP database")
                End If
            End If
        End Sub

        Private Function CheckPostCodeAgainstCIP() As Boolean
            ' Without a parent report or its data access object, the postcode counts as not found.
            ' A site made with the parameterless constructor and never re-parented therefore fails
            ' here.
            If _parent Is Nothing OrElse _parent.CentralInformationPointDAO Is Nothing Then Return False

            Return _parent.CentralInformationPointDAO.CheckPostCode(_postcode)
        End Function

        <Obsolete()> _
        Private Sub ValidateUPRN()
            If CheckFieldIsPopulated(_uprn, "UPRN", "A valid property reference number is required") Then
                ' Requires exactly twelve digits, with no prefix or spaces.
                If Not Text.RegularExpressions.Regex.IsMatch(_uprn, "^[0-9]{12}$") Then
                    SetError("UPRN", "UPRN must be a 12-digit number")
                End If
            End If
        End Sub

        Private Sub ValidatePropertyReferenceNumber()
            'Allowed formats: UPRN-xxxxxxxxxxxx (12-digit number)
            '                 UPRN-xxxxxxxxxx (10-digit number)
            '                 RRN-0000-0000-0000-0000-0000
            'Any other format will be rejected
            If String.IsNullOrWhiteSpace(_propertyReferenceNumber) Then
                'Empty is fine
                SetError("PropertyReferenceNumber", String.Empty)
            Else
                ' Each pattern is anchored and case-sensitive: "UPRN-0123456789" (10 digits)
                ' passes, while "uprn-0123456789" and an 11-digit number fail.
                Dim recognisedFormats() As String = {"^UPRN-[0-9]{12}$", "^UPRN-[0-9]{10}$",
                                                     "^RRN-[0-9]{4}-[0-9]{4}-[0-9]{4}-[0-9]{4}-[0-9]{4}$"}

                Dim formatMatch As Boolean = False
                ' The field is accepted when any of the three patterns matches.
                For Each formatString In recognisedFormats
                    If Text.RegularExpressions.Regex.IsMatch(_propertyReferenceNumber, formatString) Then
                        formatMatch = True
                    End If
                Next

                If Not formatMatch Then
                    Dim errorMessage As String = "The property reference number should be found using your Accreditation Schemes lookup service." & vbCrLf & vbCrLf &
                                                 "The reference number can be one of the following:" & vbCrLf & vbCrLf &
                                                 "1. ""UPRN-"" followed by a 10 or 12 digit number" & vbCrLf &
                                                 "2. ""RRN-"" followed by a reference of the form 0000-0000-0000-0000-0000" & vbCrLf &
                                                 "3. Left blank if this requires a new entry in the central register (only to be used if the address search fails)"

                    SetError("PropertyReferenceNumber", errorMessage)
                Else
                    ' A matching value clears any earlier error by replacing the message with an
                    ' empty string.
                    SetError("PropertyReferenceNumber", String.Empty)
                End If
            End If
        End Sub

        Private Sub ValidateOccupier()
            ' Only presence is checked, and nothing further depends on the helper's result.
            CheckFieldIsPopulated(_occupier, "Occupier", "A valid occupier is required")
        End Sub

        Private Sub ValidateInternalEnvironment()
            ' Array.IndexOf compares exact strings, so Nothing, a differently cased entry or a
            ' shortened entry produces the error.
            If Array.IndexOf(GenerateInternalEnvironmentValues(), _internalEnvironment) < 0 Then
                SetError("InternalEnvironment", "A valid Internal Environment must be selected")
            Else
                SetError("InternalEnvironment", String.Empty)
            End If
        End Sub

        ''' <summary>
        ''' Sets the Error property if any validation errors were found
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Function Validate() As Boolean
            ' Reruns every check except the obsolete UPRN one, so fields that were never set, such
            ' as after loading, still get their errors. The postcode check may query the CIP data
            ' access object.
            ValidateAddress()
            ValidatePostcode()
            ValidatePropertyReferenceNumber()
            ValidateOccupier()
            ValidateInternalEnvironment()

            ' The result is the inverse of BaseObject.HasErrors once these checks have run.
            Return Not HasErrors
        End Function

    End Class

    ''' <summary>
    ''' Class to store summary information
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SummaryData
        Inherits Brivoza.EnergyCertificates.BusinessObjects.BaseObject

#Region "Public Properties"

        ''' <summary>
        ''' Total Floor Area
        ''' </summary>
        ''' <remarks>Place floor area on its own, used to calculate renewables percentage</remarks>
        Private _floorArea As Double
        Public Property FloorArea() As Double
            Get
                Return _floorArea
            End Get
            Set(ByVal value As Double)
                ' Rounds to two decimals with halves going away from zero, so 10.125 is stored as
                ' 10.13 and 10.124 as 10.12.
                _floorArea = Math.Round(value, 2, MidpointRounding.AwayFromZero)
            End Set
        End Property

        ''' <summary>
        ''' Renewable Technologies
        ''' </summary>
        ''' <remarks>Renewables, this will be stored as: "Technsology Type", "Details".</remarks>
        Private _renewables As String = ""
        ''' <summary>
        ''' Stored as one free-text string; the technology type and details are not parsed here.
        ''' </summary>
        Public Property Renewables() As String
            Get
                Return _renewables
            End Get
            Set(ByVal Value As String)
                _renewables = Value
            End Set
        End Property

        Private _seperables As String = ""
        ''' <summary>
        ''' Free text with an empty-string default, like the other summary strings.
        ''' </summary>
        Public Property Seperables() As String
            Get
                Return _seperables
            End Get
            Set(ByVal Value As String)
                _seperables = Value
            End Set
        End Property

        ''' <summary>
        ''' Building Description
        ''' </summary>
        ''' <remarks></remarks>
        Private _buildingDescription As String = ""
        Public Property BuildingDescription() As String
            Get
                Return _buildingDescription
            End Get
            Set(ByVal Value As String)
                _buildingDescription = Value
            End Set
        End Property

        ''' <summary>
        ''' Benchmark Codes
        ''' </summary>
        ''' <remarks></remarks>
        Private _benchmarkTypes As String = ""
        Public Property BenchmarkTypes() As String
            Get
                Return _benchmarkTypes
            End Get
            Set(ByVal value As String)
                _benchmarkTypes = value
            End Set
        End Property

#End Region

#Region "Fuel and Consumption"
        ''' <summary>
        ''' Gets or sets the fuel type used in the report
        ''' </summary>
        ''' <remarks>This value is stored with a type, a fuel type and consumption level</remarks>
        Private _fuel1 As String = ""
        ''' <summary>
        ''' The "" initialisers run first, and the constructor then replaces all three fuels with
        ''' "Not Used".
        ''' </summary>
        Private _fuel2 As String = ""
        Private _fuel3 As String = ""

        Public Property Fuel1() As String
            Get
                Return _fuel1
            End Get
            Set(ByVal value As String)
                _fuel1 = value
            End Set
        End Property

        Public Property Fuel2() As String
            Get
                Return _fuel2
            End Get
            Set(ByVal value As String)
                _fuel2 = value
            End Set
        End Property

        Public Property Fuel3() As String
            Get
                Return _fuel3
            End Get
            Set(ByVal value As String)
                _fuel3 = value
            End Set
        End Property

        ''' <summary>
        ''' Plain doubles with no rounding, unlike FloorArea.
        ''' </summary>
        Private _consumption1 As Double
        Private _consumption2 As Double
        Private _consumption3 As Double

        Public Property Consumption1() As Double
            Get
                Return _consumption1
            End Get
            Set(ByVal value As Double)
                _consumption1 = value
            End Set
        End Property
        Public Property Consumption2() As Double
            Get
                Return _consumption2
            End Get
            Set(ByVal value As Double)
                _consumption2 = value
            End Set
        End Property
        Public Property Consumption3() As Double
            Get
                Return _consumption3
            End Get
            Set(ByVal value As Double)
                _consumption3 = value
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
            ' The BaseObject set-up runs before the fuel defaults are written.
            MyBase.New()
            'Set default values
            _fuel1 = "Not Used"
            _fuel2 = "Not Used"
            _fuel3 = "Not Used"
        End Sub
#End Region

    End Class


End Namespace
