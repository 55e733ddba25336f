''' <summary>
''' Lets the user export a chosen site group into a new .mdb offline database, or import an existing
''' offline database file. The form's load handler fills the group combo box from the default OleDb
''' database, and the create handler later reads the selected group from it. Both handlers hand the
''' actual export or import to a modal OfflineProgressForm, setting its Database and Operation (and
''' Group for export) before showing it. Each handler then reports the outcome in a message box.
''' </summary>
Public Class CreateOfflineDatabase

#Region " Constants "

    ''' <summary>
    ''' Both the save and open dialogs use this filter, written as description|pattern, so only .mdb
    ''' files are listed.
    ''' </summary>
    Private Const FILE_FILTER As String = "Database File (*.mdb)|*.mdb"

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Event Handlers "

    Private Sub btnCreate_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnCreate.Click

        Dim saveAs As New SaveFileDialog
        saveAs.Filter = FILE_FILTER

        If saveAs.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim selectedGroup As BusinessObjects.EnergyManager.SiteGroup = _
                            DirectCast(cmbGroups.SelectedItem, BusinessObjects.EnergyManager.SiteGroup)

            ' The new database file is created at the chosen path before the progress form runs
            ' the export into it.
            Dim database As OfflineDatabase = OfflineDatabase.CreateNew(saveAs.FileName)
            Dim progressForm As New OfflineProgressForm
            progressForm.Database = database
            progressForm.Group = selectedGroup
            progressForm.Operation = OfflineProgressForm.OperationType.Export
            Dim result As DialogResult = progressForm.ShowDialog()
            ' Only an OK result from the progress form counts as success; any other result,
            ' including a cancelled dialog, shows the error message.
            If result = Windows.Forms.DialogResult.OK Then
                MessageBox.Show("Offline database successfully created.", _
                                "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("An error occurred while creating an offline database. Please contact BrivoZa support.", _
                                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If


    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnImport.Click

        Dim openFrom As New OpenFileDialog
        openFrom.Filter = FILE_FILTER

        If openFrom.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim selectedDatabase As New OfflineDatabase(openFrom.FileName)

            ' If the chosen file fails this check, the handler ends without showing any message.
            If selectedDatabase.CheckIsOfflineDatabase Then

                Dim progressForm As New OfflineProgressForm()
                progressForm.Database = selectedDatabase
                progressForm.Operation = OfflineProgressForm.OperationType.Import
                ' The dialog result is ignored here; success or failure is read from the form's
                ' Results object instead.
                progressForm.ShowDialog()
                Dim results As OfflineDatabaseImportResults = progressForm.Results

                If results.IsSuccess Then
                    ShowSuccessDialog(results)
                Else
                    ShowFailureDialog(results)
                End If

            End If

        End If

    End Sub

    Private Sub ShowSuccessDialog(ByVal results As OfflineDatabaseImportResults)

        ' Placeholders {0} to {3} take buildings, certificates, advisory reports and assessors, in
        ' the order the arguments are passed.
        Dim message As String = _
            String.Format("Offline database imported successfully:" & _
                          vbCrLf & vbCrLf & "{0} buildings imported" _
                          & vbCrLf & "{1} certificates imported" _
                          & vbCrLf & "{2} advisory reports imported" _
                          & vbCrLf & "{3} assessors imported", results.BuildingsImported, results.CerificatesImported, results.AdvisoryReportsImported, results.AssessorsImported)

        MessageBox.Show(message, "Successful import", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub ShowFailureDialog(ByVal results As OfflineDatabaseImportResults)
        Dim message As String = String.Format("Offline database import failed:" & vbCrLf & vbCrLf & "{0}", results.ErrorMessage)
        MessageBox.Show(message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub CreateOfflineDatabase_Load(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles MyBase.Load

        'get the list of groups from the energy manager database
        Dim edb As DataAccess.IDatabase = Database.DefaultDatabase.GetOleDbDatabase
        ' Id and Name are bound to each SiteGroup, so SelectedItem returns the SiteGroup object
        ' that btnCreate_Click casts back.
        cmbGroups.ValueMember = "Id"
        cmbGroups.DisplayMember = "Name"
        cmbGroups.DataSource = edb.SiteGroups.LoadSiteGroups()
        ' Selects the first loaded group, so Create has a group even if the user never touches the
        ' combo box.
        cmbGroups.SelectedIndex = 0    'default to the first group


    End Sub

#End Region

End Class
