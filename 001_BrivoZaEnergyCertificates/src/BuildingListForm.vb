' Lists the buildings of the site chosen by an attached site selector, and lets the user add,
' rename and delete them through input boxes and confirmation dialogs. Setting SiteSelector, or a
' site change reported by the selector, rebuilds the list through ResetList, which fills the
' ucBuildings control from the default OleDb database. The _isResetting flag hides the control's
' own selection notices during a refill, so SelectedBuildingChanged is raised once per reset.
' Window size and position are saved on close and restored on load through My.Settings.
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager

Public Class BuildingListForm

#Region " Events "

    ''' <summary>
    ''' Raised once after each list reset and on each selection change the user makes outside a
    ''' reset; handlers read SelectedBuilding for the new value.
    ''' </summary>
    Public Event SelectedBuildingChanged As EventHandler

#End Region

#Region " Properties "

    Public Property SiteSelector() As ISiteSelector
        Get
            Return _siteSelector
        End Get
        Set(ByVal value As ISiteSelector)
            _siteSelector = value
            ' Any assignment, including Nothing, rebuilds the list at once, so the caption and
            ' contents always follow the current selector.
            ResetList()
        End Set
    End Property
    ''' <summary>
    ''' WithEvents ties the SelectedSiteChanged handler to whichever selector is assigned; a
    ''' replaced selector no longer triggers a reset.
    ''' </summary>
    Private WithEvents _siteSelector As ISiteSelector

    ''' <summary>
    ''' True only while ResetList is clearing and refilling the control.
    ''' </summary>
    Private _isResetting As Boolean

#End Region

#Region " Private Membership (ResetList) "

    ''' <summary>
    ''' With a site, the caption shows its name and the control is refilled with that site's
    ''' buildings; either way listeners are told once at the end.
    ''' </summary>
    Private Sub ResetList()
        _isResetting = True

        Dim dbView As IDatabase = Database.DefaultDatabase.GetOleDbDatabase

        ucBuildings.ClearList()

        ' With no site, the list is only cleared and SelectedBuildingChanged is raised once.
        If _siteSelector Is Nothing OrElse _siteSelector.SelectedSite Is Nothing Then
            Me.Text = "Buildings"
            _isResetting = False
            Call OnBuildingsChange()
        Else
            Me.Text = String.Format("Buildings: {0}", _siteSelector.SelectedSite.Name)
            ' Finally clears the flag even if the fill throws, so later user selections are not
            ' ignored; in that case the event below is skipped.
            Try
                ucBuildings.ResetList(dbView, _siteSelector.SelectedSite.Id)
            Finally
                _isResetting = False
            End Try
            Call OnBuildingsChange()
        End If
        ' Mono repaints the caption of an MDI child without a control box only when its border is set.
        Me.FormBorderStyle = Me.FormBorderStyle
    End Sub

#End Region

#Region " Event Handler for SiteChanged "

    Private Sub _siteSelector_SelectedSiteChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _siteSelector.SelectedSiteChanged
        ResetList()
    End Sub

#End Region

#Region " Event Handler for BuildingChanged "

    Private Sub ucBuildings_SelectedBuildingChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ucBuildings.SelectedBuildingChanged
        ' Selection changes caused by a refill are dropped here because ResetList raises the event
        ' itself once the refill is done.
        If _isResetting Then Return

        OnBuildingsChange()
    End Sub

    Public ReadOnly Property SelectedBuilding() As Building
        Get
            Return ucBuildings.SelectedBuilding
        End Get
    End Property

#End Region

#Region " Property Added for the Migration "

    Public ReadOnly Property SelectedSite() As Site
        Get
            ' Without a selector this returns Nothing instead of failing.
            If _siteSelector Is Nothing Then Return Nothing

            Return _siteSelector.SelectedSite
        End Get
    End Property

#End Region

#Region " Building Methods "

#Region " New "

    Private Sub tsbtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNew.Click
        NewBuilding()
    End Sub

    Public Sub NewBuilding()
        ' A new building needs a site id, so nothing is added until a site is selected.
        If _siteSelector Is Nothing OrElse _siteSelector.SelectedSite Is Nothing Then Return

        Dim sName As String = InputBox("Please enter a name for the new building:", "New Building", "Main Building")

        ' Cancelling the input box gives an empty string, which stops the add before any row is
        ' created.
        If String.IsNullOrEmpty(sName) Then Return

        ' The control creates the row first; site id and name are set before the building is
        ' stored through Buildings.Add.
        Dim bNew As Building = ucBuildings.AddNewBuilding()
        bNew.SiteId = _siteSelector.SelectedSite.Id
        bNew.Name = sName

        Dim dbTarget As IDatabase = Database.DefaultDatabase.GetOleDbDatabase()
        dbTarget.Buildings.Add(bNew)
    End Sub

#End Region

#Region " Edit "

    Private Sub tsbtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnOpen.Click
        EditBuilding()
    End Sub

    Public Sub EditBuilding()
        If SelectedBuilding Is Nothing Then Return

        'InPTR: Building locking
        Dim dbTarget As IDatabase = Database.DefaultDatabase.GetOleDbDatabase
        ' A locked record cannot be renamed, so the user is told and nothing changes.
        If dbTarget.Buildings.IsLockedRecord(SelectedBuilding.Id) Then
            MessageBox.Show("This building cannot be edited in an Offline Database.", "Cannot Edit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim sCurName As String = SelectedBuilding.Name

        Dim sNewName As String = InputBox("Please enter a new name for this building:", "Rename Building", sCurName)

        ' A cancelled, empty or unchanged name skips the database update.
        If String.IsNullOrEmpty(sNewName) OrElse sCurName = sNewName Then Return

        Dim bEdit As Building = SelectedBuilding
        bEdit.Name = sNewName
        dbTarget.Buildings.Update(bEdit)
    End Sub

#End Region

#Region " Delete "

    Private Sub tsbtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDelete.Click
        DeleteBuilding()
    End Sub

    Public Sub DeleteBuilding()
        If SelectedBuilding Is Nothing Then Return

        'InPTR: Building locking
        Dim dbTarget As IDatabase = Database.DefaultDatabase.GetOleDbDatabase
        If dbTarget.Buildings.IsLockedRecord(SelectedBuilding.Id) Then
            MessageBox.Show("This building cannot be deleted in an Offline Database.", "Cannot Delete", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim sMsg As String = "Are you sure you wish to delete the selected building?" & vbCrLf & _
            "All certificates and reports associated with this building will also be deleted."

        If MessageBox.Show(sMsg, "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then Return

        Dim bDelete As Building = SelectedBuilding
        ' The row is removed from the database before it leaves the list, so if Delete throws the
        ' building stays visible.
        dbTarget.Buildings.Delete(bDelete.Id)
        ucBuildings.RemoveBuilding(bDelete)
    End Sub

#End Region

#End Region

#Region " Closing "

    Private Sub BuildingListForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' These values are the ones BuildingListForm_Load applies when the form next opens.
        My.Settings.BuildingWindowClientSize = Me.ClientSize
        My.Settings.BuildingWindowLocation = Me.Location
        My.Settings.Save()
    End Sub

#End Region

#Region " Opening "

    Private Sub BuildingListForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ClientSize = My.Settings.BuildingWindowClientSize
        Me.Location = My.Settings.BuildingWindowLocation

    End Sub

#End Region

#Region " Raise Events "

    ''' <summary>
    ''' The only place SelectedBuildingChanged is raised; the sender is always this form.
    ''' </summary>
    Private Sub OnBuildingsChange()
        RaiseEvent SelectedBuildingChanged(Me, EventArgs.Empty)
    End Sub

#End Region

End Class
