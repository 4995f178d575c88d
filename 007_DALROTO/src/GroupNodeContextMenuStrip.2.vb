''' <summary>
''' Relays clicks on the delete, rename and ControlInSysTune menu items as class events, so a
''' listener acts without touching the items. Only ControlInSysTuneClicked carries data: the item's
''' Checked value, read when its Click handler runs. The other two events pass nothing.
''' </summary>
Public Class GroupNodeContextMenuStrip
    Public Event DeleteClicked()
    Private Sub DeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItem.Click
        RaiseEvent DeleteClicked()
    End Sub
    Public Event RenameClicked()
    Private Sub RenameItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameItem.Click
        RaiseEvent RenameClicked()
    End Sub
    Public Event ControlInSysTuneClicked(ByVal Controlled As Boolean)
    Private Sub ControlInSysTune_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlInSysTuneItem.Click
        RaiseEvent ControlInSysTuneClicked(ControlInSysTuneItem.Checked)
    End Sub
End Class
