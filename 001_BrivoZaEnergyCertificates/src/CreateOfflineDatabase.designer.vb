<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreateOfflineDatabase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CreateOfflineDatabase))
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.grpCreate = New System.Windows.Forms.GroupBox()
        Me.cmbGroups = New System.Windows.Forms.ComboBox()
        Me.lblCreateOffline = New System.Windows.Forms.Label()
        Me.grpImport = New System.Windows.Forms.GroupBox()
        Me.lblImportOffline = New System.Windows.Forms.Label()
        Me.grpCreate.SuspendLayout()
        Me.grpImport.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCreate
        '
        Me.btnCreate.Location = New System.Drawing.Point(266, 108)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(96, 23)
        Me.btnCreate.TabIndex = 1
        Me.btnCreate.Text = "Create"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(265, 73)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(96, 23)
        Me.btnImport.TabIndex = 1
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'grpCreate
        '
        Me.grpCreate.Controls.Add(Me.cmbGroups)
        Me.grpCreate.Controls.Add(Me.lblCreateOffline)
        Me.grpCreate.Controls.Add(Me.btnCreate)
        Me.grpCreate.Location = New System.Drawing.Point(12, 12)
        Me.grpCreate.Name = "grpCreate"
        Me.grpCreate.Size = New System.Drawing.Size(368, 139)
        Me.grpCreate.TabIndex = 0
        Me.grpCreate.TabStop = False
        Me.grpCreate.Text = "Create Offline Database"
        '
        'cmbGroups
        '
        Me.cmbGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups.FormattingEnabled = True
        Me.cmbGroups.Location = New System.Drawing.Point(10, 109)
        Me.cmbGroups.Name = "cmbGroups"
        Me.cmbGroups.Size = New System.Drawing.Size(236, 21)
        Me.cmbGroups.TabIndex = 2
        '
        'lblCreateOffline
        '
        Me.lblCreateOffline.Location = New System.Drawing.Point(7, 20)
        Me.lblCreateOffline.Name = "lblCreateOffline"
        Me.lblCreateOffline.Size = New System.Drawing.Size(355, 83)
        Me.lblCreateOffline.TabIndex = 0
        Me.lblCreateOffline.Text = resources.GetString("lblCreateOffline.Text")
        '
        'grpImport
        '
        Me.grpImport.Controls.Add(Me.lblImportOffline)
        Me.grpImport.Controls.Add(Me.btnImport)
        Me.grpImport.Location = New System.Drawing.Point(13, 157)
        Me.grpImport.Name = "grpImport"
        Me.grpImport.Size = New System.Drawing.Size(367, 102)
        Me.grpImport.TabIndex = 1
        Me.grpImport.TabStop = False
        Me.grpImport.Text = "Import Offline Database"
        '
        'lblImportOffline
        '
        Me.lblImportOffline.Location = New System.Drawing.Point(9, 20)
        Me.lblImportOffline.Name = "lblImportOffline"
        Me.lblImportOffline.Size = New System.Drawing.Size(352, 48)
        Me.lblImportOffline.TabIndex = 0
        Me.lblImportOffline.Text = "This will import any new changes made in an offline database to the main Energy Ma" & _
    "nager database. Once this has been completed, the offline database should be dis" & _
    "carded."
        '
        'CreateOfflineDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 272)
        Me.Controls.Add(Me.grpImport)
        Me.Controls.Add(Me.grpCreate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreateOfflineDatabase"
        Me.ShowInTaskbar = False
        Me.Text = "Offline Database Management"
        Me.grpCreate.ResumeLayout(False)
        Me.grpImport.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnImport As System.Windows.Forms.Button
    Private WithEvents grpCreate As System.Windows.Forms.GroupBox
    Private WithEvents lblCreateOffline As System.Windows.Forms.Label
    Private WithEvents grpImport As System.Windows.Forms.GroupBox
    Private WithEvents lblImportOffline As System.Windows.Forms.Label
    Private WithEvents cmbGroups As System.Windows.Forms.ComboBox
    Private WithEvents btnCreate As System.Windows.Forms.Button
End Class
