' Stand-in for DevExpress.XtraPrinting and DevExpress.XtraPrintingLinks (DevExpress WinForms): prints a
' grid's rows, as the grid shows them, under a page header in a print preview whose print button prints
' them to the default printer, and exports them to an Excel .xls file (written with NPOI).
Imports System.Drawing.Printing
Imports System.IO
Imports System.Linq
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraPrinting

    Public Enum BrickAlignment
        None
        Near
        Center
        Far
    End Enum

    Public Enum TextExportMode
        Value
        Text
    End Enum

    ''' <summary>Export options; the export always writes the cells' shown text, numbers as numbers.</summary>
    Public Class XlsExportOptions
        Public Sub New(textExportMode As TextExportMode, showGridLines As Boolean)
        End Sub
    End Class

    Public Class PageHeaderArea
        Public ReadOnly Property Content As New List(Of String)
        Public Property Font As System.Drawing.Font
        Public Property LineAlignment As BrickAlignment
    End Class

    Public Class PageHeaderFooter
        Public ReadOnly Property Header As New PageHeaderArea
    End Class

    Public Class XtraPageSettings
        Public Property Landscape As Boolean
    End Class

    Public Class LinkBase
        Inherits Component

        Public Property PrintingSystem As PrintingSystem

        ''' <summary>The document's cells: the column captions, then one line for each row.</summary>
        Friend Property Rows As New List(Of String())
    End Class

    Public Class PrintingSystem
        Inherits Component

        Public ReadOnly Property Links As New List(Of LinkBase)
        Public ReadOnly Property PageSettings As New XtraPageSettings

        ''' <summary>Writes the cells of the created documents to one sheet, numbers as numbers.</summary>
        Public Sub ExportToXls(filePath As String, options As XlsExportOptions)
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
            Dim sheet As NPOI.SS.UserModel.ISheet = book.CreateSheet("Sheet1")
            Dim rowIndex As Integer = 0
            For Each link As LinkBase In Links
                For Each cells As String() In link.Rows
                    Dim row As NPOI.SS.UserModel.IRow = sheet.CreateRow(rowIndex)
                    For i As Integer = 0 To cells.Length - 1
                        Dim number As Double
                        If rowIndex > 0 AndAlso Double.TryParse(cells(i), number) Then
                            row.CreateCell(i).SetCellValue(number)
                        Else
                            row.CreateCell(i).SetCellValue(cells(i))
                        End If
                    Next
                    rowIndex += 1
                Next
            Next
            Using file As New FileStream(filePath, FileMode.Create)
                book.Write(file)
            End Using
        End Sub
    End Class

    ''' <summary>Prints a link's cells as a table under the link's page header, as many pages as it takes.</summary>
    Friend Class TablePrintDocument
        Inherits PrintDocument

        Private ReadOnly _link As DevExpress.XtraPrintingLinks.PrintableComponentLink
        Private ReadOnly _font As New System.Drawing.Font(FontFamily.GenericSansSerif, 8.25!)
        Private _next As Integer

        Public Sub New(link As DevExpress.XtraPrintingLinks.PrintableComponentLink)
            _link = link
            DefaultPageSettings.Margins = link.Margins
            If link.PrintingSystem IsNot Nothing Then DefaultPageSettings.Landscape = link.PrintingSystem.PageSettings.Landscape
        End Sub

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _next = 1
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim g As Graphics = e.Graphics
            ' libgdiplus places text on a printer's page in points whatever the page unit, so there the
            ' page is laid out in points scaled to the hundredths of an inch the margins are given in.
            If Not PrintController.IsPreview AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
                g.PageUnit = GraphicsUnit.Point
                g.ScaleTransform(0.72!, 0.72!)
            End If
            Dim area As Rectangle = e.MarginBounds
            Dim header As PageHeaderArea = DirectCast(_link.PageHeaderFooter, PageHeaderFooter).Header
            Dim headerText As String = String.Join(vbCrLf, header.Content.Where(Function(t) Not String.IsNullOrEmpty(t)))
            If headerText <> "" Then
                Dim headerFont As System.Drawing.Font = If(header.Font, _font)
                Dim size As SizeF = g.MeasureString(headerText, headerFont, area.Width)
                Using format As New StringFormat() With {.Alignment = StringAlignment.Center}
                    g.DrawString(headerText, headerFont, Brushes.Black, New RectangleF(area.Left, area.Top - size.Height - 5, area.Width, size.Height), format)
                End Using
            End If

            Dim rows As List(Of String()) = _link.Rows
            If rows.Count = 0 Then Return
            Dim widths(rows(0).Length - 1) As Single
            For Each cells As String() In rows
                For i As Integer = 0 To cells.Length - 1
                    widths(i) = Math.Max(widths(i), g.MeasureString(cells(i), _font).Width + 6)
                Next
            Next
            Dim scale As Single = Math.Min(1, area.Width / Math.Max(1, widths.Sum()))
            Dim height As Single = _font.GetHeight(g) + 4
            Dim y As Single = area.Top
            PrintRow(g, rows(0), widths, scale, area.Left, y, height, True)
            y += height
            While _next < rows.Count AndAlso y + height <= area.Bottom
                PrintRow(g, rows(_next), widths, scale, area.Left, y, height, False)
                y += height
                _next += 1
            End While
            e.HasMorePages = _next < rows.Count
        End Sub

        Private Sub PrintRow(g As Graphics, cells As String(), widths As Single(), scale As Single, x As Single, y As Single, height As Single, isHeader As Boolean)
            For i As Integer = 0 To cells.Length - 1
                Dim cell As New RectangleF(x, y, widths(i) * scale, height)
                If isHeader Then g.FillRectangle(Brushes.LightGray, cell)
                g.DrawRectangle(Pens.Gray, cell.X, cell.Y, cell.Width, cell.Height)
                Using format As New StringFormat() With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap, .LineAlignment = StringAlignment.Center}
                    g.DrawString(cells(i), _font, Brushes.Black, RectangleF.Inflate(cell, -2, 0), format)
                End Using
                x += cell.Width
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraPrintingLinks

    Public Class PrintableComponentLink
        Inherits DevExpress.XtraPrinting.LinkBase

        Public Property Component As Object
        Public Property Margins As New Margins(100, 100, 100, 100)
        Public ReadOnly Property PageHeaderFooter As Object = New DevExpress.XtraPrinting.PageHeaderFooter

        ''' <summary>Takes the grid's rows as the grid shows them now.</summary>
        Public Sub CreateDocument()
            Dim grid As GridControl = TryCast(Component, GridControl)
            Dim view As GridView = If(grid Is Nothing, Nothing, TryCast(grid.MainView, GridView))
            Rows = If(view Is Nothing, New List(Of String()), view.GetShownText())
        End Sub

        Public Sub CreateDocument(ps As DevExpress.XtraPrinting.PrintingSystem)
            PrintingSystem = ps
            If Not ps.Links.Contains(Me) Then ps.Links.Add(Me)
            CreateDocument()
        End Sub

        ''' <summary>Its print button prints the document to the default printer.</summary>
        Public Sub ShowPreview()
            Using document As New DevExpress.XtraPrinting.TablePrintDocument(Me), preview As New PrintPreviewDialog()
                preview.Document = document
                ' Mono's preview only writes "do print here" for its print button, the toolbar button tagged 0,
                ' and leaves its own preview controller on the document.
                For Each bar As ToolBar In preview.Controls.OfType(Of ToolBar)()
                    AddHandler bar.ButtonClick, Sub(sender, e)
                                                    If Not Equals(e.Button.Tag, 0) Then Return
                                                    document.PrintController = New StandardPrintController()
                                                    document.Print()
                                                End Sub
                Next
                preview.ShowDialog()
            End Using
        End Sub
    End Class

End Namespace
