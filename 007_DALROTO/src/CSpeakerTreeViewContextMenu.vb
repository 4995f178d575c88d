''' <summary>
''' Relays clicks on NewSpeakerItem and NewGroupItem as the argument-free NewSpeakerItemClicked and
''' NewGroupItemClicked events, so listeners react without handling the menu items themselves.
''' </summary>
Public Class CSpeakerTreeViewContextMenu
    Public Event NewSpeakerItemClicked()
    Private Sub NewSpeakerItem_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewSpeakerItem.Click
        RaiseEvent NewSpeakerItemClicked()
    End Sub
    Public Event NewGroupItemClicked()
    Private Sub NewGroupItem_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewGroupItem.Click
        RaiseEvent NewGroupItemClicked()
    End Sub
End Class
