<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocateEnergyManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LocateEnergyManager))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblExplanation = New System.Windows.Forms.Label()
        Me.lblLiveNote = New System.Windows.Forms.Label()
        Me.txtLivePath = New System.Windows.Forms.TextBox()
        Me.btnBrowseLive = New System.Windows.Forms.Button()
        Me.rbUseOfflineDatabase = New System.Windows.Forms.RadioButton()
        Me.rbUseLiveDatabase = New System.Windows.Forms.RadioButton()
        Me.btnBrowseOffline = New System.Windows.Forms.Button()
        Me.txtOfflinePath = New System.Windows.Forms.TextBox()
        Me.lblOffline = New System.Windows.Forms.Label()
        Me.lblOfflineNote = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(323, 268)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(242, 268)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "Ok"
        '
        'lblExplanation
        '
        Me.lblExplanation.Location = New System.Drawing.Point(27, 41)
        Me.lblExplanation.Name = "lblExplanation"
        Me.lblExplanation.Size = New System.Drawing.Size(371, 47)
        Me.lblExplanation.TabIndex = 1
        Me.lblExplanation.Text = resources.GetString("lblExplanation.Text")
        '
        'lblLiveNote
        '
        Me.lblLiveNote.AutoSize = True
        Me.lblLiveNote.Location = New System.Drawing.Point(27, 91)
        Me.lblLiveNote.Name = "lblLiveNote"
        Me.lblLiveNote.Size = New System.Drawing.Size(304, 13)
        Me.lblLiveNote.TabIndex = 2
        Me.lblLiveNote.Text = "Please specify the location of your Energy Manager installation:"
        '
        'txtLivePath
        '
        Me.txtLivePath.Location = New System.Drawing.Point(30, 112)
        Me.txtLivePath.Name = "txtLivePath"
        Me.txtLivePath.Size = New System.Drawing.Size(287, 20)
        Me.txtLivePath.TabIndex = 3
        '
        'btnBrowseLive
        '
        Me.btnBrowseLive.Location = New System.Drawing.Point(323, 110)
        Me.btnBrowseLive.Name = "btnBrowseLive"
        Me.btnBrowseLive.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseLive.TabIndex = 0
        Me.btnBrowseLive.Text = "Browse..."
        Me.btnBrowseLive.UseVisualStyleBackColor = True
        '
        'rbUseOfflineDatabase
        '
        Me.rbUseOfflineDatabase.AutoSize = True
        Me.rbUseOfflineDatabase.Location = New System.Drawing.Point(12, 148)
        Me.rbUseOfflineDatabase.Name = "rbUseOfflineDatabase"
        Me.rbUseOfflineDatabase.Size = New System.Drawing.Size(124, 17)
        Me.rbUseOfflineDatabase.TabIndex = 4
        Me.rbUseOfflineDatabase.TabStop = True
        Me.rbUseOfflineDatabase.Text = "Use Offline database"
        Me.rbUseOfflineDatabase.UseVisualStyleBackColor = True
        '
        'rbUseLiveDatabase
        '
        Me.rbUseLiveDatabase.AutoSize = True
        Me.rbUseLiveDatabase.Location = New System.Drawing.Point(12, 12)
        Me.rbUseLiveDatabase.Name = "rbUseLiveDatabase"
        Me.rbUseLiveDatabase.Size = New System.Drawing.Size(172, 17)
        Me.rbUseLiveDatabase.TabIndex = 4
        Me.rbUseLiveDatabase.TabStop = True
        Me.rbUseLiveDatabase.Text = "Use Energy Manager database"
        Me.rbUseLiveDatabase.UseVisualStyleBackColor = True
        '
        'btnBrowseOffline
        '
        Me.btnBrowseOffline.Location = New System.Drawing.Point(323, 226)
        Me.btnBrowseOffline.Name = "btnBrowseOffline"
        Me.btnBrowseOffline.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseOffline.TabIndex = 0
        Me.btnBrowseOffline.Text = "Browse..."
        Me.btnBrowseOffline.UseVisualStyleBackColor = True
        '
        'txtOfflinePath
        '
        Me.txtOfflinePath.Location = New System.Drawing.Point(30, 227)
        Me.txtOfflinePath.Name = "txtOfflinePath"
        Me.txtOfflinePath.Size = New System.Drawing.Size(287, 20)
        Me.txtOfflinePath.TabIndex = 3
        '
        'lblOffline
        '
        Me.lblOffline.Location = New System.Drawing.Point(27, 174)
        Me.lblOffline.Name = "lblOffline"
        Me.lblOffline.Size = New System.Drawing.Size(368, 29)
        Me.lblOffline.TabIndex = 5
        Me.lblOffline.Text = "Only use this option if your Energy Manager has provided you with an offline data" & _
            "base"
        '
        'lblOfflineNote
        '
        Me.lblOfflineNote.AutoSize = True
        Me.lblOfflineNote.Location = New System.Drawing.Point(27, 207)
        Me.lblOfflineNote.Name = "lblOfflineNote"
        Me.lblOfflineNote.Size = New System.Drawing.Size(249, 13)
        Me.lblOfflineNote.TabIndex = 2
        Me.lblOfflineNote.Text = "Please specify the location of your offline database:"
        '
        'LocateEnergyManager
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(410, 303)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblOffline)
        Me.Controls.Add(Me.rbUseLiveDatabase)
        Me.Controls.Add(Me.rbUseOfflineDatabase)
        Me.Controls.Add(Me.txtOfflinePath)
        Me.Controls.Add(Me.txtLivePath)
        Me.Controls.Add(Me.lblOfflineNote)
        Me.Controls.Add(Me.lblLiveNote)
        Me.Controls.Add(Me.lblExplanation)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnBrowseOffline)
        Me.Controls.Add(Me.btnBrowseLive)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "LocateEnergyManager"
        Me.Text = "Locate Database"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblExplanation As System.Windows.Forms.Label
    Private WithEvents lblLiveNote As System.Windows.Forms.Label
    Private WithEvents btnBrowseLive As System.Windows.Forms.Button
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents txtLivePath As System.Windows.Forms.TextBox
    Private WithEvents btnBrowseOffline As System.Windows.Forms.Button
    Private WithEvents txtOfflinePath As System.Windows.Forms.TextBox
    Private WithEvents rbUseLiveDatabase As System.Windows.Forms.RadioButton
    Private WithEvents rbUseOfflineDatabase As System.Windows.Forms.RadioButton
    Private WithEvents lblOffline As System.Windows.Forms.Label
    Private WithEvents lblOfflineNote As System.Windows.Forms.Label
End Class
