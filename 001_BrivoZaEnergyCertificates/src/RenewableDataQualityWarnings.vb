Imports System.ComponentModel
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs

''' <summary>
''' The data-quality warnings dialog for on-site renewable energy sources.
''' </summary>
Public Class RenewableDataQualityWarnings
    Inherits DataQualityWarnings

    Public Shadows Property FuelCollection As BindingList(Of RenewableEnergySource)

    Protected Overrides ReadOnly Property Sources As IEnumerable
        Get
            Return FuelCollection
        End Get
    End Property
End Class
