''' <summary>
''' The menu of a CalriLix transmitter button: the bundle it sends (typed in and confirmed with
''' Enter), the number of receivers a unicast bundle may reach (MaxUnicastComboBox, "1" to "4"),
''' Disable, and last the same four choices as menu items, which a source's menu drops in favour of
''' the box. It only raises events, with itself as the first argument; its Name ends in the
''' transmitter number.
''' </summary>
Public Class TxContextMenuStrip
    Inherits ContextMenuStrip

    Public Event NewTxBundleChosen(ByRef TxStrip As TxContextMenuStrip, ByVal NewBundle As Integer)
    Public Event NewTxMaxUnicastChosen(ByRef TxStrip As TxContextMenuStrip, ByVal NewMaxUnicast As Integer)
    Public Event DisableTx(ByRef TxStrip As TxContextMenuStrip)

    Friend WithEvents BundleTitle As ToolStripMenuItem
    Friend WithEvents NewBundleItem As ToolStripTextBox
    Friend WithEvents MaxUnicastTitle As ToolStripMenuItem
    Friend WithEvents MaxUnicastComboBox As ToolStripComboBox
    Friend WithEvents DisableItem As ToolStripMenuItem

    Public Sub New()
        BundleTitle = New ToolStripMenuItem("Bundle") With {.Name = "BundleTitle", .Enabled = False}
        NewBundleItem = New ToolStripTextBox With {.Name = "NewBundleItem", .Text = "0"}
        MaxUnicastTitle = New ToolStripMenuItem("Unicast Receivers") With {.Name = "MaxUnicastTitle", .Enabled = False}
        MaxUnicastComboBox = New ToolStripComboBox With {.Name = "MaxUnicastComboBox", .DropDownStyle = ComboBoxStyle.DropDownList}
        MaxUnicastComboBox.Items.AddRange(New Object() {"1", "2", "3", "4"})
        DisableItem = New ToolStripMenuItem("Disable") With {.Name = "DisableItem"}
        Items.AddRange(New ToolStripItem() {BundleTitle, NewBundleItem, MaxUnicastTitle, MaxUnicastComboBox, DisableItem})
        For Receivers As Integer = 1 To 4
            Dim item As New ToolStripMenuItem("Unicast to " & Receivers) With {.Name = "MaxUnicastItem" & Receivers, .Tag = Receivers}
            AddHandler item.Click, AddressOf MaxUnicastItem_Click
            Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Bundles are 0 to 65535; text that is no bundle number is left red and nothing is raised.
    ''' </summary>
    Private Sub NewBundleItem_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NewBundleItem.KeyDown
        If e.KeyCode <> Keys.Enter Then
            NewBundleItem.ForeColor = Color.Red
            Exit Sub
        End If
        Dim Bundle As Integer
        If Integer.TryParse(NewBundleItem.Text, Bundle) AndAlso Bundle >= 0 AndAlso Bundle <= 65535 Then
            NewBundleItem.ForeColor = Color.Black
            Close()
            RaiseEvent NewTxBundleChosen(Me, Bundle)
        End If
    End Sub

    ''' <summary>
    ''' A selection made by code while CRDeviceState is set only shows the device's value.
    ''' </summary>
    Private Sub MaxUnicastComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MaxUnicastComboBox.SelectedIndexChanged
        If CRDeviceState Or MaxUnicastComboBox.SelectedIndex < 0 Then Exit Sub
        RaiseEvent NewTxMaxUnicastChosen(Me, MaxUnicastComboBox.SelectedIndex + 1)
    End Sub

    Private Sub MaxUnicastItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent NewTxMaxUnicastChosen(Me, CInt(CType(sender, ToolStripItem).Tag))
    End Sub

    Private Sub DisableItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisableItem.Click
        RaiseEvent DisableTx(Me)
    End Sub
End Class

''' <summary>
''' Set while a routing menu shows the device's own values, so the controls raise no change.
''' </summary>
Module RoutingMenuState
    Public CRDeviceState As Boolean = False
End Module
