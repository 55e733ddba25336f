' Stand-in for DevExpress.XtraGrid (DevExpress WinForms): a GridControl that shows its main view in a
' DataGridView (virtual mode, so the view reads and writes the bound objects itself), with the
' columns, focus, selection, in-place editors, cell styles and events the program uses.
Imports System.Globalization
Imports System.Linq
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    Public Enum FormatConditionEnum
        None
        Equal
        NotEqual
        Between
        NotBetween
        Less
        Greater
        GreaterOrEqual
        LessOrEqual
        Expression
    End Enum

    Public Class StyleFormatCondition
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property ApplyToRow As Boolean
        Public Property Column As GridColumn
        Public Property Condition As FormatConditionEnum
        Public Property Value1 As Object

        ''' <summary>True when the condition holds for a value of its column.</summary>
        Friend Function IsMet(value As Object) As Boolean
            ' Only Equal and NotEqual are evaluated; every other condition, Between, Less,
            ' Greater, Expression and the rest, is never met here, whereas DevExpress evaluates
            ' each of them.
            Select Case Condition
                Case FormatConditionEnum.Equal
                    Return GridView.ValuesEqual(value, Value1)
                Case FormatConditionEnum.NotEqual
                    Return Not GridView.ValuesEqual(value, Value1)
                Case Else
                    Return False
            End Select
        End Function
    End Class

    ''' <summary>The table a grid shows its view in. It holds no data source of its own: its rows come from the view.</summary>
    Friend Class GridTable
        Inherits DataGridView

        ''' <summary>Mono's table rebinds here and moves its current cell to the first row; with no data source there is nothing to rebind.</summary>
        Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
        End Sub
    End Class

    Public Class GridEmbeddedNavigator
        Public Property Name As String = ""
    End Class

    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Private _dataSource As Object
        Private _mainView As BaseView
        Private _initializing As Boolean

        Friend ReadOnly Table As New GridTable

        Public ReadOnly Property ViewCollection As New List(Of BaseView)
        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public ReadOnly Property EmbeddedNavigator As New GridEmbeddedNavigator
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel

        Public Sub New()
            Table.Dock = DockStyle.Fill
            Controls.Add(Table)
        End Sub

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                If Not _initializing AndAlso _mainView IsNot Nothing Then _mainView.Bind()
            End Set
        End Property

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                If _mainView IsNot Nothing Then _mainView.Detach()
                _mainView = value
                If value IsNot Nothing Then
                    value.GridControl = Me
                    If Not _initializing Then value.Bind()
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            If _mainView IsNot Nothing Then _mainView.Bind()
        End Sub

        Friend ReadOnly Property Initializing As Boolean
            Get
                Return _initializing
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    Public Enum ScrollVisibility
        Never
        Always
        Auto
    End Enum

    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
        ShowForFocusedRow
        ShowForFocusedCell
        ShowOnlyInEditor
    End Enum

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer

        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle
            Me.FocusedRowHandle = focusedRowHandle
        End Sub
    End Class

    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Private _gridControl As GridControl

        Public Property Name As String = ""

        Public Property GridControl As GridControl
            Get
                Return _gridControl
            End Get
            Set(value As GridControl)
                If _gridControl Is value Then Return
                _gridControl = value
                If value IsNot Nothing AndAlso value.MainView Is Nothing Then value.MainView = Me
            End Set
        End Property

        ''' <summary>Shows the grid's data source; called when the source, the view or its columns change.</summary>
        Friend Overridable Sub Bind()
        End Sub

        Friend Overridable Sub Detach()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo

    Public Class GridHitInfo
        Public ReadOnly Property InRow As Boolean

        Friend Sub New(inRow As Boolean)
            Me.InRow = inRow
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum

    Public Class RowCellStyleEventArgs
        Inherits EventArgs

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As AppearanceObject

        Public Sub New(rowHandle As Integer, column As GridColumn, appearance As AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.Appearance = appearance
        End Sub
    End Class

    Public Class GridOptionsBehavior
        Friend Owner As GridView
        Private _editable As Boolean = True

        Public Property AllowIncrementalSearch As Boolean
        Public Property AutoPopulateColumns As Boolean = True

        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(value As Boolean)
                _editable = value
                If Owner IsNot Nothing Then Owner.Bind()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' None of these is read: every table column is NotSortable and the table offers no filter or
    ''' group, so sorting, filtering and grouping stay off even though each defaults to true;
    ''' columns can always be resized and never moved, whatever AllowColumnResizing and
    ''' AllowColumnMoving say.
    ''' </summary>
    Public Class GridOptionsCustomization
        Public Property AllowFilter As Boolean = True
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowRowSizing As Boolean
    End Class

    ''' <summary>
    ''' Only stored: with full-row selection the focused cell is never drawn apart from its row.
    ''' </summary>
    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class

    ''' <summary>
    ''' Only ColumnAutoWidth, ShowIndicator, RowAutoHeight and EnableAppearanceEvenRow are read; no
    ''' group panel, footer or band header is ever drawn here, whereas DevExpress shows the group
    ''' panel by default.
    ''' </summary>
    Public Class GridOptionsView
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property RowAutoHeight As Boolean
        Public Property ShowFooter As Boolean
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property ShowBands As Boolean = True
    End Class

    ''' <summary>
    ''' Only stored: no filter editor or MRU filter list exists here.
    ''' </summary>
    Public Class GridOptionsFilter
        Public Property AllowColumnMRUFilterList As Boolean = True
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowMRUFilterList As Boolean = True
    End Class

    ''' <summary>
    ''' Only stored: the table shows no column, footer or group panel menu, whereas DevExpress
    ''' offers them by default.
    ''' </summary>
    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    Public Class GridOptionsPrint
        Public Property AutoWidth As Boolean = True
    End Class

    ''' <summary>
    ''' Only EvenRow's BackColor is read, in Table_CellFormatting; the header, row, filter and
    ''' footer appearances and the whole AppearancePrint set change nothing, whereas DevExpress
    ''' paints and prints with them.
    ''' </summary>
    Public Class GridViewAppearances
        Public ReadOnly Property HeaderPanel As New AppearanceObject
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property FilterPanel As New AppearanceObject
        Public ReadOnly Property FooterPanel As New AppearanceObject
        Public ReadOnly Property EvenRow As New AppearanceObject
    End Class

    Public Class GridView
        Inherits BaseView

        Private _source As BindingSource
        Private _table As DataGridView
        Private _properties As PropertyDescriptorCollection
        Private _autoPopulated As Boolean
        Private _building As Boolean
        Private _syncing As Boolean
        Private _searching As Boolean
        Private _lastFocused As Integer = Integer.MinValue
        Private _incrementalText As String = ""
        Private _editor As Control
        Private _editRow As Integer
        Private _editColumn As GridColumn
        Private _editValues As IList
        Private _pendingCheck As Object

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property FormatConditions As New List(Of StyleFormatCondition)
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu
        Public ReadOnly Property OptionsPrint As New GridOptionsPrint
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public ReadOnly Property AppearancePrint As New GridViewAppearances
        ''' <summary>
        ''' FocusRectStyle, PaintStyleName and VertScrollVisibility are only stored: the table
        ''' always selects full rows and keeps its own automatic scroll bars.
        ''' </summary>
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Property PaintStyleName As String = ""
        Public Property VertScrollVisibility As ScrollVisibility

        Public Event FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs)
        Public Event RowCellStyle(sender As Object, e As RowCellStyleEventArgs)
        Public Event DoubleClick(sender As Object, e As EventArgs)

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            OptionsBehavior.Owner = Me
        End Sub

