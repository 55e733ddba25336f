<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComboBoxQuestion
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
        Me.fpMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.cmbAnswers = New System.Windows.Forms.ComboBox()
        Me.epRequired = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.fpMain.SuspendLayout()
        CType(Me.epRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fpMain
        '
        Me.fpMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fpMain.AutoSize = True
        Me.fpMain.Controls.Add(Me.lblQuestion)
        Me.fpMain.Controls.Add(Me.cmbAnswers)
        Me.fpMain.Location = New System.Drawing.Point(0, 0)
        Me.fpMain.MaximumSize = New System.Drawing.Size(400, 500)
        Me.fpMain.Name = "fpMain"
        Me.fpMain.Size = New System.Drawing.Size(400, 42)
        Me.fpMain.TabIndex = 0
        '
        'lblQuestion
        '
        Me.lblQuestion.AutoSize = True
        Me.lblQuestion.Location = New System.Drawing.Point(3, 0)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(56, 13)
        Me.lblQuestion.TabIndex = 0
        Me.lblQuestion.Text = "a question"
        '
        'cmbAnswers
        '
        Me.cmbAnswers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnswers.FormattingEnabled = True
        Me.cmbAnswers.Location = New System.Drawing.Point(3, 16)
        Me.cmbAnswers.Name = "cmbAnswers"
        Me.cmbAnswers.Size = New System.Drawing.Size(372, 21)
        Me.cmbAnswers.TabIndex = 1
        '
        'epRequired
        '
        Me.epRequired.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epRequired.ContainerControl = Me
        '
        'ComboBoxQuestion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.fpMain)
        Me.Name = "ComboBoxQuestion"
        Me.Size = New System.Drawing.Size(410, 45)
        Me.fpMain.ResumeLayout(False)
        Me.fpMain.PerformLayout()
        CType(Me.epRequired, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblQuestion As System.Windows.Forms.Label
    Private WithEvents cmbAnswers As System.Windows.Forms.ComboBox
    Private WithEvents fpMain As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents epRequired As System.Windows.Forms.ErrorProvider

End Class
