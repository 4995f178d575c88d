<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AmpOnNetworkContextMenuStrip
  Inherits System.Windows.Forms.ContextMenuStrip

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.WinkItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.Seperator = New System.Windows.Forms.ToolStripSeparator()
    Me.PlayPinkItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.PlaySineItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.Seperator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.UpdateFirmwareItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.UpdateMicroItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.Seperator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.ExportToGFBItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ImportFromGFBItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.DeleteItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.PasteSelectItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.PasteAllItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.RenameItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ControlInSysTuneItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.SuspendLayout()
    '
    'WinkItem
    '
    Me.WinkItem.Name = "WinkItem"
    Me.WinkItem.Size = New System.Drawing.Size(258, 22)
    Me.WinkItem.Text = "Wink Light"
    Me.WinkItem.Visible = False
    '
    'Seperator
    '
    Me.Seperator.Name = "Seperator"
    Me.Seperator.Size = New System.Drawing.Size(255, 6)
    '
    'PlayPinkItem
    '
    Me.PlayPinkItem.Name = "PlayPinkItem"
    Me.PlayPinkItem.Size = New System.Drawing.Size(258, 22)
    Me.PlayPinkItem.Text = "5s Pink Noise Test"
    Me.PlayPinkItem.Visible = False
    '
    'PlaySineItem
    '
    Me.PlaySineItem.Name = "PlaySineItem"
    Me.PlaySineItem.Size = New System.Drawing.Size(258, 22)
    Me.PlaySineItem.Text = "5s Sine Wave Test"
    Me.PlaySineItem.Visible = False
    '
    'Seperator2
    '
    Me.Seperator2.Name = "Seperator2"
    Me.Seperator2.Size = New System.Drawing.Size(255, 6)
    '
    'UpdateFirmwareItem
    '
    Me.UpdateFirmwareItem.Name = "UpdateFirmwareItem"
    Me.UpdateFirmwareItem.Size = New System.Drawing.Size(258, 22)
    Me.UpdateFirmwareItem.Text = "Update DSP Firmware..."
    '
    'UpdateMicroItem
    '
    Me.UpdateMicroItem.Name = "UpdateMicroItem"
    Me.UpdateMicroItem.Size = New System.Drawing.Size(258, 22)
    Me.UpdateMicroItem.Text = "Update Microcontroller Firmware..."
    '
    'Seperator3
    '
    Me.Seperator3.Name = "Seperator3"
    Me.Seperator3.Size = New System.Drawing.Size(255, 6)
    '
    'ExportToGFBItem
    '
    Me.ExportToGFBItem.Name = "ExportToGFBItem"
    Me.ExportToGFBItem.Size = New System.Drawing.Size(258, 22)
    Me.ExportToGFBItem.Text = "Export to GFB File..."
    '
    'ImportFromGFBItem
    '
    Me.ImportFromGFBItem.Name = "ImportFromGFBItem"
    Me.ImportFromGFBItem.Size = New System.Drawing.Size(258, 22)
    Me.ImportFromGFBItem.Text = "Import From GFB File..."
    '
    'DeleteItem
    '
    Me.DeleteItem.Name = "DeleteItem"
    Me.DeleteItem.Size = New System.Drawing.Size(258, 22)
    Me.DeleteItem.Text = "Delete Item"
    '
    'CopyItem
    '
    Me.CopyItem.Name = "CopyItem"
    Me.CopyItem.Size = New System.Drawing.Size(258, 22)
    Me.CopyItem.Text = "Copy Settings"
    '
    'PasteSelectItem
    '
    Me.PasteSelectItem.Name = "PasteSelectItem"
    Me.PasteSelectItem.Size = New System.Drawing.Size(258, 22)
    Me.PasteSelectItem.Text = "Paste Settings..."
    '
    'PasteAllItem
    '
    Me.PasteAllItem.Name = "PasteAllItem"
    Me.PasteAllItem.Size = New System.Drawing.Size(258, 22)
    Me.PasteAllItem.Text = "Paste All Settings..."
    Me.PasteAllItem.Visible = False
    '
    'RenameItem
    '
    Me.RenameItem.Name = "RenameItem"
    Me.RenameItem.Size = New System.Drawing.Size(258, 22)
    Me.RenameItem.Text = "Rename Item"
    '
    'ControlInSysTuneItem
    '
    Me.ControlInSysTuneItem.CheckOnClick = True
    Me.ControlInSysTuneItem.Name = "ControlInSysTuneItem"
    Me.ControlInSysTuneItem.Size = New System.Drawing.Size(258, 22)
    Me.ControlInSysTuneItem.Text = "Control In SysTune..."
    '
    'AmpOnNetworkContextMenuStrip
    '
    Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameItem, Me.DeleteItem, Me.WinkItem, Me.Seperator, Me.CopyItem, Me.PasteSelectItem, Me.PasteAllItem, Me.PlayPinkItem, Me.PlaySineItem, Me.Seperator2, Me.ControlInSysTuneItem, Me.ImportFromGFBItem, Me.ExportToGFBItem, Me.Seperator3, Me.UpdateMicroItem, Me.UpdateFirmwareItem})
    Me.ShowCheckMargin = True
    Me.ShowImageMargin = False
    Me.Size = New System.Drawing.Size(259, 286)
    Me.Text = "AmpOnNetworkContextMenuStrip"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents WinkItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Seperator As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents PlayPinkItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents PlaySineItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Seperator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents UpdateFirmwareItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents UpdateMicroItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents Seperator3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ExportToGFBItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ImportFromGFBItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DeleteItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents CopyItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents PasteSelectItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents PasteAllItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents RenameItem As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ControlInSysTuneItem As System.Windows.Forms.ToolStripMenuItem

End Class
