Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports System.Drawing
Imports System.Drawing.Printing

Namespace BusinessObjects
	Public MustInherit Class OutputDocument

		' PDFsharp finds no fonts of its own here, so every font (Arial, MigraDoc's Courier New) is served by the package's resolver, set once before any document is made.
		Shared Sub New()
			PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()
		End Sub

	    #Region " Public Methods "

		Public MustOverride Function CreatePrintDocument() As PrintDocument
		Public MustOverride Sub SavePdf(path As String, isDraft As Boolean)

		#End Region


		#Region " Protected Methods "

		Protected Shared Sub ApplyWaterMarkToPage(page As PdfPage)
			Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
			Dim font As XFont = New XFont("Arial", 90, XFontStyleEx.Bold)

			gfx.TranslateTransform(gfx.PageSize.Width / 2, gfx.PageSize.Height / 2)
			gfx.RotateTransform(-45)
			gfx.TranslateTransform(-gfx.PageSize.Width / 2, -gfx.PageSize.Height / 2)

			Dim brush As XBrush = New XSolidBrush(XColor.FromArgb(75, 255, 0, 0))
			Dim format As XStringFormat = New XStringFormat()
			format.Alignment = XStringAlignment.Center
			format.LineAlignment = XLineAlignment.Center

			gfx.DrawString("DRAFT COPY", font, brush, gfx.PageSize.Width / 2, gfx.PageSize.Height / 2, format)
			gfx.Dispose()
		End Sub

		#End Region

	End Class
End Namespace
