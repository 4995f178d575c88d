''' <summary>
''' Relays a click on RenameItem as the argument-free RenameClicked event for listeners.
''' </summary>
Public Class ScannedSourceContextMenuStrip
    Public Event RenameClicked()
    Private Sub RenameItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameItem.Click
        RaiseEvent RenameClicked()
    End Sub
End Class
