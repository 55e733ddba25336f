' Three-state answer; Unanswered is zero, so it is the default value of an unset field.
Namespace BusinessObjects.DECs
    Public Enum YesNoAnswer
        Unanswered = 0
        Yes = 1
        No = 2
    End Enum

End Namespace
