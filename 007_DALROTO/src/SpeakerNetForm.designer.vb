Partial Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpeakerNetForm))
        Dim MWCB1 As MWControlSuite.MWCacheBrushes = New MWControlSuite.MWCacheBrushes()
        Dim MWCP1 As MWControlSuite.MWCachePens = New MWControlSuite.MWCachePens()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewProjectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlankProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenProjectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SavePresetItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsPresetItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.NetworkDiscoveryItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteSelectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenuToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.PreferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundImageItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadImageItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearImageItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewLogMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutDALROTOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DALROTOManualsHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DALROTOManualItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICLFRManualItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICLiveRManualItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICRManualItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICSquaredRManualItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RHAONQSGMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalriLixErrorCodesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendErrorReportsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThrowExceptionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DALROTOOnlineHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpdateFirmwareMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RS485MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PassBridgeTesterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ConnectModeButton = New System.Windows.Forms.ToolStripButton()
        Me.ControlModeButton = New System.Windows.Forms.ToolStripButton()
        Me.MonitorModeButton = New System.Windows.Forms.ToolStripButton()
        Me.SysTrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.LogQueueTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LogAmpTempsTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LogIconyxRegsTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MainScreenSplit = New DALROTO.SplitContainerWButton()
        Me.GroupPanelSplit = New DALROTO.SplitContainerWButton()
        Me.SystemViewToolStrip = New System.Windows.Forms.ToolStrip()
        Me.AddArrayButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.AddEmptyArrayStripButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScanAndBuildStripButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddGroupButton = New System.Windows.Forms.ToolStripButton()
        Me.AddAmpButton = New System.Windows.Forms.ToolStripButton()
        Me.SystemViewToolLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.SystemViewToolLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ScanNetworkButton = New System.Windows.Forms.ToolStripButton()
        Me.SystemView = New DALROTO.CSpeakerTreeView()
        Me.SystemGrouping = New DALROTO.SystemGroupCustomContainerControl()
        Me.StatusStrip.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.TopToolStrip.SuspendLayout()
        Me.MainScreenSplit.Panel1.SuspendLayout()
        Me.MainScreenSplit.Panel2.SuspendLayout()
        Me.MainScreenSplit.SuspendLayout()
        Me.GroupPanelSplit.Panel1.SuspendLayout()
        Me.GroupPanelSplit.Panel2.SuspendLayout()
        Me.GroupPanelSplit.SuspendLayout()
        Me.SystemViewToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 651)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1012, 22)
        Me.StatusStrip.TabIndex = 2
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.SystemColors.Control
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(39, 17)
        Me.StatusLabel.Text = "Ready"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        ' Set before the item joins MenuStrip1: Mono takes an item's shortcut as it joins its strip, or as it is set on an item the strip shows, and the Password item is hidden.
        Me.PasswordToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenuItem, Me.OptionsMenuItem, Me.PasswordToolStripMenuItem, Me.HelpMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1012, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileMenu
        '
        Me.FileMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProjectItem, Me.OpenProjectItem, Me.SavePresetItem, Me.SaveAsPresetItem, Me.FileMenuToolStripSeparator, Me.NetworkDiscoveryItem, Me.ToolStripSeparator2, Me.ExitItem})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "File"
        '
        'NewProjectItem
        '
        Me.NewProjectItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NewProjectItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlankProjectToolStripMenuItem})
        Me.NewProjectItem.Name = "NewProjectItem"
        Me.NewProjectItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewProjectItem.Size = New System.Drawing.Size(186, 22)
        Me.NewProjectItem.Text = "New Project"
        '
        'BlankProjectToolStripMenuItem
        '
        Me.BlankProjectToolStripMenuItem.Name = "BlankProjectToolStripMenuItem"
        Me.BlankProjectToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.BlankProjectToolStripMenuItem.Text = "Blank Project"
        Me.BlankProjectToolStripMenuItem.Visible = False
        '
        'OpenProjectItem
        '
        Me.OpenProjectItem.Name = "OpenProjectItem"
        Me.OpenProjectItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenProjectItem.Size = New System.Drawing.Size(186, 22)
        Me.OpenProjectItem.Text = "Open Project"
        '
        'SavePresetItem
        '
        Me.SavePresetItem.Name = "SavePresetItem"
        Me.SavePresetItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SavePresetItem.Size = New System.Drawing.Size(186, 22)
        Me.SavePresetItem.Text = "Save Project"
        '
        'SaveAsPresetItem
        '
        Me.SaveAsPresetItem.Name = "SaveAsPresetItem"
        Me.SaveAsPresetItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsPresetItem.Text = "Save Project As..."
        '
        'FileMenuToolStripSeparator
        '
        Me.FileMenuToolStripSeparator.Name = "FileMenuToolStripSeparator"
        Me.FileMenuToolStripSeparator.Size = New System.Drawing.Size(183, 6)
        '
        'NetworkDiscoveryItem
        '
        Me.NetworkDiscoveryItem.Name = "NetworkDiscoveryItem"
        Me.NetworkDiscoveryItem.Size = New System.Drawing.Size(186, 22)
        Me.NetworkDiscoveryItem.Text = "Network Manager..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(183, 6)
        '
        'ExitItem
        '
        Me.ExitItem.Name = "ExitItem"
        Me.ExitItem.Size = New System.Drawing.Size(186, 22)
        Me.ExitItem.Text = "Exit"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyMenuItem, Me.PasteSelectMenuItem})
        Me.EditMenuItem.Name = "EditMenuItem"
        Me.EditMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditMenuItem.Text = "Edit"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Enabled = False
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.CopyMenuItem.Text = "Copy Settings..."
        '
        'PasteSelectMenuItem
        '
        Me.PasteSelectMenuItem.Enabled = False
        Me.PasteSelectMenuItem.Name = "PasteSelectMenuItem"
        Me.PasteSelectMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteSelectMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PasteSelectMenuItem.Text = "Paste Settings..."
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullScreenMenuItem, Me.OptionsMenuToolStripSeparator, Me.PreferencesToolStripMenuItem, Me.BackgroundImageItem})
        Me.OptionsMenuItem.Name = "OptionsMenuItem"
        Me.OptionsMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsMenuItem.Text = "Options"
        '
        'FullScreenMenuItem
        '
        Me.FullScreenMenuItem.Name = "FullScreenMenuItem"
        Me.FullScreenMenuItem.ShowShortcutKeys = False
        Me.FullScreenMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.FullScreenMenuItem.Text = "Full Screen Mode"
        Me.FullScreenMenuItem.Visible = False
        '
        'OptionsMenuToolStripSeparator
        '
        Me.OptionsMenuToolStripSeparator.Name = "OptionsMenuToolStripSeparator"
        Me.OptionsMenuToolStripSeparator.Size = New System.Drawing.Size(171, 6)
        Me.OptionsMenuToolStripSeparator.Visible = False
        '
        'PreferencesToolStripMenuItem
        '
        Me.PreferencesToolStripMenuItem.Name = "PreferencesToolStripMenuItem"
        Me.PreferencesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.PreferencesToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.PreferencesToolStripMenuItem.Text = "Preferences..."
        '
        'BackgroundImageItem
        '
        Me.BackgroundImageItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadImageItem, Me.ClearImageItem})
        Me.BackgroundImageItem.Name = "BackgroundImageItem"
        Me.BackgroundImageItem.Size = New System.Drawing.Size(174, 22)
        Me.BackgroundImageItem.Text = "Background Image"
        '
        'LoadImageItem
        '
        Me.LoadImageItem.Name = "LoadImageItem"
        Me.LoadImageItem.Size = New System.Drawing.Size(137, 22)
        Me.LoadImageItem.Text = "Load Image"
        '
        'ClearImageItem
        '
        Me.ClearImageItem.Enabled = False
        Me.ClearImageItem.Name = "ClearImageItem"
        Me.ClearImageItem.Size = New System.Drawing.Size(137, 22)
        Me.ClearImageItem.Text = "Clear Image"
        '
        'PasswordToolStripMenuItem
        '
        Me.PasswordToolStripMenuItem.Name = "PasswordToolStripMenuItem"
        Me.PasswordToolStripMenuItem.ShowShortcutKeys = False
        Me.PasswordToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.PasswordToolStripMenuItem.Text = "Password"
        Me.PasswordToolStripMenuItem.Visible = False
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewLogMenuItem, Me.AboutDALROTOToolStripMenuItem, Me.ToolStripSeparator1, Me.DALROTOManualsHelpMenuItem, Me.RHAONQSGMenuItem, Me.CalriLixErrorCodesMenuItem, Me.SendErrorReportsMenuItem, Me.ThrowExceptionMenuItem, Me.DALROTOOnlineHelpMenuItem, Me.ToolStripSeparator3, Me.UpdateFirmwareMenuItem, Me.RS485MenuItem, Me.PassBridgeTesterMenuItem})
        Me.HelpMenuItem.Name = "HelpMenuItem"
        Me.HelpMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenuItem.Text = "Help"
        '
        'ViewLogMenuItem
        '
        Me.ViewLogMenuItem.Name = "ViewLogMenuItem"
        Me.ViewLogMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ViewLogMenuItem.Text = "View Log"
        '
        'AboutDALROTOToolStripMenuItem
        '
        Me.AboutDALROTOToolStripMenuItem.Name = "AboutDALROTOToolStripMenuItem"
        Me.AboutDALROTOToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.AboutDALROTOToolStripMenuItem.Text = "About DALROTO"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(215, 6)
        '
        'DALROTOManualsHelpMenuItem
        '
        Me.DALROTOManualsHelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DALROTOManualItem, Me.ICLFRManualItem, Me.ICLiveRManualItem, Me.ICRManualItem, Me.ICSquaredRManualItem})
        Me.DALROTOManualsHelpMenuItem.Name = "DALROTOManualsHelpMenuItem"
        Me.DALROTOManualsHelpMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DALROTOManualsHelpMenuItem.Text = "DALROTO Manuals"
        '
        'DALROTOManualItem
        '
        Me.DALROTOManualItem.Name = "DALROTOManualItem"
        Me.DALROTOManualItem.Size = New System.Drawing.Size(159, 22)
        Me.DALROTOManualItem.Text = "DALROTO Manual"
        '
        'ICLFRManualItem
        '
        Me.ICLFRManualItem.Name = "ICLFRManualItem"
        Me.ICLFRManualItem.Size = New System.Drawing.Size(159, 22)
        Me.ICLFRManualItem.Text = "ICL-FR Manual"
        '
        'ICLiveRManualItem
        '
        Me.ICLiveRManualItem.Name = "ICLiveRManualItem"
        Me.ICLiveRManualItem.Size = New System.Drawing.Size(159, 22)
        Me.ICLiveRManualItem.Text = "ICLiveR Manual"
        '
        'ICRManualItem
        '
        Me.ICRManualItem.Name = "ICRManualItem"
        Me.ICRManualItem.Size = New System.Drawing.Size(159, 22)
        Me.ICRManualItem.Text = "ICR Manual"
        '
        'ICSquaredRManualItem
        '
        Me.ICSquaredRManualItem.Name = "ICSquaredRManualItem"
        Me.ICSquaredRManualItem.Size = New System.Drawing.Size(159, 22)
        Me.ICSquaredRManualItem.Text = "IC²R Manual"
        '
        'RHAONQSGMenuItem
        '
        Me.RHAONQSGMenuItem.Name = "RHAONQSGMenuItem"
        Me.RHAONQSGMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RHAONQSGMenuItem.Text = "DALROTO Quick Start Guide"
        '
        'CalriLixErrorCodesMenuItem
        '
        Me.CalriLixErrorCodesMenuItem.Name = "CalriLixErrorCodesMenuItem"
        Me.CalriLixErrorCodesMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CalriLixErrorCodesMenuItem.Text = "CalriLix Error Code Guide"
        '
        'SendErrorReportsMenuItem
        '
        Me.SendErrorReportsMenuItem.Name = "SendErrorReportsMenuItem"
        Me.SendErrorReportsMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.SendErrorReportsMenuItem.Text = "Send Error Report(s)"
        '
        'ThrowExceptionMenuItem
        '
        Me.ThrowExceptionMenuItem.Name = "ThrowExceptionMenuItem"
        Me.ThrowExceptionMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ThrowExceptionMenuItem.Text = "Throw Exception"
        Me.ThrowExceptionMenuItem.Visible = False
        '
        'DALROTOOnlineHelpMenuItem
        '
        Me.DALROTOOnlineHelpMenuItem.Name = "DALROTOOnlineHelpMenuItem"
        Me.DALROTOOnlineHelpMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DALROTOOnlineHelpMenuItem.Text = "Online User Guide"
        Me.DALROTOOnlineHelpMenuItem.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(215, 6)
        '
        'UpdateFirmwareMenuItem
        '
        Me.UpdateFirmwareMenuItem.Name = "UpdateFirmwareMenuItem"
        Me.UpdateFirmwareMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.UpdateFirmwareMenuItem.Text = "Check for New Firmware"
        '
        'RS485MenuItem
        '
        Me.RS485MenuItem.Name = "RS485MenuItem"
        Me.RS485MenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RS485MenuItem.Text = "RS485 Manager"
        '
        'PassBridgeTesterMenuItem
        '
        Me.PassBridgeTesterMenuItem.Name = "PassBridgeTesterMenuItem"
        Me.PassBridgeTesterMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.PassBridgeTesterMenuItem.Text = "PassBridge Tester"
        Me.PassBridgeTesterMenuItem.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem1.AutoSize = False
        Me.ToolStripMenuItem1.BackColor = System.Drawing.Color.White
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.rhaonsmallwhiteback
        Me.ToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(78, 32)
        Me.ToolStripMenuItem1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TopToolStrip
        '
        Me.TopToolStrip.AutoSize = False
        Me.TopToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectModeButton, Me.ControlModeButton, Me.MonitorModeButton})
        Me.TopToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.TopToolStrip.Name = "TopToolStrip"
        Me.TopToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TopToolStrip.Size = New System.Drawing.Size(1012, 30)
        Me.TopToolStrip.TabIndex = 8
        Me.TopToolStrip.Text = "Choose Mode"
        '
        'ConnectModeButton
        '
        Me.ConnectModeButton.AutoSize = False
        Me.ConnectModeButton.BackColor = System.Drawing.Color.Transparent
        Me.ConnectModeButton.Checked = True
        Me.ConnectModeButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ConnectModeButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ConnectModeButton.Image = My.Resources.Resources.connect_button_on
        Me.ConnectModeButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ConnectModeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConnectModeButton.Margin = New System.Windows.Forms.Padding(230, 1, 50, 2)
        Me.ConnectModeButton.Name = "ConnectModeButton"
        Me.ConnectModeButton.Size = New System.Drawing.Size(122, 29)
        Me.ConnectModeButton.Text = "Connect"
        '
        'ControlModeButton
        '
        Me.ControlModeButton.AutoSize = False
        Me.ControlModeButton.BackColor = System.Drawing.Color.Transparent
        Me.ControlModeButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ControlModeButton.Image = My.Resources.Resources.control_button_off
        Me.ControlModeButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ControlModeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ControlModeButton.Margin = New System.Windows.Forms.Padding(50, 1, 50, 2)
        Me.ControlModeButton.Name = "ControlModeButton"
        Me.ControlModeButton.Size = New System.Drawing.Size(122, 29)
        Me.ControlModeButton.Text = "Control"
        '
        'MonitorModeButton
        '
        Me.MonitorModeButton.AutoSize = False
        Me.MonitorModeButton.BackColor = System.Drawing.Color.Transparent
        Me.MonitorModeButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MonitorModeButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MonitorModeButton.Image = My.Resources.Resources.supervise_button_off
        Me.MonitorModeButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MonitorModeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MonitorModeButton.Margin = New System.Windows.Forms.Padding(50, 10, 0, 2)
        Me.MonitorModeButton.Name = "MonitorModeButton"
        Me.MonitorModeButton.Size = New System.Drawing.Size(122, 29)
        Me.MonitorModeButton.Text = "Monitor"
        Me.MonitorModeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'SysTrayIcon
        '
        Me.SysTrayIcon.Icon = CType(resources.GetObject("SysTrayIcon.Icon"), System.Drawing.Icon)
        Me.SysTrayIcon.Text = "DALROTO"
        '
        'LogQueueTimer
        '
        Me.LogQueueTimer.Interval = 1000
        '
        'LogAmpTempsTimer
        '
        Me.LogAmpTempsTimer.Interval = 900000
        '
        'LogIconyxRegsTimer
        '
        Me.LogIconyxRegsTimer.Enabled = True
        Me.LogIconyxRegsTimer.Interval = 60000
        '
        'MainScreenSplit
        '
        Me.MainScreenSplit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainScreenSplit.BackColor = System.Drawing.SystemColors.Control
        Me.MainScreenSplit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MainScreenSplit.Collapsed = False
        Me.MainScreenSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainScreenSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.MainScreenSplit.Location = New System.Drawing.Point(0, 54)
        Me.MainScreenSplit.Name = "MainScreenSplit"
        '
        'MainScreenSplit.Panel1
        '
        Me.MainScreenSplit.Panel1.Controls.Add(Me.GroupPanelSplit)
        Me.MainScreenSplit.Panel1MinSize = 0
        '
        'MainScreenSplit.Panel2
        '
        Me.MainScreenSplit.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.MainScreenSplit.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.MainScreenSplit.Panel2.Controls.Add(Me.SystemGrouping)
        Me.MainScreenSplit.Size = New System.Drawing.Size(1012, 597)
        Me.MainScreenSplit.SplitterAlwaysFixed = False
        Me.MainScreenSplit.SplitterDistance = 200
        Me.MainScreenSplit.SplitterWidth = 5
        Me.MainScreenSplit.TabIndex = 0
        '
        'GroupPanelSplit
        '
        Me.GroupPanelSplit.BackColor = System.Drawing.SystemColors.Control
        Me.GroupPanelSplit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GroupPanelSplit.Collapsed = False
        Me.GroupPanelSplit.Cursor = System.Windows.Forms.Cursors.Default
        Me.GroupPanelSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupPanelSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.GroupPanelSplit.IsSplitterFixed = True
        Me.GroupPanelSplit.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanelSplit.Name = "GroupPanelSplit"
        Me.GroupPanelSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'GroupPanelSplit.Panel1
        '
        Me.GroupPanelSplit.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupPanelSplit.Panel1.Controls.Add(Me.SystemViewToolStrip)
        Me.GroupPanelSplit.Panel1MinSize = 0
        '
        'GroupPanelSplit.Panel2
        '
        Me.GroupPanelSplit.Panel2.Controls.Add(Me.SystemView)
        Me.GroupPanelSplit.Size = New System.Drawing.Size(200, 597)
        Me.GroupPanelSplit.SplitterAlwaysFixed = True
        Me.GroupPanelSplit.SplitterDistance = 79
        Me.GroupPanelSplit.SplitterWidth = 5
        Me.GroupPanelSplit.TabIndex = 9
        '
        'SystemViewToolStrip
        '
        Me.SystemViewToolStrip.AutoSize = False
        Me.SystemViewToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.SystemViewToolStrip.CanOverflow = False
        Me.SystemViewToolStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SystemViewToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SystemViewToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddArrayButton, Me.AddGroupButton, Me.AddAmpButton, Me.SystemViewToolLabel1, Me.SystemViewToolLabel2, Me.ScanNetworkButton})
        Me.SystemViewToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.SystemViewToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.SystemViewToolStrip.Name = "SystemViewToolStrip"
        Me.SystemViewToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.SystemViewToolStrip.Size = New System.Drawing.Size(196, 68)
        Me.SystemViewToolStrip.TabIndex = 8
        Me.SystemViewToolStrip.Text = "AmpNetworkStrip"
        '
        'AddArrayButton
        '
        Me.AddArrayButton.DropDownButtonWidth = 25
        Me.AddArrayButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddEmptyArrayStripButton, Me.ScanAndBuildStripButton})
        Me.AddArrayButton.Image = My.Resources.Resources.ICArrayGroup
        Me.AddArrayButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AddArrayButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddArrayButton.Name = "AddArrayButton"
        Me.AddArrayButton.Size = New System.Drawing.Size(194, 20)
        Me.AddArrayButton.Text = "Add Array"
        Me.AddArrayButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddEmptyArrayStripButton
        '
        Me.AddEmptyArrayStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.AddEmptyArrayStripButton.Name = "AddEmptyArrayStripButton"
        Me.AddEmptyArrayStripButton.Size = New System.Drawing.Size(242, 22)
        Me.AddEmptyArrayStripButton.Text = "Add New Array"
        '
        'ScanAndBuildStripButton
        '
        Me.ScanAndBuildStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ScanAndBuildStripButton.Name = "ScanAndBuildStripButton"
        Me.ScanAndBuildStripButton.Size = New System.Drawing.Size(242, 22)
        Me.ScanAndBuildStripButton.Text = "Build Arrays from Network Scan"
        '
        'AddGroupButton
        '
        Me.AddGroupButton.Image = CType(resources.GetObject("AddGroupButton.Image"), System.Drawing.Image)
        Me.AddGroupButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AddGroupButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddGroupButton.Name = "AddGroupButton"
        Me.AddGroupButton.Size = New System.Drawing.Size(194, 20)
        Me.AddGroupButton.Text = "Add Group"
        Me.AddGroupButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddAmpButton
        '
        Me.AddAmpButton.Image = My.Resources.Resources.little_speaker_icon
        Me.AddAmpButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AddAmpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddAmpButton.Name = "AddAmpButton"
        Me.AddAmpButton.Size = New System.Drawing.Size(194, 20)
        Me.AddAmpButton.Text = "Add Virtual Device(s)"
        Me.AddAmpButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SystemViewToolLabel1
        '
        Me.SystemViewToolLabel1.Name = "SystemViewToolLabel1"
        Me.SystemViewToolLabel1.Size = New System.Drawing.Size(194, 15)
        Me.SystemViewToolLabel1.Text = "Communications have stopped."
        Me.SystemViewToolLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SystemViewToolLabel1.Visible = False
        '
        'SystemViewToolLabel2
        '
        Me.SystemViewToolLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SystemViewToolLabel2.Name = "SystemViewToolLabel2"
        Me.SystemViewToolLabel2.Size = New System.Drawing.Size(194, 15)
        Me.SystemViewToolLabel2.Text = "Please save and restart DALROTO."
        Me.SystemViewToolLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SystemViewToolLabel2.Visible = False
        '
        'ScanNetworkButton
        '
        Me.ScanNetworkButton.Image = My.Resources.Resources.refresh1
        Me.ScanNetworkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ScanNetworkButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ScanNetworkButton.Name = "ScanNetworkButton"
        Me.ScanNetworkButton.Size = New System.Drawing.Size(194, 20)
        Me.ScanNetworkButton.Text = "Scan Network"
        Me.ScanNetworkButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ScanNetworkButton.Visible = False
        '
        'SystemView
        '
        Me.SystemView.AllowDrop = True
        Me.SystemView.BackColor = System.Drawing.Color.White
        Me.SystemView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SystemView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SystemView.DragAndDropGuideColorMiddle = System.Drawing.Color.Black
        Me.SystemView.DragAndDropGuideColorNone = System.Drawing.Color.Black
        Me.SystemView.HideSelection = False
        Me.SystemView.ImageIndex = 0
        Me.SystemView.LabelEdit = True
        Me.SystemView.Location = New System.Drawing.Point(0, 0)
        Me.SystemView.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.SystemView.MultiSelect = MWControlSuite.TreeViewMultiSelect.MultiSameBranch
        Me.SystemView.MWCB = MWCB1
        Me.SystemView.MWCP = MWCP1
        Me.SystemView.Name = "SystemView"
        Me.SystemView.PathSeparator = "\:\:\"
        Me.SystemView.RubberbandSelection = MWControlSuite.RubberbandSelectionMode.RubberbandDashed
        Me.SystemView.SelectedImageIndex = 0
        Me.SystemView.ShowNodeToolTips = True
        Me.SystemView.Size = New System.Drawing.Size(196, 516)
        Me.SystemView.TabIndex = 0
        '
        'SystemGrouping
        '
        Me.SystemGrouping.AllowDrop = True
        Me.SystemGrouping.AutoScroll = True
        Me.SystemGrouping.BackColor = System.Drawing.Color.LightGray
        Me.SystemGrouping.BackgroundImage = My.Resources.Resources.rhaonback
        Me.SystemGrouping.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SystemGrouping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SystemGrouping.ItemLeft = CType(0, Short)
        Me.SystemGrouping.ItemTop = CType(0, Short)
        Me.SystemGrouping.ListeneeItem = Nothing
        Me.SystemGrouping.ListenerItem = Nothing
        Me.SystemGrouping.Location = New System.Drawing.Point(0, 0)
        Me.SystemGrouping.Name = "SystemGrouping"
        Me.SystemGrouping.Size = New System.Drawing.Size(803, 593)
        Me.SystemGrouping.TabIndex = 0
        '
        'SpeakerNetForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(1012, 673)
        Me.Controls.Add(Me.TopToolStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.MainScreenSplit)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "SpeakerNetForm"
        Me.Text = "DALROTO -- [Untitled]"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TopToolStrip.ResumeLayout(False)
        Me.TopToolStrip.PerformLayout()
        Me.MainScreenSplit.Panel1.ResumeLayout(False)
        Me.MainScreenSplit.Panel2.ResumeLayout(False)
        Me.MainScreenSplit.ResumeLayout(False)
        Me.GroupPanelSplit.Panel1.ResumeLayout(False)
        Me.GroupPanelSplit.Panel2.ResumeLayout(False)
        Me.GroupPanelSplit.ResumeLayout(False)
        Me.SystemViewToolStrip.ResumeLayout(False)
        Me.SystemViewToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SystemView As DALROTO.CSpeakerTreeView
    Friend WithEvents FileMenuToolStripSeparator As ToolStripSeparator
    Friend WithEvents OpenProjectItem As ToolStripMenuItem
    Friend WithEvents SaveAsPresetItem As ToolStripMenuItem
    Friend WithEvents NewProjectItem As ToolStripMenuItem
    Friend WithEvents OptionsMenuItem As ToolStripMenuItem
    Friend WithEvents PreferencesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpMenuItem As ToolStripMenuItem
    Friend WithEvents AboutDALROTOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SystemViewToolStrip As ToolStrip
    Friend WithEvents TopToolStrip As ToolStrip
    Friend WithEvents AddGroupButton As ToolStripButton
    Friend WithEvents FullScreenMenuItem As ToolStripMenuItem
    Friend WithEvents OptionsMenuToolStripSeparator As ToolStripSeparator
    Friend WithEvents MainScreenSplit As DALROTO.SplitContainerWButton
    Friend WithEvents GroupPanelSplit As DALROTO.SplitContainerWButton
    Friend WithEvents SystemGrouping As DALROTO.SystemGroupCustomContainerControl
    Friend WithEvents ConnectModeButton As ToolStripButton
    Friend WithEvents ControlModeButton As ToolStripButton
    Friend WithEvents MonitorModeButton As ToolStripButton
    Friend WithEvents SysTrayIcon As NotifyIcon
    Friend WithEvents BackgroundImageItem As ToolStripMenuItem
    Friend WithEvents LoadImageItem As ToolStripMenuItem
    Friend WithEvents ClearImageItem As ToolStripMenuItem
    Friend WithEvents BlankProjectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewLogMenuItem As ToolStripMenuItem
    Friend WithEvents PasswordToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents EditMenuItem As ToolStripMenuItem
    Friend WithEvents CopyMenuItem As ToolStripMenuItem
    Friend WithEvents PasteSelectMenuItem As ToolStripMenuItem
    Friend WithEvents LogQueueTimer As Timer
    Friend WithEvents AddAmpButton As ToolStripButton
    Friend WithEvents ScanNetworkButton As ToolStripButton
    Friend WithEvents LogAmpTempsTimer As Timer
    Friend WithEvents LogIconyxRegsTimer As Timer
    Friend WithEvents SavePresetItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents DALROTOOnlineHelpMenuItem As ToolStripMenuItem
    Friend WithEvents NetworkDiscoveryItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator

End Class
