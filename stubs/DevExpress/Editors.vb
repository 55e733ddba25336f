' Stand-in for DevExpress.XtraEditors (DevExpress WinForms): the repository items a grid column
' edits its cells with, and their buttons, items and masks. The grid (Grid.vb) reads them to pick
' the cell editor and the conversion of an edited value.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors.Mask

    Public Enum MaskType
        None
        DateTime
        DateTimeAdvancingCaret
        Numeric
        RegEx
        Regular
        Simple
    End Enum

    ''' <summary>
    ''' Only stored: no grid editor applies a mask, whereas DevExpress text editors restrict typing
    ''' to EditMask.
    ''' </summary>
    Public Class MaskProperties
        Public Property EditMask As String = ""
        Public Property MaskType As MaskType
        Public Property ShowPlaceHolders As Boolean = True
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Glyph
        Close
        Right
        Left
        Up
        Down
        Ok
        Plus
        Minus
        Redo
        Undo
        Delete
        Ellipsis
        Combo
    End Enum

    Public Enum TextEditStyles
        Standard
        HideTextEditor
        DisableTextEditor
    End Enum

    Public Enum PopupBorderStyles
        [Default]
        Simple
        Flat
        Style3D
        NoBorder
    End Enum

    Public Class EditorButton
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The kind is ignored, while the DevExpress constructor sets the button's Kind.
        ''' </summary>
        Public Sub New(kind As ButtonPredefines)
        End Sub
    End Class

    ''' <summary>A column of the look-up's drop-down list; the stand-in's list shows the display text alone.</summary>
    Public Class LookUpColumnInfo
        ''' <summary>
        ''' Every argument is ignored; DevExpress stores them as the column's FieldName, Caption,
        ''' Width and so on.
        ''' </summary>
        Public Sub New(fieldName As String, caption As String, width As Integer, formatType As FormatType, formatString As String, visible As Boolean, alignment As HorzAlignment, sortOrder As DevExpress.Data.ColumnSortOrder)
        End Sub
    End Class

    Public Class ImageComboBoxItem
        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer

        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub

        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""
        Public Property AutoHeight As Boolean = True

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property EditFormat As New FormatInfo
        Public ReadOnly Property Mask As New DevExpress.XtraEditors.Mask.MaskProperties
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        ''' <summary>
        ''' Only stored: the grid in this stub draws no editor buttons, whereas a DevExpress
        ''' ButtonEdit shows them beside its text.
        ''' </summary>
        Public ReadOnly Property Buttons As New List(Of EditorButton)
        Public Property TextEditStyle As TextEditStyles
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        ''' <summary>
        ''' Raised only from the grid's cell click, with the repository item as sender; in
        ''' DevExpress the sender is the in-place CheckEdit.
        ''' </summary>
        Public Event CheckedChanged(sender As Object, e As EventArgs)

        Friend Sub RaiseCheckedChanged(sender As Object)
            RaiseEvent CheckedChanged(sender, EventArgs.Empty)
        End Sub
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit

        Public Property ScrollBars As ScrollBars = ScrollBars.Vertical
        Public Property WordWrap As Boolean = True
    End Class

    Public Class RepositoryItemMemoExEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit

        Public ReadOnly Property Items As New List(Of Object)
    End Class

    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItemButtonEdit

        Public ReadOnly Property Items As New List(Of ImageComboBoxItem)
        Public Property SmallImages As Object

        ''' <summary>The item whose value equals the cell value, or Nothing.</summary>
        Friend Function FindItem(value As Object) As ImageComboBoxItem
            For Each item As ImageComboBoxItem In Items
                If Object.Equals(item.Value, value) Then Return item
                If item.Value IsNot Nothing AndAlso value IsNot Nothing AndAlso (TypeOf value Is [Enum] Or TypeOf item.Value Is [Enum]) _
                    AndAlso Convert.ToInt64(item.Value) = Convert.ToInt64(value) Then Return item
            Next
            Return Nothing
        End Function
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit

        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
        Public ReadOnly Property Columns As New List(Of LookUpColumnInfo)
        Public Property PopupBorderStyle As PopupBorderStyles
        Public Property PopupSizeable As Boolean = True
        Public Property PopupWidth As Integer
        Public Property ShowFooter As Boolean = True
        Public Property ShowHeader As Boolean = True
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit

        Public ReadOnly Property VistaTimeProperties As New RepositoryItemTimeEdit
    End Class

End Namespace
