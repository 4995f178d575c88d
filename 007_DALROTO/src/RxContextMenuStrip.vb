''' <summary>
''' The menu of a CalriLix receiver button: the bundle it receives (typed in and confirmed with
''' Enter), Disable, and the receiver's channels 1 to 8 ("ChannelItem1" to "ChannelItem8"). It only
''' raises events, with itself as the first argument; its Name ends in the receiver number.
''' </summary>
Public Class RxContextMenuStrip
    Inherits ContextMenuStrip

    Public Event NewRxBundleChosen(ByRef RxStrip As RxContextMenuStrip, ByVal NewBundle As Integer)
    Public Event DisableRx(ByRef RxStrip As RxContextMenuStrip)

    Friend WithEvents BundleTitle As ToolStripMenuItem
    Friend WithEvents NewBundleItem As ToolStripTextBox
    Friend WithEvents DisableItem As ToolStripMenuItem

    Public Sub New()
        BundleTitle = New ToolStripMenuItem("Bundle") With {.Name = "BundleTitle", .Enabled = False}
        NewBundleItem = New ToolStripTextBox With {.Name = "NewBundleItem", .Text = "0"}
        DisableItem = New ToolStripMenuItem("Disable") With {.Name = "DisableItem"}
        Items.AddRange(New ToolStripItem() {BundleTitle, NewBundleItem, DisableItem, New ToolStripSeparator})
        For Channel As Integer = 1 To 8
            Items.Add(New ToolStripMenuItem("Channel " & Channel) With {.Name = "ChannelItem" & Channel})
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
            RaiseEvent NewRxBundleChosen(Me, Bundle)
        End If
    End Sub

    Private Sub DisableItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisableItem.Click
        RaiseEvent DisableRx(Me)
    End Sub
End Class
