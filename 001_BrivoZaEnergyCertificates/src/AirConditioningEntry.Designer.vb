<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AirConditioningEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AirConditioningEntry))
        Me.grpAirCon = New System.Windows.Forms.GroupBox()
        Me.txtKnownOutput = New System.Windows.Forms.TextBox()
        Me.cmbHasReportBeenCommissioned = New System.Windows.Forms.ComboBox()
        Me.cmbEstimatedOutput = New System.Windows.Forms.ComboBox()
        Me.cmbIsOutputKnown = New System.Windows.Forms.ComboBox()
        Me.cmbHasAirCon = New System.Windows.Forms.ComboBox()
        Me.lblEstimatedOutputNote = New System.Windows.Forms.Label()
        Me.lblHasReportBeenCommissioned = New System.Windows.Forms.Label()
        Me.lblEstimatedOutput = New System.Windows.Forms.Label()
        Me.lblKnownOutputNote = New System.Windows.Forms.Label()
        Me.lblKnownOutput = New System.Windows.Forms.Label()
        Me.lblIsOutputKnown = New System.Windows.Forms.Label()
        Me.lblHasAirCon = New System.Windows.Forms.Label()
        Me.lblPreviousVersion = New System.Windows.Forms.Label()
        Me.grpAirCon.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAirCon
        '
        Me.grpAirCon.Controls.Add(Me.txtKnownOutput)
        Me.grpAirCon.Controls.Add(Me.cmbHasReportBeenCommissioned)
        Me.grpAirCon.Controls.Add(Me.cmbEstimatedOutput)
        Me.grpAirCon.Controls.Add(Me.cmbIsOutputKnown)
        Me.grpAirCon.Controls.Add(Me.cmbHasAirCon)
        Me.grpAirCon.Controls.Add(Me.lblEstimatedOutputNote)
        Me.grpAirCon.Controls.Add(Me.lblHasReportBeenCommissioned)
        Me.grpAirCon.Controls.Add(Me.lblEstimatedOutput)
        Me.grpAirCon.Controls.Add(Me.lblKnownOutputNote)
        Me.grpAirCon.Controls.Add(Me.lblKnownOutput)
        Me.grpAirCon.Controls.Add(Me.lblIsOutputKnown)
        Me.grpAirCon.Controls.Add(Me.lblHasAirCon)
        Me.grpAirCon.Location = New System.Drawing.Point(3, 3)
        Me.grpAirCon.Name = "grpAirCon"
        Me.grpAirCon.Size = New System.Drawing.Size(417, 399)
        Me.grpAirCon.TabIndex = 0
        Me.grpAirCon.TabStop = False
        Me.grpAirCon.Text = "Air Conditioning Survey"
        '
        'txtKnownOutput
        '
        Me.txtKnownOutput.Location = New System.Drawing.Point(293, 109)
        Me.txtKnownOutput.Name = "txtKnownOutput"
        Me.txtKnownOutput.Size = New System.Drawing.Size(109, 20)
        Me.txtKnownOutput.TabIndex = 2
        '
        'cmbHasReportBeenCommissioned
        '
        Me.cmbHasReportBeenCommissioned.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHasReportBeenCommissioned.FormattingEnabled = True
        Me.cmbHasReportBeenCommissioned.Items.AddRange(New Object() {"Yes - Completed", "Yes - Commissioned", "No", "Don't Know", "Not Relevant"})
        Me.cmbHasReportBeenCommissioned.Location = New System.Drawing.Point(293, 326)
        Me.cmbHasReportBeenCommissioned.Name = "cmbHasReportBeenCommissioned"
        Me.cmbHasReportBeenCommissioned.Size = New System.Drawing.Size(109, 21)
        Me.cmbHasReportBeenCommissioned.TabIndex = 1
        '
        'cmbEstimatedOutput
        '
        Me.cmbEstimatedOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstimatedOutput.FormattingEnabled = True
        Me.cmbEstimatedOutput.Items.AddRange(New Object() {"< 12 kW", "12 kW - 250 kW", "> 250 kW"})
        Me.cmbEstimatedOutput.Location = New System.Drawing.Point(293, 210)
        Me.cmbEstimatedOutput.Name = "cmbEstimatedOutput"
        Me.cmbEstimatedOutput.Size = New System.Drawing.Size(109, 21)
        Me.cmbEstimatedOutput.TabIndex = 1
        '
        'cmbIsOutputKnown
        '
        Me.cmbIsOutputKnown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIsOutputKnown.FormattingEnabled = True
        Me.cmbIsOutputKnown.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbIsOutputKnown.Location = New System.Drawing.Point(293, 69)
        Me.cmbIsOutputKnown.Name = "cmbIsOutputKnown"
        Me.cmbIsOutputKnown.Size = New System.Drawing.Size(109, 21)
        Me.cmbIsOutputKnown.TabIndex = 1
        '
        'cmbHasAirCon
        '
        Me.cmbHasAirCon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHasAirCon.FormattingEnabled = True
        Me.cmbHasAirCon.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbHasAirCon.Location = New System.Drawing.Point(293, 31)
        Me.cmbHasAirCon.Name = "cmbHasAirCon"
        Me.cmbHasAirCon.Size = New System.Drawing.Size(109, 21)
        Me.cmbHasAirCon.TabIndex = 1
        '
        'lblEstimatedOutputNote
        '
        Me.lblEstimatedOutputNote.Location = New System.Drawing.Point(6, 257)
        Me.lblEstimatedOutputNote.Name = "lblEstimatedOutputNote"
        Me.lblEstimatedOutputNote.Size = New System.Drawing.Size(395, 56)
        Me.lblEstimatedOutputNote.TabIndex = 0
        Me.lblEstimatedOutputNote.Text = resources.GetString("lblEstimatedOutputNote.Text")
        '
        'lblHasReportBeenCommissioned
        '
        Me.lblHasReportBeenCommissioned.Location = New System.Drawing.Point(7, 329)
        Me.lblHasReportBeenCommissioned.Name = "lblHasReportBeenCommissioned"
        Me.lblHasReportBeenCommissioned.Size = New System.Drawing.Size(276, 56)
        Me.lblHasReportBeenCommissioned.TabIndex = 0
        Me.lblHasReportBeenCommissioned.Text = "Has an air-conditioning inspection been commissioned for compliance with Energy P" & _
    "erformance of Buildings regulations?"
        '
        'lblEstimatedOutput
        '
        Me.lblEstimatedOutput.Location = New System.Drawing.Point(7, 213)
        Me.lblEstimatedOutput.Name = "lblEstimatedOutput"
        Me.lblEstimatedOutput.Size = New System.Drawing.Size(276, 32)
        Me.lblEstimatedOutput.TabIndex = 0
        Me.lblEstimatedOutput.Text = "If the actual output is unknown, what is the estimated total effective rated out" & _
    "put of the air-conditioning system?"
        '
        'lblKnownOutputNote
        '
        Me.lblKnownOutputNote.Location = New System.Drawing.Point(7, 157)
        Me.lblKnownOutputNote.Name = "lblKnownOutputNote"
        Me.lblKnownOutputNote.Size = New System.Drawing.Size(395, 50)
        Me.lblKnownOutputNote.TabIndex = 0
        Me.lblKnownOutputNote.Text = "Note: One or more air-conditioning units within a building controlled by a single" & _
    " person are considered as a single air-conditioning system for the purposes of t" & _
    "he regulations."
        '
        'lblKnownOutput
        '
        Me.lblKnownOutput.Location = New System.Drawing.Point(7, 112)
        Me.lblKnownOutput.Name = "lblKnownOutput"
        Me.lblKnownOutput.Size = New System.Drawing.Size(276, 31)
        Me.lblKnownOutput.TabIndex = 0
        Me.lblKnownOutput.Text = "What is the total effective rated output of the air conditioning system in the bu" & _
    "ilding? (kW)"
        '
        'lblIsOutputKnown
        '
        Me.lblIsOutputKnown.Location = New System.Drawing.Point(7, 69)
        Me.lblIsOutputKnown.Name = "lblIsOutputKnown"
        Me.lblIsOutputKnown.Size = New System.Drawing.Size(276, 31)
        Me.lblIsOutputKnown.TabIndex = 0
        Me.lblIsOutputKnown.Text = "Is the total effective rated output of the air conditioning system in the buildin" & _
    "g known?"
        '
        'lblHasAirCon
        '
        Me.lblHasAirCon.AutoSize = True
        Me.lblHasAirCon.Location = New System.Drawing.Point(7, 34)
        Me.lblHasAirCon.Name = "lblHasAirCon"
        Me.lblHasAirCon.Size = New System.Drawing.Size(246, 13)
        Me.lblHasAirCon.TabIndex = 0
        Me.lblHasAirCon.Text = "Does the building have an air conditioning system?"
        '
        'lblPreviousVersion
        '
        Me.lblPreviousVersion.Location = New System.Drawing.Point(4, 416)
        Me.lblPreviousVersion.Name = "lblPreviousVersion"
        Me.lblPreviousVersion.Size = New System.Drawing.Size(416, 76)
        Me.lblPreviousVersion.TabIndex = 1
        Me.lblPreviousVersion.Text = resources.GetString("lblPreviousVersion.Text")
        Me.lblPreviousVersion.Visible = False
        '
        'AirConditioningEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblPreviousVersion)
        Me.Controls.Add(Me.grpAirCon)
        Me.Name = "AirConditioningEntry"
        Me.Size = New System.Drawing.Size(423, 525)
        Me.grpAirCon.ResumeLayout(False)
        Me.grpAirCon.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpAirCon As System.Windows.Forms.GroupBox
    Private WithEvents lblPreviousVersion As System.Windows.Forms.Label
    Private WithEvents lblHasAirCon As System.Windows.Forms.Label
    Private WithEvents cmbHasAirCon As System.Windows.Forms.ComboBox
    Private WithEvents lblIsOutputKnown As System.Windows.Forms.Label
    Private WithEvents cmbIsOutputKnown As System.Windows.Forms.ComboBox
    Private WithEvents lblKnownOutput As System.Windows.Forms.Label
    Private WithEvents txtKnownOutput As System.Windows.Forms.TextBox
    Private WithEvents lblKnownOutputNote As System.Windows.Forms.Label
    Private WithEvents lblEstimatedOutput As System.Windows.Forms.Label
    Private WithEvents cmbEstimatedOutput As System.Windows.Forms.ComboBox
    Private WithEvents lblEstimatedOutputNote As System.Windows.Forms.Label
    Private WithEvents lblHasReportBeenCommissioned As System.Windows.Forms.Label
    Private WithEvents cmbHasReportBeenCommissioned As System.Windows.Forms.ComboBox

End Class
