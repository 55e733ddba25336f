Imports BrivoZa.EnergyCertificates.BusinessObjects.Assessors
Imports BrivoZa.EnergyCertificates.DataAccess
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace BusinessObjects.DECs

    ''' <summary>
    ''' Provides an encapsulation of all the data captured as part of the production of a DEC
    ''' </summary>
    ''' <remarks>Data store in previous version of Advisor did include a certificate data object, but could have a large number of null values (especially early versions of the certificate).
    ''' This provides a data structure "factory" which validates against this business object for all versions of the certificate (but not technical tables).</remarks>
    Public Class CertificateData
        Inherits BaseObject
        Implements IReport

#Region "Version control"
        ''' <summary>
        ''' Data without a Version value is treated as version 1 by CheckVersion, so the default of
        ''' CurrentVersion only holds for objects built in code.
        ''' </summary>
        Private Const CurrentVersion As Integer = 4
        Private _version As Int32 = CurrentVersion
        ''' <summary>
        ''' Only the Version setter sets this flag, so it records whether a version value came in
        ''' with the loaded data.
        ''' </summary>
        Private _versionLoaded As Boolean = False
#End Region

        Private _assessor As New Assessor(Me)
        Private _site As New CertificateSite(Me)

        Private _assessmentPeriodAlignment As PeriodAlignment
        Private _nominatedDate As Date = Date.Today
        Private _inspectionDate As Date = Date.Today
        Private _previousData As New PreviousData
        Private _benchmarks As New BenchmarkCollection
        Private _unconditionedfloorAreas As New BindingList(Of UnconditionedFloorArea)
        Private _consumptions As New BindingList(Of FuelData)
        Private _electricitySeperatelyMeasured As HeatingElectricityMeasurement = HeatingElectricityMeasurement.NotSeperatelyMeasured
        Private _degreeDays As New DegreeDays(Me)
        Private _renewableSources As New BindingList(Of RenewableEnergySource)
        Private _hasMeasuredConsumptions As Boolean = True
        Private _calculations As New CertificateCalculator(Me)
        Private _airConInspection As New AirConditioningInspection(Me)
        Private _produceAssetOnlyCertificate As Boolean
        Private _language As CertificateLanguage = DECs.CertificateLanguage.English

        Private _createdReason As CreatedReason
        Private _certificateSource As CertificateSource

        Private _cachedCertificateCalculations As CertificateCalculations
        Private _cachedTechnicalTableCalculations As TechnicalTableCalculations

        Private _importedData As BindingList(Of ImportedData)
        Public Property ImportedData() As BindingList(Of ImportedData)
            Get
                Return _importedData
            End Get
            Set(ByVal value As BindingList(Of ImportedData))
                _importedData = value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the internal version number of the certificate data structure
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Version() As Int32 Implements IReport.Version
            Get
                Return _version
            End Get
            Set(ByVal Value As Int32)
                _version = Value
                _versionLoaded = True
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets if measured consumptions are available
        ''' </summary>
        ''' <remarks></remarks>
        Public Property HasMeasuredConsumptions() As Boolean
            Get
                Return _hasMeasuredConsumptions
            End Get
            Set(ByVal value As Boolean)
                _hasMeasuredConsumptions = value
            End Set
        End Property

        ''' <summary>
        ''' If measured consumptions are not available, asks Xml serialiser to use G rating.
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' For V4 and above of DECs this returns false. 
        ''' This property is retained for backwards compatibility.</remarks>
        Public ReadOnly Property AssumeGRating() As Boolean
            Get
                ' From version 4 on, missing or flagged consumptions are reported through
                ' ProhibitProduction instead, so for any one version only one of the two
                ' properties can be true.
                If _version >= 4 Then
                    Return False
                ElseIf _hasMeasuredConsumptions = False Then
                    Return True
                Else
                    For Each consumption As FuelData In _consumptions
                        If consumption.AssumeGRating Then Return True
                    Next
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' if measured consumptions are not available, asks Xml serialiser to prohibit provision of certificate.
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' For V4 and above of DECs this determines whether true or false. 
        ''' For older versions this always returns false.
        ''' </remarks>
        Public ReadOnly Property ProhibitProduction() As Boolean
            Get
                ' This mirrors AssumeGRating. Below version 4 it is always False, and from version
                ' 4 on it is True if there are no measured consumptions or if any fuel sets
                ' ProhibitProduction.
                If _version < 4 Then
                    Return False
                ElseIf _hasMeasuredConsumptions = False Then
                    Return True
                Else
                    For Each consumption As FuelData In _consumptions
                        If consumption.ProhibitProduction Then Return True
                    Next
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the details of the assessor
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Assessor() As Assessor Implements IReport.Assessor
            Get
                Return _assessor
            End Get
            Set(ByVal Value As Assessor)
                _assessor = Value
                OnPropertyChanged("Assessor")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the site that this certificate belongs to
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Site() As CertificateSite
            Get
                Return _site
            End Get
            Set(ByVal Value As CertificateSite)
                _site = Value
                OnPropertyChanged("Site")
            End Set
        End Property

        ''' <summary>
        ''' Retrieves the heating fuel
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>In the case that there are no fuels with IsHeating = true, Nothing</remarks>
        Public ReadOnly Property HeatingFuel() As FuelData
            Get
                ' The first fuel with IsHeating set wins, so any later heating fuels are ignored
                ' by everything that reads this.
                For Each oFuel As FuelData In _consumptions
                    If oFuel.IsHeating Then
                        Return oFuel
                    End If
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the previous data
        ''' </summary>
        ''' <remarks></remarks>
        Public Property PreviousData() As PreviousData
            Get
                Return _previousData
            End Get
            Set(ByVal Value As PreviousData)
                _previousData = Value
                OnPropertyChanged("PreviousData")
            End Set
        End Property

        ''' <summary>
        ''' Gets the begin date for the assessment period
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If not confirmed tracks the Heating FuelData Period Start date</remarks>
        Public ReadOnly Property AssessmentStartDate() As Date
            Get
                Dim pStartDate As Date
                ' Financial-year alignment anchors on the heating fuel's start date, and any other
                ' alignment anchors on its end date.
                If _assessmentPeriodAlignment = DECs.PeriodAlignment.StartOfHeatingPeriod Then
                    pStartDate = HeatingFuel.PeriodStart
                Else
                    ' This is a 365-day span ending on the heating fuel's period end, not a
                    ' calendar year. If it crosses 29 February, the start falls one day after the
                    ' same date a year earlier.
                    pStartDate = HeatingFuel.PeriodEnd.AddDays(-365).AddDays(1)
                End If
                Return pStartDate
            End Get

        End Property

        ''' <summary>
        ''' Gets the end date for the assessment period
        ''' </summary>
        ''' <value></value>
        ''' <remarks>If not confirmed tracks the Heating FuelData Period Start date</remarks>
        Public ReadOnly Property AssessmentEndDate() As Date
            Get
                Dim pEndDate As Date
                If _assessmentPeriodAlignment = DECs.PeriodAlignment.StartOfHeatingPeriod Then
                    ' The end is 364 days after the period start, so the span counts 365 days
                    ' inclusive. Both this and the start date need a fuel with IsHeating set,
                    ' because HeatingFuel is Nothing otherwise.
                    pEndDate = HeatingFuel.PeriodStart.AddDays(365).AddDays(-1)
                Else
                    pEndDate = HeatingFuel.PeriodEnd
                End If
                Return pEndDate
            End Get

        End Property

        ''' <summary>
        ''' Gets or sets the period alignment
        ''' </summary>
        ''' <remarks></remarks>
        Public Property AssessmentPeriodAlignment() As PeriodAlignment
            Get
                Return _assessmentPeriodAlignment
            End Get
            Set(ByVal Value As PeriodAlignment)
                _assessmentPeriodAlignment = Value
                OnPropertyChanged("AssessmentPeriodAlignment")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the date that the assessment was nominated for the date of renewal
        ''' </summary>
        ''' <remarks></remarks>
        Public Property NominatedDate() As Date
            Get
                Return _nominatedDate
            End Get
            Set(ByVal Value As Date)
                _nominatedDate = Value
                OnPropertyChanged("NominatedDate")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the date of the site inspection
        ''' </summary>
        ''' <remarks></remarks>
        Public Property InspectionDate() As Date
            Get
                Return _inspectionDate
            End Get
            Set(ByVal Value As Date)
                _inspectionDate = Value
                OnPropertyChanged("InspectionDate")
            End Set
        End Property

        ''' <summary>
        ''' Retrieves the LEGISLATED valid until date for the cerificate
        ''' For Pre-V3.5 this is 10 years from creation for large buildings. NB No implementation of > 10,000m2.
        ''' For Post-V3.5 this is 1 year from creation for large buildings or from issue to OEH in case of error
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>No validation yet - i.e. it assumes date has not yet passed</remarks>
        Public ReadOnly Property ValidUntil() As Date
            Get
                Dim pYearsValid As Integer

                'Get Net Benchmark Floor Area
                Dim pNetBenchmarkFloorArea As Double
                ' A cached result is used even if the data has changed since it was cached.
                ' Without a cache this runs Update on the shared calculator, so reading the
                ' property has a side effect.
                If _cachedCertificateCalculations IsNot Nothing Then
                    pNetBenchmarkFloorArea = _cachedCertificateCalculations.TotalBenchmarkFloorArea
                Else
                    _calculations.Update()
                    pNetBenchmarkFloorArea = _calculations.CertificateCalculations.TotalBenchmarkFloorArea
                End If
                'Get valid until
                pYearsValid = 1
                ' An area of 999 gives 10 years and 1000 gives 1 year. The date ends the day
                ' before the anniversary, so 1 year from the 1st of a month ends on the last day
                ' of the previous month a year later.
                If pNetBenchmarkFloorArea < 1000 Then pYearsValid = 10
                Return _nominatedDate.AddYears(pYearsValid).AddDays(-1)
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the benchmark category for the certificate
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Benchmarks() As BenchmarkCollection
            Get
                Return _benchmarks
            End Get
            Set(ByVal Value As BenchmarkCollection)
                _benchmarks = Value
                OnPropertyChanged("Benchmarks")
            End Set
        End Property

        Public Property UnconditionedFloorAreas() As BindingList(Of UnconditionedFloorArea)
            Get
                Return _unconditionedfloorAreas
            End Get
            Set(ByVal value As BindingList(Of UnconditionedFloorArea))
                _unconditionedfloorAreas = value
                OnPropertyChanged("UnconditionedFloorAreas")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the main benchmark for sites with teh same HVAC energy consumption (ie leisure centres with a public spa)
        ''' </summary>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public Property MainBenchmark() As Benchmark
            Get
                Dim oBenchmark As Benchmark = Nothing
                For Each inBenchmark As Benchmark In _benchmarks
                    ' If more than one benchmark is flagged, the last one in the collection is
                    ' returned.
                    If inBenchmark.IsMainBenchmark = True Then oBenchmark = inBenchmark
                Next
                Return oBenchmark
            End Get
            Set(ByVal Value As Benchmark)
                ' Nothing, or a benchmark not in the collection, is silently ignored: no flag
                ' changes, no validation and no event. Otherwise all flags are cleared first so
                ' exactly one benchmark stays marked as main.
                If Value IsNot Nothing AndAlso _benchmarks.IndexOf(Value) >= 0 Then
                    For Each oBenchmark As Benchmark In _benchmarks
                        oBenchmark.IsMainBenchmark = False
                    Next
                    Value.IsMainBenchmark = True
                    ValidateMainBenchmark()
                    OnPropertyChanged("MainBenchmark")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the fuel data
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Consumptions() As BindingList(Of FuelData)
            Get
                Return _consumptions
            End Get
            Set(ByVal Value As BindingList(Of FuelData))
                _consumptions = Value
                OnPropertyChanged("Consumptions")
            End Set
        End Property

        ''' <summary>
        ''' OBSELETE - Gets or sets if the heating is seperatly measured
        ''' </summary>
        ''' <remarks></remarks>
        Public Property ElectricitySeperatelyMeasured() As HeatingElectricityMeasurement
            Get
                Return _electricitySeperatelyMeasured
            End Get
            Set(ByVal Value As HeatingElectricityMeasurement)
                _electricitySeperatelyMeasured = Value
                OnPropertyChanged("ElectricitySeperatelyMeasured")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the degree days for a particular site
        ''' </summary>
        ''' <remarks></remarks>
        Public Property DegreeDays() As DegreeDays
            Get
                Return _degreeDays
            End Get
            Set(ByVal value As DegreeDays)
                _degreeDays = value
            End Set
        End Property

        Public Property RenewableEnergySources() As BindingList(Of RenewableEnergySource)
            Get
                Return _renewableSources
            End Get
            Set(ByVal Value As BindingList(Of RenewableEnergySource))
                _renewableSources = Value
            End Set
        End Property

        ''' <summary>
        ''' NO LONGER USED
        ''' do not use.
        ''' </summary>
        ''' <remarks></remarks>
        <Obsolete()> _
        Public ReadOnly Property CalculatedData() As CertificateCalculator
            Get
                Return _calculations
            End Get
        End Property


#Region "Cached Calculations (is readonly)"

        ''' <summary>
        ''' Gets or sets the cached Certificate Calculations for easy comparison
        ''' </summary>
        Public Property CachedCertificateCalculations() As CertificateCalculations
            Get
                Return _cachedCertificateCalculations
            End Get
            Set(ByVal Value As CertificateCalculations)
                _cachedCertificateCalculations = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the cached Technical Table Calculations for easy comparison
        ''' </summary>
        Public Property CachedTechnicalTableCalculations() As TechnicalTableCalculations
            Get
                Return _cachedTechnicalTableCalculations
            End Get
            Set(ByVal Value As TechnicalTableCalculations)
                _cachedTechnicalTableCalculations = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets the Certificate Calculations 
        ''' </summary>
        Public Function GetCertificateCalculations() As CertificateCalculations
            If _cachedCertificateCalculations IsNot Nothing Then Return _cachedCertificateCalculations
            ' A new calculator is used and its result is not stored, so every uncached call
            ' recalculates in full.
            Dim oCalculator As New CertificateCalculator(Me)
            oCalculator.Update()
            Return oCalculator.CertificateCalculations
        End Function

        ''' <summary>
        ''' Gets the Technical Table Calculations 
        ''' </summary>
        Public Function GetTechnicalTableCalculations() As TechnicalTableCalculations
            If _cachedTechnicalTableCalculations IsNot Nothing Then Return _cachedTechnicalTableCalculations

            Dim oCalculator As New CertificateCalculator(Me)
            oCalculator.Update()
            Return oCalculator.TechnicalTableCalculations
        End Function

        ''' <summary>
        ''' Each getter checks only its own cache, so with nothing cached this runs two separate
        ''' calculator updates. Once cached, results stay fixed until RemoveCachedCalculations, and
        ''' ValidUntil and CreatePreviousCertRecord read them as well.
        ''' </summary>
        Public Sub CacheCalculations()
            _cachedCertificateCalculations = GetCertificateCalculations()
            _cachedTechnicalTableCalculations = GetTechnicalTableCalculations()
        End Sub

        Public Sub RemoveCachedCalculations()
            _cachedCertificateCalculations = Nothing
            _cachedTechnicalTableCalculations = Nothing
        End Sub

