' Lists how an assessor may be related to the building's occupier. Each member is written to XML
' as the digit string in its XmlEnum attribute, "0" to "7", not as its name. Those strings equal
' the members' integer values, so integer storage and XML agree. NoneMade still serialises as "0"
' but is marked to be left out of displayed choices. Only the other seven members show their long
' EnumDisplayName text.
Imports BrivoZa.EnergyCertificates.Utilities

Namespace BusinessObjects.Assessors
    Public Enum RelatedDisclosureType
        <Xml.Serialization.XmlEnum("0"), EnumDisplayExclude()> NoneMade
        <Xml.Serialization.XmlEnum("1"), EnumDisplayName("Not related to the occupier")> NotRelatedToOccupier
        <Xml.Serialization.XmlEnum("2"), EnumDisplayName("Employed by the occupier")> EmployedByOccupier
        <Xml.Serialization.XmlEnum("3"), EnumDisplayName("Contractor to the occupier for Energy Performance of Buildings services only")> ContractorForEnergyPerformanceOfBuildingsOnly
        <Xml.Serialization.XmlEnum("4"), EnumDisplayName("Contractor to the occupier for non-Energy Performance of Buildings services")> ContractorForNonEnergyPerformanceOfBuildings
        <Xml.Serialization.XmlEnum("5"), EnumDisplayName("Indirect relation to the occupier")> IndirectRelation
        <Xml.Serialization.XmlEnum("6"), EnumDisplayName("Financial interest in the occupier and/or property")> FinancialInterest
        <Xml.Serialization.XmlEnum("7"), EnumDisplayName("Previous relation to the occupier")> PreviousRelation
    End Enum
End Namespace
