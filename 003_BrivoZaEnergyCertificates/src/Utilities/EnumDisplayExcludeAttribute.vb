' Marks an enum or enum member to be left out of displayed choices; it carries no data.
Namespace Utilities
    <AttributeUsage(AttributeTargets.Enum Or AttributeTargets.Field)> _
    Public Class EnumDisplayExcludeAttribute
        Inherits Attribute
    End Class
End Namespace
