<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProxyConfiguration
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
        Me.grpProxyMode = New System.Windows.Forms.GroupBox()
        Me.rbManual = New System.Windows.Forms.RadioButton()
        Me.rbAutomatic = New System.Windows.Forms.RadioButton()
        Me.grpManualSettings = New System.Windows.Forms.GroupBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.chkBypass = New System.Windows.Forms.CheckBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.grpProxyMode.SuspendLayout()
        Me.grpManualSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProxyMode
        '
        Me.grpProxyMode.Controls.Add(Me.rbManual)
        Me.grpProxyMode.Controls.Add(Me.rbAutomatic)
        Me.grpProxyMode.Location = New System.Drawing.Point(12, 12)
        Me.grpProxyMode.Name = "grpProxyMode"
        Me.grpProxyMode.Size = New System.Drawing.Size(288, 71)
        Me.grpProxyMode.TabIndex = 0
        Me.grpProxyMode.TabStop = False
        Me.grpProxyMode.Text = "Proxy Server Mode"
        '
        'rbManual
        '
        Me.rbManual.AutoSize = True
        Me.rbManual.Location = New System.Drawing.Point(15, 44)
        Me.rbManual.Name = "rbManual"
        Me.rbManual.Size = New System.Drawing.Size(60, 17)
        Me.rbManual.TabIndex = 1
        Me.rbManual.Text = "Manual"
        Me.rbManual.UseVisualStyleBackColor = True
        '
        'rbAutomatic
        '
        Me.rbAutomatic.AutoSize = True
        Me.rbAutomatic.Checked = True
        Me.rbAutomatic.Location = New System.Drawing.Point(15, 21)
        Me.rbAutomatic.Name = "rbAutomatic"
        Me.rbAutomatic.Size = New System.Drawing.Size(72, 17)
        Me.rbAutomatic.TabIndex = 0
        Me.rbAutomatic.TabStop = True
        Me.rbAutomatic.Text = "Automatic"
        Me.rbAutomatic.UseVisualStyleBackColor = True
        '
        'grpManualSettings
        '
        Me.grpManualSettings.Controls.Add(Me.lblPassword)
        Me.grpManualSettings.Controls.Add(Me.lblUsername)
        Me.grpManualSettings.Controls.Add(Me.lblPort)
        Me.grpManualSettings.Controls.Add(Me.chkBypass)
        Me.grpManualSettings.Controls.Add(Me.lblAddress)
        Me.grpManualSettings.Controls.Add(Me.txtPort)
        Me.grpManualSettings.Controls.Add(Me.txtPassword)
        Me.grpManualSettings.Controls.Add(Me.txtUsername)
        Me.grpManualSettings.Controls.Add(Me.txtAddress)
        Me.grpManualSettings.Enabled = False
        Me.grpManualSettings.Location = New System.Drawing.Point(12, 89)
        Me.grpManualSettings.Name = "grpManualSettings"
        Me.grpManualSettings.Size = New System.Drawing.Size(288, 143)
        Me.grpManualSettings.TabIndex = 1
        Me.grpManualSettings.TabStop = False
        Me.grpManualSettings.Text = "Manual Settings"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(6, 111)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(56, 13)
        Me.lblPassword.TabIndex = 7
        Me.lblPassword.Text = "Password:"
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(6, 85)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(58, 13)
        Me.lblUsername.TabIndex = 5
        Me.lblUsername.Text = "Username:"
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(179, 59)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(29, 13)
        Me.lblPort.TabIndex = 3
        Me.lblPort.Text = "Port:"
        '
        'chkBypass
        '
        Me.chkBypass.AutoSize = True
        Me.chkBypass.Location = New System.Drawing.Point(9, 30)
        Me.chkBypass.Name = "chkBypass"
        Me.chkBypass.Size = New System.Drawing.Size(211, 17)
        Me.chkBypass.TabIndex = 0
        Me.chkBypass.Text = "Bypass proxy server for local addresses"
        Me.chkBypass.UseVisualStyleBackColor = True
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(6, 59)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(48, 13)
        Me.lblAddress.TabIndex = 1
        Me.lblAddress.Text = "Address:"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(214, 56)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(57, 20)
        Me.txtPort.TabIndex = 4
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(70, 108)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(201, 20)
        Me.txtPassword.TabIndex = 8
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(70, 82)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(201, 20)
        Me.txtUsername.TabIndex = 6
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(70, 56)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(106, 20)
        Me.txtAddress.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(225, 241)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(144, 241)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'ProxyConfiguration
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(313, 272)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpManualSettings)
        Me.Controls.Add(Me.grpProxyMode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ProxyConfiguration"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Proxy Server Settings"
        Me.grpProxyMode.ResumeLayout(False)
        Me.grpProxyMode.PerformLayout()
        Me.grpManualSettings.ResumeLayout(False)
        Me.grpManualSettings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents grpProxyMode As GroupBox
    Private WithEvents rbAutomatic As RadioButton
    Private WithEvents grpManualSettings As GroupBox
    Private WithEvents rbManual As RadioButton
    Private WithEvents txtAddress As TextBox
    Private WithEvents lblPort As Label
    Private WithEvents lblAddress As Label
    Private WithEvents txtPort As TextBox
    Private WithEvents chkBypass As CheckBox
    Private WithEvents lblPassword As Label
    Private WithEvents lblUsername As Label
    Private WithEvents txtUsername As TextBox
    Private WithEvents txtPassword As TextBox
    Private WithEvents btnCancel As Button
    Private WithEvents btnOk As Button
End Class
