' Before the main form starts, this startup code makes sure the application has a usable database
' folder and CIP file, and shows error messages or pickers until valid ones are set or the user
' cancels. With an offline licence it builds its own per-user folder from a template database and
' adds any required tables; otherwise it checks the configured folder and falls back to a folder
' picker. After those checks it validates the CIP file the same way. Settings are saved after each
' stage. Unhandled exceptions show a message and leave the application running.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.My

Namespace My
	Partial Friend Class MyApplication

#Region "Public Methods"
		Protected Overrides Function OnInitialize(commandLineArgs As ReadOnlyCollection(Of String)) As Boolean
			' An empty installation path makes Settings.Upgrade run before any setting below is
			' read.
			If My.Settings.EnergyManagerInstallation = String.Empty Then My.Settings.Upgrade()

			System.Windows.Forms.Application.EnableVisualStyles()

			Dim success As Boolean
			Dim path As String

			' Ensure our project settings are all installed correctly
			If Licensing.CurrentLicense.LicenseType = BusinessObjects.LicenseType.Offline Then

				' ApplicationData is the roaming per-user folder, so the database lives at that
				' folder\BrivoZa\EM.mdb.
				Dim localAppData As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
				Dim brivoZaFolder As String = System.IO.Path.Combine(localAppData, "BrivoZa")

				If Not System.IO.Directory.Exists(brivoZaFolder) Then
					System.IO.Directory.CreateDirectory(brivoZaFolder)
				End If

				Dim databasePath As String = System.IO.Path.Combine(brivoZaFolder, "EM.mdb")
				Dim templateDatabase As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "BlankDatabase.mdb")
				' The blank template is copied only when no database exists yet, so existing data
				' is kept.
				If Not System.IO.File.Exists(databasePath) Then
					System.IO.File.Copy(templateDatabase, databasePath)
				End If

				My.Settings.EnergyManagerInstallation = brivoZaFolder
				My.Settings.UseOfflineDatabase = False
				My.Settings.Save()

				Dim db As New Database(brivoZaFolder)
				' End stops the process at once, so an offline install with an unopenable database
				' never reaches the main form.
				If Not db.CheckDatabaseExists Then
					MessageBox.Show("The BrivoZa ORT database could not be opened." & vbCrLf & vbCrLf & db.ErrorMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
					End
				Else
					If Not db.CheckDatabaseContainsRequiredTables Then
						If Not db.AddRequiredTables Then
							MessageBox.Show("An error occurred while updating the BrivoZa ORT database" & vbCrLf & vbCrLf & db.ErrorMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
							End
						End If
					End If
				End If

				Database.ReloadDefaultDatabase()

			Else
				path = My.Settings.EnergyManagerInstallation
				' From here success means a new folder must be chosen: an empty path, an
				' unopenable database or a failed table update all set it to True.
				success = False

				If String.IsNullOrEmpty(path) Then
					success = True
				Else
					Dim db As New Database(path)
					If Not db.CheckDatabaseExists Then
						MessageBox.Show("The configured database could not be opened. Please select a new Energy Manager location." & vbCrLf & vbCrLf & db.ErrorMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
						success = True
					Else
						If Not db.CheckDatabaseContainsRequiredTables Then
							If Not db.AddRequiredTables Then
								MessageBox.Show("The configured database could not be updated. Please select a new Energy Manager location." & vbCrLf & vbCrLf & db.ErrorMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
								success = True
							End If
						End If
					End If
				End If

				If success Then
					Dim cancelled As Boolean = False
					' The picker repeats until it reports a valid folder; cancelling ends the
					' process.
					While Not EnergyCertificateManagerForm.SelectEnergyManagerFolder(cancelled)
						If cancelled Then End
					End While

					' The default database is reloaded so later code uses the newly chosen folder.
					Database.ReloadDefaultDatabase()
				End If

				My.Settings.Save()
			End If

			path = My.Settings.CIPDatabase
			success = False

			' The same pattern applies to the CIP file: an empty path or a failed check forces the
			' file picker loop.
			If String.IsNullOrEmpty(path) Then
				success = True
			Else
				If Not CentralInformationPointXmlDAO.CheckDatabase(path) Then
					success = True
				End If
			End If

			If success Then
				Dim cancelled As Boolean = False
				While Not EnergyCertificateManagerForm.SelectCIPFile(cancelled)
					If cancelled Then End
				End While
			End If

			My.Settings.Save()

			Dim path1 As String = System.IO.Path.Combine(My.Settings.EnergyManagerInstallation, "EMORCalcSetup.dat")
			Dim setup As License = License.LoadFromFile(path1)
			'set min spash screen display time to 3 seconds before splash screen closes automatically 
			Me.MinimumSplashScreenDisplayTime = 3000

			Return MyBase.OnInitialize(commandLineArgs)
		End Function
		Protected Overrides Sub OnRun()
			MyBase.OnRun()
		End Sub
#End Region

		Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
			MessageBox.Show("An unexpected error occurred." & vbCrLf & vbCrLf & e.Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			' Clearing ExitApplication keeps the application running after the error message.
			e.ExitApplication = False
		End Sub


	End Class
End Namespace
