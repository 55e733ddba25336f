<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListOfCertificates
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListOfCertificates))
        Me.gcCertificates = New DevExpress.XtraGrid.GridControl()
        Me.bsCertificateRecords = New System.Windows.Forms.BindingSource(Me.components)
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colNominatedDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOperationalRating = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOperationalRatingGrade = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editImages = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.colRRN = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colExpiryDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.icIcons = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.gcCertificates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCertificateRecords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icIcons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcCertificates
        '
        Me.gcCertificates.DataSource = Me.bsCertificateRecords
        Me.gcCertificates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcCertificates.Location = New System.Drawing.Point(0, 0)
        Me.gcCertificates.MainView = Me.gvMain
        Me.gcCertificates.Name = "gcCertificates"
        Me.gcCertificates.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.editImages})
        Me.gcCertificates.Size = New System.Drawing.Size(658, 226)
        Me.gcCertificates.TabIndex = 1
        Me.gcCertificates.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'bsCertificateRecords
        '
        Me.bsCertificateRecords.DataSource = GetType(BrivoZa.EnergyCertificates.BusinessObjects.CertificateRecord)
        '
        'gvMain
        '
        Me.gvMain.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colNominatedDate, Me.colOperationalRating, Me.colOperationalRatingGrade, Me.colStatus, Me.colRRN, Me.colExpiryDate})
        Me.gvMain.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvMain.GridControl = Me.gcCertificates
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
        'colOperationalRating
        '
        Me.colOperationalRating.Caption = "Rating"
        Me.colOperationalRating.FieldName = "DisplayRating"
        Me.colOperationalRating.Name = "colOperationalRating"
        Me.colOperationalRating.Visible = True
        Me.colOperationalRating.VisibleIndex = 2
        Me.colOperationalRating.Width = 62
        '
        'colOperationalRatingGrade
        '
        Me.colOperationalRatingGrade.Caption = "Grade"
        Me.colOperationalRatingGrade.FieldName = "OperationalRatingGrade"
        Me.colOperationalRatingGrade.Name = "colOperationalRatingGrade"
        Me.colOperationalRatingGrade.Visible = True
        Me.colOperationalRatingGrade.VisibleIndex = 3
        Me.colOperationalRatingGrade.Width = 56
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
        Me.editImages.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("In Progress", CType(0, Object), 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Completed", CType(1, Object), 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Submitted", CType(2, Object), 2)})
        Me.editImages.Name = "editImages"
        Me.editImages.SmallImages = Me.icIcons
        '
        'colRRN
        '
        Me.colRRN.Caption = "Report Reference Number"
        Me.colRRN.FieldName = "ReportReferenceNumber"
        Me.colRRN.Name = "colRRN"
        Me.colRRN.OptionsColumn.AllowEdit = False
        Me.colRRN.OptionsColumn.AllowMove = False
        Me.colRRN.OptionsColumn.ReadOnly = True
        Me.colRRN.Visible = True
        Me.colRRN.VisibleIndex = 4
        Me.colRRN.Width = 161
        '
        'colExpiryDate
        '
        Me.colExpiryDate.Caption = "Expiry Date"
        Me.colExpiryDate.FieldName = "ExpiryDate"
        Me.colExpiryDate.Name = "colExpiryDate"
        Me.colExpiryDate.OptionsColumn.AllowEdit = False
        Me.colExpiryDate.OptionsColumn.AllowMove = False
        Me.colExpiryDate.OptionsColumn.ReadOnly = True
        Me.colExpiryDate.Visible = True
        Me.colExpiryDate.VisibleIndex = 5
        '
        'icIcons
        '
        Me.icIcons.ImageStream = CType(resources.GetObject("icIcons.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'ListOfCertificates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gcCertificates)
        Me.Name = "ListOfCertificates"
        Me.Size = New System.Drawing.Size(658, 226)
        CType(Me.gcCertificates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCertificateRecords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icIcons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents gcCertificates As DevExpress.XtraGrid.GridControl
    Private WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents colNominatedDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colOperationalRating As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colOperationalRatingGrade As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents editImages As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Private WithEvents colRRN As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colExpiryDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents bsCertificateRecords As System.Windows.Forms.BindingSource
    Private WithEvents icIcons As DevExpress.Utils.ImageCollection

End Class
