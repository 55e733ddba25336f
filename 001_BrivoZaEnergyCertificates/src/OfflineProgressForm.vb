''' <summary>
''' Runs one offline-database operation on a BackgroundWorker while showing a wait message, then
''' closes itself. The caller sets Database, Operation (Import by default, as the enum's first
''' value) and, for an export, Group before showing the form. Shown starts the worker, and DoWork
''' reads these fields on a background thread to call ImportOfflineData, kept in Results, or
''' TakeDataOffline. RunWorkerCompleted restores the cursor, sets DialogResult to OK when DoWork
''' threw nothing and to No otherwise, and closes the form. Results is assigned only by an import.
''' </summary>
Public Class OfflineProgressForm

    Private _database As OfflineDatabase
    Private _group As BusinessObjects.EnergyManager.SiteGroup
    Private _results As OfflineDatabaseImportResults
    Private _operation As OperationType

    Public Enum OperationType
        [Import]
        [Export]
    End Enum

    Public Sub New()
        InitializeComponent()
        ' Set again now that the caption has its text, as in SelectConsumptions.
        Me.ClientSize = Me.ClientSize
    End Sub

    Public Property Database() As OfflineDatabase
        Get
            Return _database
        End Get
        Set(ByVal value As OfflineDatabase)
            _database = value
        End Set
    End Property

    Public Property Group() As BusinessObjects.EnergyManager.SiteGroup
        Get
            Return _group
        End Get
        Set(ByVal value As BusinessObjects.EnergyManager.SiteGroup)
            _group = value
        End Set
    End Property

    Public ReadOnly Property Results() As OfflineDatabaseImportResults
        Get
            Return _results
        End Get
    End Property

    Public Property Operation() As OperationType
        Get
            Return _operation
        End Get
        Set(ByVal value As OperationType)
            _operation = value
        End Set
    End Property

    Private Sub ProgressForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Cursor = Cursors.WaitCursor

        'Start doing the work!
        bgWorker.RunWorkerAsync()

        If _operation = OperationType.Import Then
            lblText.Text = "Please wait while the offline data is imported."
        Else
            lblText.Text = "Please wait while an offline database is created."
        End If

    End Sub

    Private Sub bgWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        If _operation = OperationType.Import Then
            _results = _database.ImportOfflineData
        Else
            _database.TakeDataOffline(_group)
        End If

    End Sub

    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted

        Cursor = Cursors.Default

        If e.Error Is Nothing Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.No
        End If

        Close()

    End Sub

End Class