#End Region

        ''' <summary>
        ''' Retrieves if the certificate contains estimated values 
        ''' </summary>
        ''' <value></value>
        ''' <returns>True: One or more of the data consumptions is estimated false: all measured</returns>
        ''' <remarks>Used when printing certificates to state whether a technical table is required and if to include the statement "Estimated values have been used to complete the assessment"</remarks>
        Public ReadOnly Property HasEstimatedValues() As Boolean
            Get
                'Scan Consumptions
                For Each oFuel As FuelData In _consumptions
                    If oFuel.IsEstimated Then Return True
                Next

                'Loop through benchmarks
                For Each oBenchmark As Benchmark In _benchmarks
                    ' Separable consumptions held under benchmarks count too, so an estimate
                    ' anywhere marks the whole certificate. Renewable sources are not checked.
                    For Each oFuel As FuelData In oBenchmark.SeperableConsumptions
                        If oFuel.IsEstimated Then Return True
                    Next
                Next

                Return False
            End Get
        End Property


        ''' <summary>
        ''' Gets or sets the air conditioning inspection
        ''' </summary>
        ''' <remarks></remarks>
        Public Property AirConditioningInspection() As AirConditioningInspection
            Get
                Return _airConInspection
            End Get
            Set(ByVal Value As AirConditioningInspection)
                _airConInspection = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets if the assessment is building-only or asset commitment
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property ProduceAssetOnlyCertificate() As Boolean
            Get
                Return _produceAssetOnlyCertificate
            End Get
            Set(ByVal value As Boolean)
                _produceAssetOnlyCertificate = value
            End Set
        End Property

        Public Property Language() As CertificateLanguage
            Get
                Return _language
            End Get
            Set(ByVal value As CertificateLanguage)
                _language = value
            End Set
        End Property

        Public Property CreatedReason() As CreatedReason
            Get
                Return _createdReason
            End Get
            Set(ByVal value As CreatedReason)
                _createdReason = value
                ValidateCreationReason()
                OnPropertyChanged("CreatedReason")
            End Set
        End Property

        Public Property CertificateSource() As CertificateSource
            Get
                Return _certificateSource
            End Get
            Set(ByVal value As CertificateSource)
                _certificateSource = value
            End Set
        End Property

        ''' <summary>
        ''' This is excluded from XML, so it must be assigned after loading before DegreeDays.Update
        ''' runs, since Update calls it.
        ''' </summary>
        <XmlIgnore()> _
        Public Property CentralInformationPointDAO() As ICentralInformationPointDAO Implements IReport.CentralInformationPointDAO

