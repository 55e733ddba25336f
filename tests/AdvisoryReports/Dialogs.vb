Imports System.Windows.Forms

''' <summary>
''' Answers the modal windows the program opens while a test drives it, as the user would: message boxes
''' by the caption of the button given for their title, other dialogs by the action given.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Private ReadOnly _timer As New Timer() With {.Interval = 50}
    Private ReadOnly _handled As New HashSet(Of Form)
    Private ReadOnly _buttons As Dictionary(Of String, String)
    Private ReadOnly _other As Action(Of Form)

    ''' <summary>The titles of the message boxes answered, in order.</summary>
    Public ReadOnly Property Titles As New List(Of String)

    Public Sub New(buttons As Dictionary(Of String, String), Optional other As Action(Of Form) = Nothing)
        _buttons = buttons
        _other = other
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Not _handled.Contains(f)).ToList()
            _handled.Add(dialog)
            If dialog.GetType().Name <> "MessageBoxForm" Then
                _other?.Invoke(dialog)
                Continue For
            End If
            Titles.Add(dialog.Text)
            Dim reply As String = If(_buttons.ContainsKey(dialog.Text), _buttons(dialog.Text), "OK")
            dialog.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = reply).PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub

End Class
