' Stand-in for MigraDoc's GDI+ print document (MigraDoc.Rendering.Printing.MigraDocPrintDocument),
' which the served PDFsharp-MigraDoc 6 package lacks. It renders the prepared document to a PDF,
' turns each page into an image with poppler-utils' pdftoppm and prints one image per page.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Namespace MigraDoc.Rendering.Printing
    Public Class MigraDocPrintDocument
        Inherits PrintDocument

        Private _pages As New List(Of String)
        Private _pageIndex As Integer

        Public Property Renderer As MigraDoc.Rendering.DocumentRenderer

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _pageIndex = 0
            If _pages.Count = 0 Then RenderPages()
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            If _pageIndex < _pages.Count Then
                Using page As Image = Image.FromFile(_pages(_pageIndex))
                    ' Each page prints as a 100 dpi bitmap from pdftoppm, stretched over the page
                    ' bounds. The real MigraDoc print document renders the page with vector
                    ' graphics onto the printer's Graphics.
                    e.Graphics.DrawImage(page, e.PageBounds)
                End Using
            End If
            _pageIndex += 1
            e.HasMorePages = _pageIndex < _pages.Count
        End Sub

        Private Sub RenderPages()
            Dim folder As String = Path.Combine(Path.GetTempPath(), "migradoc-print-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Dim pdfFile As String = Path.Combine(folder, "document.pdf")
            Using pdf As New PdfDocument()
                For pageNumber As Integer = 1 To Renderer.FormattedDocument.PageCount
                    Dim info As PageInfo = Renderer.FormattedDocument.GetPageInfo(pageNumber)
                    Dim page As PdfPage = pdf.AddPage()
                    page.Width = info.Width
                    page.Height = info.Height
                    Using gfx As XGraphics = XGraphics.FromPdfPage(page)
                        Renderer.RenderPage(gfx, pageNumber)
                    End Using
                Next
                pdf.Save(pdfFile)
            End Using
            Using converter As Process = Process.Start(New ProcessStartInfo("pdftoppm", "-png -r 100 """ & pdfFile & """ """ & Path.Combine(folder, "page") & """") With {.UseShellExecute = False})
                converter.WaitForExit()
            End Using
            _pages = Directory.GetFiles(folder, "page*.png").OrderBy(Function(f) f).ToList()
        End Sub
    End Class
End Namespace
