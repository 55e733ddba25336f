' Completion-event argument types and handler delegates for six asynchronous operations of the
' Stroma web service proxy, plus the enumerations that service exchanges as XML. Each argument
' class receives the operation's raw results array, any exception, the cancellation flag and the
' caller's user state through a Friend constructor, so only code inside this assembly builds them.
' Handlers read the typed outcome through Result, which first checks the base class state and then
' casts the first array element. A handler should therefore test Error and Cancelled before
' touching Result, or be ready to catch what it throws.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebServices.Stroma
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Request_BaseAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values returned by Request_BaseAddress; only index 0 is ever read, as the
        ''' AddressResult.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so handlers outside the assembly receive these arguments but never create them;
        ''' exception and cancelled go to the base class, which decides whether Result may be read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As AddressResult
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled, so a failed lookup never yields
                ' an address.
                Me.RaiseExceptionIfNecessary
                ' A Nothing first element comes back as Nothing; an element of any other type
                ' raises InvalidCastException.
                Return CType(Me.results(0),AddressResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetAddressBy_UPRNCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the base-address arguments: element 0 holds the address looked up by
        ''' UPRN.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' With exception Nothing and cancelled False, Result is readable; any other combination
        ''' makes it throw.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As AddressResult
            Get
                ' Placed before the cast so a failed or cancelled call surfaces its own error
                ' rather than a cast error or an index error from an empty array.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),AddressResult)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UserDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 is read as the DataSet of user details; any further entries in the array are
        ''' ignored by this class.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Reading Result inside a handler for a cancelled call throws, so check
                ' e.Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' Element 0 must be a DataSet or Nothing; CType from Object to a class type
                ' performs no conversion, so any other type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidateUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the outcome of ValidateUser; element 0 carries the Boolean answer.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Same guard as the other results: an error or cancellation throws here instead of
                ' returning False, so a handler can tell a rejected user from a failed call.
                Me.RaiseExceptionIfNecessary
                ' Unlike the reference-typed results, CType to Boolean turns a Nothing element
                ' into False, and a String such as "True" is converted rather than rejected.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class StromaDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results for StromaDetails; element 0 is read as a DataSet, following the same pattern as
        ''' UserDetails.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws before the cast when Error is set or Cancelled is True, so the DataSet
                ' below is only returned for a completed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LodgeXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Results for LodgeXML; element 0 is the String the service answers with.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState is whatever object the caller passed when starting the lodgement, returned
        ''' through the base class UserState so overlapping lodgements can be told apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String leaves Nothing as Nothing, passes a String through,
                ' and converts a number such as 5 to "5" instead of rejecting it.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub Request_BaseAddressCompletedEventHandler(ByVal sender As Object, ByVal e As Request_BaseAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub GetAddressBy_UPRNCompletedEventHandler(ByVal sender As Object, ByVal e As GetAddressBy_UPRNCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub UserDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As UserDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub ValidateUserCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateUserCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub StromaDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As StromaDetailsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub LodgeXMLCompletedEventHandler(ByVal sender As Object, ByVal e As LodgeXMLCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Enum CountryType
        
        '''<remarks/>
        England
        
        '''<remarks/>
        Wales
        
        '''<remarks/>
        Scotland
        
        '''<remarks/>
        NorthenIreland
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Enum EnviornmentType
        
        '''<remarks/>
        LIVE
        
        '''<remarks/>
        UAT
        
        '''<remarks/>
        OTE
        
        '''<remarks/>
        DEV
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Enum AssessmentType
        
        '''<remarks/>
        EPC
        
        '''<remarks/>
        SAP
        
        '''<remarks/>
        EPR
        
        '''<remarks/>
        OA
        
        '''<remarks/>
        GD
        
        '''<remarks/>
        GDIP
        
        '''<remarks/>
        Forms
        
        '''<remarks/>
        Finance
        
        '''<remarks/>
        ECO
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://192.168.3.84/")>  _
    Public Enum languageType
        
        '''<remarks/>
        English
        
        '''<remarks/>
        Welsh
    End Enum
End Namespace
