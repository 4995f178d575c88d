''' <summary>
''' Relays clicks on four menu items (delete, group, import GFB, paste) as parameterless events, so
''' a subscriber handles each command without touching the items themselves, and no sender or event
''' data is forwarded, leaving the subscriber to work out the selection from its own state.
''' </summary>
Public Class MultiSelectContextMenuStrip
    Public Event DeleteItemsClicked()
    Public Event GroupItemsClicked()
    Public Event ImportGFBClicked()
    Public Event PasteSelectClicked()

    Private Sub DeleteItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItems.Click
        RaiseEvent DeleteItemsClicked()
    End Sub

    Private Sub GroupItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupItems.Click
        RaiseEvent GroupItemsClicked()
    End Sub

    Private Sub ImportGFBItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportGFBItems.Click
        RaiseEvent ImportGFBClicked()
    End Sub

    Private Sub PasteItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteItems.Click
        RaiseEvent PasteSelectClicked()
    End Sub
End Class
