<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BuildingListForm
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
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbtnNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDelete = New System.Windows.Forms.ToolStripButton()
        Me.ucBuildings = New BrivoZa.EnergyCertificates.UI.ListOfBuildings()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnNew, Me.tsbtnOpen, Me.tsbtnDelete})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Padding = New System.Windows.Forms.Padding(2, 0, 4, 0)
        Me.tsMain.Size = New System.Drawing.Size(439, 25)
        Me.tsMain.TabIndex = 4
        Me.tsMain.Text = "Site List"
        '
        'tsbtnNew
        '
        Me.tsbtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNew.Image = My.Resources.ResourceFiles.NewDocument
        Me.tsbtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNew.Name = "tsbtnNew"
        Me.tsbtnNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNew.Text = "New Building"
        '
        'tsbtnOpen
        '
        Me.tsbtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnOpen.Image = My.Resources.ResourceFiles.OpenDocument
        Me.tsbtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnOpen.Name = "tsbtnOpen"
        Me.tsbtnOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnOpen.Text = "Rename building"
        '
        'tsbtnDelete
        '
        Me.tsbtnDelete.AutoToolTip = False
        Me.tsbtnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDelete.Image = My.Resources.ResourceFiles.Delete
        Me.tsbtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelete.Name = "tsbtnDelete"
        Me.tsbtnDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDelete.Text = "Delete building"
        Me.tsbtnDelete.ToolTipText = "Delete the selected building"
        '
        'ucBuildings
        '
        Me.ucBuildings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucBuildings.Location = New System.Drawing.Point(0, 25)
        Me.ucBuildings.Name = "ucBuildings"
        Me.ucBuildings.Size = New System.Drawing.Size(439, 107)
        Me.ucBuildings.TabIndex = 5
        '
        'BuildingListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 132)
        Me.ControlBox = False
        Me.Controls.Add(Me.ucBuildings)
        Me.Controls.Add(Me.tsMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BuildingListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Buildings"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents tsMain As System.Windows.Forms.ToolStrip
    Private WithEvents tsbtnOpen As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnNew As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnDelete As System.Windows.Forms.ToolStripButton
    Private WithEvents ucBuildings As BrivoZa.EnergyCertificates.UI.ListOfBuildings
End Class
