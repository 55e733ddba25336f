<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiSelectListQuestion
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
        Me.fpMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.lbAnswers = New System.Windows.Forms.ListBox()
        Me.fpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'fpMain
        '
        Me.fpMain.AutoSize = True
        Me.fpMain.Controls.Add(Me.lblQuestion)
        Me.fpMain.Controls.Add(Me.lbAnswers)
        Me.fpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fpMain.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.fpMain.Location = New System.Drawing.Point(0, 0)
        Me.fpMain.MaximumSize = New System.Drawing.Size(420, 500)
        Me.fpMain.Name = "fpMain"
        Me.fpMain.Size = New System.Drawing.Size(420, 36)
        Me.fpMain.TabIndex = 1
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
        'lbAnswers
        '
        Me.lbAnswers.FormattingEnabled = True
        Me.lbAnswers.HorizontalScrollbar = True
        Me.lbAnswers.Location = New System.Drawing.Point(3, 16)
        Me.lbAnswers.Name = "lbAnswers"
        Me.lbAnswers.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbAnswers.Size = New System.Drawing.Size(372, 17)
        Me.lbAnswers.TabIndex = 1
        '
        'MultiSelectListQuestion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.fpMain)
        Me.Name = "MultiSelectListQuestion"
        Me.Size = New System.Drawing.Size(423, 36)
        Me.fpMain.ResumeLayout(False)
        Me.fpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents fpMain As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents lblQuestion As System.Windows.Forms.Label
    Private WithEvents lbAnswers As System.Windows.Forms.ListBox

End Class
