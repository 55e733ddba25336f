' A read-only grid form that shows a DataTable, sizes and hides its columns, and exports or
' previews it. Assigning Data feeds the binding source and the grid builds its columns from it.
' Both toolbar buttons share one print link and printing system, created on first use by
' SetUpPrintLink and kept for later runs. Header text set through AddPrintHeader (or the form
' caption) drives the page header and the top margin. Call SetPrintHeader before each document is
' built.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks

Public Class ReportViewer
    Public Enum Orientation
        Portait
        Landscape
    End Enum
    ''' <summary>
    ''' Returns Nothing when the binding source holds anything other than a DataTable.
    ''' </summary>
    Public Property Data() As DataTable
        Get
            Return TryCast(bsData.DataSource, DataTable)
        End Get
        Set(ByVal value As DataTable)
            bsData.DataSource = value
        End Set
    End Property
    Public Sub New()
        Me.InitializeComponent()
        ' Grid options and repository editors are set once, before any data is bound.
        Me.InitialiseGrid()
    End Sub
    ''' <summary>
    ''' Matching is against the lower-cased field name, so callers must pass lower-case names. Names
    ''' that match no column are ignored.
    ''' </summary>
    Public Sub HideColumns(ByVal columnsToHide As String())
        Dim lColumnsToHide As New List(Of String)(columnsToHide)
        Dim column As GridColumn
        For Each column In grd.GridView1.Columns
            If lColumnsToHide.Contains(column.FieldName.ToLower) Then
                column.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each column takes the largest of three widths. For example, a best-fit width of 100 gives
    ''' newWidth 113. A caption "Name" gives 4*5+8 = 28. With no summary the summary width is 0, so
    ''' the column gets 113. A 30-character summary gives 158, which beats both, so the column gets
    ''' 158.
    ''' </summary>
    Public Sub AdjustColumnWidths()
        Const padding As Int16 = 5
        Dim col As GridColumn
        Dim fieldTextWidth, summaryTextWidth, newWidth As Int16
        For Each col In grd.GridView1.Columns
            With col
                newWidth = CType(.GetBestWidth + 8 + padding, Int16)
                fieldTextWidth = CType(GetTextWidth(col.Caption) + 8, Int16)
                If col.SummaryItem.SummaryType = SummaryItemType.None Then
                    summaryTextWidth = 0
                Else
                    summaryTextWidth = CType(GetTextWidth(col.SummaryText) + 8, Int16)
                End If

                If summaryTextWidth > newWidth And summaryTextWidth > fieldTextWidth Then
                    col.Width = summaryTextWidth
                ElseIf fieldTextWidth > newWidth Then
                    col.Width = fieldTextWidth
                Else
                    col.Width = newWidth
                End If
            End With
        Next col
    End Sub
    Private Sub InitialiseGrid()
        Dim grdView As DevExpress.XtraGrid.Views.Grid.GridView = grd.GridView1
        With grdView.AppearancePrint
            .FooterPanel.TextOptions.HAlignment = HorzAlignment.Near
            .Row.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        End With
        With grdView.OptionsBehavior
            .AllowIncrementalSearch = True
            ' Columns are generated from whatever DataTable is bound, which is why HideColumns and
            ' AdjustColumnWidths work on field names after binding.
            .AutoPopulateColumns = True
            .Editable = False
        End With
        With grdView.OptionsFilter
            .AllowColumnMRUFilterList = True
            .AllowFilterEditor = True
            .AllowMRUFilterList = True
        End With
        With grdView.OptionsCustomization
            .AllowColumnMoving = True
            .AllowColumnResizing = True
            .AllowFilter = True
            .AllowGroup = True
            .AllowRowSizing = False
            .AllowSort = True
        End With
        With grdView.OptionsMenu
            .EnableColumnMenu = True
            .EnableFooterMenu = True
            .EnableGroupPanelMenu = True
        End With
        With grdView.OptionsView
            ' Auto width is off so that widths set by AdjustColumnWidths are kept rather than
            ' stretched to fill the grid.
            .ColumnAutoWidth = False
            .RowAutoHeight = True
            .ShowGroupPanel = True
            .ShowFooter = True
            .ShowIndicator = False
        End With
        grd.GridView1.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        grd.GridView1.Appearance.Row.TextOptions.WordWrap = WordWrap.Wrap
        grd.GridView1.OptionsPrint.AutoWidth = False
        grd.GridView1.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        grd.GridView1.AppearancePrint.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        grd.GridView1.AppearancePrint.HeaderPanel.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        grd.GridView1.Appearance.FilterPanel.Font = New Font(FontFamily.GenericSansSerif, 8.25, FontStyle.Regular, GraphicsUnit.Point)
        ' The editors are only registered in the grid's repository under these names. No column is
        ' bound to them here.
        Dim memoEdit As New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        With memoEdit
            .Name = "memoEditor"
            .AutoHeight = True
            .WordWrap = False
        End With
        grd.RepositoryItems.Add(memoEdit)

        Dim checkEdit As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        With checkEdit
            .Name = "checkEditor"
        End With
        grd.RepositoryItems.Add(checkEdit)

        Dim booleanTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        With booleanTextEdit
            .Name = "booleanTextEditor"
            .AutoHeight = True
            .WordWrap = False
        End With
        grd.RepositoryItems.Add(booleanTextEdit)
    End Sub
    ''' <summary>
    ''' Estimates pixel width as 5 per character of the longest CRLF-separated line. For example,
    ''' "Total" followed by CRLF and "Amount due" gives 10*5 = 50.
    ''' </summary>
    Private Function GetTextWidth(ByRef text As String) As Int16
        Dim maxLength As Integer = 0
        Dim parts() As String
        Dim part As String
        parts = Split(text, vbCrLf)
        For Each part In parts
            If part.Length > maxLength Then maxLength = part.Length
        Next part
        Return CType((maxLength * 5), Int16)
    End Function

    Private _headerText As String = ""

    Private Sub tsbtnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnExcel.Click
        Dim fileName As String = ExcelGetReportFileName()
        If fileName = "" Then Exit Sub
        ' The header text is kept in _headerText, but the export passes Nothing below, so the
        ' exported sheet has no page header text.
        If String.IsNullOrEmpty(_headerText) Then _headerText = Text
        SetPrintHeader(Nothing)
        SetUpPrintLink()
        ' Landscape is true only when the stored orientation equals Landscape; otherwise the page
        ' is portrait.
        _printSys.PageSettings.Landscape = _printPaperOrientation = Orientation.Landscape
        _gridPrintLink.CreateDocument()
        _printSys.ExportToXls(fileName, New XlsExportOptions(DevExpress.XtraPrinting.TextExportMode.Value, False))
        ExcelRun(fileName)
    End Sub
    Public Sub ExcelRun(ByVal fileName As String)
        ' If opening the file raises any error, it is reported in a message box instead of
        ' propagating to the click handler.
        On Error Resume Next
        OpenWithSystem(fileName)
        If Err.Number <> 0 Then
            MessageBox.Show("Error loading Excel." & vbCrLf & ErrorToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub
    Public Function ExcelGetReportFileName() As String
        Return ExcelGetReportFileName("xls")
    End Function
    ''' <summary>
    ''' Tries brivozareport1 to brivozareport20 in the temp folder. An existing file is reused
    ''' only if it can be deleted, so a copy still open elsewhere is skipped. If none of the 20 can
    ''' be used, this throws instead of returning an empty name.
    ''' </summary>
    Public Function ExcelGetReportFileName(ByVal extension As String) As String
        Dim fileName As String = ""
        Dim path As String = System.IO.Path.GetTempPath()
        Dim filename_base As String = "brivozareport"
        Dim i As Integer = 1
        Do While i < 21
            Dim tempFileName = IO.Path.Combine(path, filename_base & i & "." & extension)
            If (IO.File.Exists(tempFileName)) Then
                Try
                    ' if we manage to get permission to delete it, we're all ok
                    IO.File.Delete(tempFileName)
                    fileName = tempFileName
                Catch ex As IO.IOException
                    fileName = ""
                Catch ex As UnauthorizedAccessException
                    fileName = ""
                End Try
            Else
                fileName = tempFileName
            End If
            If Not fileName = "" Then Exit Do
            i = i + 1
        Loop
        If fileName = "" Then Throw New ApplicationException("No available output file found")
        Return fileName
    End Function

    Private Sub tsbtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPrint.Click
        SetUpPrintLink()
        ' If no header was supplied through AddPrintHeader, the form caption is used and then kept
        ' for later prints.
        If _headerText = "" Then _headerText = Text
        SetPrintHeader(_headerText)
        _printSys.PageSettings.Landscape = _printPaperOrientation = Orientation.Landscape
        _gridPrintLink.CreateDocument()
        _gridPrintLink.ShowPreview()
    End Sub

    Private _gridPrintLink As PrintableComponentLink
    Private _printSys As PrintingSystem

    ''' <summary>
    ''' Runs only once. Later calls reuse the same link and printing system, so the side margins
    ''' here are fixed after the first call. Only the top margin is recalculated, through
    ''' SetPrintHeader.
    ''' </summary>
    Private Sub SetUpPrintLink()
        If _gridPrintLink IsNot Nothing Then Exit Sub
        _gridPrintLink = New PrintableComponentLink()
        _gridPrintLink.Component = grd
        _printSys = New PrintingSystem()
        _printSys.Links.Add(_gridPrintLink)
        With _gridPrintLink
            With .Margins
                ' _gridPrintLink is already assigned at this point, so SetTopMargin does not exit
                ' early and sets the top margin here.
                SetTopMargin()
                .Left = 60
                .Right = 40
                .Bottom = 40
            End With
            .CreateDocument(_printSys)
        End With
    End Sub
    ''' <summary>
    ''' The top margin is 70 for a single-line header. Each extra line adds one font height. With
    ''' the 8.25 pt font, fontHeight is round(12.375)+3 = 15, so a header with 3 CR-separated lines
    ''' gives 70-15+45 = 100.
    ''' </summary>
    Private Sub SetTopMargin()
        Dim fontHeight As Integer
        Using sizeFont As New System.Drawing.Font(FontFamily.GenericSansSerif, 8.25, FontStyle.Regular, GraphicsUnit.Point)
            fontHeight = CType(Math.Round((sizeFont.Size * 1.5)) + 3, Integer)
        End Using
        Dim topMargin As Integer
        Dim lineCount As Integer
        If _gridPrintLink Is Nothing Then Exit Sub
        If String.IsNullOrEmpty(_headerText) Then
            topMargin = 70
        Else
            ' Lines are counted by CR only, so a header using LF alone counts as a single line.
            lineCount = _headerText.Split(New Char() {CChar(vbCr)}).Length
            If lineCount > 1 Then
                topMargin = 70 - fontHeight + (fontHeight * lineCount)
            Else
                topMargin = 70
            End If
        End If
        _gridPrintLink.Margins.Top = topMargin
    End Sub
    ''' <summary>
    ''' Only stores the text. It takes effect on the next print, when it is passed to
    ''' SetPrintHeader.
    ''' </summary>
    Public Sub AddPrintHeader(ByVal headerText As String)
        _headerText = headerText
    End Sub

    Public Sub SetPrintHeader(ByVal headerText As String)
        ' On the very first call the link does not exist yet, so this exits early. SetUpPrintLink
        ' then calls SetTopMargin itself once the link is created.
        SetTopMargin()
        SetUpPrintLink()
        Dim hf As PageHeaderFooter = TryCast(_gridPrintLink.PageHeaderFooter, PageHeaderFooter)
        With hf.Header
            ' Replaces the first header entry, or adds one when empty, so repeated calls do not
            ' stack header lines.
            If .Content.Count > 0 Then
                .Content(0) = headerText
            Else
                .Content.Add(headerText)
            End If
            .Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            .LineAlignment = BrickAlignment.Center
        End With
        With grd.GridView1.AppearancePrint.HeaderPanel.TextOptions
            .VAlignment = DevExpress.Utils.VertAlignment.Center
            .WordWrap = DevExpress.Utils.WordWrap.NoWrap
        End With
    End Sub
    Private _printPaperOrientation As Orientation
End Class
