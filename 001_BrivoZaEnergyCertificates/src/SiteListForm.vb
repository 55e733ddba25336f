' Shows the sites of the chosen site group in a grid and exposes the current row through
' ISiteSelector, raising SelectedSiteChanged whenever the binding source's current item moves. On
' load, the group combo box is filled from the default database and set to its first entry, and
' its SelectedIndexChanged handler runs RefreshList to load that group's sites. The new, rename
' and delete actions write through the database's Sites collection, then either reload the list or
' adjust the binding source directly. Window size and location are restored from My.Settings on
' load and saved on close, and the licence type decides which toolbar controls are visible.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.DataAccess

Public Class SiteListForm
    Implements ISiteSelector

#Region "Private Members"

    ''' <summary>
    ''' Loaded once on form load to feed the group combo box and not reloaded afterwards, so groups
    ''' added later appear only after the form is reopened.
    ''' </summary>
    Private _siteGroups As BindingList(Of SiteGroup)

#End Region

    ''' <summary>
    ''' Refresh the list after updating the database
    ''' </summary>
    Public Sub RefreshList()

        ' The database is fetched again on every refresh rather than held by the form, and the
        ' combo's selected group is passed straight to LoadSites.
        Dim currentdatabase = Database.DefaultDatabase.GetOleDbDatabase

        ' Replacing the data source resets the current row, which raises CurrentChanged and so
        ' SelectedSiteChanged. Mono's BindingSource doesn't raise CurrentChanged for an empty list,
        ' so an empty group raises SelectedSiteChanged here too.
        bsSites.DataSource = currentdatabase.Sites.LoadSites(CType(tscmbGroup.SelectedItem, SiteGroup))
        If bsSites.Count = 0 Then RaiseEvent SelectedSiteChanged(Me, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' When the list is empty, BindingSource.Current is Nothing, so this returns Nothing and
    ''' callers must allow for it.
    ''' </summary>
    Public ReadOnly Property SelectedSite() As Site Implements ISiteSelector.SelectedSite
        Get
            Return CType(bsSites.Current, Site)
        End Get
    End Property

    Public ReadOnly Property SelectedGroup() As SiteGroup
        Get
            Return CType(tscmbGroup.SelectedItem, SiteGroup)
        End Get
    End Property

    Public Event SelectedSiteChanged(ByVal sender As Object, ByVal e As EventArgs) Implements ISiteSelector.SelectedSiteChanged


    ' Handles the form closing event
    Private Sub SiteListForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' A minimized window reports an off-screen location and a collapsed size, and saving those
        ' would make the next load restore an unusable window.
        If Me.WindowState <> FormWindowState.Minimized Then
            ' Save the window location in settings
            My.Settings.SiteWindowLocation = Me.Location

            ' Save the window size in settings
            My.Settings.SiteWindowClientSize = Me.ClientSize
        End If

        ' Save the settings
        My.Settings.Save()
    End Sub

    ' Handles the form load event
    Private Sub SiteListForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Get saved settings too
        Me.ClientSize = My.Settings.SiteWindowClientSize
        ' These values are the ones written in SiteListForm_FormClosed, so they round-trip between
        ' sessions.
        Me.Location = My.Settings.SiteWindowLocation

        Dim currentDatabase = Database.DefaultDatabase.GetOleDbDatabase

        _siteGroups = currentDatabase.SiteGroups.LoadSiteGroups

        ' ValueMember and DisplayMember are set before DataSource so the items are shown by Name
        ' as soon as they are bound.
        tscmbGroup.ComboBox.ValueMember = "Id"
        tscmbGroup.ComboBox.DisplayMember = "Name"
        tscmbGroup.ComboBox.DataSource = _siteGroups
        ' Selecting index 0 raises SelectedIndexChanged, which runs RefreshList, so this line is
        ' what first fills the grid; at least one group must be loaded or index 0 does not exist.
        tscmbGroup.SelectedIndex = 0

        ConfigureScreenBasedOnLicense()

    End Sub

    Private Sub bsSites_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsSites.CurrentChanged
        ' Relays the binding source's row change to ISiteSelector listeners, with this form as the
        ' sender.
        RaiseEvent SelectedSiteChanged(Me, EventArgs.Empty)
    End Sub

    'Allow combobox to close after a selection is clicked
    Private Sub tscmbGroup_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscmbGroup.DropDownClosed
        tsMain.Focus()
    End Sub

    Private Sub tscmbGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmbGroup.SelectedIndexChanged
        RefreshList()
    End Sub

    ''' <summary>
    ''' Under an AdmissionsManager licence the group combo is hidden, so the grid stays on the first
    ''' group selected at load.
    ''' </summary>
    Private Sub ConfigureScreenBasedOnLicense()

        ' is this a AdmissionsManger licence (Post Registration licence)
        If Licensing.CurrentLicense.LicenseType = LicenseType.AdmissionsManager Then

            ' Disable Site Explorer only buttons
            tsOpen.Visible = False
            tsbtnDesign.Visible = False
            tsbtnCommunications.Visible = False
            tsbtnGroups.Visible = False
            tsbtnFilter.Visible = False
            tscmbGroup.Visible = False
            colCode.Visible = False

        Else ' Energy Manager Licence
            'Hide the modify site buttons
            tsbtnNew.Visible = False
            tsbtnOpen.Visible = False
            tsbtnDelete.Visible = False

        End If

    End Sub

#Region "New/Edit/Delete Sites"

    ''' <summary>
    ''' Returns without changes for an offline database, or when the InputBox is cancelled or left
    ''' blank, because it returns an empty string in both cases.
    ''' </summary>
    Public Sub NewSite()
        ' Check that this database is not offline, new sites cannot be created in an offline database
        If Database.DefaultDatabase.CheckIsOfflineDatabase Then

            MessageBox.Show("Sites cannot be created in an offline database.", "Offline Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If

        Dim newSiteName = InputBox("Please enter a new site name:", "New Site")
        If Not String.IsNullOrEmpty(newSiteName) Then

            Dim newSite = New Site
            newSite.Name = newSiteName

            'do insert
            Dim currentDatabase = Database.DefaultDatabase.GetOleDbDatabase
            currentDatabase.Sites.Add(newSite)

            ' The whole group is reloaded rather than the new Site being added to bsSites, which
            ' resets the current row and raises SelectedSiteChanged.
            Me.RefreshList()

        End If
    End Sub

    ''' <summary>
    ''' Writes the rename only when the input is non-empty and differs from the old name; for
    ''' example, an unchanged "Depot" or a cleared box makes no database call.
    ''' </summary>
    Public Sub EditSite()
        Dim currentDatabase = Database.DefaultDatabase.GetOleDbDatabase
        If bsSites.Current Is Nothing Then
            Exit Sub
        End If

        Dim originalName As String = DirectCast(bsSites.Current, Site).Name

        Dim newSiteName = InputBox("Please enter a new name for this site:", "Rename Site", originalName)
        If Not String.IsNullOrEmpty(newSiteName) Then
            If originalName <> newSiteName Then
                Dim selectedSite = DirectCast(bsSites.Current, Site)
                ' The Site object held by the binding source is changed in place before the update
                ' is written, and the list is not reloaded.
                selectedSite.Name = newSiteName

                'do update
                currentDatabase.Sites.Update(selectedSite)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes only after two confirmations: No on the first prompt exits, and the second prompt
    ''' must be answered Yes.
    ''' </summary>
    Public Sub DeleteSite()
        Dim currentDatabase = Database.DefaultDatabase.GetOleDbDatabase
        If bsSites.Current Is Nothing Then
            Exit Sub
        End If

        Dim warningMessage = "Are you sure you wish to delete the selected site?" & vbCrLf & _
                   "All buildings, certificates and reports associated with this site will also be deleted."

        If MessageBox.Show(warningMessage, "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dim secondmessage = "Please confirm you wish to delete the site." & vbCrLf & _
                    "All associated data will be permanently deleted."

        If MessageBox.Show(secondmessage, "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
            Dim selectedSite = DirectCast(bsSites.Current, Site)

            'Do Delete
            currentDatabase.Sites.Delete(selectedSite.Id)

            ' Removing the item from bsSites instead of reloading moves Current to another row,
            ' which raises CurrentChanged and therefore SelectedSiteChanged.
            bsSites.Remove(selectedSite)
        End If
    End Sub

    Private Sub tsbtnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnNew.Click
        NewSite()

    End Sub

    Private Sub tsbtnOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnOpen.Click
        EditSite()
    End Sub

    Private Sub tsbtnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnDelete.Click
        DeleteSite()
    End Sub

#End Region

#Region "Form Level Event Handlers"


    ''' <summary>
    ''' Uses non-short-circuit And, so all three conditions are evaluated for every cell; only the
    ''' cell in absolute column 0 of a selected row is tinted, and only while incremental-search
    ''' text is present.
    ''' </summary>
    Private Sub gvMain_RowCellStyle(ByVal sender As Object, ByVal e As RowCellStyleEventArgs) Handles gvMain.RowCellStyle

        'If this is the first column and it is the keysearch column then highlight the row
        If e.Column.AbsoluteIndex = 0 And gvMain.GetIncrementalText <> String.Empty And gvMain.IsRowSelected(e.RowHandle) Then
            e.Appearance.BackColor = System.Drawing.SystemColors.InactiveCaption
        End If
    End Sub

#End Region


End Class
