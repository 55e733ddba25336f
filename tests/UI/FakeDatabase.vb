Imports System.ComponentModel
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess

''' <summary>
''' An IDatabase whose Buildings, Certificates and AdvisoryReports DAOs load in-memory records by
''' site or building id; every other member throws NotImplementedException.
''' </summary>
Friend Class FakeDatabase
    Inherits RealProxy

    ''' <summary>
    ''' Maps a key of the form "MethodName/ArgCount" to a function that gets the call's arguments
    ''' and returns the member's result.
    ''' </summary>
    Private ReadOnly _answers As Dictionary(Of String, Func(Of Object(), Object))

    Private Sub New(type As Type, answers As Dictionary(Of String, Func(Of Object(), Object)))
        MyBase.New(type)
        _answers = answers
    End Sub

    ''' <summary>
    ''' Every call on the transparent proxy arrives here. A key with no answer returns a message
    ''' carrying NotImplementedException, so the caller sees it thrown; for example, a two-argument
    ''' LoadBuildings call makes the key "LoadBuildings/2".
    ''' </summary>
    Public Overrides Function Invoke(msg As IMessage) As IMessage
        Dim methodCall As IMethodCallMessage = DirectCast(msg, IMethodCallMessage)
        ' Keying by argument count separates overloads of one name, but overloads with equal
        ' counts share one answer.
        Dim key As String = methodCall.MethodName & "/" & methodCall.ArgCount
        If Not _answers.ContainsKey(key) Then Return New ReturnMessage(New NotImplementedException(key), methodCall)
        ' The message returns no out arguments (a null array and count 0) and passes back the
        ' call's logical call context.
        Return New ReturnMessage(_answers(key)(methodCall.Args), Nothing, 0, methodCall.LogicalCallContext, methodCall)
    End Function

    Private Shared Function Make(Of T)(answers As Dictionary(Of String, Func(Of Object(), Object))) As T
        ' GetTransparentProxy gives an object typed as T, and every member call on it is routed to
        ' Invoke.
        Return CType(New FakeDatabase(GetType(T), answers).GetTransparentProxy(), T)
    End Function

    ''' <summary>Buildings load by SiteId, certificates and advisory reports by BuildingId; an Int32 argument picks the overload.</summary>
    Public Shared Function Create(buildings As IEnumerable(Of Building), certificates As IEnumerable(Of CertificateRecord), reports As IEnumerable(Of AdvisoryReportRecord)) As IDatabase
        ' Each DAO is its own proxy that answers only its load method. The filter runs inside the
        ' lambda, so each call filters the given sequence again and returns a new BindingList.
        Dim buildingDao As IBuildingDAO = Make(Of IBuildingDAO)(New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"LoadBuildings/1", Function(a) New BindingList(Of Building)(buildings.Where(Function(b) b.SiteId = CInt(a(0))).ToList())}})
        Dim certificateDao As ICertificateRecordDAO = Make(Of ICertificateRecordDAO)(New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"LoadCertificateRecords/1", Function(a) New BindingList(Of CertificateRecord)(certificates.Where(Function(c) c.BuildingId = CInt(a(0))).ToList())}})
        Dim reportDao As IAdvisoryReportRecordDAO = Make(Of IAdvisoryReportRecordDAO)(New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"LoadAdvisoryReportRecords/1", Function(a) New BindingList(Of AdvisoryReportRecord)(reports.Where(Function(r) r.BuildingId = CInt(a(0))).ToList())}})
        ' The database proxy answers only the three property getters, which reach Invoke as
        ' get_Buildings and so on with no arguments. Each getter hands back the same DAO instance
        ' every time.
        Return Make(Of IDatabase)(New Dictionary(Of String, Func(Of Object(), Object)) From {
            {"get_Buildings/0", Function(a) buildingDao},
            {"get_Certificates/0", Function(a) certificateDao},
            {"get_AdvisoryReports/0", Function(a) reportDao}})
    End Function

End Class
