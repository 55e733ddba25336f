<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvisoryReportEntryForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvisoryReportEntryForm))
        Me.nbProgress = New DevExpress.XtraNavBar.NavBarControl()
        Me.nbgGroup = New DevExpress.XtraNavBar.NavBarGroup()
        Me.nbiSpecialUses = New DevExpress.XtraNavBar.NavBarItem()
        Me.icIcons = New DevExpress.Utils.ImageCollection(Me.components)
        Me.btnNext = New System.Windows.Forms.Button()
        Me.pnlDataEntry = New System.Windows.Forms.Panel()
        Me.btnSave = New System.Windows.Forms.Button()
        CType(Me.nbProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icIcons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nbProgress
        '
        Me.nbProgress.ActiveGroup = Me.nbgGroup
        Me.nbProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nbProgress.ContentButtonHint = Nothing
        Me.nbProgress.DragDropFlags = DevExpress.XtraNavBar.NavBarDragDrop.None
        Me.nbProgress.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.nbgGroup})
        Me.nbProgress.HideGroupCaptions = True
        Me.nbProgress.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.nbiSpecialUses})
        Me.nbProgress.Location = New System.Drawing.Point(3, 3)
        Me.nbProgress.Name = "nbProgress"
        Me.nbProgress.OptionsNavPane.ExpandedWidth = 140
        Me.nbProgress.OptionsNavPane.ShowExpandButton = False
        Me.nbProgress.OptionsNavPane.ShowOverflowPanel = False
        Me.nbProgress.OptionsNavPane.ShowSplitter = False
        Me.nbProgress.Size = New System.Drawing.Size(215, 525)
        Me.nbProgress.SmallImages = Me.icIcons
        Me.nbProgress.TabIndex = 0
        Me.nbProgress.Text = "Data"
        Me.nbProgress.View = New DevExpress.XtraNavBar.ViewInfo.NavigationPaneViewInfoRegistrator()
        '
        'nbgGroup
        '
        Me.nbgGroup.Caption = "Progress"
        Me.nbgGroup.Expanded = True
        Me.nbgGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.LargeIconsText
        Me.nbgGroup.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.nbiSpecialUses)})
        Me.nbgGroup.Name = "nbgGroup"
        Me.nbgGroup.NavigationPaneVisible = False
        '
        'nbiSpecialUses
        '
        Me.nbiSpecialUses.Caption = "Special Uses"
        Me.nbiSpecialUses.Enabled = False
        Me.nbiSpecialUses.Name = "nbiSpecialUses"
        Me.nbiSpecialUses.Visible = False
        '
        'icIcons
        '
        Me.icIcons.ImageStream = CType(resources.GetObject("icIcons.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(589, 534)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "Next >>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'pnlDataEntry
        '
        Me.pnlDataEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataEntry.Location = New System.Drawing.Point(224, 3)
        Me.pnlDataEntry.Name = "pnlDataEntry"
        Me.pnlDataEntry.Size = New System.Drawing.Size(440, 525)
        Me.pnlDataEntry.TabIndex = 4
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(3, 534)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save..."
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'AdvisoryReportEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 564)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlDataEntry)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.nbProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvisoryReportEntryForm"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Entry"
        CType(Me.nbProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icIcons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pnlDataEntry As System.Windows.Forms.Panel
    Private WithEvents btnNext As System.Windows.Forms.Button
    Private WithEvents icIcons As DevExpress.Utils.ImageCollection
    Private WithEvents nbProgress As DevExpress.XtraNavBar.NavBarControl
    Private WithEvents nbgGroup As DevExpress.XtraNavBar.NavBarGroup
    Private WithEvents nbiSpecialUses As DevExpress.XtraNavBar.NavBarItem
    Private WithEvents btnSave As System.Windows.Forms.Button
End Class
