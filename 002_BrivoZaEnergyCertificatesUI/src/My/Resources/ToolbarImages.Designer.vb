Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class ToolbarImages
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BrivoZa.EnergyCertificates.UI.ToolbarImages", GetType(ToolbarImages).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoomIn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomIn", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoomOut() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ZoomOut", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActualSize() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ActualSize", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Back() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Back", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Forward() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Forward", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
