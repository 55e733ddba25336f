' Converts between AccreditationScheme values and text: a scheme name, a display string, or the
' four-character prefix of an assessor number. Stroma is the only scheme recognised, and anything
' else maps to None or an empty string.
Namespace BusinessObjects
    Public Class AccreditationSchemeConverter

        Public Shared Function SchemeFromString(ByVal schemeText As String) As AccreditationScheme
            ' Matching ignores case, so "STROMA" also gives Stroma; schemeText must not be
            ' Nothing.
            Select Case schemeText.ToLower()
                Case "stroma"
                    Return AccreditationScheme.Stroma
                Case Else
                    Return AccreditationScheme.None
            End Select
        End Function

        Public Shared Function StringFromScheme(ByVal scheme As AccreditationScheme) As String
            Select Case scheme
                Case AccreditationScheme.None
                    Return String.Empty
                Case AccreditationScheme.Stroma
                    Return "Stroma"
                Case Else
                    Return String.Empty
            End Select
        End Function

        Public Shared Function SchemeFromAssessorNumber(ByVal assessorNumber As String) As AccreditationScheme
            ' The length guard keeps Substring(0, 4) from throwing, so "STRO12345" yields Stroma
            ' and "ST1" yields None.
            If String.IsNullOrEmpty(assessorNumber) OrElse assessorNumber.Length < 4 Then
                Return AccreditationScheme.None
            End If

            Select Case assessorNumber.Substring(0, 4).ToUpperInvariant()
                Case "STRO"
                    Return AccreditationScheme.Stroma
                Case Else
                    Return AccreditationScheme.None
            End Select
        End Function

    End Class
End Namespace
