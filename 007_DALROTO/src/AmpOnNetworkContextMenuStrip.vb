''' <summary>
''' Turns clicks on the menu's items into events raised by the menu itself, so the owning form can
''' react with its own handlers without reaching into the individual items. Each item's Click
''' handler, wired through Handles, raises one matching event and does nothing else. All events but
''' one carry no data, so subscribers must already know which target the menu was opened for.
''' </summary>
Public Class AmpOnNetworkContextMenuStrip

  Event DeleteClicked()
  Event RenameClicked()
  Event WinkClicked()
  Event CopyClicked()
  Event PasteSelectClicked()
  Event PasteAllClicked()
  Event PinkClicked()
  Event SineClicked()
  ''' <summary>
  ''' ToControl is the item's Checked value read when its Click fires, so subscribers receive the
  ''' current state instead of tracking it themselves.
  ''' </summary>
  Event ControlInSysTuneClicked(ByVal ToControl As Boolean)
  Event ImportFromGFBClicked()
  Event ExportToGFBClicked()
  Event UpdateClicked()
  Event UpdateMicroClicked()

  Private Sub Delete_Click(sender As Object, e As EventArgs) Handles DeleteItem.Click
    RaiseEvent DeleteClicked()
  End Sub
  Private Sub Rename_Click(sender As Object, e As EventArgs) Handles RenameItem.Click
    RaiseEvent RenameClicked()
  End Sub
  Private Sub Wink_Click(sender As Object, e As EventArgs) Handles WinkItem.Click
    RaiseEvent WinkClicked()
  End Sub
  Private Sub Copy_Click(sender As Object, e As EventArgs) Handles CopyItem.Click
    RaiseEvent CopyClicked()
  End Sub
  Private Sub PasteSelect_Click(sender As Object, e As EventArgs) Handles PasteSelectItem.Click
    RaiseEvent PasteSelectClicked()
  End Sub
  Private Sub PasteAll_Click(sender As Object, e As EventArgs) Handles PasteAllItem.Click
    RaiseEvent PasteAllClicked()
  End Sub
  Private Sub Pink_Click(sender As Object, e As EventArgs) Handles PlayPinkItem.Click
    RaiseEvent PinkClicked()
  End Sub
  Private Sub Sine_Click(sender As Object, e As EventArgs) Handles PlaySineItem.Click
    RaiseEvent SineClicked()
  End Sub
  Private Sub ControlInSysTune_Click(sender As Object, e As EventArgs) Handles ControlInSysTuneItem.Click
    RaiseEvent ControlInSysTuneClicked(ControlInSysTuneItem.Checked)
  End Sub
  Private Sub ExportToGFB_Click(sender As Object, e As EventArgs) Handles ExportToGFBItem.Click
    RaiseEvent ExportToGFBClicked()
  End Sub
  Private Sub ImportFromGFB_Click(sender As Object, e As EventArgs) Handles ImportFromGFBItem.Click
    RaiseEvent ImportFromGFBClicked()
  End Sub
  ''' <summary>
  ''' The firmware item raises UpdateClicked, separate from UpdateMicroItem, which raises
  ''' UpdateMicroClicked below.
  ''' </summary>
  Private Sub UpdateFirmwareItem_Click(sender As Object, e As EventArgs) Handles UpdateFirmwareItem.Click
    RaiseEvent UpdateClicked()
  End Sub
  Private Sub UpdateMicroItem_Click(sender As Object, e As EventArgs) Handles UpdateMicroItem.Click
    RaiseEvent UpdateMicroClicked()
  End Sub


End Class
