Imports BrivoZa.EnergyCertificates.BusinessObjects
Imports BrivoZa.EnergyCertificates.UI

''' <summary>
''' Drives ListOfBuildings on a shown form, backed by a fake database that filters buildings by site
''' id.
''' </summary>
<Collection("Windows Forms")>
Public Class ListOfBuildingsTests

    Private Shared Function NewBuilding(siteId As Integer, name As String) As Building
        Return New Building() With {.SiteId = siteId, .Name = name}
    End Function

    <Fact>
    Public Sub ShowsTheSitesBuildingsAndRaisesSelectedBuildingChangedAsFocusMoves()
        ' Site 7 has North and South. Elsewhere is on site 8 and must not be listed.
        Dim db = FakeDatabase.Create({NewBuilding(7, "North"), NewBuilding(8, "Elsewhere"), NewBuilding(7, "South")}, {}, {})
        Dim list As New ListOfBuildings()
        Using host As New GridHost(list)
            list.ResetList(db, 7)
            Assert.Equal({"North", "South"}, host.ColumnText(0))

            Dim changes As Integer = 0
            AddHandler list.SelectedBuildingChanged, Sub(sender, e) changes += 1
            ' Moving the current cell to row 1 shifts focus as a user would, and the selection
            ' should follow it to South.
            host.Table.CurrentCell = host.Table(0, 1)

            ' Mono's BindingSource raises CurrentChanged twice for one move, so only "raised" is checked.
            Assert.NotEqual(0, changes)
            Assert.Equal("South", list.SelectedBuilding.Name)
        End Using
    End Sub

    <Fact>
    Public Sub ANewBuildingIsTheSelectedOne()
        Dim db = FakeDatabase.Create({NewBuilding(7, "North")}, {}, {})
        Dim list As New ListOfBuildings()
        Using host As New GridHost(list)
            list.ResetList(db, 7)

            ' With one existing row, the added building becomes row index 1 and the selected
            ' building.
            Dim added As Building = list.AddNewBuilding()
            Assert.Same(added, list.SelectedBuilding)
            Assert.Equal(1, host.Table.CurrentCell.RowIndex)
        End Using
    End Sub

End Class
