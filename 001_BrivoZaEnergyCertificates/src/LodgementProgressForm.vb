''' <summary>
''' Dialog that lodges an XML file on a background worker and reports the outcome to the user. The
''' caller must set Service and FileXml before showing the form, because the Shown handler starts
''' the worker at once. DoWork calls LodgeFile on the worker thread and stores the returned
''' LodgementResult in _result. The completion handler reads that result back on the UI thread. An
''' exception thrown by LodgeFile arrives as e.Error and takes priority over the result. Otherwise
''' Success picks between the fixed success text and the result's ErrorMessage. The form closes
''' itself in every case.
''' </summary>
Public Class LodgementProgressForm

    Public Sub New()
        InitializeComponent()
        ' Set again now that the caption has its text, as in SelectConsumptions.
        Me.ClientSize = Me.ClientSize
    End Sub

#Region " Properties "

    Private _service As IAccreditationSchemeService
    Public Property Service As IAccreditationSchemeService
        Get
            Return _service
        End Get
        Set(value As IAccreditationSchemeService)
            _service = value
        End Set
    End Property

    Private _fileXml As System.Xml.XmlDocument
    Public Property FileXml As System.Xml.XmlDocument
        Get
            Return _fileXml
        End Get
        Set(value As System.Xml.XmlDocument)
            _fileXml = value
        End Set
    End Property

    ' Result
    Private _result As LodgementResult

#End Region

#Region " Form Loading "

    Private Sub LodgementProgressForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        bgwLodge.RunWorkerAsync()
    End Sub

#End Region

#Region " Lodgement Work "

    Private Sub bgwLodge_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwLodge.DoWork
        _result = _service.LodgeFile(_fileXml)
    End Sub

    Private Sub bgwLodge_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLodge.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, "Lodgement Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf _result.Success Then
            MessageBox.Show("File successfully lodged.", "Lodgement Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(_result.ErrorMessage, "Lodgement Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Me.Close()
    End Sub

#End Region

End Class
