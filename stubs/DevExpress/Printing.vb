' Stand-in for DevExpress.XtraPrinting and DevExpress.XtraPrintingLinks (DevExpress WinForms): prints a
' grid's rows under a page header in a print preview, and exports them to a spreadsheet file.
Imports System.Drawing.Printing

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

    Public Class XlsExportOptions
        Public Property TextExportMode As TextExportMode
        Public Property ShowGridLines As Boolean

        Public Sub New(textExportMode As TextExportMode, showGridLines As Boolean)
            Me.TextExportMode = textExportMode
            Me.ShowGridLines = showGridLines
        End Sub
    End Class

    Public Class PageHeaderArea
        Public ReadOnly Property Content As New List(Of String)
        Public Property Font As System.Drawing.Font
        Public Property LineAlignment As BrickAlignment
    End Class

    Public Class PageHeaderFooter
        Public ReadOnly Property Header As New PageHeaderArea
        Public ReadOnly Property Footer As New PageHeaderArea
    End Class

    Public Class XtraPageSettings
        Public Property Landscape As Boolean
    End Class

    Public Class LinkBase
        Inherits Component

        Public Property PrintingSystem As PrintingSystem
    End Class

    Public Class PrintingSystem
        Inherits Component

        Public ReadOnly Property Links As New List(Of LinkBase)
        Public ReadOnly Property PageSettings As New XtraPageSettings

        Public Sub ExportToXls(filePath As String, options As XlsExportOptions)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraPrintingLinks

    Public Class PrintableComponentLink
        Inherits DevExpress.XtraPrinting.LinkBase

        Public Property Component As Object
        Public Property Margins As New Margins(100, 100, 100, 100)
        Public ReadOnly Property PageHeaderFooter As Object = New DevExpress.XtraPrinting.PageHeaderFooter

        Public Sub CreateDocument()
        End Sub

        Public Sub CreateDocument(ps As DevExpress.XtraPrinting.PrintingSystem)
            PrintingSystem = ps
            CreateDocument()
        End Sub

        Public Sub ShowPreview()
        End Sub
    End Class

End Namespace
