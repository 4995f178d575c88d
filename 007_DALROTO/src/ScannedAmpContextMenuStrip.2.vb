''' <summary>
''' Relays clicks on its five menu items as matching argument-free events, so whoever subscribes
''' decides what each action does. Event names differ from item names in two cases: PinkTestItem
''' raises PinkClicked and LEDTestItem raises LEDOnClicked, so subscribers must bind to those event
''' names. No state is kept between clicks.
''' </summary>
Public Class ScannedAmpContextMenuStrip
    Public Event UpdateDSP()
    Private Sub UpdateDSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateDSPItem.Click
        RaiseEvent UpdateDSP()
    End Sub
    Public Event UpdateMicro()
    Private Sub UpdateMicro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateMicroItem.Click
        RaiseEvent UpdateMicro()
    End Sub
    Public Event RenameClicked()
    Private Sub RenameItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameItem.Click
        RaiseEvent RenameClicked()
    End Sub
    Public Event PinkClicked()
    Private Sub PinkTestItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PinkTestItem.Click
        RaiseEvent PinkClicked()
    End Sub
    Public Event LEDOnClicked()
    Private Sub LEDTestItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LEDTestItem.Click
        RaiseEvent LEDOnClicked()
    End Sub
End Class
