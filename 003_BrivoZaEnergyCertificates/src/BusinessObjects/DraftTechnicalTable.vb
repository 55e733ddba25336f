Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.IO
Imports MigraDoc.Rendering
Imports System.Drawing.Printing
Imports MigraDoc.Rendering.Printing

Namespace BusinessObjects
	''' <summary>
	''' Fills a MigraDoc DDL template with a certificate's figures by replacing text tokens, then
	''' holds the parsed Document for printing or PDF output. Certificate must be set before
	''' Generate is called. Generate must run before CreatePrintDocument or SavePdf, because only
	''' Generate assigns _document.
	''' </summary>
	Public Class DraftTechnicalTable
	    Inherits OutputDocument

	    ''' <summary>
	    ''' Every value written into the template comes from this object, read directly by Generate
	    ''' and by each Output helper.
	    ''' </summary>
	    Private _certificate As DECs.CertificateData
	    ''' <summary>
	    ''' Stays Nothing until Generate has parsed the filled markup.
	    ''' </summary>
	    Private _document As Document
	    ''' <summary>
	    ''' Both calculation objects are fetched once at the start of Generate and reused by every
	    ''' replacement in that call.
	    ''' </summary>
	    Private _certificateCalculations As DECs.CertificateCalculations
	    Private _technicalTableCalculations As DECs.TechnicalTableCalculations


	#Region " Public Methods "

        Public Property Certificate As DECs.CertificateData
            Get
                Return _certificate
            End Get
            Set(value As DECs.CertificateData)
                _certificate = value
            End Set
        End Property


		Public Sub Generate(rrn As String)

			_certificateCalculations = _certificate.GetCertificateCalculations()
			_technicalTableCalculations = _certificate.GetTechnicalTableCalculations()

			' The template resource is decoded as UTF-16 text. StringBuilder.Replace swaps every
			' occurrence of a token, so a token may appear more than once in the template.
			Dim markup As System.Text.StringBuilder = New System.Text.StringBuilder(System.Text.Encoding.Unicode.GetString(My.Resources.Templates.TechnicalTableSpec))
			markup.Replace("[REPORT_REFERENCE_NUMBER]", rrn)

			' Address lines go in first, and each value is escaped for DDL before it is inserted.
			OutputAddressBlock(markup)

			'Subtotal for Seperable Areas
			Dim SeperableTotalThermal As Double = 0
			Dim SeperableTotalElectricity As Double = 0
			Dim SeperableTotalCO2 As Double = 0

			' Separable subtotals count only benchmarks with a nonzero separable floor area.
			' OutputSeperableAreas and OutputSeperableEnergy use the same filter, so the
			' subtracted figures match the separable rows shown. CO2 is divided by 1000 here just
			' as in OutputSeperableEnergy, e.g. 2500 becomes 2.5.
			For Each benchmark As DECs.Benchmark In _certificate.Benchmarks
                If benchmark.SeperableFloorArea <> 0 Then
                    SeperableTotalThermal += benchmark.TotalSeperableThermal
                    SeperableTotalElectricity += benchmark.TotalSeperableElectricity
					SeperableTotalCO2 += benchmark.TotalSeperableCO2 / 1000
				End If
			Next

			'Seperatable energy values subtracted from total figures.
            markup.Replace("[TOTAL_ENERGY_USE_THERMAL]", (_technicalTableCalculations.TotalThermal - SeperableTotalThermal).ToString("F2"))
            ' "F2" gives two decimals in the current culture, e.g. a total of 1200.5 minus a
            ' separable 200.25 prints 1000.25 where the decimal separator is a dot.
            markup.Replace("[TOTAL_ENERGY_USE_ELECTRICITY]", (_technicalTableCalculations.TotalElectrical - SeperableTotalElectricity).ToString("F2"))
            markup.Replace("[TOTAL_CO2]", (_technicalTableCalculations.TotalTCO2 - SeperableTotalCO2).ToString("F2"))

			' The performance indicators mix sources: thermal and electricity densities come from
			' the certificate calculations, while CO2 density comes from the technical table
			' calculations.
			markup.Replace("[PI_THERMAL]", _certificateCalculations.TotalThermalDensity.ToString("F2"))
			markup.Replace("[PI_ELECTRICITY]", _certificateCalculations.TotalElectricalDensity.ToString("F2"))
			markup.Replace("[PI_CO2]", _technicalTableCalculations.TotalCO2Density.ToString("F2"))

			markup.Replace("[BENCHMARK_THERMAL]", _certificateCalculations.CompositeThermalDensity.ToString("F2"))
			markup.Replace("[BENCHMARK_ELECTRICITY]", _certificateCalculations.CompositeElectricityDensity.ToString("F2"))
			markup.Replace("[BENCHMARK_CO2]", _technicalTableCalculations.CompositeBenchmarkCO2Total.ToString("F2"))

			' "F0" rounds to a whole number, e.g. 87.4 prints 87.
			markup.Replace("[BENCHMARK_RATIO_THERMAL]", _technicalTableCalculations.BenchmarkRatioThermal.ToString("F0"))
			markup.Replace("[BENCHMARK_RATIO_ELECTRICITY]", _technicalTableCalculations.BenchmarkRatioElectricity.ToString("F0"))
			markup.Replace("[OPERATIONAL_RATING]", _certificateCalculations.OperationalRating.ToString("F0"))
			markup.Replace("[OPERATIONAL_GRADE]", _certificateCalculations.OperationalGrade)

			markup.Replace("[FOSSIL_DISPLACED]", _technicalTableCalculations.TotalThermalRenewable.ToString("F2"))
			' The value is printed as given with a literal percent sign appended, so it must
			' already be a percentage rather than a fraction, e.g. 12.3 prints 12.30%.
			markup.Replace("[PERCENTAGE_FOSSIL_DISPLACED]", String.Format("{0:F2}%", _certificateCalculations.TotalRenewableThermalPercentage))
			markup.Replace("[ELECTRICAL_DISPLACED]", _technicalTableCalculations.TotalElectricalRenewable.ToString("F2"))
			markup.Replace("[PERCENTAGE_ELECTRICAL_DISPLACED]", String.Format("{0:F2}%", _certificateCalculations.TotalRenewableElectricityPercentage))

			markup.Replace("[TOTAL_FLOOR_AREA]", _certificateCalculations.TotalBenchmarkFloorArea.ToString("F2"))
			markup.Replace("[TOTAL_UNCONDITIONED_AREA]", _technicalTableCalculations.TotalUnconditionedFloorArea.ToString("F2"))
			markup.Replace("[TOTAL_DEC_FLOOR_AREA]", _technicalTableCalculations.TotalAreaForDECAssessment.ToString("F2"))

            ' In "dd/MM/yyyy" the slash is the current culture's date separator, not a fixed
            ' character.
            markup.Replace("[HEATING_PERIOD_START]", _certificate.HeatingFuel.PeriodStart.ToString("dd/MM/yyyy"))
            ' Period end dates are printed as the day after the stored value, while start dates
            ' are printed as stored.
            markup.Replace("[HEATING_PERIOD_END]", _certificate.HeatingFuel.PeriodEnd.AddDays(1).ToString("dd/MM/yyyy"))
            markup.Replace("[ASSESSMENT_PERIOD_START]", _certificate.AssessmentStartDate.ToString("dd/MM/yyyy"))
            markup.Replace("[ASSESSMENT_PERIOD_END]", _certificate.AssessmentEndDate.AddDays(1).ToString("dd/MM/yyyy"))

			markup.Replace("[NOMINATED_DATE]", _certificate.NominatedDate.ToString("dd/MM/yyyy"))
			
			' Row sections are expanded only after the scalar tokens are filled, and all of them
			' before parsing, so no template marker or unused row text reaches DdlReader.
			OutputHeatingElectricity(markup)
			OutputBenchmarkAreas(markup)
			OutputSeperableAreas(markup)
			OutputSeperableEnergy(markup)

			' Parsing happens only here, so any DDL syntax problem in the filled markup surfaces
			' in this call.
			_document = DdlReader.DocumentFromString(markup.ToString())
		End Sub

	#End Region


	#Region " Private Methods "

		''' <summary>
		''' Packs the non-empty site fields into ADDRESS_1 to ADDRESS_6 with no gaps. For example,
		''' with Name and Address1 set, Address2 empty and Address3 set, they fill ADDRESS_1, 2 and
		''' 3, and ADDRESS_4 to 6 are blanked.
		''' </summary>
		Private Sub OutputAddressBlock(markup As System.Text.StringBuilder)

			Dim lineIndex As Integer = 1

			lineIndex = OutputAddressLine(markup, lineIndex, _certificate.Site.Name)
			lineIndex = OutputAddressLine(markup, lineIndex, _certificate.Site.Address1)
			lineIndex = OutputAddressLine(markup, lineIndex, _certificate.Site.Address2)
			lineIndex = OutputAddressLine(markup, lineIndex, _certificate.Site.Address3)
			lineIndex = OutputAddressLine(markup, lineIndex, _certificate.Site.Address4)
			lineIndex = OutputAddressLine(markup, lineIndex, _certificate.Site.Postcode)

			' lineIndex is the first unfilled slot. When all six lines were filled it is 7 and
			' this loop does nothing.
			For i As Integer = lineIndex To 6
				markup.Replace("[ADDRESS_" & i & "]", String.Empty)
			Next
		End Sub

		''' <summary>
		''' Returns the next free slot. It advances by one when the text was written, and stays the
		''' same for Nothing or empty text so the next field takes this slot.
		''' </summary>
		Private Function OutputAddressLine(markup As System.Text.StringBuilder, lineIndex As Integer, lineText As String) As Integer

			If Not String.IsNullOrEmpty(lineText) Then
				' Backslash is escaped first so the backslashes added for braces and slashes are
				' not doubled, e.g. "Unit 3/4" becomes "Unit 3\/4".
				markup.Replace("[ADDRESS_" & lineIndex & "]", lineText.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}").Replace("/", "\/"))
				Return lineIndex + 1
			End If

			Return lineIndex
		End Function


		Private Sub OutputHeatingElectricity(markup As System.Text.StringBuilder)
			' And does not short-circuit, so both conditions are evaluated. The row is kept only
			' when the heating fuel is named "Electricity" and is separately measured; otherwise
			' the whole marked block is removed together with its tokens.
			If _certificate.HeatingFuel.FuelName = "Electricity" And _certificate.ElectricitySeperatelyMeasured = DECs.HeatingElectricityMeasurement.SeperatelyMeasured Then
                markup.Replace("[TOTAL_ENERGY_USE_HEATING_ELECTRICITY]", _certificate.HeatingFuel.ElectricityConsumption.ToString("F2"))

                ' Divided by 1000 like the other CO2 figures taken from per-item values.
                Dim heatingElectricityCO2 As Double = _certificate.HeatingFuel.ElectricalCO2 / 1000
				markup.Replace("[TOTAL_HEATING_ELECTRICITY_CO2]", heatingElectricityCO2.ToString("F2"))
			Else
				RemoveSection(markup, "// HEATING_ELECTRICITY_ROW")
			End If
		End Sub


		''' <summary>
		''' Expands the template block once per benchmark. The block between the START and END
		''' markers is copied with its markers stripped, filled, and inserted at the start marker,
		''' each copy after the previous one so list order is kept. The original block, now pushed
		''' behind the copies, is then removed.
		''' </summary>
		Private Sub OutputBenchmarkAreas(markup As System.Text.StringBuilder)

			Dim section As String = GetSectionText(markup, "// BENCHMARK_ROW")

			' Stripping the markers from the copy is required. Otherwise RemoveSection would find
			' the first inserted copy's marker instead of the template's and delete a filled row.
			section = section.Replace("// BENCHMARK_ROW_START", String.Empty)
			section = section.Replace("// BENCHMARK_ROW_END", String.Empty)

			Dim position As Integer = GetSectionPosition(markup, "// BENCHMARK_ROW")
			' Rows are numbered from 1 in list order. With no benchmarks nothing is inserted and
			' only the template is removed.
			Dim index As Integer = 1

			For Each benchmark As DECs.Benchmark In _certificate.Benchmarks

				Dim row As String = section

				row = row.Replace("[BENCHMARK_INDEX]", index.ToString())
				row = row.Replace("[BENCHMARK_TYPE]", benchmark.Name)
				row = row.Replace("[BENCHMARK_FLOOR_AREA]", benchmark.TotalUsableFloorArea.ToString("F2"))

				markup.Insert(position, row)
				' Advancing past the inserted text makes the next row land after this one rather
				' than before it.
				position += row.Length
				index += 1
			Next

			RemoveSection(markup, "// BENCHMARK_ROW")
		End Sub


		''' <summary>
		''' Same expansion as OutputBenchmarkAreas, restricted to benchmarks with a nonzero
		''' separable floor area.
		''' </summary>
		Private Sub OutputSeperableAreas(markup As System.Text.StringBuilder)

			Dim section As String = GetSectionText(markup, "// SEPERABLE_AREA_ROW")

			section = section.Replace("// SEPERABLE_AREA_ROW_START", String.Empty)
			section = section.Replace("// SEPERABLE_AREA_ROW_END", String.Empty)

			Dim position As Integer = GetSectionPosition(markup, "// SEPERABLE_AREA_ROW")
			' index advances only for included rows, so numbering has no gaps: separable areas of
			' 0, 50 and 20 give rows 1 and 2.
			Dim index As Integer = 1

			For Each benchmark As DECs.Benchmark In _certificate.Benchmarks
                If benchmark.SeperableFloorArea <> 0 Then

                    Dim row As String = section

                    row = row.Replace("[SEPERABLE_INDEX]", index.ToString())
                    row = row.Replace("[SEPERABLE_NAME]", benchmark.Name)
                    row = row.Replace("[SEPERABLE_FLOOR_AREA]", benchmark.SeperableFloorArea.ToString("F2"))

                    markup.Insert(position, row)
                    position += row.Length
                    index += 1
                End If
			Next

			RemoveSection(markup, "// SEPERABLE_AREA_ROW")
		End Sub


		''' <summary>
		''' Same expansion again for separable energy, with the same nonzero-area filter and no row
		''' index.
		''' </summary>
		Private Sub OutputSeperableEnergy(markup As System.Text.StringBuilder)

			Dim section As String = GetSectionText(markup, "// SEPERABLE_ENERGY_ROW")

			section = section.Replace("// SEPERABLE_ENERGY_ROW_START", String.Empty)
			section = section.Replace("// SEPERABLE_ENERGY_ROW_END", String.Empty)

			Dim position As Integer = GetSectionPosition(markup, "// SEPERABLE_ENERGY_ROW")

			For Each benchmark As DECs.Benchmark In _certificate.Benchmarks
                If benchmark.SeperableFloorArea <> 0 Then

                    Dim row As String = section

                    row = row.Replace("[SEPERABLE_NAME]", benchmark.Name)
                    row = row.Replace("[SEPERABLE_THERMAL]", benchmark.TotalSeperableThermal.ToString("F2"))
                    row = row.Replace("[SEPERABLE_ELECTRICITY]", benchmark.TotalSeperableElectricity.ToString("F2"))
                    ' Divided by 1000 exactly as in Generate's subtotal, so each row and the
                    ' amount subtracted from the CO2 total agree.
                    row = row.Replace("[SEPERABLE_CO2]", (benchmark.TotalSeperableCO2 / 1000).ToString("F2"))

                    markup.Insert(position, row)
                    position += row.Length
                End If
			Next

			RemoveSection(markup, "// SEPERABLE_ENERGY_ROW")
		End Sub


		''' <summary>
		''' Returns the first block from the START marker through the end of the END marker, markers
		''' included. For example, for "a // X_START b // X_END c" and tag "// X" it returns "//
		''' X_START b // X_END". It returns an empty string when the START marker is absent or sits
		''' at position 0.
		''' </summary>
		Private Function GetSectionText(markup As System.Text.StringBuilder, tag As String) As String
			Dim text As String = markup.ToString()
			Dim start As Integer = text.IndexOf(tag & "_START")

			If start > 0 Then
				Dim tagEastCoast As String = String.Format(tag & "_END")
				Dim endPosition As Integer = text.IndexOf(tagEastCoast) + tagEastCoast.Length

				Return text.Substring(start, endPosition - start)
			End If

			Return String.Empty
		End Function


		''' <summary>
		''' Gives the index of the START marker, or -1 when it is absent. This is the same start
		''' GetSectionText uses, so callers insert rows directly before the template.
		''' </summary>
		Private Function GetSectionPosition(markup As System.Text.StringBuilder, tag As String) As Integer
			Return markup.ToString().IndexOf(tag & "_START")
		End Function


		''' <summary>
		''' Removes the same span GetSectionText returns. When the START marker is missing nothing
		''' changes, so removing a block twice is harmless.
		''' </summary>
		Private Sub RemoveSection(markup As System.Text.StringBuilder, tag As String)
			Dim text As String = markup.ToString()
			Dim start As Integer = text.IndexOf(tag & "_START")

			If start > 0 Then
				Dim tagEastCoast As String = String.Format(tag & "_END")
				Dim endPosition As Integer = text.IndexOf(tagEastCoast) + tagEastCoast.Length

				markup.Remove(start, endPosition - start)
			End If
		End Sub


		Public Overrides Function CreatePrintDocument() As PrintDocument
			Dim renderer As DocumentRenderer = New DocumentRenderer(_document)
			Dim migraDocPrint As MigraDocPrintDocument = New MigraDocPrintDocument()

			' Pages are laid out before the renderer is attached to the print document.
			renderer.PrepareDocument()
			migraDocPrint.Renderer = renderer
			' PaperSize takes hundredths of an inch, so 1169 by 1653 is 11.69 by 16.53 inches,
			' portrait A3.
			migraDocPrint.DefaultPageSettings.PaperSize = New PaperSize("A3", 1169, 1653)

			Return migraDocPrint
		End Function

		Public Overrides Sub SavePdf(path As String, isDraft As Boolean)
			' Renders the Document built by Generate, which stays Nothing until Generate has run.
			Dim renderer As PdfDocumentRenderer = New PdfDocumentRenderer() With {.Document = _document}

			renderer.RenderDocument()

			'Apply Password
			renderer.PdfDocument.SecuritySettings.OwnerPassword = "<PDF_OWNER_PASSWORD>"
			' These settings apply to the PdfDocument produced by RenderDocument and take effect
			' when Save writes the file.
			renderer.PdfDocument.SecurityHandler.SetEncryptionToV2With128Bits()
			renderer.PdfDocument.SecuritySettings.PermitExtractContent = False
			renderer.PdfDocument.SecuritySettings.PermitModifyDocument = False
			renderer.PdfDocument.SecuritySettings.PermitAnnotations = False
			renderer.PdfDocument.SecuritySettings.PermitAssembleDocument = False

			renderer.Save(path)
		End Sub

	#End Region

	End Class
End Namespace
