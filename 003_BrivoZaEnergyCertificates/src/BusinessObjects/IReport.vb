' Declares what a report exposes: its assessor, an integer version, a central information point
' data source, and a ResetParents operation.
Imports BrivoZa.EnergyCertificates.BusinessObjects.Assessors
Imports BrivoZa.EnergyCertificates.DataAccess

Namespace BusinessObjects
    Public Interface IReport
        Sub ResetParents()
        Property Assessor() As Assessor
        Property Version() As Integer
        Property CentralInformationPointDAO() As ICentralInformationPointDAO
    End Interface
End Namespace
