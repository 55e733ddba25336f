' Lets the user choose a data source, either a live Energy Manager installation folder or an
' offline Access .mdb file, and checks it before saving the choice to My.Settings. On Load, the
' radio buttons and both paths are filled from the settings, and SetDisplayState enables only the
' controls for the selected source. On OK, CheckLiveDatabase or CheckOfflineDatabase validates the
' chosen path, and both of them pass through PerformDatabaseChecks, which can add missing tables
' to the database. The settings are saved and DialogResult is set only when the check passes, so a
' failure leaves the dialog open for correction.
Imports System.IO
Imports BrivoZa.EnergyCertificates.DataAccess

Public Class LocateEnergyManager

    Public Sub New()
        InitializeComponent()
        ' Set again now that the caption has its text, as in SelectConsumptions.
        Me.ClientSize = Me.ClientSize
    End Sub

#Region " Event Handlers "

    Private Sub btnBrowseLive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseLive.Click

        'Show the folder browser
        Dim fbd As FolderBrowserDialog = New FolderBrowserDialog
        fbd.Description = "Please specify the location of your Energy Manager installation:"
        fbd.ShowNewFolderButton = False
        ' The browser starts from the current text, and the text box changes only on OK, so
        ' cancelling keeps the old path.
        fbd.SelectedPath = txtLivePath.Text
        If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtLivePath.Text = fbd.SelectedPath
        End If
    End Sub

    Private Sub btnBrowseOffline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseOffline.Click

        'Show the file browser
        Dim ofd As OpenFileDialog = New OpenFileDialog
        ofd.Title = "Select offline database"
        ofd.Filter = "Database files (*.mdb)|*.mdb"
        ' As with the live folder, the current path is the starting point and Cancel leaves the
        ' text unchanged.
        ofd.FileName = txtOfflinePath.Text
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtOfflinePath.Text = ofd.FileName
        End If
    End Sub

    Private Function CheckLiveDatabase() As Boolean

        Dim liveDatabasePath As String = txtLivePath.Text

        'Check that there is an Energy Manager installation here
        If Not CheckValidEMInstallation(liveDatabasePath) Then
            MessageBox.Show("No valid installation of Energy Manager was found at the specified location", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Check the structure and contents of the database
        Dim db As Database = New Database(liveDatabasePath)
        ' The Database is built from the folder path with no type given. PerformDatabaseChecks
        ' shows its own error message, so this method shows no second one.
        Return PerformDatabaseChecks(db)

    End Function

    ''' <summary>
    ''' Needs the folder plus both EM.ini and EM.exe inside it. An empty or missing path already
    ''' fails at Directory.Exists.
    ''' </summary>
    Private Shared Function CheckValidEMInstallation(ByVal filePath As String) As Boolean

        If Not Directory.Exists(filePath) Then Return False
        If Not File.Exists(Path.Combine(filePath, "EM.ini")) Then Return False
        If Not File.Exists(Path.Combine(filePath, "EM.exe")) Then Return False

        Return True

    End Function

    Private Function CheckOfflineDatabase() As Boolean

        ' A missing file returns False without any message, which leaves the dialog open and
        ' unchanged.
        Dim offlineDatabasePath As String = txtOfflinePath.Text

        'Check that there is a file here
        If Not File.Exists(offlineDatabasePath) Then Return False

        'Check the structure and contents of the database
        Dim db As Database = New Database(offlineDatabasePath, BrivoZa.EnergyCertificates.DataAccess.DatabaseType.Access)
        ' PerformDatabaseChecks runs before CheckIsOfflineDatabase and reports its own errors, so
        ' a failure here returns False without another message.
        If Not PerformDatabaseChecks(db) Then Return False

        'Also check that this is actually an offline database
        If Not db.CheckIsOfflineDatabase Then
            MessageBox.Show("The specified file does not appear to be a valid offline database.", "Invalid Database", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' Only the selected source is validated and saved. The setting for the other path keeps
        ' its stored value.
        If rbUseLiveDatabase.Checked Then

            If CheckLiveDatabase() Then
                'All done - save the settings
                My.Settings.UseOfflineDatabase = False
                My.Settings.EnergyManagerInstallation = txtLivePath.Text
                ' Saving persists the choice, so the next Load restores this source and path.
                My.Settings.Save()
                ' Setting DialogResult closes a form shown with ShowDialog. The caller sees OK
                ' only after a passing check.
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            If CheckOfflineDatabase() Then
                'All done - save the settings
                My.Settings.UseOfflineDatabase = True
                My.Settings.OfflineDatabasePath = txtOfflinePath.Text
                My.Settings.Save()
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first failing step and shows db.ErrorMessage. When tables are missing it calls
    ''' AddRequiredTables, so a check that passes may already have changed the database.
    ''' </summary>
    Private Shared Function PerformDatabaseChecks(ByVal db As Database) As Boolean

        'Make sure the database is there
        If Not db.CheckDatabaseExists Then
            Dim msg As String = "Unable to access database at specified location:" + ControlChars.CrLf + db.ErrorMessage
            MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Add any required tables (if needed)
        If Not db.CheckDatabaseContainsRequiredTables Then
            If Not db.AddRequiredTables Then
                Dim msg As String = "An error occured while updating the database:" + ControlChars.CrLf + db.ErrorMessage
                MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub LocateEnergyManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Default to offline database where necessary
        If My.Settings.UseOfflineDatabase Then
            rbUseOfflineDatabase.Checked = True
        Else
            rbUseLiveDatabase.Checked = True
        End If

        txtLivePath.Text = My.Settings.EnergyManagerInstallation
        txtOfflinePath.Text = My.Settings.OfflineDatabasePath

        ' Called directly because setting Checked raises no CheckedChanged when rbUseLiveDatabase
        ' already holds that value.
        SetDisplayState()

    End Sub

    ''' <summary>
    ''' The handler is attached to the live button only. It covers a switch either way when checking
    ''' the offline button also unchecks this one.
    ''' </summary>
    Private Sub rbUseLiveDatabase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUseLiveDatabase.CheckedChanged

        SetDisplayState()

    End Sub

    Private Sub SetDisplayState()

        ' Live and offline controls are always set to opposite states, so only one path can be
        ' edited at a time.
        Dim useLive As Boolean = rbUseLiveDatabase.Checked

        txtLivePath.Enabled = useLive
        btnBrowseLive.Enabled = useLive
        lblLiveNote.Enabled = useLive

        txtOfflinePath.Enabled = Not useLive
        btnBrowseOffline.Enabled = Not useLive
        lblOfflineNote.Enabled = Not useLive

    End Sub

#End Region

End Class
