''' <summary>
''' Builds report reference numbers: 20 digits in groups of four, separated by dashes.
''' </summary>
Public Class ReportReferenceNumberGenerator

    Private Shared ReadOnly generator As New Random()

    Public Function GenerateNumber(ByVal nominatedDate As Date, ByVal isAdvisoryReport As Boolean) As String

        Dim numberDigits(0 To 19) As Integer
        SyncLock generator
            For index As Integer = 0 To 11
                'Generates 12 random digits
                numberDigits(index) = generator.Next(0, 10)
            Next index
        End SyncLock

        'Gets the last 6 digits of the date as 1 digit of the ISO format (YYYY-MM-DD)
        Dim dateDigits As String = nominatedDate.ToString("yyMMdd")
        For dateIndex As Integer = 0 To 5
            ' Even date digits are kept and odd ones become 10 minus the digit. For example, 3
            ' becomes 7, 1 becomes 9, and 5 stays 5.
            numberDigits(dateIndex + 12) = CalculateDecimalComplement(Int32.Parse(dateDigits.Substring(dateIndex, 1)))
        Next

        'The 19th digit represents the report type.
        If isAdvisoryReport Then
            ' Digit 19 is 2 for advisory reports and 1 otherwise, matching the Report-Type
            ' values written in the XML.
            numberDigits(18) = 2
        Else
            numberDigits(18) = 1
        End If

        'Calculates the sum of all 19 digits.
        Dim digitSum As Integer = 0
        For sumIndex As Integer = 0 To 18
            ' The sum is never negative, so Mod 7 always gives 0 to 6. That means
            ' DetermineMapping's Case Else is never reached from here.
            digitSum = digitSum + numberDigits(sumIndex)
        Next sumIndex

        'Caluculates mod 7 on the digit sum.
        numberDigits(19) = digitSum Mod 7

        'Determines the transposition pattern for the number digits.
        Dim mapping() As Integer = DetermineMapping(numberDigits(19))

        'Transposes the number digits and adds the dashes to generate the reference number.
        Dim copyDigits(0 To 19) As Integer
        For copyIndex As Integer = 0 To 19
            ' Each digit goes to the position its mapping entry names. Changing any table
            ' entry changes the layout of every new number.
            copyDigits(mapping(copyIndex)) = numberDigits(copyIndex)
        Next copyIndex

        Dim result As New System.Text.StringBuilder
        For resultIndex As Integer = 0 To 19
            result.Append(copyDigits(resultIndex))
        Next resultIndex

        ' Dashes are inserted from the right so earlier positions do not shift. Twenty digits
        ' become 24 characters, for example "1234-5678-9012-3456-7890".
        result.Insert(16, "-")
        result.Insert(12, "-")
        result.Insert(8, "-")
        result.Insert(4, "-")

        Return result.ToString()

    End Function

    Private Function CalculateDecimalComplement(ByVal value As Integer) As Integer
        Select Case value
            Case 0, 2, 4, 6, 8
                Return value
            Case 1, 3, 5, 7, 9
                Return 10 - value
            Case Else
                Throw New InvalidOperationException()
        End Select
    End Function

    ' Determines the transposition pattern based on the result of mod 7.
    Private Function DetermineMapping(ByVal checksum As Integer) As Integer()
        Select Case checksum
            Case 0, 4
                Return New Integer() {4, 18, 10, 6, 7, 16, 14, 12, 8, 3, 17, 15, 5, 11, 0, 2, 1, 13, 9, 19}
            Case 1, 5
                Return New Integer() {1, 3, 11, 9, 17, 13, 6, 2, 8, 5, 12, 15, 0, 10, 14, 7, 18, 16, 4, 19}
            Case 2, 6
                Return New Integer() {2, 12, 10, 9, 16, 5, 13, 8, 4, 0, 17, 3, 11, 7, 18, 15, 14, 1, 6, 19}
            Case 3
                Return New Integer() {16, 3, 8, 13, 1, 5, 9, 7, 15, 0, 11, 18, 2, 17, 14, 6, 4, 12, 10, 19}
            Case Else
                Throw New InvalidOperationException()
        End Select
    End Function

End Class
