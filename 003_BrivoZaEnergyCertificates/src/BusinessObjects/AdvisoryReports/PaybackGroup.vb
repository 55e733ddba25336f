' Sorts payback into short, medium and long term groups, numbered 0 to 2.
Namespace BusinessObjects.AdvisoryReports
    Public Enum PaybackGroup
        ShortTerm
        MediumTerm
        LongTerm
    End Enum
End Namespace
