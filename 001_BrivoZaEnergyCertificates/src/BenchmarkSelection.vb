Imports BrivoZa.EnergyCertificates.BusinessObjects.DECs
Imports BrivoZa.EnergyCertificates.BusinessObjects.CentralInformationPoint
Imports BrivoZa.EnergyCertificates.DataAccess

Public Class BenchmarkSelection
    Implements IDataEntry

#Region " Properties "

    Private _certificate As CertificateData

    Public Property Certificate() As CertificateData Implements IDataEntry.Certificate
        Get
            Return _certificate
        End Get

        Set(ByVal value As CertificateData)
            _certificate = value

            ' The value must not be Nothing. UpdateBindings reads its benchmarks and rebuilds the
            ' tree.
            UpdateBindings()
        End Set
    End Property

#End Region

#Region " Constructor "

    Public Sub New()
        InitializeComponent()

        RefreshBenchmarkList()
    End Sub

#End Region

#Region " Public Methods "

    Private _isPopulating As Boolean
#End Region

    ''' <summary>
    ''' Destroy existing tree information and create a new heirarchical 
    ''' data structure for use in the majority of this screen.
    ''' </summary>
    Private Sub RefreshBenchmarkList()
        ' Repainting is held back while the tree is rebuilt.
        tvBenchmarks.BeginUpdate()
        tvBenchmarks.Nodes.Clear()

        Dim dao As ICentralInformationPointDAO = New CentralInformationPointXmlDAO(My.Settings.CIPDatabase)
        Dim nodes = dao.LoadBenchmarkCategories()
        For Each node In nodes
            Dim parent As TreeNode = tvBenchmarks.Nodes.Add(node.Name)
            ' The Tag holds the reference category. It is copied into a new Benchmark when its
            ' first subcategory is ticked.
            parent.Tag = node
            For Each subcategory In node.Subcategories
                parent.Nodes.Add(subcategory)
            Next
        Next

        tvBenchmarks.EndUpdate()
    End Sub

    ''' <summary>
    ''' Loop through each of the benchmarks and check each of the appropriate
    ''' boxes on the screen. If a benchmark is not supported by the current CIP
    ''' it will be created on the screen with a red ForeColor for warning purposes.
    ''' </summary>
    Public Sub PopulateBenchmarks()
        'Repopulate this control with correct information from the certificate object
        _isPopulating = True
        RefreshBenchmarkList()
        lblMissingBenchmarkWarning.Visible = False

        For Each certBenchmark As Benchmark In _certificate.Benchmarks
            ' Subcategories are stored as one "::"-joined string. An empty string gives no
            ' entries, so that benchmark adds nothing to the tree.
            Dim subcategories() As String = certBenchmark.Subcategory.Split(New String() {"::"}, StringSplitOptions.RemoveEmptyEntries)
            For Each subcategory As String In subcategories
                Dim mainFound = False
                Dim subFound = False

                Dim mainNode As TreeNode = Nothing

                For Each mainCategoryNode As TreeNode In tvBenchmarks.Nodes
                    ' Names are matched here ignoring case.
                    If String.Compare(certBenchmark.Name, mainCategoryNode.Text, True) = 0 Then
                        mainFound = True
                        mainNode = mainCategoryNode
                        For Each subcategoryNode As TreeNode In mainCategoryNode.Nodes
                            If String.Compare(subcategory, subcategoryNode.Text, True) = 0 Then
                                mainCategoryNode.Checked = True
                                subcategoryNode.Checked = True
                                subFound = True
                            End If
                        Next
                    End If
                Next

                If Not mainFound Then
                    ' A later subcategory of the same missing category finds this red node by
                    ' name, so the category is added only once.
                    Dim red As TreeNode = tvBenchmarks.Nodes.Add(certBenchmark.Name)
                    red.ForeColor = Color.Red
                    mainNode = red
                End If

                If Not subFound Then
                    Dim red As TreeNode = mainNode.Nodes.Add(subcategory)

                    red.ForeColor = Color.Red
                    red.Checked = True
                    mainNode.Checked = True

                    lblMissingBenchmarkWarning.Visible = True
                End If
            Next
        Next
        _isPopulating = False
    End Sub

    ''' <summary>
    ''' When a subcategory is checked or unchecked, keep its parent category
    ''' checked only while at least one of its subcategories is checked.
    ''' </summary>
    ''' <param name="sender">The object raising the event.</param>
    ''' <param name="e">A TreeViewEventArgs with event info.</param>
    Private Sub tvBenchmarks_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvBenchmarks.AfterCheck
        ' PopulateBenchmarks sets Checked in code, so without this guard every node it ticks would
        ' be written back into the certificate while it is being loaded.
        If _isPopulating Then Exit Sub
        If e.Node.Nodes.Count <> 0 Then Exit Sub

        Dim isChecked As Boolean = False
        For Each subcatNode As TreeNode In e.Node.Parent.Nodes
            If subcatNode.Checked = True Then
                isChecked = True
                Exit For
            End If
        Next

        ' This sets the parent's Checked in code, so BeforeCheck sees TreeViewAction.Unknown for
        ' it and lets the change through.
        e.Node.Parent.Checked = isChecked
    End Sub

    ''' <summary>
    ''' Handles a checkbox state change before it takes place.
    ''' Add or remove benchmarks and their corresponding subcategories from 
    ''' the certificate object according to the state. 
    ''' </summary>
    ''' <param name="sender">The object raising the event.</param>
    ''' <param name="e">A TreeViewCancelEventArgs with event info.</param>
    Private Sub tvBenchmarks_BeforeCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvBenchmarks.BeforeCheck
        If _isPopulating Then Exit Sub

        ' BeforeCheck runs before the change, so e.Node.Checked still holds the old state and this
        ' node is still counted among the ticked ones.
        If e.Node.Nodes.Count = 0 Then
            'A subcategory has been checked / unchecked
            If e.Node.Checked Then
                'This is a checked -> unchecked event
                Dim subcategories As New List(Of String)
                For Each subcategory As TreeNode In e.Node.Parent.Nodes
                    If subcategory.Checked Then subcategories.Add(subcategory.Text)
                Next
                For i As Integer = 0 To _certificate.Benchmarks.Count - 1
                    Dim certBenchmark As Benchmark = _certificate.Benchmarks(i)
                    If String.Compare(certBenchmark.Name, e.Node.Parent.Text, True) = 0 Then
                        'This is the correct benchmark
                        If subcategories.Count > 1 Then
                            subcategories.Remove(e.Node.Text)
                            certBenchmark.Subcategory = String.Join("::", subcategories)
                        Else
                            _certificate.Benchmarks.Remove(certBenchmark)
                        End If
                        Exit For
                    End If
                Next
            Else
                'This is an unchecked -> checked event
                Dim subcategories As New List(Of String)
                For Each subcategory As TreeNode In e.Node.Parent.Nodes
                    If subcategory.Checked Then subcategories.Add(subcategory.Text)
                Next

                ' The node is not ticked yet, so it is added by hand. With A ticked, ticking B
                ' stores "A::B".
                subcategories.Add(e.Node.Text)

                Dim certBenchmark As Benchmark = Nothing
                'If the parent node is already in the collection, find and add this subcategory to that node
                For Each iteration In _certificate.Benchmarks
                    If String.Compare(iteration.Name, e.Node.Parent.Text, True) = 0 Then
                        certBenchmark = iteration
                        Exit For
                    End If
                Next

                'If the parent is not in the collection we'll have to create it (and add it)
                If certBenchmark Is Nothing Then
                    If _certificate.Benchmarks.IsFull Then
                        MessageBox.Show("A maximum of five benchmarks are currently supported by this application.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Cancelling keeps the box unticked, so the tree and the certificate stay
                        ' in step.
                        e.Cancel = True
                        Exit Sub
                    End If

                    certBenchmark = New Benchmark(_certificate)
                    certBenchmark.Name = e.Node.Parent.Text
                    certBenchmark.CIPBenchmark = CType(e.Node.Parent.Tag, CIPBenchmark)
                    _certificate.Benchmarks.Add(certBenchmark)

                    ' The first category ticked becomes the main one if none is set, which the
                    ' main benchmark check requires.
                    If _certificate.MainBenchmark Is Nothing Then
                        _certificate.MainBenchmark = certBenchmark
                    End If
                End If

                certBenchmark.Subcategory = String.Join("::", subcategories)
            End If
        Else
            'A category has been checked / unchecked
            If e.Action <> TreeViewAction.Unknown Then
                'Do not allow check/uncheck of Parent nodes through GUI
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub cmbMainBenchmark_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cmbMainBenchmark.SelectionChangeCommitted
        ' The user's pick is written to the certificate at once, since Mono's binding writes a
        ' SelectedItem neither on change nor on validation.
        cmbMainBenchmark.DataBindings.Item("SelectedItem").WriteValue()
    End Sub

#Region " IDataEntry Implementation "

    Public Sub UpdateBindings() Implements IDataEntry.UpdateBindings
        ' The main benchmark list shows only the categories on the certificate, not the whole
        ' reference file.
        bsBenchmarks.DataSource = _certificate.Benchmarks
        bsCertificate.DataSource = _certificate

        PopulateBenchmarks()
    End Sub

    Public Function PerformValidation(ByVal allowDialogs As Boolean, ByRef cancelMove As Boolean) As ValidationState Implements IDataEntry.PerformValidation
        Dim result As Boolean = _certificate.ValidateMainBenchmark()

        epCertificate.UpdateBinding()
        ' The parent form must be a CertificateEntryForm, or this cast throws.
        If Me.ParentForm IsNot Nothing Then CType(Me.ParentForm, CertificateEntryForm).UpdateBenchmarkScreens()

        If result Then
            Return ValidationState.Success
        Else
            Return ValidationState.Failure
        End If
    End Function

#End Region

End Class
