<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectConsumptions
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
        Dim StyleFormatCondition1 As DevExpress.XtraGrid.StyleFormatCondition = New DevExpress.XtraGrid.StyleFormatCondition()
        Me.colSyncError = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.lblDataMode = New System.Windows.Forms.Label()
        Me.cmbDataMode = New System.Windows.Forms.ComboBox()
        Me.gcData = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colInclude = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editInclude = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDatePrevious = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEstimate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConsumption = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.editConsumption = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colMeter1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeter2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeter3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeter4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeter5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeter6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeter7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMeter8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.lblMissingDaysText = New System.Windows.Forms.Label()
        Me.lblDaysCoveredText = New System.Windows.Forms.Label()
        Me.lblEndDateText = New System.Windows.Forms.Label()
        Me.lblStartDateText = New System.Windows.Forms.Label()
        Me.lblMissingDays = New System.Windows.Forms.Label()
        Me.lblDaysCovered = New System.Windows.Forms.Label()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblConsumption = New System.Windows.Forms.Label()
        Me.lblConsumptionText = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.epValidation = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.gcData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editConsumption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSummary.SuspendLayout()
        CType(Me.epValidation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'colSyncError
        '
        Me.colSyncError.FieldName = "SyncError"
        Me.colSyncError.Name = "colSyncError"
        '
        'lblDataMode
        '
        Me.lblDataMode.AutoSize = True
        Me.lblDataMode.Location = New System.Drawing.Point(13, 13)
        Me.lblDataMode.Name = "lblDataMode"
        Me.lblDataMode.Size = New System.Drawing.Size(63, 13)
        Me.lblDataMode.TabIndex = 0
        Me.lblDataMode.Text = "Data Mode:"
        '
        'cmbDataMode
        '
        Me.cmbDataMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataMode.FormattingEnabled = True
        Me.cmbDataMode.Location = New System.Drawing.Point(121, 10)
        Me.cmbDataMode.Name = "cmbDataMode"
        Me.cmbDataMode.Size = New System.Drawing.Size(130, 21)
        Me.cmbDataMode.TabIndex = 1
        '
        'gcData
        '
        '
        '
        '
        Me.gcData.EmbeddedNavigator.Name = ""
        Me.gcData.Location = New System.Drawing.Point(12, 37)
        Me.gcData.MainView = Me.GridView1
        Me.gcData.Name = "gcData"
        Me.gcData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.editInclude, Me.editConsumption})
        Me.gcData.Size = New System.Drawing.Size(503, 277)
        Me.gcData.TabIndex = 2
        Me.gcData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colInclude, Me.colDate, Me.colDatePrevious, Me.colEstimate, Me.colConsumption, Me.colMeter1, Me.colMeter2, Me.colMeter3, Me.colMeter4, Me.colMeter5, Me.colMeter6, Me.colMeter7, Me.colMeter8, Me.colSyncError})
        StyleFormatCondition1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        StyleFormatCondition1.Appearance.Options.UseBackColor = True
        StyleFormatCondition1.ApplyToRow = True
        StyleFormatCondition1.Column = Me.colSyncError
        StyleFormatCondition1.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        StyleFormatCondition1.Value1 = True
        Me.GridView1.FormatConditions.AddRange(New DevExpress.XtraGrid.StyleFormatCondition() {StyleFormatCondition1})
        Me.GridView1.GridControl = Me.gcData
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'colInclude
        '
        Me.colInclude.Caption = "Include"
        Me.colInclude.ColumnEdit = Me.editInclude
        Me.colInclude.FieldName = "Include"
        Me.colInclude.Name = "colInclude"
        Me.colInclude.OptionsColumn.AllowMove = False
        Me.colInclude.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colInclude.Visible = True
        Me.colInclude.VisibleIndex = 0
        Me.colInclude.Width = 48
        '
        'editInclude
        '
        Me.editInclude.AutoHeight = False
        Me.editInclude.Name = "editInclude"
        '
        'colDate
        '
        Me.colDate.Caption = "Date"
        Me.colDate.FieldName = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.OptionsColumn.AllowEdit = False
        Me.colDate.OptionsColumn.AllowMove = False
        Me.colDate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colDate.OptionsColumn.ReadOnly = True
        Me.colDate.Visible = True
        Me.colDate.VisibleIndex = 1
        Me.colDate.Width = 68
        '
        'colDatePrevious
        '
        Me.colDatePrevious.Caption = "Previous Date"
        Me.colDatePrevious.FieldName = "PreviousDate"
        Me.colDatePrevious.Name = "colDatePrevious"
        Me.colDatePrevious.OptionsColumn.AllowEdit = False
        Me.colDatePrevious.OptionsColumn.AllowMove = False
        Me.colDatePrevious.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colDatePrevious.OptionsColumn.ReadOnly = True
        Me.colDatePrevious.Visible = True
        Me.colDatePrevious.VisibleIndex = 2
        Me.colDatePrevious.Width = 78
        '
        'colEstimate
        '
        Me.colEstimate.Caption = "Estimate"
        Me.colEstimate.FieldName = "ReadingCode"
        Me.colEstimate.Name = "colEstimate"
        Me.colEstimate.OptionsColumn.AllowEdit = False
        Me.colEstimate.OptionsColumn.AllowMove = False
        Me.colEstimate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colEstimate.Visible = True
        Me.colEstimate.VisibleIndex = 3
        Me.colEstimate.Width = 53
        '
        'colConsumption
        '
        Me.colConsumption.Caption = "Consumption"
        Me.colConsumption.ColumnEdit = Me.editConsumption
        Me.colConsumption.FieldName = "BaseUnits"
        Me.colConsumption.Name = "colConsumption"
        Me.colConsumption.OptionsColumn.AllowEdit = False
        Me.colConsumption.OptionsColumn.AllowMove = False
        Me.colConsumption.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colConsumption.OptionsColumn.ReadOnly = True
        Me.colConsumption.Visible = True
        Me.colConsumption.VisibleIndex = 4
        Me.colConsumption.Width = 81
        '
        'editConsumption
        '
        Me.editConsumption.AutoHeight = False
        Me.editConsumption.DisplayFormat.FormatString = "0"
        Me.editConsumption.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.editConsumption.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.editConsumption.Name = "editConsumption"
        '
        'colMeter1
        '
        Me.colMeter1.Caption = "Meter 1"
        Me.colMeter1.FieldName = "Meter1"
        Me.colMeter1.Name = "colMeter1"
        Me.colMeter1.OptionsColumn.AllowEdit = False
        Me.colMeter1.OptionsColumn.AllowMove = False
        Me.colMeter1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMeter1.OptionsColumn.ReadOnly = True
        Me.colMeter1.Visible = True
        Me.colMeter1.VisibleIndex = 5
        '
        'colMeter2
        '
        Me.colMeter2.Caption = "Meter 2"
        Me.colMeter2.FieldName = "Meter2"
        Me.colMeter2.Name = "colMeter2"
        Me.colMeter2.OptionsColumn.AllowEdit = False
        Me.colMeter2.OptionsColumn.AllowMove = False
        Me.colMeter2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMeter2.OptionsColumn.ReadOnly = True
        Me.colMeter2.Visible = True
        Me.colMeter2.VisibleIndex = 6
        '
        'colMeter3
        '
        Me.colMeter3.Caption = "Meter 3"
        Me.colMeter3.FieldName = "Meter3"
        Me.colMeter3.Name = "colMeter3"
        Me.colMeter3.OptionsColumn.AllowEdit = False
        Me.colMeter3.OptionsColumn.AllowMove = False
        Me.colMeter3.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMeter3.OptionsColumn.ReadOnly = True
        Me.colMeter3.Visible = True
        Me.colMeter3.VisibleIndex = 7
        '
        'colMeter4
        '
        Me.colMeter4.Caption = "Meter 4"
        Me.colMeter4.FieldName = "Meter4"
        Me.colMeter4.Name = "colMeter4"
        Me.colMeter4.OptionsColumn.AllowEdit = False
        Me.colMeter4.OptionsColumn.AllowMove = False
        Me.colMeter4.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMeter4.OptionsColumn.ReadOnly = True
        Me.colMeter4.Visible = True
        Me.colMeter4.VisibleIndex = 8
        '
        'colMeter5
        '
        Me.colMeter5.Caption = "Meter 5"
        Me.colMeter5.FieldName = "Meter5"
        Me.colMeter5.Name = "colMeter5"
        Me.colMeter5.OptionsColumn.AllowEdit = False
        Me.colMeter5.OptionsColumn.AllowMove = False
        Me.colMeter5.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMeter5.OptionsColumn.ReadOnly = True
        Me.colMeter5.Visible = True
        Me.colMeter5.VisibleIndex = 9
        '
        'colMeter6
        '
        Me.colMeter6.Caption = "Meter 6"
        Me.colMeter6.FieldName = "Meter6"
        Me.colMeter6.Name = "colMeter6"
        Me.colMeter6.OptionsColumn.AllowEdit = False
        Me.colMeter6.OptionsColumn.AllowMove = False
        Me.colMeter6.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMeter6.OptionsColumn.ReadOnly = True
        Me.colMeter6.Visible = True
        Me.colMeter6.VisibleIndex = 10
        '
        'colMeter7
        '
        Me.colMeter7.Caption = "Meter 7"
        Me.colMeter7.FieldName = "Meter7"
        Me.colMeter7.Name = "colMeter7"
        Me.colMeter7.OptionsColumn.AllowEdit = False
        Me.colMeter7.OptionsColumn.AllowMove = False
        Me.colMeter7.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMeter7.OptionsColumn.ReadOnly = True
        Me.colMeter7.Visible = True
        Me.colMeter7.VisibleIndex = 11
        '
        'colMeter8
        '
        Me.colMeter8.Caption = "Meter 8"
        Me.colMeter8.FieldName = "Meter8"
        Me.colMeter8.Name = "colMeter8"
        Me.colMeter8.OptionsColumn.AllowEdit = False
        Me.colMeter8.OptionsColumn.AllowMove = False
        Me.colMeter8.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colMeter8.OptionsColumn.ReadOnly = True
        Me.colMeter8.Visible = True
        Me.colMeter8.VisibleIndex = 12
        '
        'grpSummary
        '
        Me.grpSummary.Controls.Add(Me.lblMissingDaysText)
        Me.grpSummary.Controls.Add(Me.lblDaysCoveredText)
        Me.grpSummary.Controls.Add(Me.lblEndDateText)
        Me.grpSummary.Controls.Add(Me.lblStartDateText)
        Me.grpSummary.Controls.Add(Me.lblMissingDays)
        Me.grpSummary.Controls.Add(Me.lblDaysCovered)
        Me.grpSummary.Controls.Add(Me.lblEndDate)
        Me.grpSummary.Controls.Add(Me.lblStartDate)
        Me.grpSummary.Controls.Add(Me.lblConsumption)
        Me.grpSummary.Controls.Add(Me.lblConsumptionText)
        Me.grpSummary.Location = New System.Drawing.Point(12, 320)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Size = New System.Drawing.Size(503, 144)
        Me.grpSummary.TabIndex = 3
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Summary"
        '
        'lblMissingDaysText
        '
        Me.lblMissingDaysText.AutoSize = True
        Me.lblMissingDaysText.Location = New System.Drawing.Point(6, 118)
        Me.lblMissingDaysText.Name = "lblMissingDaysText"
        Me.lblMissingDaysText.Size = New System.Drawing.Size(72, 13)
        Me.lblMissingDaysText.TabIndex = 8
        Me.lblMissingDaysText.Text = "Missing Days:"
        '
        'lblDaysCoveredText
        '
        Me.lblDaysCoveredText.AutoSize = True
        Me.lblDaysCoveredText.Location = New System.Drawing.Point(6, 96)
        Me.lblDaysCoveredText.Name = "lblDaysCoveredText"
        Me.lblDaysCoveredText.Size = New System.Drawing.Size(77, 13)
        Me.lblDaysCoveredText.TabIndex = 6
        Me.lblDaysCoveredText.Text = "Days Covered:"
        '
        'lblEndDateText
        '
        Me.lblEndDateText.AutoSize = True
        Me.lblEndDateText.Location = New System.Drawing.Point(6, 72)
        Me.lblEndDateText.Name = "lblEndDateText"
        Me.lblEndDateText.Size = New System.Drawing.Size(55, 13)
        Me.lblEndDateText.TabIndex = 4
        Me.lblEndDateText.Text = "End Date:"
        '
        'lblStartDateText
        '
        Me.lblStartDateText.AutoSize = True
        Me.lblStartDateText.Location = New System.Drawing.Point(6, 49)
        Me.lblStartDateText.Name = "lblStartDateText"
        Me.lblStartDateText.Size = New System.Drawing.Size(58, 13)
        Me.lblStartDateText.TabIndex = 2
        Me.lblStartDateText.Text = "Start Date:"
        '
        'lblMissingDays
        '
        Me.lblMissingDays.AutoSize = True
        Me.epValidation.SetIconAlignment(Me.lblMissingDays, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.epValidation.SetIconPadding(Me.lblMissingDays, 5)
        Me.lblMissingDays.Location = New System.Drawing.Point(176, 118)
        Me.lblMissingDays.Name = "lblMissingDays"
        Me.lblMissingDays.Size = New System.Drawing.Size(27, 13)
        Me.lblMissingDays.TabIndex = 9
        Me.lblMissingDays.Text = "N/A"
        '
        'lblDaysCovered
        '
        Me.lblDaysCovered.AutoSize = True
        Me.epValidation.SetIconAlignment(Me.lblDaysCovered, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.epValidation.SetIconPadding(Me.lblDaysCovered, 5)
        Me.lblDaysCovered.Location = New System.Drawing.Point(176, 96)
        Me.lblDaysCovered.Name = "lblDaysCovered"
        Me.lblDaysCovered.Size = New System.Drawing.Size(27, 13)
        Me.lblDaysCovered.TabIndex = 7
        Me.lblDaysCovered.Text = "N/A"
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.epValidation.SetIconAlignment(Me.lblEndDate, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.epValidation.SetIconPadding(Me.lblEndDate, 5)
        Me.lblEndDate.Location = New System.Drawing.Point(176, 72)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(27, 13)
        Me.lblEndDate.TabIndex = 5
        Me.lblEndDate.Text = "N/A"
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.epValidation.SetIconAlignment(Me.lblStartDate, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.epValidation.SetIconPadding(Me.lblStartDate, 5)
        Me.lblStartDate.Location = New System.Drawing.Point(176, 49)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(27, 13)
        Me.lblStartDate.TabIndex = 3
        Me.lblStartDate.Text = "N/A"
        '
        'lblConsumption
        '
        Me.lblConsumption.AutoSize = True
        Me.epValidation.SetIconAlignment(Me.lblConsumption, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Me.lblConsumption.Location = New System.Drawing.Point(176, 27)
        Me.lblConsumption.Name = "lblConsumption"
        Me.lblConsumption.Size = New System.Drawing.Size(13, 13)
        Me.lblConsumption.TabIndex = 1
        Me.lblConsumption.Text = "0"
        '
        'lblConsumptionText
        '
        Me.lblConsumptionText.AutoSize = True
        Me.lblConsumptionText.Location = New System.Drawing.Point(6, 27)
        Me.lblConsumptionText.Name = "lblConsumptionText"
        Me.lblConsumptionText.Size = New System.Drawing.Size(71, 13)
        Me.lblConsumptionText.TabIndex = 0
        Me.lblConsumptionText.Text = "Consumption:"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(440, 470)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(357, 470)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "Ok"
        '
        'epValidation
        '
        Me.epValidation.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epValidation.ContainerControl = Me
        '
        'SelectConsumptions
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(523, 498)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpSummary)
        Me.Controls.Add(Me.gcData)
        Me.Controls.Add(Me.cmbDataMode)
        Me.Controls.Add(Me.lblDataMode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "SelectConsumptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Consumptions"
        CType(Me.gcData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editInclude, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editConsumption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSummary.ResumeLayout(False)
        Me.grpSummary.PerformLayout()
        CType(Me.epValidation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents grpSummary As System.Windows.Forms.GroupBox
    Private WithEvents lblDataMode As System.Windows.Forms.Label
    Private WithEvents cmbDataMode As System.Windows.Forms.ComboBox
    Private WithEvents colInclude As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents editInclude As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private WithEvents colDate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colDatePrevious As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colConsumption As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeter1 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeter2 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeter3 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeter4 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeter5 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeter6 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeter7 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents colMeter8 As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents gcData As DevExpress.XtraGrid.GridControl
    Private WithEvents lblConsumptionText As System.Windows.Forms.Label
    Private WithEvents lblConsumption As System.Windows.Forms.Label
    Private WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents lblStartDate As System.Windows.Forms.Label
    Private WithEvents lblStartDateText As System.Windows.Forms.Label
    Private WithEvents lblEndDateText As System.Windows.Forms.Label
    Private WithEvents lblEndDate As System.Windows.Forms.Label
    Private WithEvents lblDaysCoveredText As System.Windows.Forms.Label
    Private WithEvents lblDaysCovered As System.Windows.Forms.Label
    Private WithEvents lblMissingDaysText As System.Windows.Forms.Label
    Private WithEvents lblMissingDays As System.Windows.Forms.Label
    Private WithEvents colSyncError As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents epValidation As System.Windows.Forms.ErrorProvider
    Private WithEvents colEstimate As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents editConsumption As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
End Class
