' Writes a CertificateData object out as a Report XML element through the inherited Writer.
' OutputReport first gets the certificate's calculations and keeps them in a field, then writes
' the header, the OR-Operational-Rating block, the insurance details and the Display-Certificate
' block, in that order. The display block reads those stored calculations. The properties must be
' set before output: the certificate, plus optional reference numbers that control whether the RRN
' and Related-RRN elements carry a value. Small lookup functions at the end turn enum values on
' the certificate into the code strings that are written.
Imports System.Xml
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs


Partial Public Class CertificateXmlTransform
  Inherits XmlTransform

  ''' <summary>
  ''' Every output method reads this without a null check, so it must be set before any output is
  ''' written.
  ''' </summary>
  Private _certificate As CertificateData
  ''' <summary>
  ''' Set at the start of OutputReport and read by OutputDisplayCertificate, so the display block
  ''' depends on OutputReport having run first.
  ''' </summary>
  Private _certificateCalculations As CertificateCalculations
  ''' <summary>
  ''' When null or empty, the RRN element is still written, but with no value.
  ''' </summary>
  Private _reportReferenceNumber As String
  ''' <summary>
  ''' When null or empty, the Related-RRN element is left out entirely, unlike RRN.
  ''' </summary>
  Private _relatedReferenceNumber As String

  Public Property Certificate() As CertificateData
    Get
      Return Me._certificate
    End Get
    Set(value As CertificateData)
      Me._certificate = value
    End Set
  End Property

  Public Property ReportReferenceNumber As String
    Get
      Return _reportReferenceNumber
    End Get
    Set(value As String)
      _reportReferenceNumber = value
    End Set
  End Property

  Public Property RelatedReferenceNumber As String
    Get
      Return _relatedReferenceNumber
    End Get
    Set(value As String)
      _relatedReferenceNumber = value
    End Set
  End Property


  ''' <summary>
  ''' Lodges only the report section of a DEC.
  ''' </summary>
  Public Sub OutputReportSection(ByVal reportWriter As XmlTextWriter)
    ' All Output* methods write through the inherited Writer, so assigning it here sends the whole
    ' Report element to the caller's writer. Nothing here opens or closes a document or flushes
    ' the writer.
    Writer = reportWriter
    OutputReport()
  End Sub

  Protected Overrides Sub OutputReport()

    ' The calculations are fetched once per report and reused for every figure in the display
    ' block.
    Me._certificateCalculations = Me._certificate.GetCertificateCalculations

    Writer.WriteStartElement("Report")

    ' The order of these calls sets the order of the child elements inside Report.
    Me.OutputReportHeader()
    OutputOROperationRating()
    OutputInsuranceDetails(_certificate.Assessor)

    OutputDisplayCertificate()

    Writer.WriteEndElement()

  End Sub

  Private Sub OutputReportHeader()

    Writer.WriteStartElement("Report-Header", Nothing)

    ' Both branches write RRN, so the element is always present and only its value differs.
    If Not String.IsNullOrEmpty(_reportReferenceNumber) Then
      Writer.WriteElementString("RRN", Nothing, _reportReferenceNumber)
    Else
      Writer.WriteElementString("RRN", Nothing, String.Empty)
    End If

    ' Issue-Date and Registration-Date both come from today's date when the XML is written, not
    ' from stored data, so writing the same certificate on another day changes them.
    Writer.WriteElementString("Issue-Date", Nothing, Date.Today.ToString(DATE_FORMAT))
    Writer.WriteElementString("Valid-Until", Nothing, Me._certificate.ValidUntil.ToString(DATE_FORMAT))
    ' Report-Type and Status are fixed values for every report written here.
    Writer.WriteElementString("Report-Type", Nothing, "1")
    Writer.WriteElementString("Inspection-Date", Nothing, Me._certificate.InspectionDate.ToString(DATE_FORMAT))
    Writer.WriteElementString("Registration-Date", Nothing, DateTime.Today.ToString(DATE_FORMAT))
    Writer.WriteElementString("Status", Nothing, "entered")

    If Not String.IsNullOrEmpty(_relatedReferenceNumber) Then
      Writer.WriteElementString("Related-RRN", Nothing, _relatedReferenceNumber)
    End If

    Writer.WriteElementString("Language-Code", Nothing, GetLanguageCode())

    Me.OutputEnergyAssessor(Me._certificate.Assessor)

    Writer.WriteStartElement("Property-Details", Nothing)
    ' Location-Description is always written empty.
    Writer.WriteElementString("Location-Description", Nothing, String.Empty)

    ' Site is cast to ReportSite here and below. A Site of any other type makes CType throw
    ' InvalidCastException. UPRN is left out when the reference is null, empty or whitespace.
    If Not String.IsNullOrWhiteSpace(CType(Me._certificate.Site, ReportSite).PropertyReferenceNumber) Then
      Writer.WriteElementString("UPRN", Nothing, CType(Me._certificate.Site, ReportSite).PropertyReferenceNumber)
    End If
    Me.OutputPropertyAddress(Me._certificate.Site)

    ' Property-Type holds whatever single string GetBenchmarkNames builds from the benchmark
    ' collection.
    Writer.WriteElementString("Property-Type", Nothing, Me._certificate.Benchmarks.GetBenchmarkNames)
    Writer.WriteElementString("Occupier", Nothing, CType(Me._certificate.Site, ReportSite).Occupier)
    Writer.WriteEndElement()

    Writer.WriteStartElement("Calculation-Details", Nothing)
    Writer.WriteElementString("Methodology", Nothing, "ORCalc")
    ' The tool name comes from the application's resource file, not from the certificate.
    Writer.WriteElementString("Calculation-Tool", Nothing, My.Resources.ResourceFiles.ApplicationName)
    Writer.WriteEndElement()

    Writer.WriteEndElement() 'Report-Header

  End Sub

  Private Sub OutputDisplayCertificate()

    Writer.WriteStartElement("Display-Certificate", Nothing)

    Writer.WriteStartElement("DEC-Annual-Energy-Summary")

    ' The densities are written with plain ToString. The two renewable percentages use "f1" (one
    ' decimal place), so 12.34 becomes "12.3".
    Writer.WriteElementString("Annual-Energy-Use-Electrical", _certificateCalculations.TotalElectricalDensity.ToString)
    Writer.WriteElementString("Annual-Energy-Use-Fuel-Thermal", _certificateCalculations.TotalThermalDensity.ToString)
    Writer.WriteElementString("Renewables-Fuel-Thermal", _certificateCalculations.TotalRenewableThermalPercentage.ToString("f1"))
    Writer.WriteElementString("Renewables-Electrical", _certificateCalculations.TotalRenewableElectricityPercentage.ToString("f1"))
    Writer.WriteElementString("Typical-Thermal-Use", _certificateCalculations.CompositeThermalDensity.ToString)
    Writer.WriteElementString("Typical-Electrical-Use", _certificateCalculations.CompositeElectricityDensity.ToString)

    Writer.WriteEndElement()

    ' GetDecStatusCode derives this code from the asset-only and assumed-G flags.
    Writer.WriteElementString("DEC-Status", Me.GetDecStatusCode())
    Writer.WriteElementString("Reason-Type", _certificate.CreatedReason)
    Writer.WriteElementString("DEC-Related-Party-Disclosure", _certificate.Assessor.DisclosureReason)

    Writer.WriteStartElement("This-Assessment")
    Writer.WriteElementString("Nominated-Date", _certificate.NominatedDate.ToString(DATE_FORMAT))
    Writer.WriteElementString("Energy-Rating", _certificateCalculations.OperationalRating.ToString)
    ' The "f0" format rounds the CO2 totals to whole numbers, so 41.6 becomes "42".
    Writer.WriteElementString("Electricity-CO2", _certificateCalculations.TotalTCO2Electrical.ToString("f0"))
    Writer.WriteElementString("Heating-CO2", _certificateCalculations.TotalTCO2Thermal.ToString("f0"))
    Writer.WriteElementString("Renewables-CO2", _certificateCalculations.TotalTCO2OSR.ToString("f0"))
    Writer.WriteEndElement()

    ' A year block is written only when the previous entry exists and HasCertificate is true. The
    ' same entries are written again, in another shape, under OR-Previous-Data.
    If _certificate.PreviousData.Certificate1 IsNot Nothing Then
      Dim prevCertificate As PreviousCertificateData = _certificate.PreviousData.Certificate1
      If prevCertificate.HasCertificate Then
        Writer.WriteStartElement("Year1-Assessment")
        Writer.WriteElementString("Nominated-Date", prevCertificate.NominatedDate.ToString(DATE_FORMAT))
        Writer.WriteElementString("Energy-Rating", prevCertificate.OperationalRating.ToString)
        Writer.WriteElementString("Electricity-CO2", prevCertificate.TotalCO2Electrical.ToString("f0"))
        Writer.WriteElementString("Heating-CO2", prevCertificate.TotalCO2Heating.ToString("f0"))
        Writer.WriteElementString("Renewables-CO2", prevCertificate.LZCSavings.ToString("f0"))
        Writer.WriteEndElement()
      End If
    End If

    If _certificate.PreviousData.Certificate2 IsNot Nothing Then
      Dim prevCertificate As PreviousCertificateData = _certificate.PreviousData.Certificate2
      If prevCertificate.HasCertificate Then
        Writer.WriteStartElement("Year2-Assessment")
        Writer.WriteElementString("Nominated-Date", prevCertificate.NominatedDate.ToString(DATE_FORMAT))
        Writer.WriteElementString("Energy-Rating", prevCertificate.OperationalRating.ToString)
        Writer.WriteElementString("Electricity-CO2", prevCertificate.TotalCO2Electrical.ToString("f0"))
        Writer.WriteElementString("Heating-CO2", prevCertificate.TotalCO2Heating.ToString("f0"))
        Writer.WriteElementString("Renewables-CO2", prevCertificate.LZCSavings.ToString("f0"))
        Writer.WriteEndElement()
      End If
    End If

    Writer.WriteStartElement("Technical-Information")

    Writer.WriteStartElement("Main-Heating-Fuel")
    ' The fuel name is matched ignoring case. Three names map to fixed labels, and any other name
    ' is written unchanged with its own casing.
    Select Case _certificate.HeatingFuel.FuelName.ToLower()
      Case "electricity"
        Writer.WriteString("Grid Supplied Electricity")
      Case "gas"
        Writer.WriteString("Natural Gas")
      Case "smokeless fuel"
        Writer.WriteString("Smokeless Fuel (inc Coke)")
      Case Else
        Writer.WriteString(_certificate.HeatingFuel.FuelName)
    End Select
    Writer.WriteEndElement()

    ' This is the same InternalEnvironment value that also goes into Internal-Environment under
    ' OR-Building-Data.
    Writer.WriteElementString("Building-Environment", CType(_certificate.Site, ReportSite).InternalEnvironment)

    Writer.WriteStartElement("Floor-Area")
    ' Each benchmark area is rounded to two places before it is added, and the total is rounded
    ' again to drop floating-point residue from the addition. For example, 100.004 and 50.126 give
    ' 100.00 + 50.13 = 150.13.
    Dim totalFloorArea As Double = 0

    For Each benchmark As Benchmark In _certificate.Benchmarks
      totalFloorArea += Math.Round(benchmark.TotalUsableFloorArea, 2)
    Next

    Writer.WriteValue(Math.Round(totalFloorArea, 2))
    Writer.WriteEndElement()

    ' Only SeperatelyMeasured gives "1". Every other enum value gives "0".
    If _certificate.ElectricitySeperatelyMeasured = HeatingElectricityMeasurement.SeperatelyMeasured Then
      ' Note that using '1' keeps the original version 1 schema.
      Writer.WriteElementString("Separately-Metered-Electric-Heating", "1")
    Else
      Writer.WriteElementString("Separately-Metered-Electric-Heating", "0")
    End If

    Writer.WriteEndElement()

    ' AC-Questionnaire is nested inside Display-Certificate, after Technical-Information.
    OutputACQuestionnaire()

    Writer.WriteEndElement() ' Display

  End Sub


  ''' <summary>Outputs the OR Operational Rating node of the XML file.</summary>
  Private Sub OutputOROperationRating()

    Dim node As String

    Writer.WriteStartElement("OR-Operational-Rating", Nothing)

    Writer.WriteStartElement("OR-Assessment-Start-Date")
    Writer.WriteValue(Me._certificate.AssessmentStartDate.ToString(DATE_FORMAT))
    Writer.WriteEndElement()

    Writer.WriteStartElement("OR-Assessment-End-Date")
    ' The end date is written one day later than the stored value. The same one-day shift is
    ' applied to every consumption, special and renewable end date below.
    Writer.WriteValue(Me._certificate.AssessmentEndDate.AddDays(1).ToString(DATE_FORMAT))
    Writer.WriteEndElement()

    ' Output the category name
    node = ""
    ' Each non-empty category is followed by "; ", so categories A and B give "A; B; ", with the
    ' trailing separator kept. With no categories the element is written empty.
    For Each benchmark As Benchmark In Me._certificate.Benchmarks
      If Not String.IsNullOrEmpty(benchmark.CIPBenchmark.Category) Then
        node &= benchmark.CIPBenchmark.Category & "; "
      End If
    Next

    Writer.WriteElementString("Building-Category", node)

    ' OR Building Data section
    Writer.WriteStartElement("OR-Building-Data")
    Writer.WriteElementString("Internal-Environment", CType(Me._certificate.Site, ReportSite).InternalEnvironment)

    Writer.WriteStartElement("Assessment-Period-Alignment")
    ' Only these two alignments produce text. Any other value leaves the element present but
    ' empty.
    Select Case _certificate.AssessmentPeriodAlignment
      Case PeriodAlignment.StartOfHeatingPeriod
        Writer.WriteString("Start Of Main Heating Fuel Period")
      Case PeriodAlignment.EndOfHeatingPeriod
        Writer.WriteString("End Of Main Heating Fuel Period")
    End Select
    Writer.WriteEndElement()

    Writer.WriteElementString("HVAC-System", _certificate.Site.HVAC)
    ' The comparison with "Other" is case-sensitive. The extra element takes its value from
    ' InternalEnvironmentOther.
    If _certificate.Site.HVAC = "Other" Then
      Writer.WriteElementString("Other-HVAC-System", _certificate.Site.InternalEnvironmentOther)
    End If
    Writer.WriteEndElement() ' OR-Building-Data

    ' OR Benchmark Data
    Writer.WriteStartElement("OR-Benchmark-Data")
    Writer.WriteElementString("Main-Benchmark", Me._certificate.MainBenchmark.Name)

    Writer.WriteStartElement("Benchmarks")

    ' i is the 1-based position of each benchmark in enumeration order. The Specials loop below
    ' recomputes the same numbering, so a special's Benchmark-ID matches this list only while
    ' Benchmarks enumerates in the same order both times.
    Dim i As Integer = 0
    For Each benchmark As Benchmark In Me._certificate.Benchmarks
      i += 1
      Writer.WriteStartElement("Benchmark")
      Writer.WriteElementString("Name", benchmark.Subcategory)
      Writer.WriteElementString("Benchmark-ID", i.ToString())
      Writer.WriteElementString("Area-Metric", benchmark.AreaMetric)
      ' "F0" rounds the area to a whole number.
      Writer.WriteElementString("Floor-Area", benchmark.FloorArea.ToString("F0")) 'Rounded to zero decimal place
      ' Special-Uses-Area is always present. It carries a value only when a G rating is not
      ' assumed and the separable area is nonzero, and is empty otherwise.
      If Not _certificate.AssumeGRating And benchmark.SeperableFloorArea <> 0 Then
        Writer.WriteElementString("Special-Uses-Area", benchmark.SeperableFloorArea.ToString)
      Else
        Writer.WriteStartElement("Special-Uses-Area")
        Writer.WriteEndElement()
      End If
      Writer.WriteElementString("TUFA", benchmark.TotalUsableFloorArea.ToString("F0")) 'Rounded to zero decimal place
      Writer.WriteElementString("Benchmark", benchmark.Name)
      ' Occupancy-Level is skipped for asset-only certificates. An occupancy type other than
      ' standard or extended gives an empty element.
      If Not _certificate.ProduceAssetOnlyCertificate Then
        Dim occupancyValue As String = ""
        Select Case benchmark.OccupancyType.ToLower
          Case "standard"
            occupancyValue = "Standard Occupancy"
          Case "extended"
            occupancyValue = "Extended Occupancy"
        End Select
        Writer.WriteElementString("Occupancy-Level", occupancyValue)
      End If
      ' Total-Equivalent is written only when Occupancy is nonzero.
      If benchmark.Occupancy <> 0 Then
        Writer.WriteElementString("Total-Equivalent", benchmark.Occupancy.ToString())
      End If
      Writer.WriteEndElement()
    Next
    Writer.WriteEndElement() ' Benchmarks
    Writer.WriteEndElement()  'OR-Benchmark-Data

    ' OR Energy Consumption
    Writer.WriteStartElement("OR-Energy-Consumption")

    ' When a G rating is assumed, OR-Energy-Consumption is written with no fuels and no conversion
    ' factors.
    If Not Me._certificate.AssumeGRating Then
      For Each consumption As FuelData In Me._certificate.Consumptions
        ' The fuel name becomes the element name. Three names are remapped, and electricity may
        ' become Thermal. Any other name is used as the element name exactly as stored.
        Dim fuelTypeName As String = consumption.FuelName
        Select Case fuelTypeName.ToLower
          Case "natural gas"
            ' Original code used to call this type: "Gas".  Note case.
            fuelTypeName = "Gas"
          Case "district heating"
            fuelTypeName = "DH"
          Case "district cooling"
            fuelTypeName = "DC"
          Case "electricity"
            ' Here the heating fuel name must equal "Electricity" exactly, whereas the
            ' Main-Heating-Fuel match ignores case.
            If Me._certificate.HeatingFuel.FuelName = "Electricity" Then
              If Me._certificate.ElectricitySeperatelyMeasured = HeatingElectricityMeasurement.SeperatelyMeasured Then
                ' With separate metering, only a heating consumption is renamed Thermal.
                ' Non-heating electricity keeps its own name.
                If consumption.IsHeating Then
                  fuelTypeName = "Thermal"
                End If
              Else
                ' We need to bullshit to No-Heating the 1st time through the loop and then produce the entry.
                Writer.WriteStartElement("Thermal")

                ' Without separate metering, an extra Thermal element carrying
                ' RawThermalConsumption is written just before this consumption's normal element.
                ' That normal element keeps its own name and Consumption value. So one electricity
                ' record yields two sibling elements, and the Thermal one never has Specials.
                Writer.WriteElementString("Consumption", consumption.RawThermalConsumption.ToString())
                Writer.WriteElementString("Start-Date", consumption.PeriodStart.ToString(DATE_FORMAT))
                Writer.WriteElementString("End-Date", consumption.PeriodEnd.AddDays(1).ToString(DATE_FORMAT))

                ' Make estimation output
                Writer.WriteStartElement("Estimate")
                If consumption.IsEstimated Then
                  Writer.WriteString("1")
                Else
                  Writer.WriteString("0")
                End If
                Writer.WriteEndElement()
                Writer.WriteEndElement()
              End If
            End If
        End Select

        Writer.WriteStartElement(fuelTypeName)
        Writer.WriteElementString("Consumption", consumption.Consumption.ToString())
        Writer.WriteElementString("Start-Date", consumption.PeriodStart.ToString(DATE_FORMAT))
        Writer.WriteElementString("End-Date", consumption.PeriodEnd.AddDays(1).ToString(DATE_FORMAT))

        ' Make estimation output
        Writer.WriteStartElement("Estimate")
        If consumption.IsEstimated Then
          Writer.WriteString("1")
        Else
          Writer.WriteString("0")
        End If
        Writer.WriteEndElement() ' Estimate

        ' Output specials for the fuel
        Dim gotSpecial As Boolean = False
        ' i is reset so that Benchmark-ID here numbers benchmarks the same way as the Benchmarks
        ' list above.
        i = 0
        For Each benchmark As Benchmark In Me._certificate.Benchmarks
          i += 1
          For Each special As FuelData In benchmark.SeperableConsumptions
            ' A special matches by exact FuelName equality with the current consumption, and only
            ' if it can be included. Two consumptions sharing a name would each repeat the same
            ' specials.
            If special.FuelName = consumption.FuelName And special.CanBeIncluded Then
              ' Make sure else trap the special.
              If Not gotSpecial Then
                ' Ensures that if no specials, we don't git the node of nothing.
                Writer.WriteStartElement("Specials")
                gotSpecial = True
              End If
              Writer.WriteStartElement("Special")

              Writer.WriteElementString("Benchmark-ID", i.ToString())

              Writer.WriteElementString("Consumption", special.Consumption.ToString())
              Writer.WriteElementString("Start-Date", special.PeriodStart.ToString(DATE_FORMAT))
              Writer.WriteElementString("End-Date", special.PeriodEnd.AddDays(1).ToString(DATE_FORMAT))

              ' Make estimation output
              Writer.WriteStartElement("Estimate")
              If special.IsEstimated Then
                Writer.WriteString("1")
              Else
                Writer.WriteString("0")
              End If
              Writer.WriteEndElement()
              Writer.WriteEndElement() ' Special
            End If
          Next special
        Next benchmark

        ' ... cap the off the specials.
        If gotSpecial Then
          Writer.WriteEndElement()
        End If

        Writer.WriteEndElement() ' FuelType

      Next

      ' Conversion factors are written after all fuel elements, only for certificates that are not
      ' asset-only, and only for these three exact names. "Other" also writes its custom name.
      If Not Me._certificate.ProduceAssetOnlyCertificate Then
        For Each fuel As FuelData In Me._certificate.Consumptions
          If fuel.FuelName = "District Heating" Then
            Writer.WriteElementString("DH-Conversion", fuel.CO2Factor.ToString())
          ElseIf fuel.FuelName = "District Cooling" Then
            Writer.WriteElementString("DC-Conversion", fuel.CO2Factor.ToString())
          ElseIf fuel.FuelName = "Other" Then
            Writer.WriteElementString("Other-Conversion", fuel.CO2Factor.ToString())
            Writer.WriteElementString("Other-Name", fuel.CustomName.ToString())
          End If
        Next fuel
      End If
    End If
    Writer.WriteEndElement()

    ' Unconditioned floor areas
    Writer.WriteStartElement("OR-Usable-Floor-Area")

    Dim ufaIndex As Integer = 0
    Dim totalUfa As Double = 0.0

    ' The element names are numbered by position: UFA-1, UFA-2 and so on.
    For Each ufa As UnconditionedFloorArea In Me._certificate.UnconditionedFloorAreas
      ufaIndex += 1
      Writer.WriteStartElement("UFA-" & ufaIndex)
      Writer.WriteElementString("Name", ufa.Name)
      Writer.WriteElementString("Floor-Area", ufa.Area.ToString())
      Writer.WriteEndElement()
      totalUfa = totalUfa + ufa.Area
    Next

    ' Backwards compatiblity issues must pass this tag if zero UFA
    If Not (totalUfa = 0) Then
      Writer.WriteElementString("Total-UFA", totalUfa.ToString())
    End If

    Writer.WriteEndElement()

    ' Previous data
    Writer.WriteStartElement("OR-Previous-Data")

    ' Each call writes nothing when its entry is missing or has no certificate.
    OutputORPreviousRating(Me._certificate.PreviousData.Certificate1, 1)

    OutputORPreviousRating(Me._certificate.PreviousData.Certificate2, 2)

    ' Asset-Rating is written only when it is nonzero.
    If Me._certificate.PreviousData.AssetRating <> 0 Then
      Writer.WriteElementString("Asset-Rating", Me._certificate.PreviousData.AssetRating.ToString())
    End If

    Writer.WriteEndElement()

    ' Renewables
    If Me._certificate.RenewableEnergySources.Count > 0 And Not Me._certificate.AssumeGRating Then
      Writer.WriteStartElement("Renewable-Energy-Source")
      For Each res As RenewableEnergySource In Me._certificate.RenewableEnergySources
        If res.CanBeIncluded Then
          Writer.WriteStartElement("Energy-Source")
          Writer.WriteElementString("Start-Date", res.PeriodStart.ToString(DATE_FORMAT))
          Writer.WriteElementString("End-Date", res.PeriodEnd.AddDays(1).ToString(DATE_FORMAT))
          Dim [type] As String = res.Name
          Dim energyType As String = String.Empty
          ' The codes are the enum values, as LodgementFileImporter reads them back.
          Select Case res.EnergyType
            Case RenewableEnergyTypes.Electricity
              energyType = "0"
            Case RenewableEnergyTypes.Heating
              energyType = "1"
            Case RenewableEnergyTypes.Cooling
              energyType = "3"
            Case RenewableEnergyTypes.HeatingHeatPump
              energyType = "2"
            Case Else
              ' An unlisted energy type throws while elements are still open, so the writer is
              ' left partway through the Report.
              Throw New NotSupportedException()
          End Select
          Writer.WriteElementString("Name", [type])
          Writer.WriteElementString("Generation", res.GeneratedkWh.ToString())
          Writer.WriteElementString("Energy-Type", energyType)
          Writer.WriteEndElement()
        End If
      Next res
      Writer.WriteEndElement()
    End If

    Writer.WriteEndElement()

  End Sub

  'outputs the OR node under Previous Ratings for 1 or 2 certificates.
  Private Sub OutputORPreviousRating(ByVal prevCertificate As PreviousCertificateData, certIndex As Integer)
    If prevCertificate IsNot Nothing Then
      If prevCertificate.HasCertificate Then
        Writer.WriteStartElement("Previous-Rating-" & certIndex)
        Writer.WriteElementString("OR", prevCertificate.OperationalRating.ToString())
        ' "MM" gives a two-digit month, such as "03" for March, and "yyyy" gives a four-digit
        ' year.
        Writer.WriteElementString("ORMM", prevCertificate.NominatedDate.ToString("MM"))
        Writer.WriteElementString("ORYYYY", prevCertificate.NominatedDate.ToString("yyyy"))
        Writer.WriteEndElement()
      End If
    End If
  End Sub

  Private Sub OutputACQuestionnaire()

    Dim airQ As AirConditioningInspection = Me._certificate.AirConditioningInspection

    Writer.WriteStartElement("AC-Questionnaire")
    ' YesNoAnswer values other than Yes and No give an empty AC-Present.
    Writer.WriteElementString("AC-Present", GetYesNoAnswerText(airQ.HasAirConditioning))

    Writer.WriteStartElement("AC-Rated-Output")
    ' Any answer other than Yes writes the unknown flag. AC-Estimated-Output is written only when
    ' the answer is exactly No, so an unanswered state gets the flag but no estimate.
    If airQ.IsTotalOutputKnown = YesNoAnswer.Yes Then
      Writer.WriteElementString("AC-kW-Rating", airQ.TotalKnownOutput.ToString("F0"))
    Else
      Writer.WriteElementString("AC-Rating-Unknown-Flag", "1")
    End If
    Writer.WriteEndElement()

    If airQ.IsTotalOutputKnown = YesNoAnswer.No Then
      Writer.WriteElementString("AC-Estimated-Output", GetEstimatedOutputText())
    End If

    Writer.WriteElementString("AC-Inspection-Commissioned", GetInspectionStateText())

    Writer.WriteEndElement() ' AC-Q

  End Sub

  Private Function GetLanguageCode() As String

    ' Any language other than Welsh, including an unset one, gives the English code.
    Select Case _certificate.Language
      Case CertificateLanguage.English
        Return "1"
      Case CertificateLanguage.Welsh
        Return "2"
      Case Else
        Return "1"
    End Select

  End Function

  Private Function GetDecStatusCode() As String

    ' Asset-only takes precedence over an assumed G rating: when both are set, the result is "2".
    If _certificate.ProduceAssetOnlyCertificate Then
      Return "2"
    ElseIf _certificate.AssumeGRating Then
      Return "1"
    Else
      Return "0"
    End If

  End Function

  Private Function GetEstimatedOutputText() As String

    ' An unset estimate returns an empty string, which is still written as an empty element.
    Select Case _certificate.AirConditioningInspection.EstimatedOutput
      Case EstimatedOutputAnswer.LessThan12kW
        Return "1"
      Case EstimatedOutputAnswer.Between12And250kW
        Return "2"
      Case EstimatedOutputAnswer.GreaterThan250kW
        Return "3"
      Case Else
        Return String.Empty
    End Select

  End Function

  Private Function GetInspectionStateText() As String

    ' An unrecognised state falls back to "4", the same code as DontKnow.
    Select Case _certificate.AirConditioningInspection.InspectionState
      Case AirConditioningInspectionState.YesCompleted
        Return "1"
      Case AirConditioningInspectionState.YesCommissioned
        Return "2"
      Case AirConditioningInspectionState.No
        Return "3"
      Case AirConditioningInspectionState.DontKnow
        Return "4"
      Case AirConditioningInspectionState.NotRelevant
        Return "5"
      Case Else
        Return "4"
    End Select

  End Function

  Private Function GetYesNoAnswerText(answer As YesNoAnswer) As String

    Select Case answer
      Case YesNoAnswer.No
        Return "No"
      Case YesNoAnswer.Yes
        Return "Yes"
      Case Else
        Return String.Empty
    End Select
  End Function

End Class
