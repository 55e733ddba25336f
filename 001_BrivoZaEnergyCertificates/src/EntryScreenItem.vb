''' <summary>
''' Keeps an ordered list of entry screens, each pairing a Windows Forms control with a DevExpress
''' nav bar item and an enabled flag, and answers navigation questions from that order. List
''' position is the screen order: the two next-screen methods find the current item with IndexOf and
''' scan forward from it, GetScreenByNavBar maps a nav bar item back to its screen, and LastScreen
''' returns the final entry.
''' </summary>
Public Class EntryScreenCollection
    Inherits Generic.List(Of EntryScreenItem)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function GetNextScreen(ByVal currentScreen As EntryScreenItem) As EntryScreenItem
        ' An item not in the list gives Nothing. Lookup is by reference because EntryScreenItem
        ' does not override Equals, and a duplicate resolves to its first index.
        If Not Me.Contains(currentScreen) Then Return Nothing
        Dim currentIndex As Integer = Me.IndexOf(currentScreen)
        currentIndex += 1
        ' With 3 items and the current one at index 2, the index becomes 3, so Nothing also means
        ' there is no later screen.
        If currentIndex >= Me.Count Then
            Return Nothing
        Else
            Return Me(currentIndex)
        End If
    End Function

    Public Function GetNextEnabledScreen(ByVal currentScreen As EntryScreenItem) As EntryScreenItem
        If Not Me.Contains(currentScreen) Then Return Nothing
        Dim currentIndex As Integer = Me.IndexOf(currentScreen)
        currentIndex += 1
        ' Disabled screens are skipped. For [A, B disabled, C] with current A, the scan starts at
        ' 1, passes B and returns C.
        For i As Integer = currentIndex To Me.Count - 1
            If Me(i).Enabled Then Return Me(i)
        Next
        Return Nothing
    End Function

    Public Function GetScreenByNavBar(ByVal navBar As DevExpress.XtraNavBar.NavBarItem) As EntryScreenItem
        Dim matchingScreen As EntryScreenItem = Nothing
        For Each screen As EntryScreenItem In Me
            ' Is compares references, so only that exact nav bar object matches, and the first
            ' match wins.
            If screen.NavBar Is navBar Then
                matchingScreen = screen
                Exit For
            End If
        Next
        Return matchingScreen
    End Function

    Public ReadOnly Property LastScreen() As EntryScreenItem
        Get
            ' Returns Nothing for an empty list instead of reading index -1.
            If Me.Count = 0 Then
                Return Nothing
            Else
                Return Me.Item(Me.Count - 1)
            End If
        End Get
    End Property

End Class

Public Class EntryScreenItem

#Region "Fields"

    Private _entryScreen As Windows.Forms.Control
    Private _navBar As DevExpress.XtraNavBar.NavBarItem
    Private _enabled As Boolean

#End Region

#Region "Properties"

    Public Property EntryScreen() As Windows.Forms.Control
        Get
            Return _entryScreen
        End Get
        Set(ByVal value As Windows.Forms.Control)
            _entryScreen = value
        End Set
    End Property

    Public Property NavBar() As DevExpress.XtraNavBar.NavBarItem
        Get
            Return _navBar
        End Get
        Set(ByVal value As DevExpress.XtraNavBar.NavBarItem)
            _navBar = value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            _enabled = value
        End Set
    End Property

#End Region

#Region "Constructor"

    Public Sub New(ByVal screen As Windows.Forms.Control, ByVal navBar As DevExpress.XtraNavBar.NavBarItem)
        _entryScreen = screen
        _navBar = navBar
        ' New items start enabled, so GetNextEnabledScreen includes them until Enabled is set to
        ' False.
        _enabled = True
    End Sub

#End Region

End Class
