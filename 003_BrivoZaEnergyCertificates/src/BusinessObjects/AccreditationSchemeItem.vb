Namespace BusinessObjects
    ''' <summary>
    ''' One accrediting body code from the CIP file with the body's name.
    ''' </summary>
    Public Class AccreditationSchemeItem
        Public Code As String
        Public Name As String
    End Class
End Namespace
