' Answers the estimated output band question; Unanswered is the zero default.
Namespace BusinessObjects.DECs
    Public Enum EstimatedOutputAnswer
        Unanswered
        LessThan12kW
        Between12And250kW
        GreaterThan250kW
    End Enum
End Namespace
