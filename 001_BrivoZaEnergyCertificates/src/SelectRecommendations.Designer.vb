<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectRecommendations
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
        Me.gcRecsOnReport = New DevExpress.XtraGrid.GridControl()
        Me.bsRecommendations = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvRecsOnReport = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRecommendation = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editRecommendation = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.colCarbonIntensity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editCarbonImpact = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.colNote = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editCarbonImpactNotes = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.gcAvailableRecs = New DevExpress.XtraGrid.GridControl()
        Me.bsAvailable = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvAvailableRecs = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colAvailableText = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editAvailableText = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.lblRecsOnReport = New System.Windows.Forms.Label()
        Me.lblAvailableRecs = New System.Windows.Forms.Label()
        Me.grpRecommendations = New System.Windows.Forms.GroupBox()
        Me.btnAuto = New System.Windows.Forms.Button()
        CType(Me.gcRecsOnReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsRecommendations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRecsOnReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editRecommendation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editCarbonImpact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editCarbonImpactNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcAvailableRecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAvailableRecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editAvailableText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRecommendations.SuspendLayout()
        Me.SuspendLayout()
        '
        'gcRecsOnReport
        '
        Me.gcRecsOnReport.DataSource = Me.bsRecommendations
        Me.gcRecsOnReport.EmbeddedNavigator.Name = ""
        Me.gcRecsOnReport.Location = New System.Drawing.Point(4, 38)
        Me.gcRecsOnReport.MainView = Me.gvRecsOnReport
        Me.gcRecsOnReport.Name = "gcRecsOnReport"
        Me.gcRecsOnReport.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.editRecommendation, Me.editCarbonImpact, Me.editCarbonImpactNotes})
        Me.gcRecsOnReport.Size = New System.Drawing.Size(430, 246)
        Me.gcRecsOnReport.TabIndex = 1
        Me.gcRecsOnReport.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRecsOnReport})
        '
        'bsRecommendations
        '
        Me.bsRecommendations.DataSource = GetType(BusinessObjects.AdvisoryReports.Recommendation)
        '
        'gvRecsOnReport
        '
        Me.gvRecsOnReport.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colRecommendation, Me.colCarbonIntensity, Me.colNote})
        Me.gvRecsOnReport.GridControl = Me.gcRecsOnReport
        Me.gvRecsOnReport.Name = "gvRecsOnReport"
        Me.gvRecsOnReport.OptionsCustomization.AllowFilter = False
        Me.gvRecsOnReport.OptionsView.ColumnAutoWidth = False
        Me.gvRecsOnReport.OptionsView.RowAutoHeight = True
        Me.gvRecsOnReport.OptionsView.ShowGroupPanel = False
        Me.gvRecsOnReport.OptionsView.ShowIndicator = False
        Me.gvRecsOnReport.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colRecommendation
        '
        Me.colRecommendation.Caption = "Recommendation"
        Me.colRecommendation.ColumnEdit = Me.editRecommendation
        Me.colRecommendation.FieldName = "Text"
        Me.colRecommendation.Name = "colRecommendation"
        Me.colRecommendation.OptionsColumn.AllowEdit = False
        Me.colRecommendation.OptionsColumn.AllowMove = False
        Me.colRecommendation.OptionsColumn.AllowSize = False
        Me.colRecommendation.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRecommendation.Visible = True
        Me.colRecommendation.VisibleIndex = 0
        Me.colRecommendation.Width = 317
        '
        'editRecommendation
        '
        Me.editRecommendation.Name = "editRecommendation"
        '
        'colCarbonIntensity
        '
        Me.colCarbonIntensity.Caption = "Carbon Impact"
        Me.colCarbonIntensity.ColumnEdit = Me.editCarbonImpact
        Me.colCarbonIntensity.FieldName = "CarbonImpact"
        Me.colCarbonIntensity.Name = "colCarbonIntensity"
        Me.colCarbonIntensity.OptionsColumn.AllowMove = False
        Me.colCarbonIntensity.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCarbonIntensity.Visible = True
        Me.colCarbonIntensity.VisibleIndex = 1
        Me.colCarbonIntensity.Width = 92
        '
        'editCarbonImpact
        '
        Me.editCarbonImpact.AutoHeight = False
        Me.editCarbonImpact.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.editCarbonImpact.Items.AddRange(New Object() {"High", "Medium", "Low"})
        Me.editCarbonImpact.Name = "editCarbonImpact"
        Me.editCarbonImpact.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'colNote
        '
        Me.colNote.Caption = "Note"
        Me.colNote.ColumnEdit = Me.editCarbonImpactNotes
        Me.colNote.FieldName = "CarbonImpactNotes"
        Me.colNote.Name = "colNote"
        Me.colNote.OptionsColumn.AllowMove = False
        Me.colNote.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colNote.Width = 43
        '
        'editCarbonImpactNotes
        '
        Me.editCarbonImpactNotes.AutoHeight = False
        Me.editCarbonImpactNotes.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.editCarbonImpactNotes.Name = "editCarbonImpactNotes"
        '
        'gcAvailableRecs
        '
        Me.gcAvailableRecs.DataSource = Me.bsAvailable
        Me.gcAvailableRecs.EmbeddedNavigator.Name = ""
        Me.gcAvailableRecs.Location = New System.Drawing.Point(3, 316)
        Me.gcAvailableRecs.MainView = Me.gvAvailableRecs
        Me.gcAvailableRecs.Name = "gcAvailableRecs"
        Me.gcAvailableRecs.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.editAvailableText})
        Me.gcAvailableRecs.Size = New System.Drawing.Size(431, 203)
        Me.gcAvailableRecs.TabIndex = 6
        Me.gcAvailableRecs.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAvailableRecs})
        '
        'bsAvailable
        '
        Me.bsAvailable.DataSource = GetType(BusinessObjects.CentralInformationPoint.CIPRecommendation)
        '
        'gvAvailableRecs
        '
        Me.gvAvailableRecs.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colAvailableText})
        Me.gvAvailableRecs.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvAvailableRecs.GridControl = Me.gcAvailableRecs
        Me.gvAvailableRecs.Name = "gvAvailableRecs"
        Me.gvAvailableRecs.OptionsBehavior.Editable = False
        Me.gvAvailableRecs.OptionsCustomization.AllowFilter = False
        Me.gvAvailableRecs.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAvailableRecs.OptionsView.RowAutoHeight = True
        Me.gvAvailableRecs.OptionsView.ShowGroupPanel = False
        Me.gvAvailableRecs.OptionsView.ShowIndicator = False
        Me.gvAvailableRecs.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colAvailableText
        '
        Me.colAvailableText.Caption = "Recommendation"
        Me.colAvailableText.ColumnEdit = Me.editAvailableText
        Me.colAvailableText.FieldName = "Text"
        Me.colAvailableText.Name = "colAvailableText"
        Me.colAvailableText.OptionsColumn.AllowMove = False
        Me.colAvailableText.OptionsColumn.AllowSize = False
        Me.colAvailableText.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAvailableText.Visible = True
        Me.colAvailableText.VisibleIndex = 0
        '
        'editAvailableText
        '
        Me.editAvailableText.Name = "editAvailableText"
        Me.editAvailableText.ScrollBars = System.Windows.Forms.ScrollBars.None
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(278, 290)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 4
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(359, 290)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 5
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'lblRecsOnReport
        '
        Me.lblRecsOnReport.AutoSize = True
        Me.lblRecsOnReport.Location = New System.Drawing.Point(3, 22)
        Me.lblRecsOnReport.Name = "lblRecsOnReport"
        Me.lblRecsOnReport.Size = New System.Drawing.Size(150, 13)
        Me.lblRecsOnReport.TabIndex = 0
        Me.lblRecsOnReport.Text = "Recommendations On Report:"
        '
        'lblAvailableRecs
        '
        Me.lblAvailableRecs.AutoSize = True
        Me.lblAvailableRecs.Location = New System.Drawing.Point(3, 295)
        Me.lblAvailableRecs.Name = "lblAvailableRecs"
        Me.lblAvailableRecs.Size = New System.Drawing.Size(144, 13)
        Me.lblAvailableRecs.TabIndex = 2
        Me.lblAvailableRecs.Text = "Available Recommendations:"
        '
        'grpRecommendations
        '
        Me.grpRecommendations.Controls.Add(Me.btnAuto)
        Me.grpRecommendations.Controls.Add(Me.gcRecsOnReport)
        Me.grpRecommendations.Controls.Add(Me.gcAvailableRecs)
        Me.grpRecommendations.Controls.Add(Me.btnAdd)
        Me.grpRecommendations.Controls.Add(Me.btnRemove)
        Me.grpRecommendations.Controls.Add(Me.lblRecsOnReport)
        Me.grpRecommendations.Controls.Add(Me.lblAvailableRecs)
        Me.grpRecommendations.Location = New System.Drawing.Point(0, 0)
        Me.grpRecommendations.Name = "grpRecommendations"
        Me.grpRecommendations.Size = New System.Drawing.Size(440, 525)
        Me.grpRecommendations.TabIndex = 0
        Me.grpRecommendations.TabStop = False
        Me.grpRecommendations.Text = "Short Payback Recommendations"
        '
        'btnAuto
        '
        Me.btnAuto.Location = New System.Drawing.Point(197, 290)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(75, 23)
        Me.btnAuto.TabIndex = 3
        Me.btnAuto.Text = "Auto Pick"
        '
        'SelectRecommendations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpRecommendations)
        Me.Name = "SelectRecommendations"
        Me.Size = New System.Drawing.Size(440, 525)
        CType(Me.gcRecsOnReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsRecommendations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRecsOnReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editRecommendation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editCarbonImpact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editCarbonImpactNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcAvailableRecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAvailable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAvailableRecs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editAvailableText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRecommendations.ResumeLayout(False)
        Me.grpRecommendations.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents colAvailableText As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents grpRecommendations As System.Windows.Forms.GroupBox
    Private WithEvents lblRecsOnReport As System.Windows.Forms.Label
    Private WithEvents lblAvailableRecs As System.Windows.Forms.Label
    Private WithEvents gcRecsOnReport As DevExpress.XtraGrid.GridControl
    Private WithEvents gcAvailableRecs As DevExpress.XtraGrid.GridControl
    Private WithEvents btnAdd As System.Windows.Forms.Button
    Private WithEvents btnRemove As System.Windows.Forms.Button
    Private WithEvents bsRecommendations As System.Windows.Forms.BindingSource
    Private WithEvents btnAuto As System.Windows.Forms.Button
    Private WithEvents bsAvailable As System.Windows.Forms.BindingSource
    Private WithEvents gvAvailableRecs As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents editAvailableText As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Private WithEvents gvRecsOnReport As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents colRecommendation As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colCarbonIntensity As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents editRecommendation As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Private WithEvents colNote As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents editCarbonImpact As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private WithEvents editCarbonImpactNotes As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
End Class
