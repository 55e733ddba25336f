' Gives the reason a certificate was issued. In XML each member is the digit string of its
' position, "0" to "7", rather than its name. In displayed choices each member shows its long
' EnumDisplayName text. None and NotGiven are both excluded from display, so a list built from
' these attributes offers only the six reasons between them. Either value can still be held in an
' object and serialised.
Imports BrivoZa.EnergyCertificates.Utilities

Namespace BusinessObjects.DECs
    Public Enum CreatedReason
        <Xml.Serialization.XmlEnum("0"), EnumDisplayExclude()> None
        <Xml.Serialization.XmlEnum("1"), EnumDisplayName("Mandatory issue (occupier and building qualify under Energy Performance of Buildings regulations)")> Mandatory
        <Xml.Serialization.XmlEnum("2"), EnumDisplayName("Mandatory issue (DEC based on disaggregated site data, occupier and building qualify under Energy Performance of Buildings regulations)")> MandatoryDisaggregated ' this is a mandatory based on disaggregated site data
        <Xml.Serialization.XmlEnum("3"), EnumDisplayName("Voluntary (occupier qualifies under Energy Performance of Buildings regulations, building is below area threshold)")> VoluntaryBelowArea
        <Xml.Serialization.XmlEnum("4"), EnumDisplayName("Voluntary (occupier does not qualify under Energy Performance of Buildings regulations)")> VoluntaryDoesNotQualify
        <Xml.Serialization.XmlEnum("5"), EnumDisplayName("Voluntary site-wide DEC (provided by occupier who qualifies under the Energy Performance of Buildings regulations, in addition to the building DECs)")> VoluntarySiteWide
        <Xml.Serialization.XmlEnum("6"), EnumDisplayName("Voluntary site-wide DEC (provided by occupier who does not qualify under Energy Performance of Buildings regulations)")> VoluntarySiteWideDoesNotQualify
        ''' <summary>
        ''' NotGiven follows the six real reasons and, like None, is hidden from display. Its XML
        ''' value "7" must stay distinct from None's "0" so the two still round-trip separately.
        ''' </summary>
        <Xml.Serialization.XmlEnum("7"), EnumDisplayExclude()> NotGiven
    End Enum
End Namespace
