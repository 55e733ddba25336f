' Records the answer to the air-conditioning inspection question; Unanswered is the zero default.
Namespace BusinessObjects.DECs
    Public Enum AirConditioningInspectionState
        Unanswered
        YesCompleted
        YesCommissioned
        No
        DontKnow
        NotRelevant
    End Enum
End Namespace
