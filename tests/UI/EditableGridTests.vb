Imports System.ComponentModel
Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates.BusinessObjects.AdvisoryReports
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>An editable grid set up as the other-recommendations screen sets up its carbon impact column.</summary>
<Collection("Windows Forms")>
Public Class EditableGridTests

    <Fact>
    Public Sub AChosenComboTextIsPostedToTheEnumPropertyOfTheRow()
        ' The row starts at High, so the test can check that the editor opens showing the current
        ' value.
        Dim recommendation As New Recommendation() With {.CarbonImpact = CarbonImpact.High}
        Dim editCarbonImpact As New RepositoryItemComboBox()
        ' The items are plain strings, not enum values, so the chosen text must become a
        ' CarbonImpact when posted; index 2 is "Low".
        editCarbonImpact.Items.AddRange(New Object() {"High", "Medium", "Low"})
        Dim colCarbonImpact As New GridColumn() With {.FieldName = "CarbonImpact", .Visible = True, .ColumnEdit = editCarbonImpact}
        Dim grid As New GridControl()
        Dim view As New GridView()
        view.Columns.Add(colCarbonImpact)
        grid.MainView = view
        ' A BindingSource with an empty data member over a one-item BindingList binds the grid to
        ' a single Recommendation row.
        grid.DataSource = New BindingSource(New BindingList(Of Recommendation) From {recommendation}, "")
        Using host As New GridHost(grid)
            ' Clicking cell (0, 0) of the inner table opens the combo editor; Single then requires
            ' exactly one ComboBox among the table's controls.
            host.Invoke("OnCellClick", New DataGridViewCellEventArgs(0, 0))
            Dim editor As ComboBox = host.Table.Controls.OfType(Of ComboBox)().Single()
            Assert.Equal("High", editor.Text)
            editor.SelectedIndex = 2
            ' PostEditor pushes the editor's value into the bound row, and only the row's value is
            ' asserted afterwards.
            view.PostEditor()

            Assert.Equal(CarbonImpact.Low, recommendation.CarbonImpact)
        End Using
    End Sub

End Class
