<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BenchmarkSelection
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
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node1")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node2")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node3")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node0", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3})
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node5")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node6")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node7")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node4", New System.Windows.Forms.TreeNode() {TreeNode5, TreeNode6, TreeNode7})
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node9")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node10")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node11")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node8", New System.Windows.Forms.TreeNode() {TreeNode9, TreeNode10, TreeNode11})
        Me.grpBenchmarks = New System.Windows.Forms.GroupBox()
        Me.lblMainCategory = New System.Windows.Forms.Label()
        Me.cmbMainBenchmark = New System.Windows.Forms.ComboBox()
        Me.bsCertificate = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsBenchmarks = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblBenchmarks = New System.Windows.Forms.Label()
        Me.tvBenchmarks = New System.Windows.Forms.TreeView()
        Me.epCertificate = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblMissingBenchmarkWarning = New System.Windows.Forms.Label()
        Me.grpBenchmarks.SuspendLayout()
        CType(Me.bsCertificate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsBenchmarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epCertificate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpBenchmarks
        '
        Me.grpBenchmarks.Controls.Add(Me.lblMissingBenchmarkWarning)
        Me.grpBenchmarks.Controls.Add(Me.lblMainCategory)
        Me.grpBenchmarks.Controls.Add(Me.cmbMainBenchmark)
        Me.grpBenchmarks.Controls.Add(Me.lblBenchmarks)
        Me.grpBenchmarks.Controls.Add(Me.tvBenchmarks)
        Me.grpBenchmarks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBenchmarks.Location = New System.Drawing.Point(0, 0)
        Me.grpBenchmarks.Name = "grpBenchmarks"
        Me.grpBenchmarks.Size = New System.Drawing.Size(415, 525)
        Me.grpBenchmarks.TabIndex = 0
        Me.grpBenchmarks.TabStop = False
        Me.grpBenchmarks.Text = "Benchmarks"
        '
        'lblMainCategory
        '
        Me.lblMainCategory.AutoSize = True
        Me.lblMainCategory.Location = New System.Drawing.Point(7, 453)
        Me.lblMainCategory.Name = "lblMainCategory"
        Me.lblMainCategory.Size = New System.Drawing.Size(165, 13)
        Me.lblMainCategory.TabIndex = 3
        Me.lblMainCategory.Text = "Select main benchmark category:"
        '
        'cmbMainBenchmark
        '
        Me.cmbMainBenchmark.DataBindings.Add(New System.Windows.Forms.Binding("SelectedItem", Me.bsCertificate, "MainBenchmark", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbMainBenchmark.DataSource = Me.bsBenchmarks
        Me.cmbMainBenchmark.DisplayMember = "Name"
        Me.cmbMainBenchmark.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMainBenchmark.FormattingEnabled = True
        Me.cmbMainBenchmark.Location = New System.Drawing.Point(190, 450)
        Me.cmbMainBenchmark.Name = "cmbMainBenchmark"
        Me.cmbMainBenchmark.Size = New System.Drawing.Size(201, 21)
        Me.cmbMainBenchmark.TabIndex = 2
        '
        'bsCertificate
        '
        Me.bsCertificate.DataSource = GetType(BusinessObjects.DECs.CertificateData)
        '
        'bsBenchmarks
        '
        Me.bsBenchmarks.DataSource = GetType(BusinessObjects.DECs.Benchmark)
        '
        'lblBenchmarks
        '
        Me.lblBenchmarks.AutoSize = True
        Me.lblBenchmarks.Location = New System.Drawing.Point(7, 24)
        Me.lblBenchmarks.Name = "lblBenchmarks"
        Me.lblBenchmarks.Size = New System.Drawing.Size(224, 13)
        Me.lblBenchmarks.TabIndex = 1
        Me.lblBenchmarks.Text = "Select the appropriate Benchmark Categories:"
        '
        'tvBenchmarks
        '
        Me.tvBenchmarks.CheckBoxes = True
        Me.tvBenchmarks.Location = New System.Drawing.Point(7, 40)
        Me.tvBenchmarks.Name = "tvBenchmarks"
        TreeNode1.Name = "Node1"
        TreeNode1.Text = "Node1"
        TreeNode2.Name = "Node2"
        TreeNode2.Text = "Node2"
        TreeNode3.Name = "Node3"
        TreeNode3.Text = "Node3"
        TreeNode4.Name = "Node0"
        TreeNode4.Text = "Node0"
        TreeNode5.Name = "Node5"
        TreeNode5.Text = "Node5"
        TreeNode6.Name = "Node6"
        TreeNode6.Text = "Node6"
        TreeNode7.Name = "Node7"
        TreeNode7.Text = "Node7"
        TreeNode8.Name = "Node4"
        TreeNode8.Text = "Node4"
        TreeNode9.Name = "Node9"
        TreeNode9.Text = "Node9"
        TreeNode10.Name = "Node10"
        TreeNode10.Text = "Node10"
        TreeNode11.Name = "Node11"
        TreeNode11.Text = "Node11"
        TreeNode12.Name = "Node8"
        TreeNode12.Text = "Node8"
        Me.tvBenchmarks.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode8, TreeNode12})
        Me.tvBenchmarks.Size = New System.Drawing.Size(384, 404)
        Me.tvBenchmarks.TabIndex = 0
        '
        'epCertificate
        '
        Me.epCertificate.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epCertificate.ContainerControl = Me
        Me.epCertificate.DataSource = Me.bsCertificate
        '
        'lblMissingBenchmarkWarning
        '
        Me.lblMissingBenchmarkWarning.ForeColor = System.Drawing.Color.Red
        Me.lblMissingBenchmarkWarning.Location = New System.Drawing.Point(7, 482)
        Me.lblMissingBenchmarkWarning.Name = "lblMissingBenchmarkWarning"
        Me.lblMissingBenchmarkWarning.Size = New System.Drawing.Size(384, 40)
        Me.lblMissingBenchmarkWarning.TabIndex = 4
        Me.lblMissingBenchmarkWarning.Text = "One or more benchmarks have not been found in the current CIP file. These benchmar" & _
    "ks will have to be updated if a new certificate is created."
        Me.lblMissingBenchmarkWarning.Visible = False
        '
        'BenchmarkSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpBenchmarks)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "BenchmarkSelection"
        Me.Size = New System.Drawing.Size(415, 525)
        Me.grpBenchmarks.ResumeLayout(False)
        Me.grpBenchmarks.PerformLayout()
        CType(Me.bsCertificate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsBenchmarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epCertificate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpBenchmarks As System.Windows.Forms.GroupBox
    Private WithEvents lblBenchmarks As System.Windows.Forms.Label
    Private WithEvents tvBenchmarks As System.Windows.Forms.TreeView
    Private WithEvents lblMainCategory As System.Windows.Forms.Label
    Private WithEvents bsBenchmarks As System.Windows.Forms.BindingSource
    Private WithEvents cmbMainBenchmark As System.Windows.Forms.ComboBox
    Private WithEvents bsCertificate As System.Windows.Forms.BindingSource
    Private WithEvents epCertificate As System.Windows.Forms.ErrorProvider
    Private WithEvents lblMissingBenchmarkWarning As System.Windows.Forms.Label

End Class
