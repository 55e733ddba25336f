<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OccupanciesEntry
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
        Dim Benchmark1 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OccupanciesEntry))
        Dim Benchmark2 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Dim Benchmark3 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Dim Benchmark4 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Dim Benchmark5 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Me.ucOccupancies1 = New BrivoZa.EnergyCertificates.BenchmarkOccupancy()
        Me.ucOccupancies2 = New BrivoZa.EnergyCertificates.BenchmarkOccupancy()
        Me.ucOccupancies3 = New BrivoZa.EnergyCertificates.BenchmarkOccupancy()
        Me.ucOccupancies4 = New BrivoZa.EnergyCertificates.BenchmarkOccupancy()
        Me.ucOccupancies5 = New BrivoZa.EnergyCertificates.BenchmarkOccupancy()
        Me.SuspendLayout()
        '
        'ucOccupancies1
        '
        Benchmark1.AreaMetric = ""
        Benchmark1.CIPBenchmark = Nothing
        Benchmark1.FloorArea = 0.0R
        Benchmark1.IsMainBenchmark = False
        Benchmark1.Name = ""
        Benchmark1.Occupancy = 0.0R
        Benchmark1.OccupancyType = Nothing
        Benchmark1.Parent = Nothing
        Benchmark1.SeperableFloorArea = 0.0R
        Benchmark1.Subcategory = ""
        Benchmark1.TotalUsableFloorArea = 0.0R
        Me.ucOccupancies1.Benchmark = Benchmark1
        Me.ucOccupancies1.Location = New System.Drawing.Point(0, 0)
        Me.ucOccupancies1.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOccupancies1.Name = "ucOccupancies1"
        Me.ucOccupancies1.Size = New System.Drawing.Size(440, 84)
        Me.ucOccupancies1.TabIndex = 1
        '
        'ucOccupancies2
        '
        Benchmark2.AreaMetric = ""
        Benchmark2.CIPBenchmark = Nothing
        Benchmark2.FloorArea = 0.0R
        Benchmark2.IsMainBenchmark = False
        Benchmark2.Name = ""
        Benchmark2.Occupancy = 0.0R
        Benchmark2.OccupancyType = Nothing
        Benchmark2.Parent = Nothing
        Benchmark2.SeperableFloorArea = 0.0R
        Benchmark2.Subcategory = ""
        Benchmark2.TotalUsableFloorArea = 0.0R
        Me.ucOccupancies2.Benchmark = Benchmark2
        Me.ucOccupancies2.Location = New System.Drawing.Point(0, 88)
        Me.ucOccupancies2.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOccupancies2.Name = "ucOccupancies2"
        Me.ucOccupancies2.Size = New System.Drawing.Size(440, 84)
        Me.ucOccupancies2.TabIndex = 2
        '
        'ucOccupancies3
        '
        Benchmark3.AreaMetric = ""
        Benchmark3.CIPBenchmark = Nothing
        Benchmark3.FloorArea = 0.0R
        Benchmark3.IsMainBenchmark = False
        Benchmark3.Name = ""
        Benchmark3.Occupancy = 0.0R
        Benchmark3.OccupancyType = Nothing
        Benchmark3.Parent = Nothing
        Benchmark3.SeperableFloorArea = 0.0R
        Benchmark3.Subcategory = ""
        Benchmark3.TotalUsableFloorArea = 0.0R
        Me.ucOccupancies3.Benchmark = Benchmark3
        Me.ucOccupancies3.Location = New System.Drawing.Point(0, 176)
        Me.ucOccupancies3.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOccupancies3.Name = "ucOccupancies3"
        Me.ucOccupancies3.Size = New System.Drawing.Size(440, 84)
        Me.ucOccupancies3.TabIndex = 3
        '
        'ucOccupancies4
        '
        Benchmark4.AreaMetric = ""
        Benchmark4.CIPBenchmark = Nothing
        Benchmark4.FloorArea = 0.0R
        Benchmark4.IsMainBenchmark = False
        Benchmark4.Name = ""
        Benchmark4.Occupancy = 0.0R
        Benchmark4.OccupancyType = Nothing
        Benchmark4.Parent = Nothing
        Benchmark4.SeperableFloorArea = 0.0R
        Benchmark4.Subcategory = ""
        Benchmark4.TotalUsableFloorArea = 0.0R
        Me.ucOccupancies4.Benchmark = Benchmark4
        Me.ucOccupancies4.Location = New System.Drawing.Point(0, 264)
        Me.ucOccupancies4.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOccupancies4.Name = "ucOccupancies4"
        Me.ucOccupancies4.Size = New System.Drawing.Size(440, 84)
        Me.ucOccupancies4.TabIndex = 4
        '
        'ucOccupancies5
        '
        Benchmark5.AreaMetric = ""
        Benchmark5.CIPBenchmark = Nothing
        Benchmark5.FloorArea = 0.0R
        Benchmark5.IsMainBenchmark = False
        Benchmark5.Name = ""
        Benchmark5.Occupancy = 0.0R
        Benchmark5.OccupancyType = Nothing
        Benchmark5.Parent = Nothing
        Benchmark5.SeperableFloorArea = 0.0R
        Benchmark5.Subcategory = ""
        Benchmark5.TotalUsableFloorArea = 0.0R
        Me.ucOccupancies5.Benchmark = Benchmark5
        Me.ucOccupancies5.Location = New System.Drawing.Point(0, 352)
        Me.ucOccupancies5.Margin = New System.Windows.Forms.Padding(0)
        Me.ucOccupancies5.Name = "ucOccupancies5"
        Me.ucOccupancies5.Size = New System.Drawing.Size(440, 84)
        Me.ucOccupancies5.TabIndex = 5
        '
        'OccupanciesEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ucOccupancies5)
        Me.Controls.Add(Me.ucOccupancies4)
        Me.Controls.Add(Me.ucOccupancies3)
        Me.Controls.Add(Me.ucOccupancies2)
        Me.Controls.Add(Me.ucOccupancies1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "OccupanciesEntry"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ucOccupancies1 As BrivoZa.EnergyCertificates.BenchmarkOccupancy
    Private WithEvents ucOccupancies2 As BrivoZa.EnergyCertificates.BenchmarkOccupancy
    Private WithEvents ucOccupancies3 As BrivoZa.EnergyCertificates.BenchmarkOccupancy
    Private WithEvents ucOccupancies4 As BrivoZa.EnergyCertificates.BenchmarkOccupancy
    Private WithEvents ucOccupancies5 As BrivoZa.EnergyCertificates.BenchmarkOccupancy

End Class
