''' <summary>
''' Relays a source node's menu clicks as events; the owning CSpeakerTreeNode handles RenameClicked
''' and DeleteSource, sending deletes through the tree view. Its copy fields and clipboard flag are
''' per instance, unlike the Shared ones in the amp menu, so Copy marks only this menu full.
''' </summary>
Public Class SourceOnNetworkContextMenuStrip
    Dim _CopySpeakerName As String = ""
    Dim _CopySpeakerLocation As String = ""
    Dim _ClipboardFull As Boolean = False

    Public Event RenameClicked()
    Public Event DeleteSource()
    Public Event CopyClicked()
    Public Event PasteSelectClicked()

    Private Sub RenameItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameItem.Click
        RaiseEvent RenameClicked()
    End Sub
    Private Sub DeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItem.Click
        RaiseEvent DeleteSource()
    End Sub
    Private Sub CopyItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyItem.Click
        _ClipboardFull = True
        RaiseEvent CopyClicked()
    End Sub
    Private Sub PasteSelectItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteSelectItem.Click
        RaiseEvent PasteSelectClicked()
    End Sub

End Class
