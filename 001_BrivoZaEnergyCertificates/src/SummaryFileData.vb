''' <summary>
''' Carries a nominated date, an integer operational rating and three Double TCO2 totals, with no
''' logic.
''' </summary>
Public Class SummaryFileData
    Public Property NominatedDate() As Date

    Public Property OperationalRating() As Integer

    Public Property TotalTCO2Electrical() As Double

    Public Property TotalTCO2Thermal() As Double

    Public Property TotalTCO2OSR() As Double

End Class
