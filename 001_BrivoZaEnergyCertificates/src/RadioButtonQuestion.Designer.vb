<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RadioButtonQuestion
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
        Me.lblYesNo = New System.Windows.Forms.Label()
        Me.fpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'fpMain
        '
        Me.fpMain.AutoSize = True
        Me.fpMain.Controls.Add(Me.lblQuestion)
        Me.fpMain.Controls.Add(Me.lblYesNo)
        Me.fpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fpMain.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.fpMain.Location = New System.Drawing.Point(0, 0)
        Me.fpMain.MaximumSize = New System.Drawing.Size(420, 500)
        Me.fpMain.Name = "fpMain"
        Me.fpMain.Size = New System.Drawing.Size(420, 34)
        Me.fpMain.TabIndex = 1
        '
        'lblQuestion
        '
        Me.lblQuestion.AutoSize = True
        Me.lblQuestion.Location = New System.Drawing.Point(3, 0)
        Me.lblQuestion.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(56, 13)
        Me.lblQuestion.TabIndex = 0
        Me.lblQuestion.Text = "a question"
        '
        'lblYesNo
        '
        Me.lblYesNo.AutoSize = True
        Me.lblYesNo.Location = New System.Drawing.Point(250, 18)
        Me.lblYesNo.Margin = New System.Windows.Forms.Padding(250, 0, 3, 3)
        Me.lblYesNo.Name = "lblYesNo"
        Me.lblYesNo.Size = New System.Drawing.Size(150, 13)
        Me.lblYesNo.TabIndex = 1
        Me.lblYesNo.Text = "Yes            No       Don't know"
        '
        'RadioButtonQuestion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.fpMain)
        Me.MaximumSize = New System.Drawing.Size(420, 500)
        Me.Name = "RadioButtonQuestion"
        Me.Size = New System.Drawing.Size(420, 34)
        Me.fpMain.ResumeLayout(False)
        Me.fpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents fpMain As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents lblQuestion As System.Windows.Forms.Label
    Private WithEvents lblYesNo As System.Windows.Forms.Label

End Class
