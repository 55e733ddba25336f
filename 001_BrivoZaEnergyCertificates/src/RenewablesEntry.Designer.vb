<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RenewablesEntry
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.grpRenewables = New System.Windows.Forms.GroupBox()
        Me.gcRenewables = New DevExpress.XtraGrid.GridControl()
        Me.bsRenewables = New System.Windows.Forms.BindingSource(Me.components)
        Me.AdvBandedGridView1 = New DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView()
        Me.GridBand1 = New DevExpress.XtraGrid.Views.BandedGrid.GridBand()
        Me.colName = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.editNameText = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colType = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.editType = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colGeneration = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.editGeneratedkWh = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colStartDate = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.editStartDate = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.colEndDate = New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn()
        Me.editEndDate = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.grpRenewables.SuspendLayout()
        CType(Me.gcRenewables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsRenewables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AdvBandedGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editNameText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editGeneratedkWh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editStartDate.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editEndDate.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpRenewables
        '
        Me.grpRenewables.Controls.Add(Me.gcRenewables)
        Me.grpRenewables.Controls.Add(Me.btnAdd)
        Me.grpRenewables.Controls.Add(Me.btnRemove)
        Me.grpRenewables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpRenewables.Location = New System.Drawing.Point(0, 0)
        Me.grpRenewables.Name = "grpRenewables"
        Me.grpRenewables.Size = New System.Drawing.Size(440, 525)
        Me.grpRenewables.TabIndex = 0
        Me.grpRenewables.TabStop = False
        Me.grpRenewables.Text = "On-Site Renewables"
        '
        'gcRenewables
        '
        Me.gcRenewables.DataSource = Me.bsRenewables
        '
        'gcRenewables.EmbeddedNavigator
        '
        Me.gcRenewables.EmbeddedNavigator.Name = ""
        Me.gcRenewables.Location = New System.Drawing.Point(4, 49)
        Me.gcRenewables.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gcRenewables.LookAndFeel.UseWindowsXPTheme = True
        Me.gcRenewables.MainView = Me.AdvBandedGridView1
        Me.gcRenewables.Name = "gcRenewables"
        Me.gcRenewables.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.editNameText, Me.editStartDate, Me.editEndDate, Me.editGeneratedkWh, Me.editType})
        Me.gcRenewables.Size = New System.Drawing.Size(430, 470)
        Me.gcRenewables.TabIndex = 2
        Me.gcRenewables.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.AdvBandedGridView1, Me.GridView2})
        '
        'AdvBandedGridView1
        '
        Me.AdvBandedGridView1.Appearance.EvenRow.BackColor = System.Drawing.Color.AliceBlue
        Me.AdvBandedGridView1.Appearance.EvenRow.Options.UseBackColor = True
        Me.AdvBandedGridView1.Bands.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.GridBand() {Me.GridBand1})
        Me.AdvBandedGridView1.Columns.AddRange(New DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn() {Me.colName, Me.colType, Me.colGeneration, Me.colStartDate, Me.colEndDate})
        Me.AdvBandedGridView1.GridControl = Me.gcRenewables
        Me.AdvBandedGridView1.Name = "AdvBandedGridView1"
        Me.AdvBandedGridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.AdvBandedGridView1.OptionsView.ShowBands = False
        Me.AdvBandedGridView1.OptionsView.ShowGroupPanel = False
        '
        'GridBand1
        '
        Me.GridBand1.Caption = "GridBand1"
        Me.GridBand1.Columns.Add(Me.colName)
        Me.GridBand1.Columns.Add(Me.colType)
        Me.GridBand1.Columns.Add(Me.colGeneration)
        Me.GridBand1.Columns.Add(Me.colStartDate)
        Me.GridBand1.Columns.Add(Me.colEndDate)
        Me.GridBand1.Name = "GridBand1"
        Me.GridBand1.Width = 416
        '
        'colName
        '
        Me.colName.Caption = "Name"
        Me.colName.ColumnEdit = Me.editNameText
        Me.colName.FieldName = "Name"
        Me.colName.Name = "colName"
        Me.colName.Visible = True
        Me.colName.Width = 416
        '
        'editNameText
        '
        Me.editNameText.AutoHeight = False
        Me.editNameText.Name = "editNameText"
        '
        'colType
        '
        Me.colType.Caption = "Type"
        Me.colType.ColumnEdit = Me.editType
        Me.colType.FieldName = "EnergyType"
        Me.colType.Name = "colType"
        Me.colType.RowIndex = 1
        Me.colType.ShowButtonMode = CType(2, DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum)
        Me.colType.Visible = True
        Me.colType.Width = 153
        '
        'editType
        '
        Me.editType.AutoHeight = False
        Me.editType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.editType.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("DisplayText", "Name1", 20, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Default, DevExpress.Data.ColumnSortOrder.None)})
        Me.editType.Name = "editType"
        Me.editType.PopupBorderStyle = DevExpress.XtraEditors.Controls.PopupBorderStyles.Simple
        Me.editType.PopupSizeable = False
        Me.editType.PopupWidth = 100
        Me.editType.ShowFooter = False
        Me.editType.ShowHeader = False
        '
        'colGeneration
        '
        Me.colGeneration.Caption = "Generated kWh"
        Me.colGeneration.ColumnEdit = Me.editGeneratedkWh
        Me.colGeneration.FieldName = "GeneratedkWh"
        Me.colGeneration.Name = "colGeneration"
        Me.colGeneration.RowIndex = 1
        Me.colGeneration.Visible = True
        Me.colGeneration.Width = 94
        '
        'editGeneratedkWh
        '
        Me.editGeneratedkWh.AutoHeight = False
        Me.editGeneratedkWh.Mask.EditMask = "n"
        Me.editGeneratedkWh.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.editGeneratedkWh.Mask.ShowPlaceHolders = False
        Me.editGeneratedkWh.Name = "editGeneratedkWh"
        '
        'colStartDate
        '
        Me.colStartDate.Caption = "Start Date"
        Me.colStartDate.ColumnEdit = Me.editStartDate
        Me.colStartDate.FieldName = "PeriodStart"
        Me.colStartDate.Name = "colStartDate"
        Me.colStartDate.RowIndex = 1
        Me.colStartDate.ShowButtonMode = CType(2, DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum)
        Me.colStartDate.Visible = True
        Me.colStartDate.Width = 85
        '
        'editStartDate
        '
        Me.editStartDate.AutoHeight = False
        Me.editStartDate.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.editStartDate.Name = "editStartDate"
        Me.editStartDate.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'colEndDate
        '
        Me.colEndDate.Caption = "End Date"
        Me.colEndDate.ColumnEdit = Me.editEndDate
        Me.colEndDate.FieldName = "PeriodEndDisplay"
        Me.colEndDate.Name = "colEndDate"
        Me.colEndDate.RowIndex = 1
        Me.colEndDate.ShowButtonMode = CType(2, DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum)
        Me.colEndDate.Visible = True
        Me.colEndDate.Width = 83
        '
        'editEndDate
        '
        Me.editEndDate.AutoHeight = False
        Me.editEndDate.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.editEndDate.Name = "editEndDate"
        Me.editEndDate.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.gcRenewables
        Me.GridView2.Name = "GridView2"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(3, 19)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(84, 19)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'RenewablesEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpRenewables)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "RenewablesEntry"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.grpRenewables.ResumeLayout(False)
        CType(Me.gcRenewables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsRenewables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AdvBandedGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editNameText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editGeneratedkWh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editStartDate.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editEndDate.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpRenewables As System.Windows.Forms.GroupBox
    Friend WithEvents NameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridBand1 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Private WithEvents gcRenewables As DevExpress.XtraGrid.GridControl
    Private WithEvents colName As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colType As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colGeneration As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colStartDate As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colEndDate As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents bsRenewables As System.Windows.Forms.BindingSource
    Private WithEvents btnAdd As System.Windows.Forms.Button
    Private WithEvents editNameText As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private WithEvents editStartDate As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private WithEvents editEndDate As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private WithEvents AdvBandedGridView1 As DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView
    Friend WithEvents editGeneratedkWh As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private WithEvents editType As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private WithEvents btnRemove As System.Windows.Forms.Button
End Class
