''' <summary>
''' Plain holder for an address: four lines, town, postcode and Uprn, all freely settable strings
''' with no checks.
''' </summary>
Public Class LandmarkAddress
#Region "Properties"
    Public Property Line1 As String
    Public Property Line2 As String
    Public Property Line3 As String
    Public Property Line4 As String
    Public Property Town As String
    Public Property PostCode As String
    Public Property Uprn As String
#End Region
End Class
