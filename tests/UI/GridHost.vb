Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>Windows Forms under Mono crashes the test host when forms live on several test threads at once, so these tests run alone.</summary>
<CollectionDefinition("Windows Forms", DisableParallelization:=True)>
Public Class WindowsFormsCollection
End Class

''' <summary>Shows a control on a form and reaches the grid table inside it as a user would.</summary>
Friend Class GridHost
    Implements IDisposable

    Private ReadOnly _form As New Form()

    Public ReadOnly Property Table As DataGridView

    Public Sub New(control As Control)
        _form.Size = New Size(800, 400)
        control.Dock = DockStyle.Fill
        _form.Controls.Add(control)
        _form.Show()
        Application.DoEvents()
        Table = FindTable(control)
    End Sub

    Private Shared Function FindTable(parent As Control) As DataGridView
        For Each child As Control In parent.Controls
            If TypeOf child Is DataGridView Then Return DirectCast(child, DataGridView)
            Dim found As DataGridView = FindTable(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>The text each row shows in a column, top to bottom.</summary>
    Public Function ColumnText(column As Integer) As String()
        Return Enumerable.Range(0, Table.RowCount).Select(Function(r) CStr(Table(column, r).FormattedValue)).ToArray()
    End Function

    ''' <summary>Double-clicks the grid with the mouse over a row's first cell, or over the header for -1.</summary>
    Public Sub DoubleClick(row As Integer)
        Dim cell As Rectangle = If(row < 0, Table.GetCellDisplayRectangle(0, -1, False), Table.GetCellDisplayRectangle(0, row, False))
        Cursor.Position = Table.PointToScreen(New Point(cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2))
        Invoke("OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>Calls a protected On... method of the table, as its window does on user input.</summary>
    Public Sub Invoke(method As String, e As EventArgs)
        GetType(DataGridView).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(Table, {e})
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
    End Sub

End Class
