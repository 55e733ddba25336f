' A grid with a shared default sans-serif font for headers and rows, plus a helper that best-fits
' each column with extra padding.
Imports DevExpress.XtraGrid.Views.Grid
Public Class SLGrid

    Public Sub ResizeColumns()
        Dim column As DevExpress.XtraGrid.Columns.GridColumn
        For Each column In GridView1.Columns
            With column
                .BestFit()
                .Width += 5
            End With
        Next column
    End Sub
    ''' <summary>
    ''' The font is created once and cached in a static local. Every instance shares the same Font
    ''' object.
    ''' </summary>
    Private Shared Function GetFont() As System.Drawing.Font
        Static defaultFont As Font
        If defaultFont Is Nothing Then
            defaultFont = New Font(FontFamily.GenericSansSerif, 8.25!, FontStyle.Regular, GraphicsUnit.Point)
        End If
        Return defaultFont
    End Function
    Public Sub New()
        InitializeComponent()
        GridView1.Appearance.HeaderPanel.Font = GetFont()
        GridView1.Appearance.Row.Font = GetFont()
    End Sub
End Class
