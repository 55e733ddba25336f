''' <summary>
''' An unset date (Date.MinValue, as a new assessor, fuel or previous certificate holds) lies below
''' the range a DateTimePicker can show. The .NET binding skips such a value and the picker keeps its
''' own; Mono's binding throws instead, and the screen never loads. The Format handler added here
''' keeps the picker's own value for such a date, as .NET does, without writing it back.
''' </summary>
Friend Module DatePickerBindings

    Public Sub KeepUnsetDates(ByVal parent As Control)
        For Each child As Control In parent.Controls
            If TypeOf child Is DateTimePicker AndAlso child.DataBindings("Value") IsNot Nothing Then
                AddHandler child.DataBindings("Value").Format, AddressOf FormatDate
            End If
            KeepUnsetDates(child)
        Next
    End Sub

    Private Sub FormatDate(ByVal sender As Object, ByVal e As ConvertEventArgs)
        Dim picker As DateTimePicker = CType(CType(sender, Binding).Control, DateTimePicker)
        If TypeOf e.Value Is Date AndAlso (CDate(e.Value) < picker.MinDate OrElse CDate(e.Value) > picker.MaxDate) Then e.Value = picker.Value
    End Sub

End Module
