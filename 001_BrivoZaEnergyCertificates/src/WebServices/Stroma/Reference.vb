' SOAP client for a remote address, user and lodgement service, plus the XML-serialized data
' classes those calls exchange. Stroma_EPC inherits SoapHttpClientProtocol and follows one pattern
' for each operation. A synchronous method packs its arguments into an object array for Invoke and
' casts element 0 of the reply. An async pair lazily creates a SendOrPostCallback, starts
' InvokeAsync, and on completion wraps the framework's InvokeCompletedEventArgs into a typed event
' argument, raising the matching event only if a handler is attached. The endpoint comes from
' application settings, and the shadowed Url and UseDefaultCredentials properties share one flag
' that decides whether changing the URL also turns default credentials off. AddressRequest,
' SelectionClass and SecurityClass form the request payload, while AddressResult carries an array
' of AddressDetails back.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebServices.Stroma
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members. DesignerCategory("code")
    ''' makes the IDE open the class as code rather than a design surface. The binding name and
    ''' namespace must match the service description for requests to be accepted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Stroma_EPCSoap", [Namespace]:="http://192.168.3.84/")>  _
    Public Class Stroma_EPC
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each completion callback field stays Nothing until its operation's first async call. The
        ''' delegate is then created once and reused for every later call of that operation.
        ''' </summary>
        Private Request_BaseAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAddressBy_UPRNOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UserDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidateUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private StromaDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LodgeXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself turned default credentials on for a localhost
        ''' endpoint. The Url setter reads it to undo that automatic choice, and any write through
        ''' UseDefaultCredentials sets it to True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through the shadowed Url property runs its credential check against the
            ' previous base URL before the settings value is stored.
            Me.Url = My.MySettings.Default.EMORCalc_WebServices_Stroma_Stroma_EPC
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The shadowed setter also sets the flag to True, so the next line must run after
                ' it to mark this choice as automatic.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any non-local endpoint the credential choice counts as explicit, so later
                ' Url changes never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that leaving a localhost endpoint drops automatically enabled
        ''' credentials. For example, switching from localhost on port 8080 to another host, with
        ''' the flag still False, sets UseDefaultCredentials to False before storing the new URL.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly instead of the shadowed setter, so the
                    ' flag stays False. This setter only ever turns credentials off, never back
                    ' on, even when the URL returns to localhost.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment here, True or False, counts as explicit, after which the Url setter
        ''' leaves credentials alone.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event fires once per finished async call of the same name. It carries the results
        ''' array, any error, the cancelled state and the caller's userState.
        ''' </summary>
        Public Event Request_BaseAddressCompleted As Request_BaseAddressCompletedEventHandler
        
        Public Event GetAddressBy_UPRNCompleted As GetAddressBy_UPRNCompletedEventHandler
        
        Public Event UserDetailsCompleted As UserDetailsCompletedEventHandler
        
        Public Event ValidateUserCompleted As ValidateUserCompletedEventHandler
        
        Public Event StromaDetailsCompleted As StromaDetailsCompletedEventHandler
        
        Public Event LodgeXMLCompleted As LodgeXMLCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped binding: the parameters become child elements of one request
        ''' element. The SOAPAction and the request and response namespaces must match what the
        ''' service expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://192.168.3.84/Request_BaseAddress", RequestNamespace:="http://192.168.3.84/", ResponseNamespace:="http://192.168.3.84/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Request_BaseAddress(ByVal PostCode As String, ByVal Request As AddressRequest) As AddressResult
            ' Invoke serializes the array in order, so the element order must match the
            ' operation's parameter order. A SOAP fault surfaces as an exception from Invoke, and
            ' a Nothing reply casts to Nothing.
            Dim results() As Object = Me.Invoke("Request_BaseAddress", New Object() {PostCode, Request})
            Return CType(results(0),AddressResult)
        End Function
        
        Public Overloads Sub Request_BaseAddressAsync(ByVal PostCode As String, ByVal Request As AddressRequest)
            ' Passing Nothing as userState leaves the completion event unable to tell concurrent
            ' calls apart.
            Me.Request_BaseAddressAsync(PostCode, Request, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once. When the call finishes, InvokeAsync posts the completion to
        ''' OnRequest_BaseAddressOperationCompleted through the cached delegate, and userState is
        ''' handed back in the event arguments and is the key CancelAsync uses.
        ''' </summary>
        Public Overloads Sub Request_BaseAddressAsync(ByVal PostCode As String, ByVal Request As AddressRequest, ByVal userState As Object)
            If (Me.Request_BaseAddressOperationCompleted Is Nothing) Then
                Me.Request_BaseAddressOperationCompleted = AddressOf Me.OnRequest_BaseAddressOperationCompleted
            End If
            Me.InvokeAsync("Request_BaseAddress", New Object() {PostCode, Request}, Me.Request_BaseAddressOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Reads the event's hidden backing field, so with no handler attached the result is
        ''' dropped without being unpacked. Otherwise the untyped arg is cast to
        ''' InvokeCompletedEventArgs and its four parts are copied into the typed argument.
        ''' </summary>
        Private Sub OnRequest_BaseAddressOperationCompleted(ByVal arg As Object)
            If (Not (Me.Request_BaseAddressCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Request_BaseAddressCompleted(Me, New Request_BaseAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://192.168.3.84/GetAddressBy_UPRN", RequestNamespace:="http://192.168.3.84/", ResponseNamespace:="http://192.168.3.84/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAddressBy_UPRN(ByVal BaseUPRN As String, ByVal Request As AddressRequest) As AddressResult
            ' Same AddressRequest payload as Request_BaseAddress, but keyed by a UPRN string,
            ' which is sent first.
            Dim results() As Object = Me.Invoke("GetAddressBy_UPRN", New Object() {BaseUPRN, Request})
            Return CType(results(0),AddressResult)
        End Function
        
        Public Overloads Sub GetAddressBy_UPRNAsync(ByVal BaseUPRN As String, ByVal Request As AddressRequest)
            Me.GetAddressBy_UPRNAsync(BaseUPRN, Request, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own callback field, so completions are routed to GetAddressBy_UPRNCompleted and
        ''' never to the postcode event.
        ''' </summary>
        Public Overloads Sub GetAddressBy_UPRNAsync(ByVal BaseUPRN As String, ByVal Request As AddressRequest, ByVal userState As Object)
            If (Me.GetAddressBy_UPRNOperationCompleted Is Nothing) Then
                Me.GetAddressBy_UPRNOperationCompleted = AddressOf Me.OnGetAddressBy_UPRNOperationCompleted
            End If
            Me.InvokeAsync("GetAddressBy_UPRN", New Object() {BaseUPRN, Request}, Me.GetAddressBy_UPRNOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAddressBy_UPRNOperationCompleted(ByVal arg As Object)
            ' No handler means the finished UPRN lookup is ignored.
            If (Not (Me.GetAddressBy_UPRNCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAddressBy_UPRNCompleted(Me, New GetAddressBy_UPRNCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://192.168.3.84/UserDetails", RequestNamespace:="http://192.168.3.84/", ResponseNamespace:="http://192.168.3.84/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UserDetails(ByVal Username As String, ByVal password As String) As System.Data.DataSet
            ' Username and password go as the two operation parameters in that order. The reply is
            ' cast to a DataSet, and Nothing passes through as Nothing.
            Dim results() As Object = Me.Invoke("UserDetails", New Object() {Username, password})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub UserDetailsAsync(ByVal Username As String, ByVal password As String)
            Me.UserDetailsAsync(Username, password, Nothing)
        End Sub
        
        Public Overloads Sub UserDetailsAsync(ByVal Username As String, ByVal password As String, ByVal userState As Object)
            If (Me.UserDetailsOperationCompleted Is Nothing) Then
                Me.UserDetailsOperationCompleted = AddressOf Me.OnUserDetailsOperationCompleted
            End If
            ' The credentials are held in the argument array until the asynchronous request is
            ' sent.
            Me.InvokeAsync("UserDetails", New Object() {Username, password}, Me.UserDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUserDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UserDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UserDetailsCompleted(Me, New UserDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://192.168.3.84/ValidateUser", RequestNamespace:="http://192.168.3.84/", ResponseNamespace:="http://192.168.3.84/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateUser(ByVal Username As String, ByVal password As String) As Boolean
            Dim results() As Object = Me.Invoke("ValidateUser", New Object() {Username, password})
            ' CType of a Nothing reply to Boolean yields False, so an empty answer reads the same
            ' as a rejected login.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ValidateUserAsync(ByVal Username As String, ByVal password As String)
            Me.ValidateUserAsync(Username, password, Nothing)
        End Sub
        
        Public Overloads Sub ValidateUserAsync(ByVal Username As String, ByVal password As String, ByVal userState As Object)
            If (Me.ValidateUserOperationCompleted Is Nothing) Then
                Me.ValidateUserOperationCompleted = AddressOf Me.OnValidateUserOperationCompleted
            End If
            ' The Boolean result reaches the handler inside the event arguments rather than as a
            ' return value.
            Me.InvokeAsync("ValidateUser", New Object() {Username, password}, Me.ValidateUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.ValidateUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidateUserCompleted(Me, New ValidateUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://192.168.3.84/StromaDetails", RequestNamespace:="http://192.168.3.84/", ResponseNamespace:="http://192.168.3.84/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StromaDetails() As System.Data.DataSet
            ' New Object(-1) {} is a zero-length array, because a VB upper bound of -1 means no
            ' elements, so the request element carries no parameters.
            Dim results() As Object = Me.Invoke("StromaDetails", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub StromaDetailsAsync()
            Me.StromaDetailsAsync(Nothing)
        End Sub
        
        Public Overloads Sub StromaDetailsAsync(ByVal userState As Object)
            If (Me.StromaDetailsOperationCompleted Is Nothing) Then
                Me.StromaDetailsOperationCompleted = AddressOf Me.OnStromaDetailsOperationCompleted
            End If
            ' Same empty argument array as the synchronous call, since the operation takes no
            ' inputs.
            Me.InvokeAsync("StromaDetails", New Object(-1) {}, Me.StromaDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnStromaDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.StromaDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StromaDetailsCompleted(Me, New StromaDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://192.168.3.84/LodgeXML", RequestNamespace:="http://192.168.3.84/", ResponseNamespace:="http://192.168.3.84/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LodgeXML(ByVal XMLdata As String, ByVal dataCollector As Boolean, ByVal username As String, ByVal password As String, ByVal Country As Integer, ByVal Spare As Boolean) As String
            Dim results() As Object = Me.Invoke("LodgeXML", New Object() {XMLdata, dataCollector, username, password, Country, Spare})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LodgeXMLAsync(ByVal XMLdata As String, ByVal dataCollector As Boolean, ByVal username As String, ByVal password As String, ByVal Country As Integer, ByVal Spare As Boolean)
            ' Adds a Nothing userState so both overloads share the same code path.
            Me.LodgeXMLAsync(XMLdata, dataCollector, username, password, Country, Spare, Nothing)
        End Sub
        
        Public Overloads Sub LodgeXMLAsync(ByVal XMLdata As String, ByVal dataCollector As Boolean, ByVal username As String, ByVal password As String, ByVal Country As Integer, ByVal Spare As Boolean, ByVal userState As Object)
            If (Me.LodgeXMLOperationCompleted Is Nothing) Then
                Me.LodgeXMLOperationCompleted = AddressOf Me.OnLodgeXMLOperationCompleted
            End If
            ' The argument array order here must stay identical to the synchronous LodgeXML call.
            Me.InvokeAsync("LodgeXML", New Object() {XMLdata, dataCollector, username, password, Country, Spare}, Me.LodgeXMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnLodgeXMLOperationCompleted(ByVal arg As Object)
            ' Skips work when nobody listens for the lodgement result.
            If (Not (Me.LodgeXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LodgeXMLCompleted(Me, New LodgeXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Only forwards to the base implementation. A pending call whose userState matches is
        ''' cancelled, and its completion event then reports Cancelled as True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the host is localhost, compared case-insensitively, and the port
        ''' is 1024 or higher. For example, localhost on port 8080 gives True, localhost on port 80
        ''' gives False, and any other host gives False. Nothing gives False, while a string that is
        ''' not an absolute URI makes the Uri constructor throw.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Request payload for both address operations. A property left as Nothing is omitted from the
    ''' serialized XML.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Class AddressRequest
        
        ''' <summary>
        ''' Serialized as the Selection child element of the request.
        ''' </summary>
        Private selectionField As SelectionClass
        
        Private securityField As SecurityClass
        
        Public Property Selection() As SelectionClass
            Get
                Return Me.selectionField
            End Get
            Set
                Me.selectionField = value
            End Set
        End Property
        
        Public Property Security() As SecurityClass
            Get
                Return Me.securityField
            End Get
            Set
                Me.securityField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Four enum-typed choices that select the lookup context. Enums are value types, so each is
    ''' always serialized, and an unset one goes out as its zero value.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Class SelectionClass
        
        Private countryField As CountryType
        
        Private environmentField As EnviornmentType
        
        Private assessmentField As AssessmentType
        
        Private languageField As languageType
        
        Public Property Country() As CountryType
            Get
                Return Me.countryField
            End Get
            Set
                Me.countryField = value
            End Set
        End Property
        
        Public Property Environment() As EnviornmentType
            Get
                Return Me.environmentField
            End Get
            Set
                Me.environmentField = value
            End Set
        End Property
        
        Public Property Assessment() As AssessmentType
            Get
                Return Me.assessmentField
            End Get
            Set
                Me.assessmentField = value
            End Set
        End Property
        
        Public Property language() As languageType
            Get
                Return Me.languageField
            End Get
            Set
                Me.languageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Has no members, so the serializer maps no content into it and it carries nothing back to
    ''' callers.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Class ExtensionDataObject
    End Class
    
    ''' <summary>
    ''' Reply shape shared by Request_BaseAddress and GetAddressBy_UPRN. Success is a Boolean, so it
    ''' reads False whenever the reply lacks that element.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Class AddressResult
        
        Private extensionDataField As ExtensionDataObject
        
        ''' <summary>
        ''' Serialized as a wrapped list of AddressDetails elements. It may be Nothing when the
        ''' reply has no Address element.
        ''' </summary>
        Private addressField() As AddressDetails
        
        ''' <summary>
        ''' Free text from the service, left as Nothing when the reply has none.
        ''' </summary>
        Private msgField As String
        
        Private successField As Boolean
        
        Public Property ExtensionData() As ExtensionDataObject
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        Public Property Address() As AddressDetails()
            Get
                Return Me.addressField
            End Get
            Set
                Me.addressField = value
            End Set
        End Property
        
        Public Property Msg() As String
            Get
                Return Me.msgField
            End Get
            Set
                Me.msgField = value
            End Set
        End Property
        
        Public Property Success() As Boolean
            Get
                Return Me.successField
            End Get
            Set
                Me.successField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One address of an AddressResult.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Class AddressDetails
        
        ''' <summary>
        ''' The four address lines, city and postcode are all plain strings with no validation or
        ''' formatting applied on this side.
        ''' </summary>
        Private addressLine1Field As String
        
        Private addressLine2Field As String
        
        Private addressLine3Field As String
        
        Private addressLine4Field As String
        
        Private cityField As String
        
        Private postCodeField As String
        
        ''' <summary>
        ''' Held as a string, the same type GetAddressBy_UPRN takes for BaseUPRN, so a returned
        ''' value can be passed back unchanged.
        ''' </summary>
        Private uPRNField As String
        
        Public Property AddressLine1() As String
            Get
                Return Me.addressLine1Field
            End Get
            Set
                Me.addressLine1Field = value
            End Set
        End Property
        
        Public Property AddressLine2() As String
            Get
                Return Me.addressLine2Field
            End Get
            Set
                Me.addressLine2Field = value
            End Set
        End Property
        
        Public Property AddressLine3() As String
            Get
                Return Me.addressLine3Field
            End Get
            Set
                Me.addressLine3Field = value
            End Set
        End Property
        
        Public Property AddressLine4() As String
            Get
                Return Me.addressLine4Field
            End Get
            Set
                Me.addressLine4Field = value
            End Set
        End Property
        
        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        Public Property PostCode() As String
            Get
                Return Me.postCodeField
            End Get
            Set
                Me.postCodeField = value
            End Set
        End Property
        
        Public Property UPRN() As String
            Get
                Return Me.uPRNField
            End Get
            Set
                Me.uPRNField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Second half of AddressRequest. Both values are sent as text elements, and a Nothing value is
    ''' omitted.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Class SecurityClass
        
        Private encryptionField As String
        
        Private transactionField As String
        
        ''' <summary>
        ''' No checking or transformation happens here; the string is serialized exactly as
        ''' assigned.
        ''' </summary>
        Public Property Encryption() As String
            Get
                Return Me.encryptionField
            End Get
            Set
                Me.encryptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Likewise passed through unchanged into the request XML.
        ''' </summary>
        Public Property Transaction() As String
            Get
                Return Me.transactionField
            End Get
            Set
                Me.transactionField = value
            End Set
        End Property
    End Class
    
End Namespace
