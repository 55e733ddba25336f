<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SiteListForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SiteListForm))
        Me.gcSites = New DevExpress.XtraGrid.GridControl()
        Me.bsSites = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddress1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddress2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTown = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCounty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tscmbGroup = New System.Windows.Forms.ToolStripComboBox()
        Me.tsOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGroups = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDesign = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnFilter = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCommunications = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDelete = New System.Windows.Forms.ToolStripButton()
        CType(Me.gcSites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'gcSites
        '
        Me.gcSites.DataSource = Me.bsSites
        Me.gcSites.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcSites.Location = New System.Drawing.Point(0, 25)
        Me.gcSites.MainView = Me.gvMain
        Me.gcSites.Name = "gcSites"
        Me.gcSites.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1})
        Me.gcSites.Size = New System.Drawing.Size(588, 291)
        Me.gcSites.TabIndex = 1
        Me.gcSites.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'bsSites
        '
        Me.bsSites.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager.Site)
        '
        'gvMain
        '
        Me.gvMain.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colName, Me.colAddress1, Me.colAddress2, Me.colTown, Me.colCounty, Me.colPostCode, Me.colCode})
        Me.gvMain.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvMain.GridControl = Me.gcSites
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsCustomization.AllowColumnMoving = False
        Me.gvMain.OptionsCustomization.AllowFilter = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        Me.gvMain.PaintStyleName = "WindowsXP"
        '
        'colName
        '
        Me.colName.Caption = "Name"
        Me.colName.FieldName = "Name"
        Me.colName.Name = "colName"
        Me.colName.Visible = True
        Me.colName.VisibleIndex = 0
        Me.colName.Width = 425
        '
        'colAddress1
        '
        Me.colAddress1.Caption = "Address1"
        Me.colAddress1.FieldName = "Address1"
        Me.colAddress1.Name = "colAddress1"
        '
        'colAddress2
        '
        Me.colAddress2.Caption = "Address2"
        Me.colAddress2.FieldName = "Address2"
        Me.colAddress2.Name = "colAddress2"
        '
        'colTown
        '
        Me.colTown.Caption = "Town"
        Me.colTown.FieldName = "Town"
        Me.colTown.Name = "colTown"
        '
        'colCounty
        '
        Me.colCounty.Caption = "County"
        Me.colCounty.FieldName = "County"
        Me.colCounty.Name = "colCounty"
        '
        'colPostCode
        '
        Me.colPostCode.Caption = "PostCode"
        Me.colPostCode.FieldName = "Postcode"
        Me.colPostCode.Name = "colPostCode"
        '
        'colCode
        '
        Me.colCode.Caption = "Code"
        Me.colCode.FieldName = "Code"
        Me.colCode.Name = "colCode"
        Me.colCode.Visible = True
        Me.colCode.VisibleIndex = 1
        Me.colCode.Width = 131
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmbGroup, Me.tsOpen, Me.tsbtnGroups, Me.tsbtnDesign, Me.tsbtnFilter, Me.tsbtnCommunications, Me.tsbtnNew, Me.tsbtnOpen, Me.tsbtnDelete})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Padding = New System.Windows.Forms.Padding(2, 0, 4, 0)
        Me.tsMain.Size = New System.Drawing.Size(588, 25)
        Me.tsMain.TabIndex = 2
        Me.tsMain.Text = "Site List"
        '
        'tscmbGroup
        '
        Me.tscmbGroup.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmbGroup.AutoSize = False
        Me.tscmbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscmbGroup.Name = "tscmbGroup"
        Me.tscmbGroup.Size = New System.Drawing.Size(206, 23)
        '
        'tsOpen
        '
        Me.tsOpen.AutoToolTip = False
        Me.tsOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsOpen.Enabled = False
        Me.tsOpen.Image = My.Resources.ResourceFiles.OpenDocument
        Me.tsOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOpen.Name = "tsOpen"
        Me.tsOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsOpen.Text = "Open Site"
        Me.tsOpen.ToolTipText = "Open site details"
        '
        'tsbtnGroups
        '
        Me.tsbtnGroups.AutoToolTip = False
        Me.tsbtnGroups.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnGroups.Enabled = False
        Me.tsbtnGroups.Image = My.Resources.ResourceFiles.Group
        Me.tsbtnGroups.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGroups.Name = "tsbtnGroups"
        Me.tsbtnGroups.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnGroups.Text = "Site Groups"
        Me.tsbtnGroups.ToolTipText = "Edit site groups"
        '
        'tsbtnDesign
        '
        Me.tsbtnDesign.AutoToolTip = False
        Me.tsbtnDesign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDesign.Enabled = False
        Me.tsbtnDesign.Image = My.Resources.ResourceFiles.Design
        Me.tsbtnDesign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDesign.Name = "tsbtnDesign"
        Me.tsbtnDesign.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDesign.Text = "Customise columns"
        Me.tsbtnDesign.ToolTipText = "Customise the displayed columns"
        '
        'tsbtnFilter
        '
        Me.tsbtnFilter.AutoToolTip = False
        Me.tsbtnFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnFilter.Enabled = False
        Me.tsbtnFilter.Image = CType(resources.GetObject("tsbtnFilter.Image"), System.Drawing.Image)
        Me.tsbtnFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFilter.Name = "tsbtnFilter"
        Me.tsbtnFilter.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnFilter.Text = "Filter"
        Me.tsbtnFilter.ToolTipText = "Filter site list"
        '
        'tsbtnCommunications
        '
        Me.tsbtnCommunications.AutoToolTip = False
        Me.tsbtnCommunications.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCommunications.Enabled = False
        Me.tsbtnCommunications.Image = My.Resources.ResourceFiles.Query
        Me.tsbtnCommunications.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCommunications.Name = "tsbtnCommunications"
        Me.tsbtnCommunications.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCommunications.Text = "Communications"
        Me.tsbtnCommunications.ToolTipText = "Display communications"
        '
        'tsbtnNew
        '
        Me.tsbtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNew.Image = My.Resources.ResourceFiles.NewDocument
        Me.tsbtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNew.Name = "tsbtnNew"
        Me.tsbtnNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNew.Text = "New Site"
        '
        'tsbtnOpen
        '
        Me.tsbtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnOpen.Image = My.Resources.ResourceFiles.OpenDocument
        Me.tsbtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnOpen.Name = "tsbtnOpen"
        Me.tsbtnOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnOpen.Text = "Rename site"
        '
        'tsbtnDelete
        '
        Me.tsbtnDelete.AutoToolTip = False
        Me.tsbtnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDelete.Image = My.Resources.ResourceFiles.Delete
        Me.tsbtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelete.Name = "tsbtnDelete"
        Me.tsbtnDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDelete.Text = "Delete site"
        Me.tsbtnDelete.ToolTipText = "Delete the selected building"
        '
        'SiteListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 316)
        Me.ControlBox = False
        Me.Controls.Add(Me.gcSites)
        Me.Controls.Add(Me.tsMain)
        Me.Location = New System.Drawing.Point(5, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SiteListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Site List"
        CType(Me.gcSites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents bsSites As System.Windows.Forms.BindingSource
    Private WithEvents gcSites As DevExpress.XtraGrid.GridControl
    Private WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents colPostCode As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colCounty As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colAddress1 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colAddress2 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colTown As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents tsMain As System.Windows.Forms.ToolStrip
    Private WithEvents colCode As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents tscmbGroup As System.Windows.Forms.ToolStripComboBox
    Private WithEvents tsOpen As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnFilter As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnGroups As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnDesign As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnCommunications As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnNew As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnOpen As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbtnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

End Class
