Imports System.Windows.Forms
Imports System.Xml

''' <summary>
''' Contract each accreditation scheme plug-in meets so the host can build menus, check setup,
''' lodge certificates and look up addresses the same way for every scheme.
''' </summary>
Public Interface IAccreditationSchemeService

    ''' <summary>
    ''' Identifies which scheme this service lodges with.
    ''' </summary>
    ReadOnly Property AccreditationScheme As BusinessObjects.AccreditationScheme

    ''' <summary>
    ''' Does the service require a separate configuration menu item to be created?
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly Property RequiresConfigurationMenu As Boolean

    ''' <summary>
    ''' Registers the menu item for menu. The menu item should be registered according to the service's configuration
    ''' e.g. if disabled then the menu item should be invisible
    ''' </summary>
    ''' <param name="menu">The menu item to add the service menu items to</param>
    ''' <remarks></remarks>
    Sub RegisterMenuItems(ByVal menu As ToolStripMenuItem)

    ''' <summary>
    ''' Shows the user a dialog so that the service can be configured.
    ''' </summary>
    ''' <remarks></remarks>
    Sub Configure()

    ''' <summary>
    ''' Retrieves whether the service is configured or not.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>If the service requires an account defined or some other setting that 
    ''' /must/ be set in order to make the service work then this property should reflect the fact.</remarks>
    ReadOnly Property IsConfigured As Boolean


    ''' <summary>
    ''' Separate from IsConfigured, so a service can be fully set up yet still report itself as
    ''' not enabled.
    ''' </summary>
    Function CheckIsEnabled() As Boolean


    ''' <summary>
    ''' Lodges the given document with the service and returns a lodgement result
    ''' </summary>
    ''' <param name="file">The file.</param>
    ''' <returns>LodgementResult</returns>
    ''' <remarks></remarks>
    Function LodgeFile(ByVal file As XmlDocument) As LodgementResult


    ''' <summary>
    ''' Looks up an address by the given property number against the assessor's register entry.
    ''' </summary>
    Function GetAddressForUPRN(ByVal uprn As String, ByVal register As BusinessObjects.Assessors.Register) As LandmarkAddress
End Interface
