Imports BrivoZa.EnergyCertificates.BusinessObjects

Public Class ListOfBuildings

    Public Event SelectedBuildingChanged As EventHandler

    Public ReadOnly Property SelectedBuilding As Building
        Get
            ' Returns Nothing when the list is empty, because BindingSource.Current has no item
            ' then.
            Return CType(bsBuildings.Current, Building)
        End Get
    End Property

    Public Sub ClearList()
        bsBuildings.Clear()
    End Sub

    Public Sub ResetList(ByVal database As DataAccess.IDatabase, ByVal siteId As Integer)
        bsBuildings.DataSource = database.Buildings.LoadBuildings(siteId)
    End Sub

    Public Sub RemoveBuilding(ByVal deletedBuilding As Building)
        bsBuildings.Remove(deletedBuilding)
    End Sub

    Public Function AddNewBuilding() As Building
        ' The new building becomes the current item, so SelectedBuildingChanged is raised as well.
        ' Mono's BindingSource.AddNew leaves the current item where it was, so the position is set.
        Dim newBuilding As Building = CType(bsBuildings.AddNew(), Building)
        bsBuildings.Position = bsBuildings.IndexOf(newBuilding)
        Return newBuilding
    End Function

    Private Sub bsBuildings_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsBuildings.CurrentChanged
        RaiseEvent SelectedBuildingChanged(Me, EventArgs.Empty)
    End Sub

End Class
