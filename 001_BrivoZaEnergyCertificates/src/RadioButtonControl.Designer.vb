<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RadioButtonControl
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
        Me.rbYes = New System.Windows.Forms.RadioButton()
        Me.rbNo = New System.Windows.Forms.RadioButton()
        Me.rbDontKnow = New System.Windows.Forms.RadioButton()
        Me.lblAnswer = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rbYes
        '
        Me.rbYes.AutoSize = True
        Me.rbYes.Location = New System.Drawing.Point(256, 3)
        Me.rbYes.Name = "rbYes"
        Me.rbYes.Size = New System.Drawing.Size(14, 13)
        Me.rbYes.TabIndex = 0
        Me.rbYes.TabStop = True
        Me.rbYes.UseVisualStyleBackColor = True
        '
        'rbNo
        '
        Me.rbNo.AutoSize = True
        Me.rbNo.Checked = True
        Me.rbNo.Location = New System.Drawing.Point(308, 3)
        Me.rbNo.Name = "rbNo"
        Me.rbNo.Size = New System.Drawing.Size(14, 13)
        Me.rbNo.TabIndex = 0
        Me.rbNo.TabStop = True
        Me.rbNo.UseVisualStyleBackColor = True
        '
        'rbDontKnow
        '
        Me.rbDontKnow.AutoSize = True
        Me.rbDontKnow.Location = New System.Drawing.Point(362, 3)
        Me.rbDontKnow.Name = "rbDontKnow"
        Me.rbDontKnow.Size = New System.Drawing.Size(14, 13)
        Me.rbDontKnow.TabIndex = 0
        Me.rbDontKnow.TabStop = True
        Me.rbDontKnow.UseVisualStyleBackColor = True
        '
        'lblAnswer
        '
        Me.lblAnswer.AutoSize = True
        Me.lblAnswer.Location = New System.Drawing.Point(3, 2)
        Me.lblAnswer.Name = "lblAnswer"
        Me.lblAnswer.Size = New System.Drawing.Size(39, 13)
        Me.lblAnswer.TabIndex = 1
        Me.lblAnswer.Text = "Label1"
        '
        'RadioButtonControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblAnswer)
        Me.Controls.Add(Me.rbDontKnow)
        Me.Controls.Add(Me.rbNo)
        Me.Controls.Add(Me.rbYes)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "RadioButtonControl"
        Me.Size = New System.Drawing.Size(408, 19)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents rbYes As System.Windows.Forms.RadioButton
    Private WithEvents rbNo As System.Windows.Forms.RadioButton
    Private WithEvents rbDontKnow As System.Windows.Forms.RadioButton
    Private WithEvents lblAnswer As System.Windows.Forms.Label

End Class
