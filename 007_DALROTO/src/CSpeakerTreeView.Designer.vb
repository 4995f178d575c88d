Partial Class CSpeakerTreeView
	Inherits MWControlSuite.MWTreeView
    Friend WithEvents TreeViewContextMenu As CSpeakerTreeViewContextMenu
    Friend WithEvents NetworkNodeContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents RefreshNetworkItem As System.Windows.Forms.ToolStripMenuItem
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TreeViewContextMenu = New CSpeakerTreeViewContextMenu()
        Me.NetworkNodeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshNetworkItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildArraysItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NetworkNodeContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeViewContextMenu
        '
        Me.TreeViewContextMenu.Name = "TreeViewContextMenu"
        Me.TreeViewContextMenu.ShowImageMargin = False
        Me.TreeViewContextMenu.Size = New System.Drawing.Size(156, 48)
        '
        'NetworkNodeContextMenuStrip
        '
        Me.NetworkNodeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshNetworkItem, Me.BuildArraysItem})
        Me.NetworkNodeContextMenuStrip.Name = "NetworkNodeContextMenuStrip"
        Me.NetworkNodeContextMenuStrip.ShowImageMargin = False
        Me.NetworkNodeContextMenuStrip.Size = New System.Drawing.Size(127, 48)
        '
        'RefreshNetworkItem
        '
        Me.RefreshNetworkItem.Name = "RefreshNetworkItem"
        Me.RefreshNetworkItem.Size = New System.Drawing.Size(126, 22)
        Me.RefreshNetworkItem.Text = "Scan Network"
        '
        'BuildArraysItem
        '
        Me.BuildArraysItem.Name = "BuildArraysItem"
        Me.BuildArraysItem.Size = New System.Drawing.Size(126, 22)
        Me.BuildArraysItem.Text = "Build IC Arrays"
        Me.BuildArraysItem.Visible = False
        '
        'CSpeakerTreeView
        '
        Me.AllowDrop = True
        Me.ContextMenuStrip = Me.TreeViewContextMenu
        Me.NetworkNodeContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BuildArraysItem As System.Windows.Forms.ToolStripMenuItem
End Class
