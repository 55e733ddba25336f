' Marks an object as unchanged, new or modified; Unchanged is the zero default.
Namespace BusinessObjects
    Public Enum ObjectState
        Unchanged
        NewRecord
        Modified
    End Enum
End Namespace
