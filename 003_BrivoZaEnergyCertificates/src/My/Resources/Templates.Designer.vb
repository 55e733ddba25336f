Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class Templates
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BrivoZa.EnergyCertificates.Templates", GetType(Templates).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  The MigraDoc DDL of the technical table, UTF-16 text.
        '</summary>
        Friend Shared ReadOnly Property TechnicalTableSpec() As Byte()
            Get
                Return CType(ResourceManager.GetObject("TechnicalTableSpec", resourceCulture), Byte())
            End Get
        End Property
        
        '<summary>
        '  The MigraDoc DDL of the advisory report, UTF-16 text.
        '</summary>
        Friend Shared ReadOnly Property AdvisoryReportSpec() As Byte()
            Get
                Return CType(ResourceManager.GetObject("AdvisoryReportSpec", resourceCulture), Byte())
            End Get
        End Property
        
        '<summary>
        '  The blank A3 certificate the draft certificate is drawn on.
        '</summary>
        Friend Shared ReadOnly Property EnglishBlank() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EnglishBlank", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
