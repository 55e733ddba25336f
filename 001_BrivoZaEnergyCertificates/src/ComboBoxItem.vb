' Pairs display text with a value for list controls, and turns an enum type into an array of such
' pairs by reflection. Display text comes from an EnumDisplayNameAttribute on the enum field when
' one is present, and from the member name otherwise. Members that carry
' EnumDisplayExcludeAttribute are dropped.
Imports System.Reflection

Public Class ComboBoxItem
    Private _displayText As String
    Private _value As Object

    Public Property DisplayText() As String
        Get
            Return _displayText
        End Get
        Set(ByVal value As String)
            _displayText = value
        End Set
    End Property

    Public Property Value() As Object
        Get
            Return _value
        End Get
        Set(ByVal value As Object)
            _value = value
        End Set
    End Property

    Public Sub New(ByVal displayText As String, ByVal value As Object)
        _displayText = displayText
        _value = value
    End Sub

    ''' <summary>
    ''' Nothing and non-enum types are rejected before any work is done. Items come out in
    ''' Enum.GetValues order, and each Value holds the boxed enum member. The result is a
    ''' ComboBoxItem array typed as Array, and it is empty if every member is excluded.
    ''' </summary>
    Public Shared Function GetEnumMembers(ByVal enumType As Type) As Array
        If enumType Is Nothing Then
            Throw New ArgumentNullException("enumType")
        End If
        If Not enumType.IsEnum Then
            Throw New ArgumentException("enumType must be a valid Enum", "enumType")
        End If

        Dim allMembers As Array = [Enum].GetValues(enumType)
        Dim list As New List(Of ComboBoxItem)()
        For idx As Integer = 0 To allMembers.Length - 1
            Dim value As [Enum] = CType(allMembers.GetValue(idx), [Enum])
            Dim text As New ComboBoxItem(value.ToString(), value)

            Dim info As FieldInfo = enumType.GetField(value.ToString())
            For Each attr As Utilities.EnumDisplayNameAttribute In info.GetCustomAttributes(GetType(Utilities.EnumDisplayNameAttribute), False)
                text.DisplayText = attr.DisplayName
                Exit For
            Next attr

            Dim ignoreThis() = info.GetCustomAttributes(GetType(Utilities.EnumDisplayExcludeAttribute), False)

            If ignoreThis.Length > 0 Then
                Continue For
            End If

            list.Add(text)
        Next idx

        Return list.ToArray
    End Function

End Class
