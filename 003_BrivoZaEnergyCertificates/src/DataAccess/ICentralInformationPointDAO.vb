' Declares lookups for CIP data: a post code check, benchmark categories, degree days for a post
' code as a string-to-Double dictionary, a fuel by name, fuel names governed by
' showAllHeatingFuels, and accreditation schemes.
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint

Namespace DataAccess

    ''' <summary>
    ''' CIP database access object.
    ''' </summary>
    Public Interface ICentralInformationPointDAO

        Function CheckPostCode(ByVal postCode As String) As Boolean

        Function LoadBenchmarkCategories() As IList(Of CIPBenchmark)

        Function LoadDegreeDays(ByVal postCode As String) As Dictionary(Of String, Double)

        Function LoadFuel(ByVal fuelName As String) As CIPFuel

        Function LoadFuelNames(ByVal showAllHeatingFuels As Boolean) As String()

        Function LoadAccreditationSchemes() As IList(Of AccreditationSchemeItem)

    End Interface

End Namespace