#Region "Constructors"


        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal createDefaults As Boolean)
            Me.New()
            ' The default heating fuel means HeatingFuel and the assessment dates have a value
            ' from the start.
            If createDefaults Then
                Dim oFuel As New FuelData(Me)
                oFuel.IsHeating = True
                _consumptions.Add(oFuel)
            End If
            ' The parameterless constructor leaves the source at its default, so only this
            ' overload sets it.
            _certificateSource = CertificateSource.OperationalRatingToolkit
        End Sub

#End Region

#Region "Reset Parents"

        ''' <summary>
        ''' Deserialisation may varmint up the parents of sub-items
        ''' Call this to fix!
        ''' </summary>
        Public Sub ResetParents() Implements IReport.ResetParents
            ' Parents are excluded from XML in at least DegreeDays, so after loading they have to
            ' be pointed back at this object.
            _assessor.Parent = Me
            _degreeDays.Parent = Me

            For Each benchmark As Benchmark In _benchmarks
                benchmark.Parent = Me
                For Each fuel As FuelData In benchmark.SeperableConsumptions
                    fuel.Parent = Me
                Next
            Next

            For Each fuel As FuelData In _consumptions
                fuel.Parent = Me
            Next

            For Each source As RenewableEnergySource In _renewableSources
                source.Parent = Me
            Next

            _airConInspection.Parent = Me
            _site.Parent = Me

        End Sub

