Imports BrivoZa.EnergyCertificates.DataAccess
Imports System.Drawing
Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.BusinessObjects.EnergyManager
Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.BusinessObjects.Lookups
Imports DevExpress.XtraGrid.Views.Base

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataSetsForCertificate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataSetsForCertificate))
        Me.gcDataSets = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colUtility = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeterReference = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIncluded = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIncludedConsumption = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editConsumption = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.gcDataSets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editConsumption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcDataSets
        '
        Me.gcDataSets.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcDataSets.EmbeddedNavigator.Name = ""
        Me.gcDataSets.Location = New System.Drawing.Point(12, 86)
        Me.gcDataSets.MainView = Me.GridView1
        Me.gcDataSets.Name = "gcDataSets"
        Me.gcDataSets.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.editConsumption})
        Me.gcDataSets.Size = New System.Drawing.Size(566, 196)
        Me.gcDataSets.TabIndex = 1
        Me.gcDataSets.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colUtility, Me.colNumber, Me.colMeterReference, Me.colIncluded, Me.colIncludedConsumption})
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.GridControl = Me.gcDataSets
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colUtility
        '
        Me.colUtility.Caption = "Utility"
        Me.colUtility.FieldName = "Utility"
        Me.colUtility.Name = "colUtility"
        Me.colUtility.OptionsColumn.AllowEdit = False
        Me.colUtility.OptionsColumn.AllowMove = False
        Me.colUtility.Visible = True
        Me.colUtility.VisibleIndex = 0
        Me.colUtility.Width = 106
        '
        'colNumber
        '
        Me.colNumber.Caption = "Number"
        Me.colNumber.FieldName = "Number"
        Me.colNumber.Name = "colNumber"
        Me.colNumber.OptionsColumn.AllowEdit = False
        Me.colNumber.OptionsColumn.AllowMove = False
        Me.colNumber.Visible = True
        Me.colNumber.VisibleIndex = 1
        Me.colNumber.Width = 149
        '
        'colMeterReference
        '
        Me.colMeterReference.Caption = "MPAN/MPR/Supplier Ref"
        Me.colMeterReference.FieldName = "MeterReference"
        Me.colMeterReference.Name = "colMeterReference"
        Me.colMeterReference.OptionsColumn.AllowEdit = False
        Me.colMeterReference.OptionsColumn.AllowMove = False
        Me.colMeterReference.Visible = True
        Me.colMeterReference.VisibleIndex = 2
        Me.colMeterReference.Width = 125
        '
        'colIncluded
        '
        Me.colIncluded.Caption = "Included"
        Me.colIncluded.FieldName = "Included"
        Me.colIncluded.Name = "colIncluded"
        Me.colIncluded.OptionsColumn.AllowEdit = False
        Me.colIncluded.OptionsColumn.AllowMove = False
        Me.colIncluded.Visible = True
        Me.colIncluded.VisibleIndex = 3
        Me.colIncluded.Width = 53
        '
        'colIncludedConsumption
        '
        Me.colIncludedConsumption.Caption = "Included Consumption"
        Me.colIncludedConsumption.ColumnEdit = Me.editConsumption
        Me.colIncludedConsumption.FieldName = "IncludedConsumption"
        Me.colIncludedConsumption.Name = "colIncludedConsumption"
        Me.colIncludedConsumption.OptionsColumn.AllowEdit = False
        Me.colIncludedConsumption.OptionsColumn.AllowMove = False
        Me.colIncludedConsumption.Visible = True
        Me.colIncludedConsumption.VisibleIndex = 4
        Me.colIncludedConsumption.Width = 116
        '
        'editConsumption
        '
        Me.editConsumption.AutoHeight = False
        Me.editConsumption.DisplayFormat.FormatString = "0"
        Me.editConsumption.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.editConsumption.EditFormat.FormatString = "0"
        Me.editConsumption.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.editConsumption.Name = "editConsumption"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(12, 290)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(93, 290)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "Remove"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(503, 290)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(422, 290)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(565, 74)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'DataSetsForCertificate
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(587, 323)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.gcDataSets)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 250)
        Me.Name = "DataSetsForCertificate"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Available Data Sets"
        CType(Me.gcDataSets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editConsumption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents gcDataSets As DevExpress.XtraGrid.GridControl
    Private WithEvents btnAdd As System.Windows.Forms.Button
    Private WithEvents btnRemove As System.Windows.Forms.Button
    Private WithEvents colUtility As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colNumber As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colIncluded As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeterReference As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colIncludedConsumption As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents editConsumption As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
