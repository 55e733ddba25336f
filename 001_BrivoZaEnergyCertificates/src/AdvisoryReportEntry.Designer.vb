<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvisoryReportEntry
    Inherits System.Windows.Forms.UserControl

    ''' <summary> 
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary> 
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.fpBody = New System.Windows.Forms.FlowLayoutPanel()
        Me.grpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMain
        '
        Me.grpMain.Controls.Add(Me.fpBody)
        Me.grpMain.Location = New System.Drawing.Point(0, 0)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(440, 525)
        Me.grpMain.TabIndex = 0
        Me.grpMain.TabStop = False
        Me.grpMain.Text = "Section Title"
        '
        'fpBody
        '
        Me.fpBody.AutoScroll = True
        Me.fpBody.Location = New System.Drawing.Point(4, 20)
        Me.fpBody.Name = "fpBody"
        Me.fpBody.Size = New System.Drawing.Size(430, 499)
        Me.fpBody.TabIndex = 0
        '
        'AdvisoryReportEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpMain)
        Me.Name = "AdvisoryReportEntry"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.grpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpMain As System.Windows.Forms.GroupBox
    Private WithEvents fpBody As System.Windows.Forms.FlowLayoutPanel

End Class
