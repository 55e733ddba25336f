Namespace DataAccess

    ''' <summary>
    ''' Offline data database access object.
    ''' </summary>
    Public Interface IOfflineDataDAO

        ''' <summary>
        ''' The table is named by a String, so a misspelt name is not caught at compile time.
        ''' </summary>
        Function GetOfflineLockedId(ByVal tableName As String) As Int32

    End Interface

End Namespace
