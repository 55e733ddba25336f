''' <summary>
''' Runs the assigned writer's Generate off the UI thread as soon as the form appears, with a wait
''' cursor showing meanwhile, then closes itself with OK on success or No if Generate threw. Writer
''' must be set before the form is shown, because DoWork reads _writer directly.
''' </summary>
Public Class ProgressForm

    Public Sub New()
        InitializeComponent()
        ' Set again now that the caption has its text, as in SelectConsumptions.
        Me.ClientSize = Me.ClientSize
    End Sub

    Private _writer As VerifiedDocumentWriter

    Public Property Writer As VerifiedDocumentWriter
        Get
            Return _writer
        End Get
        Set(value As VerifiedDocumentWriter)
            _writer = value
        End Set
    End Property

    Private Sub ProgressForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.WaitCursor
        ' Generate runs on the worker's thread, so the form stays responsive; an exception it
        ' throws does not propagate here but reaches RunWorkerCompleted as e.Error.
        bgWorker.RunWorkerAsync()
    End Sub

    Private Sub bgWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        _writer.Generate()
    End Sub

    Private Sub bgWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        Me.Cursor = Cursors.Default
        If e.Error Is Nothing Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
        Me.Close()
    End Sub
End Class
