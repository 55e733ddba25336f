' Stand-in for DevExpress.XtraNavBar (DevExpress WinForms): a navigation bar that draws the links of
' its active group in ItemLinks order, each with its small image and caption, and raises an item's
' LinkClicked when an enabled, visible link is clicked.
Imports DevExpress.Utils

Namespace DevExpress.XtraNavBar

    Public Enum NavBarGroupStyle
        [Default]
        LargeIconsList
        SmallIconsList
        LargeIconsText
        SmallIconsText
        ControlContainer
    End Enum

    Public Enum NavBarDragDrop
        None = 0
        [Default] = 1
        AllowDrag = 2
        AllowDrop = 4
    End Enum

    ''' <summary>
    ''' Carries nothing here, unlike DevExpress, whose NavBarLinkEventArgs gives the clicked link
    ''' through its Link property.
    ''' </summary>
    Public Class NavBarLinkEventArgs
        Inherits EventArgs
    End Class

    Public Class NavBarItem
        Inherits Component

        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Private _smallImageIndex As Integer = -1

        Public Property Name As String = ""
        Public Event LinkClicked(sender As Object, e As NavBarLinkEventArgs)
        Friend Event Changed As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            _caption = caption
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property SmallImageIndex As Integer
            Get
                Return _smallImageIndex
            End Get
            Set(value As Integer)
                _smallImageIndex = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Sub PerformClick()
            If Enabled Then RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs())
        End Sub
    End Class

    Public Class NavBarItemLink
        Public ReadOnly Property Item As NavBarItem

        Public Sub New(item As NavBarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class NavBarItemLinkCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarItemLink)

        Friend Event Changed As EventHandler

        Public Overloads Function Add(item As NavBarItem) As NavBarItemLink
            Dim link As New NavBarItemLink(item)
            Add(link)
            Return link
        End Function

        Public Sub AddRange(links As NavBarItemLink())
            For Each link As NavBarItemLink In links
                Add(link)
            Next
        End Sub

        Public Overloads Function Insert(index As Integer, item As NavBarItem) As NavBarItemLink
            Dim link As New NavBarItemLink(item)
            Insert(index, link)
            Return link
        End Function

        Public Overloads Sub Remove(item As NavBarItem)
            For i As Integer = Count - 1 To 0 Step -1
                If Me(i).Item Is item Then RemoveAt(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, link As NavBarItemLink)
            MyBase.InsertItem(index, link)
            AddHandler link.Item.Changed, AddressOf OnChanged
            OnChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            RemoveHandler Me(index).Item.Changed, AddressOf OnChanged
            MyBase.RemoveItem(index)
            OnChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub OnChanged(sender As Object, e As EventArgs)
            RaiseEvent Changed(Me, e)
        End Sub
    End Class

    Public Class NavBarGroup
        Inherits Component

        Public Property Caption As String = ""
        ''' <summary>
        ''' Expanded, GroupStyle and NavigationPaneVisible are only stored. The control below draws
        ''' the active group's visible links as one plain list with no group captions, unlike
        ''' DevExpress, where these properties change how a group is shown.
        ''' </summary>
        Public Property Expanded As Boolean
        Public Property GroupStyle As NavBarGroupStyle
        Public Property Name As String = ""
        Public Property NavigationPaneVisible As Boolean = True
        Public ReadOnly Property ItemLinks As New NavBarItemLinkCollection
    End Class

    Public Class NavPaneOptions
        Public Property ExpandedWidth As Integer
        Public Property ShowExpandButton As Boolean = True
        Public Property ShowOverflowPanel As Boolean = True
        Public Property ShowSplitter As Boolean = True
    End Class

    Public Class NavBarControl
        Inherits Control
        Implements ISupportInitialize

        Private Const MaxRowHeight As Integer = 40
        Private _activeGroup As NavBarGroup

        ''' <summary>
        ''' These are plain lists here, unlike DevExpress, whose Groups and Items are a
        ''' NavBarGroupCollection and a NavBarItemCollection with their own Add overloads.
        ''' </summary>
        Public ReadOnly Property Groups As New List(Of NavBarGroup)
        Public ReadOnly Property Items As New List(Of NavBarItem)
        Public Property SmallImages As Object
        Public Property ContentButtonHint As String
        Public Property DragDropFlags As NavBarDragDrop
        ''' <summary>
        ''' HideGroupCaptions, DragDropFlags, OptionsNavPane and View are stored but never read, so
        ''' they change neither drawing nor dragging, unlike DevExpress.
        ''' </summary>
        Public Property HideGroupCaptions As Boolean
        Public ReadOnly Property OptionsNavPane As New NavPaneOptions
        Public Property View As ViewInfo.BaseViewInfoRegistrator

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Property ActiveGroup As NavBarGroup
            Get
                If _activeGroup Is Nothing AndAlso Groups.Count > 0 Then Return Groups(0)
                Return _activeGroup
            End Get
            Set(value As NavBarGroup)
                If _activeGroup IsNot Nothing Then RemoveHandler _activeGroup.ItemLinks.Changed, AddressOf LinksChanged
                _activeGroup = value
                If value IsNot Nothing Then AddHandler value.ItemLinks.Changed, AddressOf LinksChanged
                Invalidate()
            End Set
        End Property

        Private Sub LinksChanged(sender As Object, e As EventArgs)
            Invalidate()
        End Sub

        ''' <summary>The visible links of the active group, top to bottom.</summary>
        Private Function VisibleLinks() As List(Of NavBarItemLink)
            Dim links As New List(Of NavBarItemLink)
            If ActiveGroup Is Nothing Then Return links
            For Each link As NavBarItemLink In ActiveGroup.ItemLinks
                If link.Item.Visible Then links.Add(link)
            Next
            Return links
        End Function

        ''' <summary>The height of a link's row: at most 40 pixels, less where the links would not all fit.</summary>
        Private Function RowHeight(links As Integer) As Integer
            Return Math.Max(1, Math.Min(MaxRowHeight, Height \ Math.Max(1, links)))
        End Function

        ''' <summary>The link drawn at a point of the control, or Nothing.</summary>
        Friend Function LinkAt(pt As Point) As NavBarItemLink
            Dim links As List(Of NavBarItemLink) = VisibleLinks()
            Dim row As Integer = pt.Y \ RowHeight(links.Count)
            If pt.Y < 0 OrElse row >= links.Count Then Return Nothing
            Return links(row)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim images As ImageCollection = TryCast(SmallImages, ImageCollection)
            Dim y As Integer = 0
            Dim links As List(Of NavBarItemLink) = VisibleLinks()
            Dim linkHeight As Integer = RowHeight(links.Count)
            For Each link As NavBarItemLink In links
                Dim item As NavBarItem = link.Item
                Dim image As Image = Nothing
                If images IsNot Nothing Then image = images.GetImage(item.SmallImageIndex)
                If image IsNot Nothing Then e.Graphics.DrawImage(image, 4, y + (linkHeight - 16) \ 2, 16, 16)
                Dim color As Color = If(item.Enabled, ForeColor, SystemColors.GrayText)
                TextRenderer.DrawText(e.Graphics, item.Caption, Font, New Rectangle(24, y, Width - 26, linkHeight), color, TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
                y += linkHeight
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim link As NavBarItemLink = LinkAt(e.Location)
            If link IsNot Nothing Then link.Item.PerformClick()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraNavBar.ViewInfo

    Public Class BaseViewInfoRegistrator
    End Class

    Public Class NavigationPaneViewInfoRegistrator
        Inherits BaseViewInfoRegistrator
    End Class

End Namespace
