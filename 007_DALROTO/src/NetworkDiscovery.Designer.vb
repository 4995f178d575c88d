<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NetworkDiscovery
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DevicesView = New System.Windows.Forms.ListView()
        Me.onlineColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ageColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.macColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ipColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.nameColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.sysDescrColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.bootIPColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.errorCountColumn = New System.Windows.Forms.ColumnHeader
        Me.errorCodeColumn = New System.Windows.Forms.ColumnHeader
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.NICStatus = New System.Windows.Forms.StatusStrip
        Me.nicLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.nicName = New System.Windows.Forms.ToolStripStatusLabel
        Me.ipLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ipAddress = New System.Windows.Forms.ToolStripStatusLabel
        Me.CommandsDropDown = New System.Windows.Forms.ToolStripDropDownButton
        Me.NetworkConnectionsItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetAllStaticItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetIPsItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetAllStaticItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NICStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'DevicesView
        '
        Me.DevicesView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DevicesView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.onlineColumn, Me.ageColumn, Me.macColumn, Me.ipColumn, Me.nameColumn, Me.sysDescrColumn, Me.bootIPColumn, Me.errorCountColumn, Me.errorCodeColumn})
        Me.DevicesView.FullRowSelect = True
        Me.DevicesView.GridLines = True
        Me.DevicesView.Location = New System.Drawing.Point(0, 25)
        Me.DevicesView.MultiSelect = False
        Me.DevicesView.Name = "DevicesView"
        Me.DevicesView.Size = New System.Drawing.Size(969, 250)
        Me.DevicesView.TabIndex = 0
        Me.DevicesView.UseCompatibleStateImageBehavior = False
        Me.DevicesView.View = System.Windows.Forms.View.Details
        '
        'onlineColumn
        '
        Me.onlineColumn.Tag = "O"
        Me.onlineColumn.Text = "O"
        Me.onlineColumn.Width = 19
        '
        'ageColumn
        '
        Me.ageColumn.Tag = "age"
        Me.ageColumn.Text = "age"
        Me.ageColumn.Width = 40
        '
        'macColumn
        '
        Me.macColumn.Tag = "MAC"
        Me.macColumn.Text = "MAC"
        Me.macColumn.Width = 97
        '
        'ipColumn
        '
        Me.ipColumn.Tag = "IP"
        Me.ipColumn.Text = "IP"
        Me.ipColumn.Width = 95
        '
        'nameColumn
        '
        Me.nameColumn.Tag = "Name"
        Me.nameColumn.Text = "Name"
        Me.nameColumn.Width = 98
        '
        'sysDescrColumn
        '
        Me.sysDescrColumn.Tag = "Description"
        Me.sysDescrColumn.Text = "Description"
        Me.sysDescrColumn.Width = 378
        '
        'bootIPColumn
        '
        Me.bootIPColumn.Tag = "Startup IP"
        Me.bootIPColumn.Text = "Startup IP"
        Me.bootIPColumn.Width = 95
        '
        'errorCountColumn
        '
        Me.errorCountColumn.Tag = "Errors"
        Me.errorCountColumn.Text = "Errors"
        Me.errorCountColumn.Width = 45
        '
        'errorCodeColumn
        '
        Me.errorCodeColumn.Tag = "Error Code"
        Me.errorCodeColumn.Text = "Error Code"
        Me.errorCodeColumn.Width = 62
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 1000
        '
        'NICStatus
        '
        Me.NICStatus.AutoSize = False
        Me.NICStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.NICStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.nicLabel, Me.nicName, Me.ipLabel, Me.ipAddress, Me.CommandsDropDown})
        Me.NICStatus.Location = New System.Drawing.Point(0, 0)
        Me.NICStatus.Name = "NICStatus"
        Me.NICStatus.Size = New System.Drawing.Size(969, 22)
        Me.NICStatus.SizingGrip = False
        Me.NICStatus.TabIndex = 1
        Me.NICStatus.Text = "StatusStrip1"
        '
        'nicLabel
        '
        Me.nicLabel.Name = "nicLabel"
        Me.nicLabel.Size = New System.Drawing.Size(30, 17)
        Me.nicLabel.Text = "NIC:"
        '
        'nicName
        '
        Me.nicName.Name = "nicName"
        Me.nicName.Size = New System.Drawing.Size(58, 17)
        Me.nicName.Text = "Unknown"
        '
        'ipLabel
        '
        Me.ipLabel.Name = "ipLabel"
        Me.ipLabel.Size = New System.Drawing.Size(20, 17)
        Me.ipLabel.Text = "IP:"
        '
        'ipAddress
        '
        Me.ipAddress.Name = "ipAddress"
        Me.ipAddress.Size = New System.Drawing.Size(58, 17)
        Me.ipAddress.Text = "Unknown"
        '
        'CommandsDropDown
        '
        Me.CommandsDropDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CommandsDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NetworkConnectionsItem, Me.SetAllStaticItem, Me.ResetAllStaticItem, Me.ResetIPsItem})
        Me.CommandsDropDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CommandsDropDown.Name = "CommandsDropDown"
        Me.CommandsDropDown.Size = New System.Drawing.Size(82, 20)
        Me.CommandsDropDown.Text = "Commands"
        '
        'NetworkConnectionsItem
        '
        Me.NetworkConnectionsItem.Name = "NetworkConnectionsItem"
        Me.NetworkConnectionsItem.Size = New System.Drawing.Size(231, 22)
        Me.NetworkConnectionsItem.Text = "Open Network Connections"
        '
        'SetAllStaticItem
        '
        Me.SetAllStaticItem.Name = "SetAllStaticItem"
        Me.SetAllStaticItem.Size = New System.Drawing.Size(231, 22)
        Me.SetAllStaticItem.Text = "Set All IP Addresses as Startup"
        '
        'ResetIPsItem
        '
        Me.ResetIPsItem.Name = "ResetIPsItem"
        Me.ResetIPsItem.Size = New System.Drawing.Size(231, 22)
        Me.ResetIPsItem.Text = "Reset All IP Addresses"
        '
        'ResetAllStaticItem
        '
        Me.ResetAllStaticItem.Name = "ResetAllStaticItem"
        Me.ResetAllStaticItem.Size = New System.Drawing.Size(231, 22)
        Me.ResetAllStaticItem.Text = "Reset All Startup IP Addresses"
        '
        'NetworkDiscovery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(969, 275)
        Me.Controls.Add(Me.NICStatus)
        Me.Controls.Add(Me.DevicesView)
        Me.MaximizeBox = False
        Me.Name = "NetworkDiscovery"
        Me.ShowIcon = False
        Me.Text = "Network Manager"
        Me.NICStatus.ResumeLayout(False)
        Me.NICStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DevicesView As System.Windows.Forms.ListView
    Friend WithEvents onlineColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents macColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ipColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents bootIPColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents sysDescrColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ageColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents nameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents NICStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents nicLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents nicName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ipLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ipAddress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CommandsDropDown As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents NetworkConnectionsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetIPsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents errorCountColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents errorCodeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SetAllStaticItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetAllStaticItem As System.Windows.Forms.ToolStripMenuItem
End Class
