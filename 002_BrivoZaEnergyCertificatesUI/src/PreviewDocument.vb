' Previews an OutputDocument in a print preview control, with zoom, paging and PDF save buttons.
' Document must be set before the form loads, because Load asks it for a PrintDocument and hooks
' its PrintPage event. Every page the preview renders raises PrintPage and adds to the total, so
' the page label grows as rendering proceeds. _currentPage is one-based while the control's
' StartPage is zero-based.
Imports System.Drawing.Printing
Imports BrivoZa.EnergyCertificates.BusinessObjects

Public Class PreviewDocument

#Region "Fields"
    Private _document As OutputDocument
    ''' <summary>
    ''' Counted up by pDoc_PrintPage, one per rendered page, and reset to zero only in Load.
    ''' </summary>
    Private _totalPages As Integer
    Private _currentPage As Integer
#End Region

#Region "Public Properties"
    Public Property Document() As OutputDocument
        Get
            Return _document
        End Get
        Set(ByVal value As OutputDocument)
            _document = value
        End Set
    End Property
#End Region

#Region "Private Methods"
    Private Sub tsbtnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnZoomIn.Click
        ppDocument.Zoom += 0.5
    End Sub

    Private Sub tsbtnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnZoomOut.Click
        Dim currentZoom As Double
        currentZoom = ppDocument.Zoom
        currentZoom = currentZoom - 0.5
        ' Zoom is held at 0.5 or above, so from 0.8 the result 0.3 becomes 0.5.
        If currentZoom < 0.5 Then
            currentZoom = 0.5
        End If

        ppDocument.Zoom = currentZoom
    End Sub

    Private Sub tsbtnZoomBestFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnZoomBestFit.Click
        ppDocument.AutoZoom = True
    End Sub

    Private Sub tsbtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSave.Click
        Dim save As New SaveFileDialog()
        save.Filter = "Portable Document Format (*.pdf)|*.pdf"
        If save.ShowDialog = Windows.Forms.DialogResult.OK Then
            _document.SavePdf(save.FileName, True)
        End If
    End Sub

#End Region

    Private Sub PreviewCertificate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _totalPages = 0
        _currentPage = 1

        Dim printDoc As PrintDocument = _document.CreatePrintDocument
        AddHandler printDoc.PrintPage, AddressOf pDoc_PrintPage

        ppDocument.Document = printDoc
        ppDocument.AutoZoom = True

        UpdateLabel()
    End Sub

    Private Sub tsbtnNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNextPage.Click
        ' Stops at the last counted page, so with 3 pages the last reachable StartPage is 2.
        If _currentPage <> _totalPages Then
            _currentPage += 1
            ppDocument.StartPage = _currentPage - 1
            UpdateLabel()
        End If
    End Sub

    Private Sub pDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        _totalPages += 1
        UpdateLabel()
    End Sub

    Private Sub UpdateLabel()
        ' StartPage is read directly and shifted to one-based, so the label follows the control
        ' even before _currentPage is synced.
        tslblPageNum.Text = String.Format("Page {0} of {1}", ppDocument.StartPage + 1, _totalPages)
    End Sub

    Private Sub tsbtnPrevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPrevPage.Click
        If _currentPage <> 1 Then
            _currentPage -= 1
            ppDocument.StartPage = _currentPage - 1
            UpdateLabel()
        End If
    End Sub

    Private Sub ppDocument_StartPageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppDocument.StartPageChanged
        ' StartPage 2 gives page 3, so the next button click starts from the page actually shown.
        _currentPage = ppDocument.StartPage + 1
        UpdateLabel()
    End Sub
End Class
