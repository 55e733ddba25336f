<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FloorAreaEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FloorAreaEntry))
        Dim Benchmark2 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Dim Benchmark3 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Dim Benchmark4 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Dim Benchmark5 As BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark = New BrivoZa.EnergyCertificates.BusinessObjects.DECs.Benchmark()
        Me.ucFloorArea1 = New BrivoZa.EnergyCertificates.BenchmarkFloorArea()
        Me.ucFloorArea2 = New BrivoZa.EnergyCertificates.BenchmarkFloorArea()
        Me.ucFloorArea3 = New BrivoZa.EnergyCertificates.BenchmarkFloorArea()
        Me.ucFloorArea4 = New BrivoZa.EnergyCertificates.BenchmarkFloorArea()
        Me.ucFloorArea5 = New BrivoZa.EnergyCertificates.BenchmarkFloorArea()
        Me.SuspendLayout()
        'ucFloorArea1
        Benchmark1.AreaMetric = ""
        Benchmark1.CIPBenchmark = Nothing
        Benchmark1.FloorArea = 0.0R
        Benchmark1.IsMainBenchmark = False
        Benchmark1.Name = ""
        Benchmark1.Occupancy = 0.0R
        Benchmark1.OccupancyType = "Standard"
        Benchmark1.Parent = Nothing
        Benchmark1.SeperableFloorArea = 0.0R
        Benchmark1.Subcategory = ""
        Benchmark1.TotalUsableFloorArea = 0.0R
        Me.ucFloorArea1.Benchmark = Benchmark1
        Me.ucFloorArea1.Location = New System.Drawing.Point(0, 0)
        Me.ucFloorArea1.Margin = New System.Windows.Forms.Padding(0)
        Me.ucFloorArea1.Name = "ucFloorArea1"
        Me.ucFloorArea1.Size = New System.Drawing.Size(440, 98)
        Me.ucFloorArea1.TabIndex = 1
        'ucFloorArea2
        Benchmark2.AreaMetric = ""
        Benchmark2.CIPBenchmark = Nothing
        Benchmark2.FloorArea = 0.0R
        Benchmark2.IsMainBenchmark = False
        Benchmark2.Name = ""
        Benchmark2.Occupancy = 0.0R
        Benchmark2.OccupancyType = "Standard"
        Benchmark2.Parent = Nothing
        Benchmark2.SeperableFloorArea = 0.0R
        Benchmark2.Subcategory = ""
        Benchmark2.TotalUsableFloorArea = 0.0R
        Me.ucFloorArea2.Benchmark = Benchmark2
        Me.ucFloorArea2.Location = New System.Drawing.Point(0, 102)
        Me.ucFloorArea2.Margin = New System.Windows.Forms.Padding(0)
        Me.ucFloorArea2.Name = "ucFloorArea2"
        Me.ucFloorArea2.Size = New System.Drawing.Size(440, 98)
        Me.ucFloorArea2.TabIndex = 2
        'ucFloorArea3
        Benchmark3.AreaMetric = ""
        Benchmark3.CIPBenchmark = Nothing
        Benchmark3.FloorArea = 0.0R
        Benchmark3.IsMainBenchmark = False
        Benchmark3.Name = ""
        Benchmark3.Occupancy = 0.0R
        Benchmark3.OccupancyType = "Standard"
        Benchmark3.Parent = Nothing
        Benchmark3.SeperableFloorArea = 0.0R
        Benchmark3.Subcategory = ""
        Benchmark3.TotalUsableFloorArea = 0.0R
        Me.ucFloorArea3.Benchmark = Benchmark3
        Me.ucFloorArea3.Location = New System.Drawing.Point(0, 204)
        Me.ucFloorArea3.Margin = New System.Windows.Forms.Padding(0)
        Me.ucFloorArea3.Name = "ucFloorArea3"
        Me.ucFloorArea3.Size = New System.Drawing.Size(440, 98)
        Me.ucFloorArea3.TabIndex = 3
        'ucFloorArea4
        Benchmark4.AreaMetric = ""
        Benchmark4.CIPBenchmark = Nothing
        Benchmark4.FloorArea = 0.0R
        Benchmark4.IsMainBenchmark = False
        Benchmark4.Name = ""
        Benchmark4.Occupancy = 0.0R
        Benchmark4.OccupancyType = "Standard"
        Benchmark4.Parent = Nothing
        Benchmark4.SeperableFloorArea = 0.0R
        Benchmark4.Subcategory = ""
        Benchmark4.TotalUsableFloorArea = 0.0R
        Me.ucFloorArea4.Benchmark = Benchmark4
        Me.ucFloorArea4.Location = New System.Drawing.Point(0, 306)
        Me.ucFloorArea4.Margin = New System.Windows.Forms.Padding(0)
        Me.ucFloorArea4.Name = "ucFloorArea4"
        Me.ucFloorArea4.Size = New System.Drawing.Size(440, 98)
        Me.ucFloorArea4.TabIndex = 4
        'ucFloorArea5
        Benchmark5.AreaMetric = ""
        Benchmark5.CIPBenchmark = Nothing
        Benchmark5.FloorArea = 0.0R
        Benchmark5.IsMainBenchmark = False
        Benchmark5.Name = ""
        Benchmark5.Occupancy = 0.0R
        Benchmark5.OccupancyType = "Standard"
        Benchmark5.Parent = Nothing
        Benchmark5.SeperableFloorArea = 0.0R
        Benchmark5.Subcategory = ""
        Benchmark5.TotalUsableFloorArea = 0.0R
        Me.ucFloorArea5.Benchmark = Benchmark5
        Me.ucFloorArea5.Location = New System.Drawing.Point(0, 408)
        Me.ucFloorArea5.Margin = New System.Windows.Forms.Padding(0)
        Me.ucFloorArea5.Name = "ucFloorArea5"
        Me.ucFloorArea5.Size = New System.Drawing.Size(440, 98)
        Me.ucFloorArea5.TabIndex = 5
        'FloorAreaEntry
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ucFloorArea5)
        Me.Controls.Add(Me.ucFloorArea4)
        Me.Controls.Add(Me.ucFloorArea3)
        Me.Controls.Add(Me.ucFloorArea2)
        Me.Controls.Add(Me.ucFloorArea1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "FloorAreaEntry"
        Me.Size = New System.Drawing.Size(440, 525)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ucFloorArea1 As BrivoZa.EnergyCertificates.BenchmarkFloorArea
    Private WithEvents ucFloorArea2 As BrivoZa.EnergyCertificates.BenchmarkFloorArea
    Private WithEvents ucFloorArea3 As BrivoZa.EnergyCertificates.BenchmarkFloorArea
    Private WithEvents ucFloorArea4 As BrivoZa.EnergyCertificates.BenchmarkFloorArea
    Private WithEvents ucFloorArea5 As BrivoZa.EnergyCertificates.BenchmarkFloorArea

End Class
