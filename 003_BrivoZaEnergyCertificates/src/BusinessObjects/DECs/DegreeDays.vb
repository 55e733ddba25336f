Imports System.Xml.Serialization
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace BusinessObjects.DECs
	''' <summary>
	''' Represents the degree days for a given site
	''' </summary>
	''' <remarks>For multi-building sites, all buildings have the same weather and therefore the same degree days</remarks>
	Public Class DegreeDays
		Private _assessmentDegreeDays As Double
		Private _heatingFuelDegreeDays As Double

		''' <summary>
		''' The degree days over the assessment period
		''' </summary>
		''' <remarks></remarks>
		Public Property AssessmentDegreeDays() As Double
			Get
				Return Math.Round(_assessmentDegreeDays, 0)
			End Get
			Set(ByVal Value As Double)
				' Values are rounded to whole degree days with Math.Round's default banker's
				' rounding, so 1234.5 becomes 1234.
				_assessmentDegreeDays = Math.Round(Value, 0)
			End Set
		End Property

		''' <summary>
		''' The degree days over the heating fuel consumption period (to check for validity)
		''' </summary>
		''' <remarks></remarks>
		Public Property HeatingFuelDegreeDays() As Double
			Get
				Return Math.Round(_heatingFuelDegreeDays, 0)
			End Get
			Set(ByVal Value As Double)
				_heatingFuelDegreeDays = Math.Round(Value, 0)
			End Set
		End Property

		Private _parent As CertificateData
		<XmlIgnore()> _
		Public Property Parent() As CertificateData
			Get
				Return _parent
			End Get
			Set(ByVal Value As CertificateData)
				_parent = Value
			End Set
		End Property

        Public Sub New()

		End Sub

		''' <summary>
        ''' Constructor which declares parent
		''' </summary>
		''' <param name="parent">Certificate Data Object that the degree days should be populated from, and links back to</param>
		''' <remarks></remarks>
		Public Sub New(ByVal parent As CertificateData)
			_parent = parent
		End Sub

		''' <summary>
		''' Checks if degree days should be obtained from Central Information point and, if so, obtains them.
		''' </summary>
		Public Sub Update()
			' With an empty postcode, the stored values are left exactly as they were.
			If Not String.IsNullOrEmpty(_parent.Site.Postcode) Then

				'Ensure that the postcode is legal and that data exists
				If Not _parent.CentralInformationPointDAO.CheckPostCode(_parent.Site.Postcode) Then
					' An unrecognised postcode zeroes both values rather than keeping old ones.
					Me._assessmentDegreeDays = 0
					Me._heatingFuelDegreeDays = 0
					Exit Sub
				End If

				'Get the individual month degree days
				Dim individualDegreeDays As Dictionary(Of String, Double) = _
				 _parent.CentralInformationPointDAO.LoadDegreeDays(_parent.Site.Postcode)

				'Adjust for non-monthly aligned assessments
				Me._assessmentDegreeDays = CalculateCorrectedDegreeDays(individualDegreeDays, Me._parent.AssessmentStartDate, _
				 Me._parent.AssessmentEndDate)

				Me._heatingFuelDegreeDays = CalculateCorrectedDegreeDays(individualDegreeDays, _
				 Me._parent.HeatingFuel.PeriodStart, Me._parent.HeatingFuel.PeriodEnd)

			End If
		End Sub

		Private Function CalculateCorrectedDegreeDays(ByVal values As Dictionary(Of String, Double), ByVal startDate As Date, _
		   ByVal endDate As Date) As Double
			' The total is the part of the start month from the start day onward, plus the part of
			' the end month up to the end day, plus every whole month in between. Months missing
			' from values add nothing. When both dates fall in the same month, only the days from
			' the start day to the end day of that month are counted.
			Dim startMonthDegreeDays As Double = CalculateStartMonthDegreeDays(startDate, values)
			Dim endMonthDegreeDays As Double = CalculateEndMonthDegreeDays(endDate, values)
			Dim allOtherMonthsDegreeDays As Double = CalculateAllOtherDegreeDays(startDate, endDate, values)
			If startDate.Year = endDate.Year AndAlso startDate.Month = endDate.Month Then
				Return startMonthDegreeDays + endMonthDegreeDays - _
				 CalculateStartMonthDegreeDays(New Date(startDate.Year, startDate.Month, 1), values)
			End If
			Return startMonthDegreeDays + endMonthDegreeDays + allOtherMonthsDegreeDays
		End Function

		Private Function CalculateStartMonthDegreeDays(ByVal startDate As Date, ByVal values As Dictionary(Of String, Double)) As Double
			' The key has no leading zero on the month, so month 3 is written "-3" and not "-03".
			' The loaded dictionary must use the same form.
			Dim dictionaryKey As String = startDate.ToString("yyyy-M")

			If Not values.ContainsKey(dictionaryKey) Then Return 0

			Dim monthDegreeDays As Double = values.Item(dictionaryKey)
			Dim yearMonth As Integer = Date.DaysInMonth(startDate.Year, startDate.Month)

			' Both the start day and the last day are counted. For example, a start on the 16th of
			' a 30-day month gives 15/30, so half of that month's degree days.
			Dim percentIncluded As Double = CDbl(yearMonth - startDate.Day + 1) / yearMonth

			Return monthDegreeDays * percentIncluded
		End Function

		Private Function CalculateEndMonthDegreeDays(ByVal endDate As Date, ByVal values As Dictionary(Of String, Double)) As Double
			Dim dictionaryKey As String = endDate.ToString("yyyy-M")

			If Not values.ContainsKey(dictionaryKey) Then Return 0

			Dim monthDegreeDays As Double = values.Item(dictionaryKey)
			Dim yearMonth As Integer = Date.DaysInMonth(endDate.Year, endDate.Month)

			' Days up to and including the end day are counted. For example, ending on the 10th of
			' a 31-day month gives 10/31.
			Dim percentIncluded As Double = CDbl(endDate.Day) / yearMonth

			Return monthDegreeDays * percentIncluded
		End Function

		Private Function CalculateAllOtherDegreeDays(ByVal startDate As Date, ByVal endDate As Date, ByVal values As Dictionary(Of String, Double)) As Double
			' The loop runs from the month after the start to the month before the end. When the
			' start and end months are adjacent, no month falls in between and this adds nothing.
			Dim currentDate As Date = New Date(startDate.Year, startDate.Month, 1).AddMonths(1)
			Dim endMonth As Date = New Date(endDate.Year, endDate.Month, 1).AddMonths(-1)

			Dim totalDegreeDays As Double = 0
			While currentDate <= endMonth
				If values.ContainsKey(currentDate.ToString("yyyy-M")) Then
					totalDegreeDays += (values(currentDate.ToString("yyyy-M")))
				End If

				currentDate = currentDate.AddMonths(1)
			End While

			Return totalDegreeDays
		End Function

	End Class

End Namespace
