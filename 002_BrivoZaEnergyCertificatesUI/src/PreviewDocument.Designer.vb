<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewDocument
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PreviewDocument))
        Me.ppDocument = New System.Windows.Forms.PrintPreviewControl
        Me.tsPreview = New System.Windows.Forms.ToolStrip
        Me.tsbtnZoomIn = New System.Windows.Forms.ToolStripButton
        Me.tsbtnZoomOut = New System.Windows.Forms.ToolStripButton
        Me.tsbtnZoomBestFit = New System.Windows.Forms.ToolStripButton
        Me.tssep1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnPrevPage = New System.Windows.Forms.ToolStripButton
        Me.tslblPageNum = New System.Windows.Forms.ToolStripLabel
        Me.tsbtnNextPage = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnSave = New System.Windows.Forms.ToolStripButton
        Me.tsPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'ppDocument
        '
        Me.ppDocument.AutoZoom = False
        Me.ppDocument.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppDocument.Location = New System.Drawing.Point(0, 25)
        Me.ppDocument.Name = "ppDocument"
        Me.ppDocument.Size = New System.Drawing.Size(694, 500)
        Me.ppDocument.TabIndex = 0
        Me.ppDocument.UseAntiAlias = True
        Me.ppDocument.Zoom = 0.42771599657827203
        '
        'tsPreview
        '
        Me.tsPreview.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPreview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnZoomIn, Me.tsbtnZoomOut, Me.tsbtnZoomBestFit, Me.tssep1, Me.tsbtnPrevPage, Me.tslblPageNum, Me.tsbtnNextPage, Me.ToolStripSeparator1, Me.tsbtnSave})
        Me.tsPreview.Location = New System.Drawing.Point(0, 0)
        Me.tsPreview.Name = "tsPreview"
        Me.tsPreview.Padding = New System.Windows.Forms.Padding(4, 0, 2, 0)
        Me.tsPreview.Size = New System.Drawing.Size(694, 25)
        Me.tsPreview.TabIndex = 1
        Me.tsPreview.Text = "Preview Toolbar"
        '
        'tsbtnZoomIn
        '
        Me.tsbtnZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoomIn.Image = My.Resources.ToolbarImages.ZoomIn
        Me.tsbtnZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoomIn.Name = "tsbtnZoomIn"
        Me.tsbtnZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnZoomIn.Text = "Zoom In"
        '
        'tsbtnZoomOut
        '
        Me.tsbtnZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoomOut.Image = My.Resources.ToolbarImages.ZoomOut
        Me.tsbtnZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoomOut.Name = "tsbtnZoomOut"
        Me.tsbtnZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnZoomOut.Text = "Zoom Out"
        '
        'tsbtnZoomBestFit
        '
        Me.tsbtnZoomBestFit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoomBestFit.Image = My.Resources.ToolbarImages.ActualSize
        Me.tsbtnZoomBestFit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoomBestFit.Name = "tsbtnZoomBestFit"
        Me.tsbtnZoomBestFit.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnZoomBestFit.Text = "Best Fit"
        '
        'tssep1
        '
        Me.tssep1.Name = "tssep1"
        Me.tssep1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnPrevPage
        '
        Me.tsbtnPrevPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPrevPage.Image = My.Resources.ToolbarImages.Back
        Me.tsbtnPrevPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPrevPage.Name = "tsbtnPrevPage"
        Me.tsbtnPrevPage.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPrevPage.Text = "Previous Page"
        '
        'tslblPageNum
        '
        Me.tslblPageNum.Name = "tslblPageNum"
        Me.tslblPageNum.Size = New System.Drawing.Size(65, 22)
        Me.tslblPageNum.Text = "Page 1 of 7"
        '
        'tsbtnNextPage
        '
        Me.tsbtnNextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNextPage.Image = My.Resources.ToolbarImages.Forward
        Me.tsbtnNextPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNextPage.Name = "tsbtnNextPage"
        Me.tsbtnNextPage.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNextPage.Text = "Next Page"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnSave
        '
        Me.tsbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSave.Image = My.Resources.ToolbarImages.Save
        Me.tsbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSave.Name = "tsbtnSave"
        Me.tsbtnSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSave.Text = "Save Draft Document"
        '
        'PreviewDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 525)
        Me.Controls.Add(Me.ppDocument)
        Me.Controls.Add(Me.tsPreview)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PreviewDocument"
        Me.Text = "Preview Document"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tsPreview.ResumeLayout(False)
        Me.tsPreview.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents tsPreview As System.Windows.Forms.ToolStrip
    Private WithEvents tsbtnZoomIn As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnZoomOut As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnZoomBestFit As System.Windows.Forms.ToolStripButton
    Private WithEvents tssep1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsbtnSave As System.Windows.Forms.ToolStripButton
    Private WithEvents ppDocument As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsbtnNextPage As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnPrevPage As System.Windows.Forms.ToolStripButton
    Private WithEvents tslblPageNum As System.Windows.Forms.ToolStripLabel
End Class
