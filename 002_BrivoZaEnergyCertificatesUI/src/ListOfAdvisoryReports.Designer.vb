<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListOfAdvisoryReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListOfAdvisoryReports))
        Me.gcReports = New DevExpress.XtraGrid.GridControl()
        Me.bsAdvisoryReportRecords = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colNominatedDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editImages = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.colRRN = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colExpiryDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.icIcons = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.gcReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAdvisoryReportRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icIcons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcReports
        '
        Me.gcReports.DataSource = Me.bsAdvisoryReportRecords
        Me.gcReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcReports.Location = New System.Drawing.Point(0, 0)
        Me.gcReports.MainView = Me.gvMain
        Me.gcReports.Name = "gcReports"
        Me.gcReports.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.editImages})
        Me.gcReports.Size = New System.Drawing.Size(658, 226)
        Me.gcReports.TabIndex = 1
        Me.gcReports.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'bsAdvisoryReportRecords
        '
        Me.bsAdvisoryReportRecords.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReportRecord)
        '
        'gvMain
        '
        Me.gvMain.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colNominatedDate, Me.colStatus, Me.colRRN, Me.colExpiryDate})
        Me.gvMain.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvMain.GridControl = Me.gcReports
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsCustomization.AllowColumnMoving = False
        Me.gvMain.OptionsCustomization.AllowFilter = False
        Me.gvMain.OptionsCustomization.AllowGroup = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        Me.gvMain.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colNominatedDate
        '
        Me.colNominatedDate.Caption = "Nominated Date"
        Me.colNominatedDate.FieldName = "NominatedDate"
        Me.colNominatedDate.Name = "colNominatedDate"
        Me.colNominatedDate.Visible = True
        Me.colNominatedDate.VisibleIndex = 0
        Me.colNominatedDate.Width = 92
        '
        'colStatus
        '
        Me.colStatus.Caption = "Status"
        Me.colStatus.ColumnEdit = Me.editImages
        Me.colStatus.FieldName = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.Visible = True
        Me.colStatus.VisibleIndex = 1
        Me.colStatus.Width = 95
        '
        'editImages
        '
        Me.editImages.AutoHeight = False
        Me.editImages.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.editImages.Name = "editImages"
        Me.editImages.SmallImages = Me.icIcons
        '
        'colRRN
        '
        Me.colRRN.Caption = "Report Reference Number"
        Me.colRRN.FieldName = "ReportReferenceNumber"
        Me.colRRN.Name = "colRRN"
        Me.colRRN.OptionsColumn.AllowEdit = False
        Me.colRRN.OptionsColumn.ReadOnly = True
        Me.colRRN.Visible = True
        Me.colRRN.VisibleIndex = 2
        Me.colRRN.Width = 161
        '
        'colExpiryDate
        '
        Me.colExpiryDate.Caption = "Expiry Date"
        Me.colExpiryDate.FieldName = "ExpiryDate"
        Me.colExpiryDate.Name = "colExpiryDate"
        Me.colExpiryDate.OptionsColumn.AllowEdit = False
        Me.colExpiryDate.OptionsColumn.ReadOnly = True
        Me.colExpiryDate.Visible = True
        Me.colExpiryDate.VisibleIndex = 3
        '
        'icIcons
        '
        Me.icIcons.ImageStream = CType(resources.GetObject("icIcons.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'ListOfAdvisoryReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gcReports)
        Me.Name = "ListOfAdvisoryReports"
        Me.Size = New System.Drawing.Size(658, 226)
        CType(Me.gcReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAdvisoryReportRecords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icIcons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents gcReports As DevExpress.XtraGrid.GridControl
    Private WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents colNominatedDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents editImages As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Private WithEvents colRRN As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colExpiryDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents bsAdvisoryReportRecords As System.Windows.Forms.BindingSource
    Private WithEvents icIcons As DevExpress.Utils.ImageCollection

End Class
