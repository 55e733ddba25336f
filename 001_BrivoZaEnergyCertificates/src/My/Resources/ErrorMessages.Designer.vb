Option Strict On
Option Explicit On

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class ErrorMessages
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '<summary> 
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BrivoZa.EnergyCertificates.ErrorMessages", GetType(ErrorMessages).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary> 
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property Error_Message_100() As String
            Get
                Return ResourceManager.GetString("Error_Message_100", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1050() As String
            Get
                Return ResourceManager.GetString("Error_Message_1050", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_110() As String
            Get
                Return ResourceManager.GetString("Error_Message_110", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_120() As String
            Get
                Return ResourceManager.GetString("Error_Message_120", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1321() As String
            Get
                Return ResourceManager.GetString("Error_Message_1321", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1322() As String
            Get
                Return ResourceManager.GetString("Error_Message_1322", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1324() As String
            Get
                Return ResourceManager.GetString("Error_Message_1324", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1325() As String
            Get
                Return ResourceManager.GetString("Error_Message_1325", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1327() As String
            Get
                Return ResourceManager.GetString("Error_Message_1327", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1328() As String
            Get
                Return ResourceManager.GetString("Error_Message_1328", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1329() As String
            Get
                Return ResourceManager.GetString("Error_Message_1329", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1335() As String
            Get
                Return ResourceManager.GetString("Error_Message_1335", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1336() As String
            Get
                Return ResourceManager.GetString("Error_Message_1336", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1345() As String
            Get
                Return ResourceManager.GetString("Error_Message_1345", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1346() As String
            Get
                Return ResourceManager.GetString("Error_Message_1346", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1348() As String
            Get
                Return ResourceManager.GetString("Error_Message_1348", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1350() As String
            Get
                Return ResourceManager.GetString("Error_Message_1350", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1355() As String
            Get
                Return ResourceManager.GetString("Error_Message_1355", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1360() As String
            Get
                Return ResourceManager.GetString("Error_Message_1360", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_1400() As String
            Get
                Return ResourceManager.GetString("Error_Message_1400", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_200() As String
            Get
                Return ResourceManager.GetString("Error_Message_200", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_210() As String
            Get
                Return ResourceManager.GetString("Error_Message_210", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_220() As String
            Get
                Return ResourceManager.GetString("Error_Message_220", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_230() As String
            Get
                Return ResourceManager.GetString("Error_Message_230", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_300() As String
            Get
                Return ResourceManager.GetString("Error_Message_300", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_400() As String
            Get
                Return ResourceManager.GetString("Error_Message_400", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_410() As String
            Get
                Return ResourceManager.GetString("Error_Message_410", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_420() As String
            Get
                Return ResourceManager.GetString("Error_Message_420", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_500() As String
            Get
                Return ResourceManager.GetString("Error_Message_500", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_510() As String
            Get
                Return ResourceManager.GetString("Error_Message_510", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_520() As String
            Get
                Return ResourceManager.GetString("Error_Message_520", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_550() As String
            Get
                Return ResourceManager.GetString("Error_Message_550", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_600() As String
            Get
                Return ResourceManager.GetString("Error_Message_600", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_610() As String
            Get
                Return ResourceManager.GetString("Error_Message_610", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_620() As String
            Get
                Return ResourceManager.GetString("Error_Message_620", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_630() As String
            Get
                Return ResourceManager.GetString("Error_Message_630", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_750() As String
            Get
                Return ResourceManager.GetString("Error_Message_750", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_800() As String
            Get
                Return ResourceManager.GetString("Error_Message_800", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_810() As String
            Get
                Return ResourceManager.GetString("Error_Message_810", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_820() As String
            Get
                Return ResourceManager.GetString("Error_Message_820", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_830() As String
            Get
                Return ResourceManager.GetString("Error_Message_830", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_831() As String
            Get
                Return ResourceManager.GetString("Error_Message_831", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_832() As String
            Get
                Return ResourceManager.GetString("Error_Message_832", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_833() As String
            Get
                Return ResourceManager.GetString("Error_Message_833", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_834() As String
            Get
                Return ResourceManager.GetString("Error_Message_834", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_900() As String
            Get
                Return ResourceManager.GetString("Error_Message_900", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_910() As String
            Get
                Return ResourceManager.GetString("Error_Message_910", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_920() As String
            Get
                Return ResourceManager.GetString("Error_Message_920", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_930() As String
            Get
                Return ResourceManager.GetString("Error_Message_930", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_940() As String
            Get
                Return ResourceManager.GetString("Error_Message_940", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Message_Default() As String
            Get
                Return ResourceManager.GetString("Error_Message_Default", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