#Region "Rows, focus and selection"

        ''' <summary>A row handle is the index of the row in the bound list; none focused gives Integer.MinValue.</summary>
        Public Property FocusedRowHandle As Integer
            Get
                If _source Is Nothing OrElse _source.Count = 0 Then Return Integer.MinValue
                Return _source.Position
            End Get
            Set(value As Integer)
                If _source Is Nothing OrElse value < 0 OrElse value >= _source.Count Then Return
                PostEditor()
                _source.Position = value
            End Set
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                If _source Is Nothing Then Return 0
                Return _source.Count
            End Get
        End Property

        ''' <summary>Selection is single: selecting a row focuses it.</summary>
        Public Sub SelectRow(rowHandle As Integer)
            FocusedRowHandle = rowHandle
        End Sub

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Dim view As DataRowView = TryCast(GetRow(rowHandle), DataRowView)
            If view Is Nothing Then Return Nothing
            Return view.Row
        End Function

        Public Function GetSelectedRows() As Integer()
            If FocusedRowHandle < 0 Then Return New Integer() {}
            Return New Integer() {FocusedRowHandle}
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        Public Function IsRowSelected(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle = FocusedRowHandle
        End Function

        Public Function GetIncrementalText() As String
            Return _incrementalText
        End Function

        ''' <summary>What lies at a point of the grid control: a row's cell, or not (header, empty space).</summary>
        Public Function CalcHitInfo(pt As Point) As ViewInfo.GridHitInfo
            If _table IsNot Nothing Then
                Dim hit As DataGridView.HitTestInfo = _table.HitTest(pt.X - _table.Left, pt.Y - _table.Top)
                Return New ViewInfo.GridHitInfo(hit.Type = DataGridViewHitTestType.Cell AndAlso hit.RowIndex >= 0)
            End If
            Return New ViewInfo.GridHitInfo(False)
        End Function

        Private Function GetRow(rowHandle As Integer) As Object
            If rowHandle < 0 OrElse rowHandle >= RowCount Then Return Nothing
            Return _source(rowHandle)
        End Function

        Private Sub CheckFocusedRowChanged()
            Dim handle As Integer = FocusedRowHandle
            If handle = _lastFocused Then Return
            Dim previous As Integer = _lastFocused
            _lastFocused = handle
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(previous, handle))
        End Sub

        ''' <summary>Moves the table's current cell to the focused row.</summary>
        Private Sub ShowFocus()
            Dim handle As Integer = FocusedRowHandle
            If _table Is Nothing OrElse handle < 0 OrElse handle >= _table.RowCount OrElse _table.ColumnCount = 0 Then Return
            If _table.CurrentCell IsNot Nothing AndAlso _table.CurrentCell.RowIndex = handle Then Return
            Dim column As Integer = If(_table.CurrentCell Is Nothing, 0, _table.CurrentCell.ColumnIndex)
            _syncing = True
            Try
                _table.CurrentCell = _table(column, handle)
            Finally
                _syncing = False
            End Try
        End Sub

#End Region

#Region "Binding"

        Friend Overrides Sub Bind()
            Dim grid As GridControl = GridControl
            If grid Is Nothing OrElse grid.Initializing OrElse grid.MainView IsNot Me Then Return
            If _table Is Nothing Then Attach(grid.Table)
            Dim source As BindingSource = TryCast(grid.DataSource, BindingSource)
            If source Is Nothing AndAlso grid.DataSource IsNot Nothing Then source = New BindingSource(grid.DataSource, "")
            If source IsNot _source Then
                If _source IsNot Nothing Then
                    RemoveHandler _source.ListChanged, AddressOf Source_ListChanged
                    RemoveHandler _source.PositionChanged, AddressOf Source_PositionChanged
                End If
                _source = source
                If source IsNot Nothing Then
                    AddHandler source.ListChanged, AddressOf Source_ListChanged
                    AddHandler source.PositionChanged, AddressOf Source_PositionChanged
                End If
            End If
            BuildColumns()
        End Sub

        Private Sub Attach(table As DataGridView)
            _table = table
            table.VirtualMode = True
            table.AutoGenerateColumns = False
            table.ReadOnly = True
            table.AllowUserToAddRows = False
            table.AllowUserToDeleteRows = False
            table.AllowUserToResizeRows = False
            table.MultiSelect = False
            table.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            AddHandler table.CellValueNeeded, AddressOf Table_CellValueNeeded
            AddHandler table.CellFormatting, AddressOf Table_CellFormatting
            AddHandler table.CellPainting, AddressOf Table_CellPainting
            AddHandler table.CurrentCellChanged, AddressOf Table_CurrentCellChanged
            AddHandler table.CellClick, AddressOf Table_CellClick
            AddHandler table.KeyDown, AddressOf Table_KeyDown
            AddHandler table.KeyPress, AddressOf Table_KeyPress
            AddHandler table.DoubleClick, AddressOf Table_DoubleClick
            AddHandler table.ColumnWidthChanged, AddressOf Table_ColumnWidthChanged
            AddHandler table.Leave, AddressOf Table_Leave
        End Sub

        Friend Overrides Sub Detach()
            If _table Is Nothing Then Return
            RemoveHandler _table.CellValueNeeded, AddressOf Table_CellValueNeeded
            RemoveHandler _table.CellFormatting, AddressOf Table_CellFormatting
            RemoveHandler _table.CellPainting, AddressOf Table_CellPainting
            RemoveHandler _table.CurrentCellChanged, AddressOf Table_CurrentCellChanged
            RemoveHandler _table.CellClick, AddressOf Table_CellClick
            RemoveHandler _table.KeyDown, AddressOf Table_KeyDown
            RemoveHandler _table.KeyPress, AddressOf Table_KeyPress
            RemoveHandler _table.DoubleClick, AddressOf Table_DoubleClick
            RemoveHandler _table.ColumnWidthChanged, AddressOf Table_ColumnWidthChanged
            RemoveHandler _table.Leave, AddressOf Table_Leave
            _table = Nothing
        End Sub

        Friend Sub ColumnsChanged()
            If Not _building AndAlso _table IsNot Nothing Then BuildColumns()
        End Sub

        ''' <summary>Makes the table's columns from the visible columns in VisibleIndex order.</summary>
        Private Sub BuildColumns()
            If _table Is Nothing Then Return
            CloseEditor()
            _building = True
            Try
                _properties = If(_source Is Nothing, Nothing, _source.GetItemProperties(Nothing))
                If OptionsBehavior.AutoPopulateColumns AndAlso _properties IsNot Nothing AndAlso (Columns.Count = 0 OrElse _autoPopulated) Then PopulateColumns()
                _syncing = True
                _table.Rows.Clear()
                _table.Columns.Clear()
                _syncing = False
                _table.RowHeadersVisible = OptionsView.ShowIndicator
                Dim shown As New List(Of GridColumn)
                For Each column As GridColumn In Columns
                    If column.Visible Then shown.Add(column)
                Next
                For Each column As GridColumn In shown.OrderBy(Function(c) c.VisibleIndex)
                    Dim tableColumn As DataGridViewColumn
                    If IsCheckColumn(column) Then
                        tableColumn = New DataGridViewCheckBoxColumn()
                    Else
                        tableColumn = New DataGridViewTextBoxColumn()
                    End If
                    tableColumn.HeaderText = If(column.Caption = "", column.FieldName, column.Caption)
                    tableColumn.Width = Math.Max(column.Width, 5)
                    tableColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                    tableColumn.Tag = column
                    If TypeOf column.ColumnEdit Is RepositoryItemMemoEdit Then tableColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    If OptionsView.ColumnAutoWidth Then
                        tableColumn.FillWeight = tableColumn.Width
                        tableColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    End If
                    _table.Columns.Add(tableColumn)
                Next
            Finally
                _syncing = False
                _building = False
            End Try
            SyncRows()
        End Sub

        ''' <summary>Makes one column for each field of the data, when the columns were made here or are none.</summary>
        Private Sub PopulateColumns()
            Dim fields As New List(Of String)
            For Each prop As PropertyDescriptor In _properties
                fields.Add(prop.Name)
            Next
            If Columns.Select(Function(c) c.FieldName).SequenceEqual(fields) Then Return
            Columns.Clear()
            For Each prop As PropertyDescriptor In _properties
                Dim column As New GridColumn()
                column.FieldName = prop.Name
                column.Caption = prop.DisplayName
                Columns.Add(column)
                column.Visible = True
            Next
            _autoPopulated = True
        End Sub

        Private Sub SyncRows()
            If _table Is Nothing Then Return
            Dim count As Integer = If(_table.ColumnCount = 0, 0, RowCount)
            If _table.RowCount <> count Then
                _syncing = True
                Try
                    If count = 0 Then _table.Rows.Clear() Else _table.RowCount = count
                Finally
                    _syncing = False
                End Try
            End If
            FitRowHeights()
            _table.Invalidate()
            ShowFocus()
            CheckFocusedRowChanged()
        End Sub

        ''' <summary>With RowAutoHeight, grows each row to the wrapped text of its memo cells (the table does not measure wrapped text).</summary>
        Private Sub FitRowHeights()
            If Not OptionsView.RowAutoHeight Then Return
            For Each row As DataGridViewRow In _table.Rows
                Dim height As Integer = _table.RowTemplate.Height
                For Each cell As DataGridViewCell In row.Cells
                    If cell.OwningColumn.DefaultCellStyle.WrapMode <> DataGridViewTriState.True Then Continue For
                    Dim text As Size = TextRenderer.MeasureText(CStr(cell.FormattedValue), _table.Font, New Size(cell.OwningColumn.Width - 4, 0), TextFormatFlags.WordBreak)
                    height = Math.Max(height, text.Height + 6)
                Next
                row.Height = height
            Next
        End Sub

        Private Sub Source_ListChanged(sender As Object, e As ListChangedEventArgs)
            Select Case e.ListChangedType
                Case ListChangedType.Reset, ListChangedType.PropertyDescriptorAdded, ListChangedType.PropertyDescriptorChanged, ListChangedType.PropertyDescriptorDeleted
                    BuildColumns()
                Case Else
                    SyncRows()
            End Select
        End Sub

        Private Sub Source_PositionChanged(sender As Object, e As EventArgs)
            If Not _searching Then _incrementalText = ""
            ShowFocus()
            If _table IsNot Nothing Then _table.Invalidate()
            CheckFocusedRowChanged()
        End Sub

#End Region

#Region "Cell values and display"

        Private Function ColumnAt(index As Integer) As GridColumn
            If _table Is Nothing OrElse index < 0 OrElse index >= _table.ColumnCount Then Return Nothing
            Return CType(_table.Columns(index).Tag, GridColumn)
        End Function

        ''' <summary>
        ''' Matched against the row's own properties, ignoring case, so a dotted path such as
        ''' Address.City, which DevExpress follows into the nested object, finds nothing here and
        ''' the cell shows blank and cannot be edited.
        ''' </summary>
        Private Function FindProperty(column As GridColumn) As PropertyDescriptor
            If _properties Is Nothing OrElse column Is Nothing Then Return Nothing
            Return _properties.Find(column.FieldName, True)
        End Function

        Private Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Dim row As Object = GetRow(rowHandle)
            Dim prop As PropertyDescriptor = FindProperty(column)
            If row Is Nothing OrElse prop Is Nothing Then Return Nothing
            Return prop.GetValue(row)
        End Function

        ''' <summary>Converts the value to the field's type and stores it in the row.</summary>
        Private Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            Dim row As Object = GetRow(rowHandle)
            Dim prop As PropertyDescriptor = FindProperty(column)
            If row Is Nothing OrElse prop Is Nothing Then Return
            value = ConvertValue(value, prop.PropertyType)
            If TypeOf row Is DataRowView Then
                DirectCast(row, DataRowView).Row(prop.Name) = If(value, DBNull.Value)
            Else
                prop.SetValue(row, value)
            End If
            If _table IsNot Nothing Then _table.Invalidate()
        End Sub

        Private Shared Function ConvertValue(value As Object, type As Type) As Object
            type = If(Nullable.GetUnderlyingType(type), type)
            If value Is Nothing OrElse value Is DBNull.Value Then Return Nothing
            If type.IsInstanceOfType(value) Then Return value
            If TypeOf value Is String AndAlso CStr(value).Trim() = "" Then Return Nothing
            If type.IsEnum Then
                If TypeOf value Is String Then Return [Enum].Parse(type, CStr(value).Replace(" ", ""), True)
                Return [Enum].ToObject(type, value)
            End If
            Return Convert.ChangeType(value, type, CultureInfo.CurrentCulture)
        End Function

        Friend Shared Function ValuesEqual(a As Object, b As Object) As Boolean
            If Object.Equals(a, b) Then Return True
            If a Is Nothing OrElse b Is Nothing OrElse a Is DBNull.Value OrElse b Is DBNull.Value Then Return False
            Try
                Return Object.Equals(ConvertValue(b, a.GetType()), a)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is ArgumentException
                Return False
            End Try
        End Function

        Private Function IsCheckColumn(column As GridColumn) As Boolean
            If TypeOf column.ColumnEdit Is RepositoryItemCheckEdit Then Return True
            Dim prop As PropertyDescriptor = FindProperty(column)
            Return column.ColumnEdit Is Nothing AndAlso prop IsNot Nothing AndAlso prop.PropertyType Is GetType(Boolean)
        End Function

        Private Function IsEditable(column As GridColumn) As Boolean
            Dim prop As PropertyDescriptor = FindProperty(column)
            Return OptionsBehavior.Editable AndAlso column.OptionsColumn.AllowEdit AndAlso Not column.OptionsColumn.ReadOnly _
                AndAlso prop IsNot Nothing AndAlso Not prop.IsReadOnly
        End Function

        ''' <summary>The text a cell shows for a value.</summary>
        Private Function GetDisplayText(column As GridColumn, value As Object) As String
            If value Is Nothing OrElse value Is DBNull.Value Then Return ""
            Dim imageCombo As RepositoryItemImageComboBox = TryCast(column.ColumnEdit, RepositoryItemImageComboBox)
            If imageCombo IsNot Nothing Then
                Dim item As DevExpress.XtraEditors.Controls.ImageComboBoxItem = imageCombo.FindItem(value)
                If item IsNot Nothing Then Return item.Description
            End If
            Dim lookUp As RepositoryItemLookUpEdit = TryCast(column.ColumnEdit, RepositoryItemLookUpEdit)
            If lookUp IsNot Nothing Then
                Dim index As Integer = LookUpValues(lookUp).FindIndex(Function(v) ValuesEqual(v, value))
                If index >= 0 Then Return LookUpTexts(lookUp)(index)
            End If
            Dim textEdit As RepositoryItemTextEdit = TryCast(column.ColumnEdit, RepositoryItemTextEdit)
            If textEdit IsNot Nothing AndAlso textEdit.DisplayFormat.FormatString <> "" AndAlso TypeOf value Is IFormattable Then
                Return DirectCast(value, IFormattable).ToString(textEdit.DisplayFormat.FormatString, CultureInfo.CurrentCulture)
            End If
            If TypeOf value Is Date Then Return CDate(value).ToShortDateString()
            Return value.ToString()
        End Function

        Private Shared Function LookUpValues(lookUp As RepositoryItemLookUpEdit) As List(Of Object)
            Return LookUpMember(lookUp, lookUp.ValueMember)
        End Function

        Private Shared Function LookUpTexts(lookUp As RepositoryItemLookUpEdit) As List(Of String)
            Return LookUpMember(lookUp, lookUp.DisplayMember).Select(Function(v) If(v Is Nothing, "", v.ToString())).ToList()
        End Function

        Private Shared Function LookUpMember(lookUp As RepositoryItemLookUpEdit, member As String) As List(Of Object)
            Dim result As New List(Of Object)
            Dim items As IEnumerable = TryCast(lookUp.DataSource, IEnumerable)
            If items Is Nothing Then Return result
            For Each item As Object In items
                Dim prop As PropertyDescriptor = If(member = "", Nothing, TypeDescriptor.GetProperties(item).Find(member, True))
                result.Add(If(prop Is Nothing, item, prop.GetValue(item)))
            Next
            Return result
        End Function

        Private Sub Table_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
            Dim column As GridColumn = ColumnAt(e.ColumnIndex)
            If column Is Nothing Then Return
            Dim value As Object = GetRowCellValue(e.RowIndex, column)
            If IsCheckColumn(column) Then
                e.Value = value IsNot Nothing AndAlso value IsNot DBNull.Value AndAlso CBool(value)
            Else
                e.Value = GetDisplayText(column, value)
            End If
        End Sub

        ''' <summary>Colours a cell from the format conditions and the RowCellStyle handlers.</summary>
        Private Sub Table_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            Dim column As GridColumn = ColumnAt(e.ColumnIndex)
            If column Is Nothing OrElse e.RowIndex < 0 Then Return
            ' Only BackColor is carried from the format conditions and from RowCellStyle handlers
            ' into the cell; a ForeColor or Font either one sets is dropped, whereas DevExpress
            ' applies the whole appearance. Handlers are given this new appearance, holding just
            ' the back colour worked out here.
            Dim style As New AppearanceObject
            If OptionsView.EnableAppearanceEvenRow AndAlso e.RowIndex Mod 2 = 1 Then style.BackColor = Appearance.EvenRow.BackColor
            For Each condition As StyleFormatCondition In FormatConditions
                If condition.Column IsNot Nothing AndAlso (condition.ApplyToRow OrElse condition.Column Is column) _
                    AndAlso condition.IsMet(GetRowCellValue(e.RowIndex, condition.Column)) Then style.BackColor = condition.Appearance.BackColor
            Next
            If Not style.BackColor.IsEmpty Then e.CellStyle.BackColor = style.BackColor
            Dim conditionColor As Color = style.BackColor
            RaiseEvent RowCellStyle(Me, New RowCellStyleEventArgs(e.RowIndex, column, style))
            ' A colour set by a RowCellStyle handler shows on the focused row too.
            If style.BackColor <> conditionColor Then
                e.CellStyle.BackColor = style.BackColor
                e.CellStyle.SelectionBackColor = style.BackColor
                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
            End If
        End Sub

        ''' <summary>Draws an image combo cell as its item's image and text.</summary>
        Private Sub Table_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            Dim column As GridColumn = ColumnAt(e.ColumnIndex)
            If e.RowIndex < 0 OrElse column Is Nothing Then Return
            Dim imageCombo As RepositoryItemImageComboBox = TryCast(column.ColumnEdit, RepositoryItemImageComboBox)
            If imageCombo Is Nothing Then Return
            Dim item As DevExpress.XtraEditors.Controls.ImageComboBoxItem = imageCombo.FindItem(GetRowCellValue(e.RowIndex, column))
            Dim images As ImageCollection = TryCast(imageCombo.SmallImages, ImageCollection)
            Dim selected As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0
            Using back As New SolidBrush(If(selected, e.CellStyle.SelectionBackColor, e.CellStyle.BackColor))
                e.Graphics.FillRectangle(back, e.CellBounds)
            End Using
            e.Paint(e.CellBounds, DataGridViewPaintParts.Border)
            Dim x As Integer = e.CellBounds.X + 2
            If item IsNot Nothing AndAlso images IsNot Nothing AndAlso images.GetImage(item.ImageIndex) IsNot Nothing Then
                e.Graphics.DrawImage(images.GetImage(item.ImageIndex), x, e.CellBounds.Y + (e.CellBounds.Height - 16) \ 2, 16, 16)
                x += 18
            End If
            Dim text As String = If(item Is Nothing, CStr(e.FormattedValue), item.Description)
            TextRenderer.DrawText(e.Graphics, text, e.CellStyle.Font, New Rectangle(x, e.CellBounds.Y, e.CellBounds.Right - x, e.CellBounds.Height),
                                  If(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            e.Handled = True
        End Sub

        Friend Function GetBestWidth(column As GridColumn) As Integer
            Dim font As System.Drawing.Font = If(_table Is Nothing, Control.DefaultFont, _table.Font)
            Dim width As Integer = TextRenderer.MeasureText(column.Caption, font).Width
            Dim extra As Integer = If(TypeOf column.ColumnEdit Is RepositoryItemImageComboBox, 18, 0)
            For i As Integer = 0 To RowCount - 1
                width = Math.Max(width, TextRenderer.MeasureText(GetDisplayText(column, GetRowCellValue(i, column)), font).Width + extra)
            Next
            Return width + 6
        End Function

        ''' <summary>The cells' text as shown, for printing and export: the captions, then one line for each row.</summary>
        Friend Function GetShownText() As List(Of String())
            Dim shown As New List(Of GridColumn)
            For Each column As GridColumn In Columns
                If column.Visible Then shown.Add(column)
            Next
            shown = shown.OrderBy(Function(c) c.VisibleIndex).ToList()
            Dim result As New List(Of String())
            result.Add(shown.Select(Function(c) If(c.Caption = "", c.FieldName, c.Caption)).ToArray())
            For i As Integer = 0 To RowCount - 1
                Dim row As Integer = i
                result.Add(shown.Select(Function(c) GetDisplayText(c, GetRowCellValue(row, c))).ToArray())
            Next
            Return result
        End Function

#End Region

#Region "User actions: focus, search, editing"

        Private Sub Table_CurrentCellChanged(sender As Object, e As EventArgs)
            If _syncing OrElse _building OrElse _table.CurrentCell Is Nothing OrElse _source Is Nothing Then Return
            Dim row As Integer = _table.CurrentCell.RowIndex
            If row <> _source.Position AndAlso row < _source.Count Then FocusedRowHandle = row
        End Sub

        Private Sub Table_DoubleClick(sender As Object, e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
        End Sub

        Private Sub Table_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs)
            If _building Then Return
            _building = True
            CType(e.Column.Tag, GridColumn).Width = e.Column.Width
            _building = False
            FitRowHeights()
        End Sub

        Private Sub Table_Leave(sender As Object, e As EventArgs)
            If _editor Is Nothing OrElse Not _editor.Focused Then PostEditor()
        End Sub

        Private Sub Table_KeyDown(sender As Object, e As KeyEventArgs)
            ' Only F2 opens the editor from the keyboard; Enter is left to the table, which moves
            ' to the next row, whereas in DevExpress Enter opens the editor as well.
            If e.KeyCode = Keys.F2 AndAlso _table.CurrentCell IsNot Nothing Then ShowEditor(_table.CurrentCell.RowIndex, ColumnAt(_table.CurrentCell.ColumnIndex))
            If e.KeyCode = Keys.Escape Then _incrementalText = ""
        End Sub

        ''' <summary>Incremental search: focuses the first row, from the focused one on, whose text starts with the typed text.</summary>
        Private Sub Table_KeyPress(sender As Object, e As KeyPressEventArgs)
            If Not OptionsBehavior.AllowIncrementalSearch OrElse _table.CurrentCell Is Nothing Then Return
            Dim text As String
            If e.KeyChar = ControlChars.Back Then
                If _incrementalText = "" Then Return
                text = _incrementalText.Substring(0, _incrementalText.Length - 1)
            ElseIf Char.IsControl(e.KeyChar) Then
                Return
            Else
                text = _incrementalText & e.KeyChar
            End If
            e.Handled = True
            Dim column As GridColumn = ColumnAt(_table.CurrentCell.ColumnIndex)
            Dim start As Integer = Math.Max(FocusedRowHandle, 0)
            For n As Integer = 0 To RowCount - 1
                Dim row As Integer = (start + n) Mod RowCount
                If GetDisplayText(column, GetRowCellValue(row, column)).StartsWith(text, StringComparison.CurrentCultureIgnoreCase) Then
                    _incrementalText = text
                    _searching = True
                    FocusedRowHandle = row
                    _searching = False
                    _table.Invalidate()
                    Return
                End If
            Next
        End Sub

        Private Sub Table_CellClick(sender As Object, e As DataGridViewCellEventArgs)
            Dim column As GridColumn = ColumnAt(e.ColumnIndex)
            If e.RowIndex < 0 OrElse column Is Nothing OrElse Not IsEditable(column) Then Return
            If IsCheckColumn(column) Then
                ' The box is ticked first; the value reaches the row through PostEditor, which CheckedChanged handlers may call.
                PostEditor()
                Dim value As Object = GetRowCellValue(e.RowIndex, column)
                _editRow = e.RowIndex
                _editColumn = column
                _pendingCheck = Not (value IsNot Nothing AndAlso value IsNot DBNull.Value AndAlso CBool(value))
                Dim check As RepositoryItemCheckEdit = TryCast(column.ColumnEdit, RepositoryItemCheckEdit)
                If check IsNot Nothing Then check.RaiseCheckedChanged(check)
                PostEditor()
            Else
                ' Opened once the click is done, so the table taking the focus on mouse up does not close it.
                _table.BeginInvoke(New Action(Sub() ShowEditor(e.RowIndex, column)))
            End If
        End Sub

        ''' <summary>Opens the cell's editor over it: a combo box, a date picker or a text box.</summary>
        Private Sub ShowEditor(row As Integer, column As GridColumn)
            If column Is Nothing OrElse Not IsEditable(column) OrElse IsCheckColumn(column) Then Return
            PostEditor()
            Dim value As Object = GetRowCellValue(row, column)
            Dim prop As PropertyDescriptor = FindProperty(column)
            Dim edit As RepositoryItem = column.ColumnEdit
            Dim editor As Control
            If TypeOf edit Is RepositoryItemComboBox OrElse TypeOf edit Is RepositoryItemLookUpEdit OrElse TypeOf edit Is RepositoryItemImageComboBox Then
                Dim combo As New ComboBox()
                combo.DropDownStyle = ComboBoxStyle.DropDownList
                If TypeOf edit Is RepositoryItemComboBox Then
                    _editValues = DirectCast(edit, RepositoryItemComboBox).Items.ToList()
                    If DirectCast(edit, RepositoryItemComboBox).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard Then combo.DropDownStyle = ComboBoxStyle.DropDown
                ElseIf TypeOf edit Is RepositoryItemLookUpEdit Then
                    _editValues = LookUpValues(DirectCast(edit, RepositoryItemLookUpEdit))
                Else
                    ' The drop-down lists the items' descriptions only, whereas a DevExpress image
                    ' combo shows each item's image beside it.
                    _editValues = DirectCast(edit, RepositoryItemImageComboBox).Items.Select(Function(i) i.Value).ToList()
                End If
                For Each item As Object In _editValues
                    combo.Items.Add(GetDisplayText(column, item))
                Next
                combo.SelectedIndex = combo.Items.IndexOf(GetDisplayText(column, value))
                If combo.SelectedIndex < 0 AndAlso combo.DropDownStyle = ComboBoxStyle.DropDown Then combo.Text = GetDisplayText(column, value)
                AddHandler combo.SelectionChangeCommitted, AddressOf Editor_Commit
                editor = combo
            ElseIf TypeOf edit Is RepositoryItemDateEdit OrElse (edit Is Nothing AndAlso prop.PropertyType Is GetType(Date)) Then
                Dim picker As New DateTimePicker()
                picker.Format = DateTimePickerFormat.Short
                If TypeOf value Is Date AndAlso CDate(value) >= picker.MinDate AndAlso CDate(value) <= picker.MaxDate Then picker.Value = CDate(value)
                editor = picker
            Else
                Dim box As New TextBox()
                Dim textEdit As RepositoryItemTextEdit = TryCast(edit, RepositoryItemTextEdit)
                ' A MemoExEdit opens here as the same in-cell multiline box as a MemoEdit, at
                ' least 60 pixels high, whereas DevExpress opens a drop-down memo window from a
                ' button.
                If TypeOf edit Is RepositoryItemMemoEdit OrElse TypeOf edit Is RepositoryItemMemoExEdit Then
                    box.Multiline = True
                    box.AcceptsReturn = True
                    box.ScrollBars = ScrollBars.Vertical
                End If
                If textEdit IsNot Nothing AndAlso textEdit.EditFormat.FormatString <> "" AndAlso TypeOf value Is IFormattable Then
                    box.Text = DirectCast(value, IFormattable).ToString(textEdit.EditFormat.FormatString, CultureInfo.CurrentCulture)
                Else
                    box.Text = GetDisplayText(column, value)
                End If
                editor = box
            End If
            _editRow = row
            _editColumn = column
            _editor = editor
            Dim columnIndex As Integer = _table.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.Tag Is column).Index
            Dim bounds As Rectangle = _table.GetCellDisplayRectangle(columnIndex, row, False)
            If TypeOf editor Is TextBox AndAlso DirectCast(editor, TextBox).Multiline Then bounds.Height = Math.Max(bounds.Height, 60)
            editor.Bounds = bounds
            AddHandler editor.Leave, AddressOf Editor_Commit
            AddHandler editor.KeyDown, AddressOf Editor_KeyDown
            _table.Controls.Add(editor)
            editor.Focus()
        End Sub

        Private Sub Editor_Commit(sender As Object, e As EventArgs)
            PostEditor()
        End Sub

        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Escape Then
                CloseEditor()
            ElseIf e.KeyCode = Keys.Enter AndAlso Not (TypeOf sender Is TextBox AndAlso DirectCast(sender, TextBox).Multiline AndAlso Not e.Control) Then
                PostEditor()
                _table.Focus()
            End If
        End Sub

        ''' <summary>Posts the open editor's value (or a clicked check box) to the row, converted to the field's type.</summary>
        Public Sub PostEditor()
            If _pendingCheck IsNot Nothing Then
                Dim check As Object = _pendingCheck
                _pendingCheck = Nothing
                SetRowCellValue(_editRow, _editColumn, check)
            End If
            If _editor Is Nothing Then Return
            Dim value As Object
            If TypeOf _editor Is ComboBox Then
                Dim combo As ComboBox = DirectCast(_editor, ComboBox)
                If combo.SelectedIndex >= 0 Then value = _editValues(combo.SelectedIndex) Else value = combo.Text
            ElseIf TypeOf _editor Is DateTimePicker Then
                value = DirectCast(_editor, DateTimePicker).Value.Date
            Else
                value = _editor.Text
            End If
            Dim row As Integer = _editRow
            Dim column As GridColumn = _editColumn
            ' The editor closes before the value is stored and stays closed even when the value
            ' fails to convert; DevExpress's PostEditor leaves the editor open, and by default
            ' reports an invalid value instead of dropping it.
            CloseEditor()
            Try
                SetRowCellValue(row, column, value)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is ArgumentException
                ' A value that does not convert leaves the cell as it was.
            End Try
        End Sub

        Private Sub CloseEditor()
            If _editor Is Nothing Then Return
            Dim editor As Control = _editor
            _editor = Nothing
            RemoveHandler editor.Leave, AddressOf Editor_Commit
            If _table IsNot Nothing Then _table.Controls.Remove(editor)
            editor.Dispose()
        End Sub

#End Region

    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    ''' <summary>
    ''' Only AllowEdit and ReadOnly are read, in IsEditable; AllowMove, AllowSize and AllowSort
    ''' change nothing here, whereas in DevExpress each switches that action off for the column.
    ''' </summary>
    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property AllowMove As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
    End Class

    ''' <summary>
    ''' Only stored, like SummaryText: no summary is worked out or shown, whereas DevExpress shows
    ''' it in the view footer when ShowFooter is on.
    ''' </summary>
    Public Class GridSummaryItem
        Public Property SummaryType As DevExpress.Data.SummaryItemType = DevExpress.Data.SummaryItemType.None
    End Class

    Public Class GridColumn
        Inherits Component

        Private _visible As Boolean
        Private _visibleIndex As Integer = -1
        Private _width As Integer = 75
        Private _fieldName As String = ""
        Private _columnEdit As RepositoryItem

        Friend View As GridView

        Public Property Caption As String = ""
        Public Property Name As String = ""
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property SummaryItem As New GridSummaryItem
        Public Property SummaryText As String = ""

        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = If(value, "")
                Changed()
            End Set
        End Property

        Public Property ColumnEdit As RepositoryItem
            Get
                Return _columnEdit
            End Get
            Set(value As RepositoryItem)
                _columnEdit = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Return
                _visible = value
                If Not value Then
                    _visibleIndex = -1
                ElseIf _visibleIndex < 0 AndAlso View IsNot Nothing Then
                    _visibleIndex = View.Columns.NextVisibleIndex()
                End If
                Changed()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                _visibleIndex = value
                _visible = value >= 0
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                Changed()
            End Set
        End Property

        ''' <summary>The position in the view's Columns collection.</summary>
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                If View Is Nothing Then Return -1
                Return View.Columns.IndexOf(Me)
            End Get
        End Property

        Public Function GetBestWidth() As Integer
            If View Is Nothing Then Return _width
            Return View.GetBestWidth(Me)
        End Function

        Public Sub BestFit()
            Width = GetBestWidth()
        End Sub

        Private Sub Changed()
            If View IsNot Nothing Then View.ColumnsChanged()
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)

        Private ReadOnly _view As GridView

        Friend Sub New(view As GridView)
            _view = view
        End Sub

        Public Sub AddRange(columns As IEnumerable(Of GridColumn))
            For Each column As GridColumn In columns
                Add(column)
            Next
        End Sub

        Friend Function NextVisibleIndex() As Integer
            Dim last As Integer = -1
            For Each column As GridColumn In Me
                last = Math.Max(last, column.VisibleIndex)
            Next
            Return last + 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.View = _view
            _view.ColumnsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).View = Nothing
            MyBase.RemoveItem(index)
            _view.ColumnsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each column As GridColumn In Me
                column.View = Nothing
            Next
            MyBase.ClearItems()
            _view.ColumnsChanged()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.BandedGrid

    ''' <summary>
    ''' RowIndex and ShowButtonMode are only stored: each banded column lays out as one ordinary
    ''' column in a single row, with no editor buttons.
    ''' </summary>
    Public Class BandedGridColumn
        Inherits GridColumn

        Public Property RowIndex As Integer
        Public Property ShowButtonMode As ShowButtonModeEnum
    End Class

    Public Class GridBand
        Inherits Component

        Public Property Caption As String = ""
        Public Property Name As String = ""
        Public Property Width As Integer
        Public ReadOnly Property Columns As New List(Of BandedGridColumn)
    End Class

    ''' <summary>
    ''' Draws as a plain GridView: Bands and their Columns lists are never read, so no band header
    ''' row appears and column order comes from each column's VisibleIndex alone, whereas DevExpress
    ''' groups columns under their band headers.
    ''' </summary>
    Public Class AdvBandedGridView
        Inherits GridView

        Public ReadOnly Property Bands As New List(Of GridBand)
    End Class

End Namespace
