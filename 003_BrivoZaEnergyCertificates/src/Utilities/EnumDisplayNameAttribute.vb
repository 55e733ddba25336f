' Gives an enum or enum member a readable name, kept through DisplayNameAttribute's constructor
' and DisplayName property.
Namespace Utilities
    <AttributeUsage(AttributeTargets.Enum Or AttributeTargets.Field)> _
    Public Class EnumDisplayNameAttribute
        Inherits System.ComponentModel.DisplayNameAttribute
        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub
    End Class
End Namespace
