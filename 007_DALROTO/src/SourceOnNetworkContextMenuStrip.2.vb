''' <summary>
''' Turns clicks on the Delete and Rename menu items into the DeleteSource and RenameClicked events,
''' leaving the actual work to subscribers.
''' </summary>
Public Class SourceOnNetworkContextMenuStrip
    Public Event DeleteSource()
    Private Sub DeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItem.Click
        RaiseEvent DeleteSource()
    End Sub

    Public Event RenameClicked()
    Private Sub RenameItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameItem.Click
        RaiseEvent RenameClicked()
    End Sub
End Class
