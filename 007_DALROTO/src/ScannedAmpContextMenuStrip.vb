''' <summary>
''' Relays the scanned-amp menu's item clicks as argument-free events. The owning CSpeakerTreeNode
''' begins label editing on rename, and sends micro or DSP update requests through the tree view. It
''' also runs the amp's FiveSecondPink on the thread pool and toggles the wink LED.
''' </summary>
Public Class ScannedAmpContextMenuStrip
    Public Event RenameClicked()
    Public Event UpdateMicro()
    Public Event UpdateDSP()
    Public Event PinkClicked()
    Public Event LEDOnClicked()

    Private Sub RenameItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameItem.Click
        RaiseEvent RenameClicked()
    End Sub
    Private Sub UpdateMicroItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateMicroItem.Click
        RaiseEvent UpdateMicro()
    End Sub
    Private Sub UpdateItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateItem.Click
        RaiseEvent UpdateDSP()
    End Sub
    Private Sub PinkItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PinkItem.Click
        RaiseEvent PinkClicked()
    End Sub
    Private Sub LEDTestItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LEDTestItem.Click
        RaiseEvent LEDOnClicked()
    End Sub
End Class
