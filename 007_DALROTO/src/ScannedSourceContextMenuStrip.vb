''' <summary>
''' Forwards rename clicks as RenameClicked; the owning node then starts label editing.
''' </summary>
Public Class ScannedSourceContextMenuStrip
    Public Event RenameClicked()

    Private Sub RenameItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameItem.Click
        RaiseEvent RenameClicked()
    End Sub
End Class
