' Ranks carbon impact as Low, Medium or High, numbered 0 to 2.
Namespace BusinessObjects.AdvisoryReports
    Public Enum CarbonImpact
        Low
        Medium
        High
    End Enum
End Namespace
