Namespace DataAccess
    ''' <summary>
    ''' Lists the database types.
    ''' </summary>
    Public Enum DatabaseType
        ''' <summary>
        ''' Access is 0 by declaration order, so an unset DatabaseType field reads as Access.
        ''' </summary>
        Access
        SqlServer
    End Enum

End Namespace