#End Region

#Region "Validation"

        ''' <summary>
        ''' Immediate validation plus validation of any collections.
        ''' </summary>
        Public Sub PerformFullValidation()

            'Parent
            Validate()

            'Sub-items
            _site.Validate()
            ' Each sub-item keeps its own errors, so this object's HasErrors reflects only its own
            ' checks.
            _assessor.Validate()

            For Each benchmark As Benchmark In _benchmarks
                benchmark.Validate()
                For Each fuel As FuelData In benchmark.SeperableConsumptions
                    fuel.Validate()
                Next
            Next
            For Each area As UnconditionedFloorArea In _unconditionedfloorAreas
                area.Validate()
            Next
            For Each fuel As FuelData In _consumptions
                fuel.Validate()
            Next
            For Each source As RenewableEnergySource In _renewableSources
                source.Validate()
            Next

        End Sub


        Public Sub CheckVersion()
            ' Call this after loading and before UpgradeToLatestVersion, since the upgrade steps
            ' depend on the version it settles. Version 1 data then has its inspection date taken
            ' from the nominated date.
            If _versionLoaded = False Then
                _version = 1
            End If

            'Bug fixes for version hacks
            If _version = 1 Then _inspectionDate = _nominatedDate
        End Sub

        ''' <summary>
        ''' Updates previous versions to the latest version
        ''' </summary>
        ''' <remarks>Called explictly so that data models can be "upgraded" when saved</remarks>
        Public Sub UpgradeToLatestVersion()

            ' Each block raises the version by one and the next block picks it up, so version 1
            ' data reaches 4 in a single call. The order of the blocks must stay ascending.
            If _version = 1 Then
                Me.AirConditioningInspection = New AirConditioningInspection(Me)
                Me._version = 2
            End If

            If _version = 2 Then
                _assessor.Disclosures = String.Empty
                _assessor.DisclosureReason = BusinessObjects.Assessors.RelatedDisclosureType.NoneMade
                ' This is set on the field, so no validation or change event runs. At version 3
                ' and above, None fails ValidateCreationReason until a real reason is chosen.
                _createdReason = CreatedReason.None
                _version = 3
            End If

            ' No data changes here, but reaching version 4 switches AssumeGRating off and lets
            ' ProhibitProduction take effect.
            If _version = 3 Then
                _version = 4
            End If

        End Sub

        ''' <summary>
        ''' Provides access to view outdated Dec without code
        ''' </summary>
        ''' <param name="version">A int version no</param>
        ''' <remarks>Only call after LOADING</remarks>
        Public Sub SetVersion(ByVal version As Integer)
            ' This leaves _versionLoaded unchanged, so a later CheckVersion still resets the
            ' version to 1 if the Version setter never ran.
            _version = version
        End Sub

        ''' <summary>
        ''' Turns the certificate into the renewal for the following year
        ''' </summary>
        ''' <param name="year2Dec">The certificate data for year 2 of the DEC, if year 3</param>
        ''' <remarks></remarks>
        Public Sub ChangeToRenewal(ByVal year2Dec As CertificateData)
            'Ensure that degree days have been loaded
            Me.DegreeDays.Update()

            'Ensure we have recent calculations so we are not caught out by changes to 
            'previous years data entries (this could be done less wastefully)
            GetCertificateCalculations()

            'Takes all current values and turns them into past values
            'This process loses the data from this year's DEC e.g. supplementary benchmarks
            Me.PreviousData.Certificate1 = CreatePreviousCertRecord(Me)
            ' Both records must be built before the dates and consumptions below are reset, as
            ' they read the current values. year2Dec may be Nothing, which gives an empty record
            ' with HasCertificate left at its default.
            Me.PreviousData.Certificate2 = CreatePreviousCertRecord(year2Dec)

            'Reset the data set 
            Dim newNominatedDate As Date = Me.NominatedDate.AddYears(1)
            ' The inspection date is reset along with the nominated date, so it starts equal to
            ' the new nominated date.
            Me.NominatedDate = newNominatedDate
            Me.InspectionDate = newNominatedDate

            'Clear measured consumption values: these will then be estimated subsequently
            'This allows the user to change the consumption data easily
            ' This may not be as required.
            Dim newStartDate As Date
            Dim newEndDate As Date
            ' Read this before the loops below because it comes from the heating fuel's period,
            ' which the loop changes. Every fuel and renewable then gets the same period, whatever
            ' its old one was. For example, an old assessment end on day 90 of a year gives a new
            ' end on day 90 of the next year and a start on day 91 of the current year.
            newEndDate = Me.AssessmentEndDate.AddYears(1)
            For Each consumption As FuelData In Me.Consumptions
                consumption.PeriodEnd = newEndDate
                newStartDate = newEndDate.AddYears(-1)
                consumption.PeriodStart = newStartDate.AddDays(1)
                ' Consumptions are zeroed rather than removed, so fuel types, flags and meter
                ' setup carry into the renewal.
                consumption.Consumption = 0
            Next

            'Also apply to other fuels for HVAC
            For Each benchmark As Benchmark In Me.Benchmarks
                For Each consumption As FuelData In benchmark.SeperableConsumptions
                    consumption.PeriodEnd = newEndDate
                    newStartDate = newEndDate.AddYears(-1)
                    consumption.PeriodStart = newStartDate.AddDays(1)
                    consumption.Consumption = 0
                Next
            Next

            'and the renewables
            For Each source As RenewableEnergySource In Me.RenewableEnergySources
                source.PeriodEnd = newEndDate
                newStartDate = newEndDate.AddYears(-1)
                source.PeriodStart = newStartDate.AddDays(1)
                source.GeneratedkWh = 0

            Next

            'And clear all live data (but not previous data)
            If Me.ImportedData IsNot Nothing Then Me.ImportedData.Clear()

        End Sub

        Private Shared Function CreatePreviousCertRecord(ByVal cert As CertificateData) As PreviousCertificateData
            Dim data As New PreviousCertificateData()
            If cert Is Nothing Then Return data

            ' A cached result on cert is used when present, instead of a recalculation.
            Dim calc As CertificateCalculations = cert.GetCertificateCalculations

            data.HasCertificate = True

            data.OperationalRating = calc.OperationalRating
            data.NominatedDate = cert.NominatedDate

            data.TotalCO2Electrical = calc.TotalTCO2Electrical
            data.TotalCO2Heating = calc.TotalTCO2Thermal

            data.LZCSavings = calc.TotalTCO2OSR

            ' Without measured consumptions the calculated figures are replaced: the rating gets a
            ' fixed value chosen by version, and the CO2 and on-site renewable savings are zeroed.
            If Not cert.HasMeasuredConsumptions Then
                If cert.Version >= 3 Then
                    data.OperationalRating = 9999
                Else
                    data.OperationalRating = 200
                End If
                data.TotalCO2Electrical = 0
                data.TotalCO2Heating = 0
                data.LZCSavings = 0
            End If

            Return data
        End Function

        Private Sub ValidateNominatedDate()
            'Add error stating that date cannot be more than 3 months after end of assessment period
            If HeatingFuel Is Nothing Then
                SetError("NominatedDate", String.Empty)
            ElseIf Me._nominatedDate > Me.AssessmentEndDate.AddMonths(3) Then
                SetError("NominatedDate", "Nominated Date should not be more than 3 months after the end of the Assessment Period")
            ElseIf Me._nominatedDate < Me.AssessmentEndDate Then
                SetError("NominatedDate", "Nominated Date should be after the end of the Assessment Period")
            Else
                SetError("NominatedDate", String.Empty)
            End If
        End Sub


        Private Sub ValidateInspectionDate()
            'Add error stating that date cannot be after today.
            If Me._inspectionDate > Date.Today Then
                SetError("InspectionDate", "Inspection Date should not be in the future")
            ElseIf HeatingFuel IsNot Nothing AndAlso Me._inspectionDate < Me.AssessmentEndDate Then
                SetError("InspectionDate", "Inspection Date should be after the end of the Assessment Period")
            Else
                SetError("InspectionDate", String.Empty)
            End If
        End Sub

        Private Sub ValidateCreationReason()
            ' The error is cleared first, so a reason set later removes an earlier error. The
            ' check uses _version as it stands when the setter runs.
            SetError("CreatedReason", String.Empty)
            If _version >= 3 And _createdReason = BusinessObjects.DECs.CreatedReason.None Then
                SetError("CreatedReason", "A valid reason must be given for creating the certificate")
            End If

        End Sub

        ''' <summary>
        ''' Validates all properties of the datastructure as legal (or at least as realistic as possible)
        ''' </summary>
        Public Function Validate() As Boolean
            ' Errors are cleared first so that only the date and reason checks below decide the
            ' result.
            ClearErrors()
            'Add error stating that date cannot be more than 3 months after end of assessment period
            ValidateNominatedDate()
            ValidateInspectionDate()
            ValidateCreationReason()
            Return Not MyBase.HasErrors
        End Function

        ''' <summary>
        ''' Validates if a main benchmark category has been selected
        ''' </summary>
        ''' <remarks></remarks>
        Public Function ValidateMainBenchmark() As Boolean
            If MainBenchmark Is Nothing Then
                SetError("MainBenchmark", "A valid benchmark category must be specified for the site")
                Return False
            End If

            SetError("MainBenchmark", String.Empty)
            Return True
        End Function

#End Region

    End Class

End Namespace
