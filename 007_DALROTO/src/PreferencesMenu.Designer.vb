Partial Class PreferencesMenu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AdaptersDrop = New System.Windows.Forms.ComboBox
        Me.OKButton = New System.Windows.Forms.Button
        Me.PrefsTabs = New System.Windows.Forms.TabControl
        Me.GeneralTab = New System.Windows.Forms.TabPage
        Me.FaultRelayBox = New System.Windows.Forms.GroupBox
        Me.RadioFaultOnOff = New System.Windows.Forms.RadioButton
        Me.RadioFaultOffOn = New System.Windows.Forms.RadioButton
        Me.GroupBox = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.CheckGroupWarn = New System.Windows.Forms.CheckBox
        Me.PowerOnSeqDrop = New System.Windows.Forms.ComboBox
        Me.StartupBox = New System.Windows.Forms.GroupBox
        Me.CheckMinimizeToSysTray = New System.Windows.Forms.CheckBox
        Me.CheckUseSysTray = New System.Windows.Forms.CheckBox
        Me.CheckSignIn = New System.Windows.Forms.CheckBox
        Me.CheckFullScreen = New System.Windows.Forms.CheckBox
        Me.AdapterBox = New System.Windows.Forms.GroupBox
        Me.IPBox = New System.Windows.Forms.GroupBox
        Me.DefaultIPButton = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckRHAONDHCP = New System.Windows.Forms.CheckBox
        Me.TempGroupBox = New System.Windows.Forms.GroupBox
        Me.RadioTempC = New System.Windows.Forms.RadioButton
        Me.RadioTempF = New System.Windows.Forms.RadioButton
        Me.ErrorLogTab = New System.Windows.Forms.TabPage
        Me.ClearLogButton = New System.Windows.Forms.Button
        Me.LogCheckTempCool = New System.Windows.Forms.CheckBox
        Me.LogCheckSpkrBlown = New System.Windows.Forms.CheckBox
        Me.LogCheckOnline = New System.Windows.Forms.CheckBox
        Me.LogCheckOffline = New System.Windows.Forms.CheckBox
        Me.LogCheckMFHFProt = New System.Windows.Forms.CheckBox
        Me.LogCheckLFProt = New System.Windows.Forms.CheckBox
        Me.LogCheckCarrier = New System.Windows.Forms.CheckBox
        Me.LogCheckAlarm = New System.Windows.Forms.CheckBox
        Me.LogCheckADC = New System.Windows.Forms.CheckBox
        Me.LogCheckTempHot = New System.Windows.Forms.CheckBox
        Me.LogCheckClose = New System.Windows.Forms.CheckBox
        Me.LogCheckStart = New System.Windows.Forms.CheckBox
        Me.ErrorLogLabel = New System.Windows.Forms.Label
        Me.MaxLogSizeCombo = New System.Windows.Forms.ComboBox
        Me.MaxLogSizeLabel = New System.Windows.Forms.Label
        Me.ErrorNotifTab = New System.Windows.Forms.TabPage
        Me.InstallationName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.NotificationBox = New System.Windows.Forms.GroupBox
        Me.SendTestEmail = New System.Windows.Forms.Button
        Me.SMTPBox = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.AuthUser = New System.Windows.Forms.TextBox
        Me.SMTPPort = New System.Windows.Forms.TextBox
        Me.SMTPAuthCheck = New System.Windows.Forms.CheckBox
        Me.AuthPass = New System.Windows.Forms.TextBox
        Me.SMTPHost = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.NotifyCheckTempCool = New System.Windows.Forms.CheckBox
        Me.NotifyCheckSpkrBlown = New System.Windows.Forms.CheckBox
        Me.NotifyCheckOnline = New System.Windows.Forms.CheckBox
        Me.NotifyCheckOffline = New System.Windows.Forms.CheckBox
        Me.NotifyCheckMFHFProt = New System.Windows.Forms.CheckBox
        Me.NotifyCheckLFProt = New System.Windows.Forms.CheckBox
        Me.NotifyCheckCarrier = New System.Windows.Forms.CheckBox
        Me.NotifyCheckAlarm = New System.Windows.Forms.CheckBox
        Me.NotifyCheckADC = New System.Windows.Forms.CheckBox
        Me.NotifyCheckTempHot = New System.Windows.Forms.CheckBox
        Me.NotifyCheckClose = New System.Windows.Forms.CheckBox
        Me.NotifyCheckStart = New System.Windows.Forms.CheckBox
        Me.RemoveNotifButton = New System.Windows.Forms.Button
        Me.Notifiees = New System.Windows.Forms.ComboBox
        Me.AddNotifButton = New System.Windows.Forms.Button
        Me.NewNotifEmail = New System.Windows.Forms.TextBox
        Me.NewMailNameLabel = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.NewNotifName = New System.Windows.Forms.TextBox
        Me.AdvancedTab = New System.Windows.Forms.TabPage
        Me.ExternalCommBox = New System.Windows.Forms.GroupBox
        Me.CheckUseSerialPort = New System.Windows.Forms.CheckBox
        Me.CheckUseSocket = New System.Windows.Forms.CheckBox
        Me.SocketSettingsBox = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.SocketPortNum = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.SerialPortSettingsBox = New System.Windows.Forms.GroupBox
        Me.SerialStopBits = New System.Windows.Forms.ComboBox
        Me.SerialDataBits = New System.Windows.Forms.ComboBox
        Me.SerialParity = New System.Windows.Forms.ComboBox
        Me.SerialBaudRate = New System.Windows.Forms.ComboBox
        Me.SerialPortName = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.MiscBox = New System.Windows.Forms.GroupBox
        Me.CheckAllowTests = New System.Windows.Forms.CheckBox
        Me.SerialBox = New System.Windows.Forms.GroupBox
        Me.SerialRefresh = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.OfflineBox = New System.Windows.Forms.GroupBox
        Me.MaxDeviceAge = New System.Windows.Forms.NumericUpDown
        Me.Label16 = New System.Windows.Forms.Label
        Me.SNMPBox = New System.Windows.Forms.GroupBox
        Me.AdvancedSNMPBox = New System.Windows.Forms.GroupBox
        Me.PollPeriod = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.PollingThreads = New System.Windows.Forms.NumericUpDown
        Me.BasicSNMPBox = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Timeout = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.Retries = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.IconyxTab = New System.Windows.Forms.TabPage
        Me.CheckEnableAutoEQ = New System.Windows.Forms.CheckBox
        Me.CheckBeamWarnDisable = New System.Windows.Forms.CheckBox
        Me.MappingBox = New System.Windows.Forms.GroupBox
        Me.checkBoxDrawLevelLines = New System.Windows.Forms.CheckBox
        Me.checkBoxDrawFocalPoints = New System.Windows.Forms.CheckBox
        Me.checkBoxSteeringAngle = New System.Windows.Forms.CheckBox
        Me.checkBoxOpeningAngle = New System.Windows.Forms.CheckBox
        Me.checkBoxShowThirds = New System.Windows.Forms.CheckBox
        Me.checkBoxDrawGrid = New System.Windows.Forms.CheckBox
        Me.checkBoxDrawAxis = New System.Windows.Forms.CheckBox
        Me.EarHeightBox = New System.Windows.Forms.GroupBox
        Me.textBoxEarHeight = New System.Windows.Forms.TextBox
        Me.ColorLegendBox = New System.Windows.Forms.GroupBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.textBoxMappingLowerLimit = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.textBoxMappingUpperLimit = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.ScaleLevelBox = New System.Windows.Forms.GroupBox
        Me.comboBoxRange = New System.Windows.Forms.ComboBox
        Me.comboBoxRoundUp = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.radioButtonScaleFixedRange = New System.Windows.Forms.RadioButton
        Me.radioButtonScaleManually = New System.Windows.Forms.RadioButton
        Me.radioButtonScaleAutomatically = New System.Windows.Forms.RadioButton
        Me.textBoxLevelViewLowerLimit = New System.Windows.Forms.TextBox
        Me.textBoxLevelViewUpperLimit = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.IPend = New DALROTO.IPTextBox
        Me.IPstart = New DALROTO.IPTextBox
        Me.PrefsTabs.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.FaultRelayBox.SuspendLayout()
        Me.GroupBox.SuspendLayout()
        Me.StartupBox.SuspendLayout()
        Me.AdapterBox.SuspendLayout()
        Me.IPBox.SuspendLayout()
        Me.TempGroupBox.SuspendLayout()
        Me.ErrorLogTab.SuspendLayout()
        Me.ErrorNotifTab.SuspendLayout()
        Me.NotificationBox.SuspendLayout()
        Me.SMTPBox.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        Me.ExternalCommBox.SuspendLayout()
        Me.SocketSettingsBox.SuspendLayout()
        DirectCast(Me.SocketPortNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SerialPortSettingsBox.SuspendLayout()
        Me.MiscBox.SuspendLayout()
        Me.SerialBox.SuspendLayout()
        DirectCast(Me.SerialRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OfflineBox.SuspendLayout()
        DirectCast(Me.MaxDeviceAge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SNMPBox.SuspendLayout()
        Me.AdvancedSNMPBox.SuspendLayout()
        DirectCast(Me.PollPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.PollingThreads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BasicSNMPBox.SuspendLayout()
        DirectCast(Me.Timeout, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.Retries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IconyxTab.SuspendLayout()
        Me.MappingBox.SuspendLayout()
        Me.EarHeightBox.SuspendLayout()
        Me.ColorLegendBox.SuspendLayout()
        Me.ScaleLevelBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'AdaptersDrop
        '
        Me.AdaptersDrop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AdaptersDrop.FormattingEnabled = True
        Me.AdaptersDrop.Location = New System.Drawing.Point(6, 19)
        Me.AdaptersDrop.Name = "AdaptersDrop"
        Me.AdaptersDrop.Size = New System.Drawing.Size(453, 21)
        Me.AdaptersDrop.TabIndex = 0
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(159, 398)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'PrefsTabs
        '
        Me.PrefsTabs.Controls.Add(Me.GeneralTab)
        Me.PrefsTabs.Controls.Add(Me.ErrorLogTab)
        Me.PrefsTabs.Controls.Add(Me.ErrorNotifTab)
        Me.PrefsTabs.Controls.Add(Me.AdvancedTab)
        Me.PrefsTabs.Controls.Add(Me.IconyxTab)
        Me.PrefsTabs.Dock = System.Windows.Forms.DockStyle.Top
        Me.PrefsTabs.ItemSize = New System.Drawing.Size(130, 18)
        Me.PrefsTabs.Location = New System.Drawing.Point(0, 0)
        Me.PrefsTabs.Multiline = True
        Me.PrefsTabs.Name = "PrefsTabs"
        Me.PrefsTabs.SelectedIndex = 0
        Me.PrefsTabs.Size = New System.Drawing.Size(505, 392)
        Me.PrefsTabs.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.PrefsTabs.TabIndex = 1
        '
        'GeneralTab
        '
        Me.GeneralTab.Controls.Add(Me.FaultRelayBox)
        Me.GeneralTab.Controls.Add(Me.GroupBox)
        Me.GeneralTab.Controls.Add(Me.StartupBox)
        Me.GeneralTab.Controls.Add(Me.AdapterBox)
        Me.GeneralTab.Controls.Add(Me.IPBox)
        Me.GeneralTab.Controls.Add(Me.TempGroupBox)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 40)
        Me.GeneralTab.Name = "GeneralTab"
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.Size = New System.Drawing.Size(497, 348)
        Me.GeneralTab.TabIndex = 0
        Me.GeneralTab.Text = "General"
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'FaultRelayBox
        '
        Me.FaultRelayBox.Controls.Add(Me.RadioFaultOnOff)
        Me.FaultRelayBox.Controls.Add(Me.RadioFaultOffOn)
        Me.FaultRelayBox.Location = New System.Drawing.Point(252, 68)
        Me.FaultRelayBox.Name = "FaultRelayBox"
        Me.FaultRelayBox.Size = New System.Drawing.Size(219, 73)
        Me.FaultRelayBox.TabIndex = 6
        Me.FaultRelayBox.TabStop = False
        Me.FaultRelayBox.Text = "Fault Relay Behavior"
        '
        'RadioFaultOnOff
        '
        Me.RadioFaultOnOff.AutoSize = True
        Me.RadioFaultOnOff.Location = New System.Drawing.Point(6, 42)
        Me.RadioFaultOnOff.Name = "RadioFaultOnOff"
        Me.RadioFaultOnOff.Size = New System.Drawing.Size(148, 17)
        Me.RadioFaultOnOff.TabIndex = 1
        Me.RadioFaultOnOff.TabStop = True
        Me.RadioFaultOnOff.Text = "Default On, Fault turns Off"
        Me.RadioFaultOnOff.UseVisualStyleBackColor = True
        '
        'RadioFaultOffOn
        '
        Me.RadioFaultOffOn.AutoSize = True
        Me.RadioFaultOffOn.Location = New System.Drawing.Point(6, 19)
        Me.RadioFaultOffOn.Name = "RadioFaultOffOn"
        Me.RadioFaultOffOn.Size = New System.Drawing.Size(148, 17)
        Me.RadioFaultOffOn.TabIndex = 0
        Me.RadioFaultOffOn.TabStop = True
        Me.RadioFaultOffOn.Text = "Default Off, Fault turns On"
        Me.RadioFaultOffOn.UseVisualStyleBackColor = True
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.Label12)
        Me.GroupBox.Controls.Add(Me.CheckGroupWarn)
        Me.GroupBox.Controls.Add(Me.PowerOnSeqDrop)
        Me.GroupBox.Location = New System.Drawing.Point(127, 180)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(280, 67)
        Me.GroupBox.TabIndex = 6
        Me.GroupBox.TabStop = False
        Me.GroupBox.Text = "Group Settings"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(147, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Power-On Sequencing Delay:"
        '
        'CheckGroupWarn
        '
        Me.CheckGroupWarn.AutoSize = True
        Me.CheckGroupWarn.Location = New System.Drawing.Point(13, 42)
        Me.CheckGroupWarn.Name = "CheckGroupWarn"
        Me.CheckGroupWarn.Size = New System.Drawing.Size(260, 17)
        Me.CheckGroupWarn.TabIndex = 10
        Me.CheckGroupWarn.Text = "Don't warn when enabling attributes for group use"
        Me.CheckGroupWarn.UseVisualStyleBackColor = True
        '
        'PowerOnSeqDrop
        '
        Me.PowerOnSeqDrop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PowerOnSeqDrop.FormattingEnabled = True
        Me.PowerOnSeqDrop.Items.AddRange(New Object() {"0.0s", "0.5s", "1.0s", "1.5s", "2.0s"})
        Me.PowerOnSeqDrop.Location = New System.Drawing.Point(163, 18)
        Me.PowerOnSeqDrop.Name = "PowerOnSeqDrop"
        Me.PowerOnSeqDrop.Size = New System.Drawing.Size(59, 21)
        Me.PowerOnSeqDrop.TabIndex = 9
        '
        'StartupBox
        '
        Me.StartupBox.Controls.Add(Me.CheckMinimizeToSysTray)
        Me.StartupBox.Controls.Add(Me.CheckUseSysTray)
        Me.StartupBox.Controls.Add(Me.CheckSignIn)
        Me.StartupBox.Controls.Add(Me.CheckFullScreen)
        Me.StartupBox.Location = New System.Drawing.Point(6, 253)
        Me.StartupBox.Name = "StartupBox"
        Me.StartupBox.Size = New System.Drawing.Size(210, 65)
        Me.StartupBox.TabIndex = 4
        Me.StartupBox.TabStop = False
        Me.StartupBox.Text = "Start Up"
        '
        'CheckMinimizeToSysTray
        '
        Me.CheckMinimizeToSysTray.AutoSize = True
        Me.CheckMinimizeToSysTray.Enabled = False
        Me.CheckMinimizeToSysTray.Location = New System.Drawing.Point(31, 42)
        Me.CheckMinimizeToSysTray.Name = "CheckMinimizeToSysTray"
        Me.CheckMinimizeToSysTray.Size = New System.Drawing.Size(139, 17)
        Me.CheckMinimizeToSysTray.TabIndex = 9
        Me.CheckMinimizeToSysTray.Text = "Minimize to System Tray"
        Me.CheckMinimizeToSysTray.UseVisualStyleBackColor = True
        '
        'CheckUseSysTray
        '
        Me.CheckUseSysTray.AutoSize = True
        Me.CheckUseSysTray.Location = New System.Drawing.Point(9, 19)
        Me.CheckUseSysTray.Name = "CheckUseSysTray"
        Me.CheckUseSysTray.Size = New System.Drawing.Size(130, 17)
        Me.CheckUseSysTray.TabIndex = 8
        Me.CheckUseSysTray.Text = "Use System Tray Icon"
        Me.CheckUseSysTray.UseVisualStyleBackColor = True
        '
        'CheckSignIn
        '
        Me.CheckSignIn.AutoSize = True
        Me.CheckSignIn.Location = New System.Drawing.Point(155, 66)
        Me.CheckSignIn.Name = "CheckSignIn"
        Me.CheckSignIn.Size = New System.Drawing.Size(99, 17)
        Me.CheckSignIn.TabIndex = 7
        Me.CheckSignIn.Text = "Require Sign-In"
        Me.CheckSignIn.UseVisualStyleBackColor = True
        Me.CheckSignIn.Visible = False
        '
        'CheckFullScreen
        '
        Me.CheckFullScreen.AutoSize = True
        Me.CheckFullScreen.Location = New System.Drawing.Point(272, 66)
        Me.CheckFullScreen.Name = "CheckFullScreen"
        Me.CheckFullScreen.Size = New System.Drawing.Size(181, 17)
        Me.CheckFullScreen.TabIndex = 6
        Me.CheckFullScreen.Text = "Always Start in Full Screen Mode"
        Me.CheckFullScreen.UseVisualStyleBackColor = True
        Me.CheckFullScreen.Visible = False
        '
        'AdapterBox
        '
        Me.AdapterBox.Controls.Add(Me.AdaptersDrop)
        Me.AdapterBox.Location = New System.Drawing.Point(6, 6)
        Me.AdapterBox.Name = "AdapterBox"
        Me.AdapterBox.Size = New System.Drawing.Size(465, 56)
        Me.AdapterBox.TabIndex = 1
        Me.AdapterBox.TabStop = False
        Me.AdapterBox.Text = "Adapter"
        '
        'IPBox
        '
        Me.IPBox.Controls.Add(Me.DefaultIPButton)
        Me.IPBox.Controls.Add(Me.Label8)
        Me.IPBox.Controls.Add(Me.Label1)
        Me.IPBox.Controls.Add(Me.CheckRHAONDHCP)
        Me.IPBox.Controls.Add(Me.IPend)
        Me.IPBox.Controls.Add(Me.IPstart)
        Me.IPBox.Location = New System.Drawing.Point(6, 68)
        Me.IPBox.Name = "IPBox"
        Me.IPBox.Size = New System.Drawing.Size(240, 106)
        Me.IPBox.TabIndex = 2
        Me.IPBox.TabStop = False
        Me.IPBox.Text = "IP Addressing"
        '
        'DefaultIPButton
        '
        Me.DefaultIPButton.Location = New System.Drawing.Point(6, 68)
        Me.DefaultIPButton.Name = "DefaultIPButton"
        Me.DefaultIPButton.Size = New System.Drawing.Size(55, 23)
        Me.DefaultIPButton.TabIndex = 7
        Me.DefaultIPButton.Text = "Default"
        Me.DefaultIPButton.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "IP Range:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(209, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "to"
        '
        'CheckRHAONDHCP
        '
        Me.CheckRHAONDHCP.AutoSize = True
        Me.CheckRHAONDHCP.Checked = True
        Me.CheckRHAONDHCP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckRHAONDHCP.Location = New System.Drawing.Point(6, 19)
        Me.CheckRHAONDHCP.Name = "CheckRHAONDHCP"
        Me.CheckRHAONDHCP.Size = New System.Drawing.Size(204, 17)
        Me.CheckRHAONDHCP.TabIndex = 1
        Me.CheckRHAONDHCP.Text = "Use DALROTO to manage IP addresses"
        Me.CheckRHAONDHCP.UseVisualStyleBackColor = True
        '
        'TempGroupBox
        '
        Me.TempGroupBox.Controls.Add(Me.RadioTempC)
        Me.TempGroupBox.Controls.Add(Me.RadioTempF)
        Me.TempGroupBox.Location = New System.Drawing.Point(8, 180)
        Me.TempGroupBox.Name = "TempGroupBox"
        Me.TempGroupBox.Size = New System.Drawing.Size(113, 67)
        Me.TempGroupBox.TabIndex = 5
        Me.TempGroupBox.TabStop = False
        Me.TempGroupBox.Text = "Unit System"
        '
        'RadioTempC
        '
        Me.RadioTempC.AutoSize = True
        Me.RadioTempC.Location = New System.Drawing.Point(6, 19)
        Me.RadioTempC.Name = "RadioTempC"
        Me.RadioTempC.Size = New System.Drawing.Size(104, 17)
        Me.RadioTempC.TabIndex = 7
        Me.RadioTempC.TabStop = True
        Me.RadioTempC.Text = "Metric (m/kg/°C)"
        Me.RadioTempC.UseVisualStyleBackColor = True
        '
        'RadioTempF
        '
        Me.RadioTempF.AutoSize = True
        Me.RadioTempF.Location = New System.Drawing.Point(6, 42)
        Me.RadioTempF.Name = "RadioTempF"
        Me.RadioTempF.Size = New System.Drawing.Size(104, 17)
        Me.RadioTempF.TabIndex = 8
        Me.RadioTempF.TabStop = True
        Me.RadioTempF.Text = "Imperial (ft/lb/°F)"
        Me.RadioTempF.UseVisualStyleBackColor = True
        '
        'ErrorLogTab
        '
        Me.ErrorLogTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ErrorLogTab.Controls.Add(Me.ClearLogButton)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckTempCool)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckSpkrBlown)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckOnline)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckOffline)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckMFHFProt)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckLFProt)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckCarrier)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckAlarm)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckADC)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckTempHot)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckClose)
        Me.ErrorLogTab.Controls.Add(Me.LogCheckStart)
        Me.ErrorLogTab.Controls.Add(Me.ErrorLogLabel)
        Me.ErrorLogTab.Controls.Add(Me.MaxLogSizeCombo)
        Me.ErrorLogTab.Controls.Add(Me.MaxLogSizeLabel)
        Me.ErrorLogTab.Location = New System.Drawing.Point(4, 40)
        Me.ErrorLogTab.Name = "ErrorLogTab"
        Me.ErrorLogTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ErrorLogTab.Size = New System.Drawing.Size(497, 348)
        Me.ErrorLogTab.TabIndex = 2
        Me.ErrorLogTab.Text = "Event Logging"
        Me.ErrorLogTab.UseVisualStyleBackColor = True
        '
        'ClearLogButton
        '
        Me.ClearLogButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearLogButton.Location = New System.Drawing.Point(142, 217)
        Me.ClearLogButton.Name = "ClearLogButton"
        Me.ClearLogButton.Size = New System.Drawing.Size(55, 20)
        Me.ClearLogButton.TabIndex = 14
        Me.ClearLogButton.Text = "Clear Log"
        Me.ClearLogButton.UseVisualStyleBackColor = True
        Me.ClearLogButton.Visible = False
        '
        'LogCheckTempCool
        '
        Me.LogCheckTempCool.Location = New System.Drawing.Point(142, 124)
        Me.LogCheckTempCool.Name = "LogCheckTempCool"
        Me.LogCheckTempCool.Size = New System.Drawing.Size(148, 17)
        Me.LogCheckTempCool.TabIndex = 5
        Me.LogCheckTempCool.Text = "Amp Temperature Cooled"
        Me.LogCheckTempCool.UseVisualStyleBackColor = True
        '
        'LogCheckSpkrBlown
        '
        Me.LogCheckSpkrBlown.Location = New System.Drawing.Point(309, 101)
        Me.LogCheckSpkrBlown.Name = "LogCheckSpkrBlown"
        Me.LogCheckSpkrBlown.Size = New System.Drawing.Size(132, 17)
        Me.LogCheckSpkrBlown.TabIndex = 11
        Me.LogCheckSpkrBlown.Text = "Speaker Driver Failure"
        Me.LogCheckSpkrBlown.UseVisualStyleBackColor = True
        '
        'LogCheckOnline
        '
        Me.LogCheckOnline.Location = New System.Drawing.Point(309, 78)
        Me.LogCheckOnline.Name = "LogCheckOnline"
        Me.LogCheckOnline.Size = New System.Drawing.Size(132, 17)
        Me.LogCheckOnline.TabIndex = 10
        Me.LogCheckOnline.Text = "Amp Comes Online"
        Me.LogCheckOnline.UseVisualStyleBackColor = True
        '
        'LogCheckOffline
        '
        Me.LogCheckOffline.Location = New System.Drawing.Point(309, 57)
        Me.LogCheckOffline.Name = "LogCheckOffline"
        Me.LogCheckOffline.Size = New System.Drawing.Size(132, 17)
        Me.LogCheckOffline.TabIndex = 9
        Me.LogCheckOffline.Text = "Amp Goes Offline"
        Me.LogCheckOffline.UseVisualStyleBackColor = True
        '
        'LogCheckMFHFProt
        '
        Me.LogCheckMFHFProt.Location = New System.Drawing.Point(309, 147)
        Me.LogCheckMFHFProt.Name = "LogCheckMFHFProt"
        Me.LogCheckMFHFProt.Size = New System.Drawing.Size(148, 17)
        Me.LogCheckMFHFProt.TabIndex = 13
        Me.LogCheckMFHFProt.Text = "PM3 MF/HF Protect"
        Me.LogCheckMFHFProt.UseVisualStyleBackColor = True
        '
        'LogCheckLFProt
        '
        Me.LogCheckLFProt.Location = New System.Drawing.Point(309, 124)
        Me.LogCheckLFProt.Name = "LogCheckLFProt"
        Me.LogCheckLFProt.Size = New System.Drawing.Size(104, 17)
        Me.LogCheckLFProt.TabIndex = 12
        Me.LogCheckLFProt.Text = "PM3 LF Protect"
        Me.LogCheckLFProt.UseVisualStyleBackColor = True
        '
        'LogCheckCarrier
        '
        Me.LogCheckCarrier.Location = New System.Drawing.Point(142, 193)
        Me.LogCheckCarrier.Name = "LogCheckCarrier"
        Me.LogCheckCarrier.Size = New System.Drawing.Size(148, 17)
        Me.LogCheckCarrier.TabIndex = 8
        Me.LogCheckCarrier.Text = "Amp Carrier Loss"
        Me.LogCheckCarrier.UseVisualStyleBackColor = True
        '
        'LogCheckAlarm
        '
        Me.LogCheckAlarm.Location = New System.Drawing.Point(142, 170)
        Me.LogCheckAlarm.Name = "LogCheckAlarm"
        Me.LogCheckAlarm.Size = New System.Drawing.Size(161, 17)
        Me.LogCheckAlarm.TabIndex = 7
        Me.LogCheckAlarm.Text = "Amp Alarm Voltage Dropped"
        Me.LogCheckAlarm.UseVisualStyleBackColor = True
        '
        'LogCheckADC
        '
        Me.LogCheckADC.Location = New System.Drawing.Point(142, 147)
        Me.LogCheckADC.Name = "LogCheckADC"
        Me.LogCheckADC.Size = New System.Drawing.Size(123, 17)
        Me.LogCheckADC.TabIndex = 6
        Me.LogCheckADC.Text = "Amp ADC Overload"
        Me.LogCheckADC.UseVisualStyleBackColor = True
        '
        'LogCheckTempHot
        '
        Me.LogCheckTempHot.Location = New System.Drawing.Point(142, 101)
        Me.LogCheckTempHot.Name = "LogCheckTempHot"
        Me.LogCheckTempHot.Size = New System.Drawing.Size(148, 17)
        Me.LogCheckTempHot.TabIndex = 4
        Me.LogCheckTempHot.Text = "Amp Temperature Hot"
        Me.LogCheckTempHot.UseVisualStyleBackColor = True
        '
        'LogCheckClose
        '
        Me.LogCheckClose.Location = New System.Drawing.Point(142, 78)
        Me.LogCheckClose.Name = "LogCheckClose"
        Me.LogCheckClose.Size = New System.Drawing.Size(104, 17)
        Me.LogCheckClose.TabIndex = 3
        Me.LogCheckClose.Text = "Closed DALROTO"
        Me.LogCheckClose.UseVisualStyleBackColor = True
        '
        'LogCheckStart
        '
        Me.LogCheckStart.Location = New System.Drawing.Point(142, 57)
        Me.LogCheckStart.Name = "LogCheckStart"
        Me.LogCheckStart.Size = New System.Drawing.Size(123, 17)
        Me.LogCheckStart.TabIndex = 2
        Me.LogCheckStart.Text = "Opened DALROTO"
        Me.LogCheckStart.UseVisualStyleBackColor = True
        '
        'ErrorLogLabel
        '
        Me.ErrorLogLabel.Location = New System.Drawing.Point(9, 56)
        Me.ErrorLogLabel.Name = "ErrorLogLabel"
        Me.ErrorLogLabel.Size = New System.Drawing.Size(127, 17)
        Me.ErrorLogLabel.TabIndex = 2
        Me.ErrorLogLabel.Text = "Events To Log:"
        Me.ErrorLogLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MaxLogSizeCombo
        '
        Me.MaxLogSizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MaxLogSizeCombo.FormattingEnabled = True
        Me.MaxLogSizeCombo.Items.AddRange(New Object() {"1MB", "10MB", "100MB", "1GB", "Unlimited"})
        Me.MaxLogSizeCombo.Location = New System.Drawing.Point(142, 15)
        Me.MaxLogSizeCombo.Name = "MaxLogSizeCombo"
        Me.MaxLogSizeCombo.Size = New System.Drawing.Size(134, 21)
        Me.MaxLogSizeCombo.TabIndex = 1
        Me.MaxLogSizeCombo.Visible = False
        '
        'MaxLogSizeLabel
        '
        Me.MaxLogSizeLabel.Location = New System.Drawing.Point(6, 16)
        Me.MaxLogSizeLabel.Name = "MaxLogSizeLabel"
        Me.MaxLogSizeLabel.Size = New System.Drawing.Size(130, 16)
        Me.MaxLogSizeLabel.TabIndex = 0
        Me.MaxLogSizeLabel.Text = "Maximum Logfile Size:"
        Me.MaxLogSizeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MaxLogSizeLabel.Visible = False
        '
        'ErrorNotifTab
        '
        Me.ErrorNotifTab.Controls.Add(Me.InstallationName)
        Me.ErrorNotifTab.Controls.Add(Me.Label7)
        Me.ErrorNotifTab.Controls.Add(Me.NotificationBox)
        Me.ErrorNotifTab.Controls.Add(Me.AddNotifButton)
        Me.ErrorNotifTab.Controls.Add(Me.NewNotifEmail)
        Me.ErrorNotifTab.Controls.Add(Me.NewMailNameLabel)
        Me.ErrorNotifTab.Controls.Add(Me.Label3)
        Me.ErrorNotifTab.Controls.Add(Me.NewNotifName)
        Me.ErrorNotifTab.Location = New System.Drawing.Point(4, 40)
        Me.ErrorNotifTab.Name = "ErrorNotifTab"
        Me.ErrorNotifTab.Size = New System.Drawing.Size(497, 348)
        Me.ErrorNotifTab.TabIndex = 3
        Me.ErrorNotifTab.Text = "Event Notification"
        Me.ErrorNotifTab.UseVisualStyleBackColor = True
        '
        'InstallationName
        '
        Me.InstallationName.Location = New System.Drawing.Point(160, 12)
        Me.InstallationName.Name = "InstallationName"
        Me.InstallationName.Size = New System.Drawing.Size(174, 20)
        Me.InstallationName.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(37, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 23)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Name of Installation:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NotificationBox
        '
        Me.NotificationBox.Controls.Add(Me.SendTestEmail)
        Me.NotificationBox.Controls.Add(Me.SMTPBox)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckTempCool)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckSpkrBlown)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckOnline)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckOffline)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckMFHFProt)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckLFProt)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckCarrier)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckAlarm)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckADC)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckTempHot)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckClose)
        Me.NotificationBox.Controls.Add(Me.NotifyCheckStart)
        Me.NotificationBox.Controls.Add(Me.RemoveNotifButton)
        Me.NotificationBox.Controls.Add(Me.Notifiees)
        Me.NotificationBox.Location = New System.Drawing.Point(3, 91)
        Me.NotificationBox.Name = "NotificationBox"
        Me.NotificationBox.Size = New System.Drawing.Size(488, 234)
        Me.NotificationBox.TabIndex = 25
        Me.NotificationBox.TabStop = False
        Me.NotificationBox.Text = "Select Notifications"
        '
        'SendTestEmail
        '
        Me.SendTestEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SendTestEmail.Location = New System.Drawing.Point(61, 44)
        Me.SendTestEmail.Name = "SendTestEmail"
        Me.SendTestEmail.Size = New System.Drawing.Size(40, 20)
        Me.SendTestEmail.TabIndex = 26
        Me.SendTestEmail.Text = "Test"
        Me.SendTestEmail.UseVisualStyleBackColor = True
        '
        'SMTPBox
        '
        Me.SMTPBox.Controls.Add(Me.Label6)
        Me.SMTPBox.Controls.Add(Me.Label5)
        Me.SMTPBox.Controls.Add(Me.AuthUser)
        Me.SMTPBox.Controls.Add(Me.SMTPPort)
        Me.SMTPBox.Controls.Add(Me.SMTPAuthCheck)
        Me.SMTPBox.Controls.Add(Me.AuthPass)
        Me.SMTPBox.Controls.Add(Me.SMTPHost)
        Me.SMTPBox.Controls.Add(Me.Label4)
        Me.SMTPBox.Controls.Add(Me.Label2)
        Me.SMTPBox.Location = New System.Drawing.Point(6, 151)
        Me.SMTPBox.Name = "SMTPBox"
        Me.SMTPBox.Size = New System.Drawing.Size(476, 77)
        Me.SMTPBox.TabIndex = 24
        Me.SMTPBox.TabStop = False
        Me.SMTPBox.Text = "SMTP Server Settings"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Host:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(237, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 17)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Password:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AuthUser
        '
        Me.AuthUser.Enabled = False
        Me.AuthUser.Location = New System.Drawing.Point(306, 28)
        Me.AuthUser.Name = "AuthUser"
        Me.AuthUser.Size = New System.Drawing.Size(164, 20)
        Me.AuthUser.TabIndex = 22
        '
        'SMTPPort
        '
        Me.SMTPPort.Location = New System.Drawing.Point(45, 52)
        Me.SMTPPort.Name = "SMTPPort"
        Me.SMTPPort.Size = New System.Drawing.Size(39, 20)
        Me.SMTPPort.TabIndex = 20
        Me.SMTPPort.Text = "25"
        '
        'SMTPAuthCheck
        '
        Me.SMTPAuthCheck.AutoSize = True
        Me.SMTPAuthCheck.Location = New System.Drawing.Point(205, 12)
        Me.SMTPAuthCheck.Name = "SMTPAuthCheck"
        Me.SMTPAuthCheck.Size = New System.Drawing.Size(133, 17)
        Me.SMTPAuthCheck.TabIndex = 21
        Me.SMTPAuthCheck.Text = "Authorization Required"
        Me.SMTPAuthCheck.UseVisualStyleBackColor = True
        '
        'AuthPass
        '
        Me.AuthPass.Enabled = False
        Me.AuthPass.Location = New System.Drawing.Point(306, 52)
        Me.AuthPass.Name = "AuthPass"
        Me.AuthPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.AuthPass.Size = New System.Drawing.Size(164, 20)
        Me.AuthPass.TabIndex = 23
        '
        'SMTPHost
        '
        Me.SMTPHost.Location = New System.Drawing.Point(45, 28)
        Me.SMTPHost.Name = "SMTPHost"
        Me.SMTPHost.Size = New System.Drawing.Size(140, 20)
        Me.SMTPHost.TabIndex = 19
        Me.SMTPHost.Text = "localhost"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(234, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "User Name:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Port:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NotifyCheckTempCool
        '
        Me.NotifyCheckTempCool.Location = New System.Drawing.Point(183, 88)
        Me.NotifyCheckTempCool.Name = "NotifyCheckTempCool"
        Me.NotifyCheckTempCool.Size = New System.Drawing.Size(148, 17)
        Me.NotifyCheckTempCool.TabIndex = 10
        Me.NotifyCheckTempCool.Text = "Amp Temperature Cooled"
        Me.NotifyCheckTempCool.UseVisualStyleBackColor = True
        '
        'NotifyCheckSpkrBlown
        '
        Me.NotifyCheckSpkrBlown.Location = New System.Drawing.Point(350, 88)
        Me.NotifyCheckSpkrBlown.Name = "NotifyCheckSpkrBlown"
        Me.NotifyCheckSpkrBlown.Size = New System.Drawing.Size(132, 17)
        Me.NotifyCheckSpkrBlown.TabIndex = 16
        Me.NotifyCheckSpkrBlown.Text = "Speaker Driver Failure"
        Me.NotifyCheckSpkrBlown.UseVisualStyleBackColor = True
        '
        'NotifyCheckOnline
        '
        Me.NotifyCheckOnline.Location = New System.Drawing.Point(350, 65)
        Me.NotifyCheckOnline.Name = "NotifyCheckOnline"
        Me.NotifyCheckOnline.Size = New System.Drawing.Size(132, 17)
        Me.NotifyCheckOnline.TabIndex = 15
        Me.NotifyCheckOnline.Text = "Amp Comes Online"
        Me.NotifyCheckOnline.UseVisualStyleBackColor = True
        '
        'NotifyCheckOffline
        '
        Me.NotifyCheckOffline.Location = New System.Drawing.Point(350, 42)
        Me.NotifyCheckOffline.Name = "NotifyCheckOffline"
        Me.NotifyCheckOffline.Size = New System.Drawing.Size(132, 17)
        Me.NotifyCheckOffline.TabIndex = 14
        Me.NotifyCheckOffline.Text = "Amp Goes Offline"
        Me.NotifyCheckOffline.UseVisualStyleBackColor = True
        '
        'NotifyCheckMFHFProt
        '
        Me.NotifyCheckMFHFProt.Location = New System.Drawing.Point(350, 134)
        Me.NotifyCheckMFHFProt.Name = "NotifyCheckMFHFProt"
        Me.NotifyCheckMFHFProt.Size = New System.Drawing.Size(132, 17)
        Me.NotifyCheckMFHFProt.TabIndex = 18
        Me.NotifyCheckMFHFProt.Text = "PM Ch2/3 Protect"
        Me.NotifyCheckMFHFProt.UseVisualStyleBackColor = True
        '
        'NotifyCheckLFProt
        '
        Me.NotifyCheckLFProt.Location = New System.Drawing.Point(350, 111)
        Me.NotifyCheckLFProt.Name = "NotifyCheckLFProt"
        Me.NotifyCheckLFProt.Size = New System.Drawing.Size(132, 17)
        Me.NotifyCheckLFProt.TabIndex = 17
        Me.NotifyCheckLFProt.Text = "PM Ch1 Protect"
        Me.NotifyCheckLFProt.UseVisualStyleBackColor = True
        '
        'NotifyCheckCarrier
        '
        Me.NotifyCheckCarrier.Location = New System.Drawing.Point(350, 21)
        Me.NotifyCheckCarrier.Name = "NotifyCheckCarrier"
        Me.NotifyCheckCarrier.Size = New System.Drawing.Size(126, 17)
        Me.NotifyCheckCarrier.TabIndex = 13
        Me.NotifyCheckCarrier.Text = "Amp Carrier Loss"
        Me.NotifyCheckCarrier.UseVisualStyleBackColor = True
        '
        'NotifyCheckAlarm
        '
        Me.NotifyCheckAlarm.Location = New System.Drawing.Point(183, 134)
        Me.NotifyCheckAlarm.Name = "NotifyCheckAlarm"
        Me.NotifyCheckAlarm.Size = New System.Drawing.Size(161, 17)
        Me.NotifyCheckAlarm.TabIndex = 12
        Me.NotifyCheckAlarm.Text = "Amp Alarm Voltage Dropped"
        Me.NotifyCheckAlarm.UseVisualStyleBackColor = True
        '
        'NotifyCheckADC
        '
        Me.NotifyCheckADC.Location = New System.Drawing.Point(183, 111)
        Me.NotifyCheckADC.Name = "NotifyCheckADC"
        Me.NotifyCheckADC.Size = New System.Drawing.Size(123, 17)
        Me.NotifyCheckADC.TabIndex = 11
        Me.NotifyCheckADC.Text = "Amp ADC Overload"
        Me.NotifyCheckADC.UseVisualStyleBackColor = True
        '
        'NotifyCheckTempHot
        '
        Me.NotifyCheckTempHot.Location = New System.Drawing.Point(183, 65)
        Me.NotifyCheckTempHot.Name = "NotifyCheckTempHot"
        Me.NotifyCheckTempHot.Size = New System.Drawing.Size(148, 17)
        Me.NotifyCheckTempHot.TabIndex = 9
        Me.NotifyCheckTempHot.Text = "Amp Temperature Hot"
        Me.NotifyCheckTempHot.UseVisualStyleBackColor = True
        '
        'NotifyCheckClose
        '
        Me.NotifyCheckClose.Location = New System.Drawing.Point(183, 42)
        Me.NotifyCheckClose.Name = "NotifyCheckClose"
        Me.NotifyCheckClose.Size = New System.Drawing.Size(104, 17)
        Me.NotifyCheckClose.TabIndex = 8
        Me.NotifyCheckClose.Text = "Closed DALROTO"
        Me.NotifyCheckClose.UseVisualStyleBackColor = True
        '
        'NotifyCheckStart
        '
        Me.NotifyCheckStart.Location = New System.Drawing.Point(183, 21)
        Me.NotifyCheckStart.Name = "NotifyCheckStart"
        Me.NotifyCheckStart.Size = New System.Drawing.Size(123, 17)
        Me.NotifyCheckStart.TabIndex = 7
        Me.NotifyCheckStart.Text = "Opened DALROTO"
        Me.NotifyCheckStart.UseVisualStyleBackColor = True
        '
        'RemoveNotifButton
        '
        Me.RemoveNotifButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoveNotifButton.Location = New System.Drawing.Point(6, 44)
        Me.RemoveNotifButton.Name = "RemoveNotifButton"
        Me.RemoveNotifButton.Size = New System.Drawing.Size(49, 20)
        Me.RemoveNotifButton.TabIndex = 6
        Me.RemoveNotifButton.Text = "Remove"
        Me.RemoveNotifButton.UseVisualStyleBackColor = True
        '
        'Notifiees
        '
        Me.Notifiees.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Notifiees.FormattingEnabled = True
        Me.Notifiees.Location = New System.Drawing.Point(6, 17)
        Me.Notifiees.Name = "Notifiees"
        Me.Notifiees.Size = New System.Drawing.Size(147, 21)
        Me.Notifiees.TabIndex = 5
        '
        'AddNotifButton
        '
        Me.AddNotifButton.Location = New System.Drawing.Point(340, 54)
        Me.AddNotifButton.Name = "AddNotifButton"
        Me.AddNotifButton.Size = New System.Drawing.Size(75, 23)
        Me.AddNotifButton.TabIndex = 4
        Me.AddNotifButton.Text = "Add"
        Me.AddNotifButton.UseVisualStyleBackColor = True
        '
        'NewNotifEmail
        '
        Me.NewNotifEmail.Location = New System.Drawing.Point(160, 68)
        Me.NewNotifEmail.Name = "NewNotifEmail"
        Me.NewNotifEmail.Size = New System.Drawing.Size(174, 20)
        Me.NewNotifEmail.TabIndex = 3
        '
        'NewMailNameLabel
        '
        Me.NewMailNameLabel.Location = New System.Drawing.Point(15, 45)
        Me.NewMailNameLabel.Name = "NewMailNameLabel"
        Me.NewMailNameLabel.Size = New System.Drawing.Size(141, 16)
        Me.NewMailNameLabel.TabIndex = 2
        Me.NewMailNameLabel.Text = "Enter New Recipient Name:"
        Me.NewMailNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(18, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Enter New Recipient Email:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NewNotifName
        '
        Me.NewNotifName.Location = New System.Drawing.Point(160, 44)
        Me.NewNotifName.Name = "NewNotifName"
        Me.NewNotifName.Size = New System.Drawing.Size(174, 20)
        Me.NewNotifName.TabIndex = 2
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.ExternalCommBox)
        Me.AdvancedTab.Controls.Add(Me.MiscBox)
        Me.AdvancedTab.Controls.Add(Me.SNMPBox)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 40)
        Me.AdvancedTab.Name = "AdvancedTab"
        Me.AdvancedTab.Size = New System.Drawing.Size(497, 348)
        Me.AdvancedTab.TabIndex = 4
        Me.AdvancedTab.Text = "Advanced"
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'ExternalCommBox
        '
        Me.ExternalCommBox.Controls.Add(Me.CheckUseSerialPort)
        Me.ExternalCommBox.Controls.Add(Me.CheckUseSocket)
        Me.ExternalCommBox.Controls.Add(Me.SocketSettingsBox)
        Me.ExternalCommBox.Controls.Add(Me.SerialPortSettingsBox)
        Me.ExternalCommBox.Location = New System.Drawing.Point(8, 135)
        Me.ExternalCommBox.Name = "ExternalCommBox"
        Me.ExternalCommBox.Size = New System.Drawing.Size(335, 190)
        Me.ExternalCommBox.TabIndex = 6
        Me.ExternalCommBox.TabStop = False
        Me.ExternalCommBox.Text = "External Communications"
        Me.ExternalCommBox.Visible = False
        '
        'CheckUseSerialPort
        '
        Me.CheckUseSerialPort.AutoSize = True
        Me.CheckUseSerialPort.Location = New System.Drawing.Point(6, 17)
        Me.CheckUseSerialPort.Name = "CheckUseSerialPort"
        Me.CheckUseSerialPort.Size = New System.Drawing.Size(96, 17)
        Me.CheckUseSerialPort.TabIndex = 3
        Me.CheckUseSerialPort.Text = "Use Serial Port"
        Me.CheckUseSerialPort.UseVisualStyleBackColor = True
        '
        'CheckUseSocket
        '
        Me.CheckUseSocket.AutoSize = True
        Me.CheckUseSocket.Location = New System.Drawing.Point(170, 15)
        Me.CheckUseSocket.Name = "CheckUseSocket"
        Me.CheckUseSocket.Size = New System.Drawing.Size(106, 17)
        Me.CheckUseSocket.TabIndex = 2
        Me.CheckUseSocket.Text = "Use TCP/IP Port"
        Me.CheckUseSocket.UseVisualStyleBackColor = True
        '
        'SocketSettingsBox
        '
        Me.SocketSettingsBox.Controls.Add(Me.Label20)
        Me.SocketSettingsBox.Controls.Add(Me.SocketPortNum)
        Me.SocketSettingsBox.Controls.Add(Me.Label19)
        Me.SocketSettingsBox.Enabled = False
        Me.SocketSettingsBox.Location = New System.Drawing.Point(170, 38)
        Me.SocketSettingsBox.Name = "SocketSettingsBox"
        Me.SocketSettingsBox.Size = New System.Drawing.Size(159, 146)
        Me.SocketSettingsBox.TabIndex = 1
        Me.SocketSettingsBox.TabStop = False
        Me.SocketSettingsBox.Text = "TCP/IP Port Settings"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(6, 55)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(132, 79)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "*-Don't forget to unblock this port in any firewalls on your network!"
        '
        'SocketPortNum
        '
        Me.SocketPortNum.Location = New System.Drawing.Point(76, 23)
        Me.SocketPortNum.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.SocketPortNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SocketPortNum.Name = "SocketPortNum"
        Me.SocketPortNum.Size = New System.Drawing.Size(62, 20)
        Me.SocketPortNum.TabIndex = 1
        Me.SocketPortNum.Value = New Decimal(New Integer() {19201, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(4, 28)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(69, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Port Number:"
        '
        'SerialPortSettingsBox
        '
        Me.SerialPortSettingsBox.Controls.Add(Me.SerialStopBits)
        Me.SerialPortSettingsBox.Controls.Add(Me.SerialDataBits)
        Me.SerialPortSettingsBox.Controls.Add(Me.SerialParity)
        Me.SerialPortSettingsBox.Controls.Add(Me.SerialBaudRate)
        Me.SerialPortSettingsBox.Controls.Add(Me.SerialPortName)
        Me.SerialPortSettingsBox.Controls.Add(Me.Label25)
        Me.SerialPortSettingsBox.Controls.Add(Me.Label24)
        Me.SerialPortSettingsBox.Controls.Add(Me.Label23)
        Me.SerialPortSettingsBox.Controls.Add(Me.Label22)
        Me.SerialPortSettingsBox.Controls.Add(Me.Label21)
        Me.SerialPortSettingsBox.Enabled = False
        Me.SerialPortSettingsBox.Location = New System.Drawing.Point(6, 38)
        Me.SerialPortSettingsBox.Name = "SerialPortSettingsBox"
        Me.SerialPortSettingsBox.Size = New System.Drawing.Size(158, 146)
        Me.SerialPortSettingsBox.TabIndex = 0
        Me.SerialPortSettingsBox.TabStop = False
        Me.SerialPortSettingsBox.Text = "Serial Port Settings"
        '
        'SerialStopBits
        '
        Me.SerialStopBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SerialStopBits.FormattingEnabled = True
        Me.SerialStopBits.Items.AddRange(New Object() {"1", "2", "1.5"})
        Me.SerialStopBits.Location = New System.Drawing.Point(75, 121)
        Me.SerialStopBits.Name = "SerialStopBits"
        Me.SerialStopBits.Size = New System.Drawing.Size(70, 21)
        Me.SerialStopBits.TabIndex = 15
        '
        'SerialDataBits
        '
        Me.SerialDataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SerialDataBits.FormattingEnabled = True
        Me.SerialDataBits.Items.AddRange(New Object() {"5", "6", "7", "8", "9"})
        Me.SerialDataBits.Location = New System.Drawing.Point(75, 96)
        Me.SerialDataBits.Name = "SerialDataBits"
        Me.SerialDataBits.Size = New System.Drawing.Size(70, 21)
        Me.SerialDataBits.TabIndex = 14
        '
        'SerialParity
        '
        Me.SerialParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SerialParity.FormattingEnabled = True
        Me.SerialParity.Items.AddRange(New Object() {"None", "Odd", "Even", "Mark", "Space"})
        Me.SerialParity.Location = New System.Drawing.Point(75, 71)
        Me.SerialParity.Name = "SerialParity"
        Me.SerialParity.Size = New System.Drawing.Size(70, 21)
        Me.SerialParity.TabIndex = 13
        '
        'SerialBaudRate
        '
        Me.SerialBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SerialBaudRate.FormattingEnabled = True
        Me.SerialBaudRate.Items.AddRange(New Object() {"128000", "115200", "57600", "38400", "19200", "14400", "9600", "7200", "4800", "2400", "1800", "1200", "600", "300", "150", "134", "110", "75"})
        Me.SerialBaudRate.Location = New System.Drawing.Point(75, 47)
        Me.SerialBaudRate.Name = "SerialBaudRate"
        Me.SerialBaudRate.Size = New System.Drawing.Size(70, 21)
        Me.SerialBaudRate.TabIndex = 12
        '
        'SerialPortName
        '
        Me.SerialPortName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SerialPortName.FormattingEnabled = True
        Me.SerialPortName.Location = New System.Drawing.Point(75, 21)
        Me.SerialPortName.Name = "SerialPortName"
        Me.SerialPortName.Size = New System.Drawing.Size(70, 21)
        Me.SerialPortName.TabIndex = 7
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(17, 124)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(52, 13)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "Stop Bits:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(16, 99)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 13)
        Me.Label24.TabIndex = 10
        Me.Label24.Text = "Data Bits:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(33, 74)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(36, 13)
        Me.Label23.TabIndex = 9
        Me.Label23.Text = "Parity:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 50)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 13)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Baud Rate:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(9, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 13)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Port Name:"
        '
        'MiscBox
        '
        Me.MiscBox.Controls.Add(Me.CheckAllowTests)
        Me.MiscBox.Controls.Add(Me.SerialBox)
        Me.MiscBox.Controls.Add(Me.OfflineBox)
        Me.MiscBox.Location = New System.Drawing.Point(349, 12)
        Me.MiscBox.Name = "MiscBox"
        Me.MiscBox.Size = New System.Drawing.Size(142, 157)
        Me.MiscBox.TabIndex = 5
        Me.MiscBox.TabStop = False
        Me.MiscBox.Text = "Misc"
        '
        'CheckAllowTests
        '
        Me.CheckAllowTests.Location = New System.Drawing.Point(6, 116)
        Me.CheckAllowTests.Name = "CheckAllowTests"
        Me.CheckAllowTests.Size = New System.Drawing.Size(132, 35)
        Me.CheckAllowTests.TabIndex = 5
        Me.CheckAllowTests.Text = "Enable Manual Open Coil Testing"
        Me.CheckAllowTests.UseVisualStyleBackColor = True
        '
        'SerialBox
        '
        Me.SerialBox.Controls.Add(Me.SerialRefresh)
        Me.SerialBox.Controls.Add(Me.Label17)
        Me.SerialBox.Controls.Add(Me.Label18)
        Me.SerialBox.Location = New System.Drawing.Point(6, 64)
        Me.SerialBox.Name = "SerialBox"
        Me.SerialBox.Size = New System.Drawing.Size(132, 46)
        Me.SerialBox.TabIndex = 0
        Me.SerialBox.TabStop = False
        Me.SerialBox.Text = "PASSBRIDGE Refresh"
        '
        'SerialRefresh
        '
        Me.SerialRefresh.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.SerialRefresh.Location = New System.Drawing.Point(44, 20)
        Me.SerialRefresh.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.SerialRefresh.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SerialRefresh.Name = "SerialRefresh"
        Me.SerialRefresh.Size = New System.Drawing.Size(63, 20)
        Me.SerialRefresh.TabIndex = 13
        Me.SerialRefresh.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(104, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(20, 13)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "ms"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(4, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Period:"
        '
        'OfflineBox
        '
        Me.OfflineBox.Controls.Add(Me.MaxDeviceAge)
        Me.OfflineBox.Controls.Add(Me.Label16)
        Me.OfflineBox.Location = New System.Drawing.Point(6, 19)
        Me.OfflineBox.Name = "OfflineBox"
        Me.OfflineBox.Size = New System.Drawing.Size(132, 39)
        Me.OfflineBox.TabIndex = 4
        Me.OfflineBox.TabStop = False
        Me.OfflineBox.Text = "'Offline' Timeout"
        '
        'MaxDeviceAge
        '
        Me.MaxDeviceAge.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.MaxDeviceAge.Location = New System.Drawing.Point(17, 13)
        Me.MaxDeviceAge.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.MaxDeviceAge.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.MaxDeviceAge.Name = "MaxDeviceAge"
        Me.MaxDeviceAge.Size = New System.Drawing.Size(47, 20)
        Me.MaxDeviceAge.TabIndex = 12
        Me.MaxDeviceAge.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(61, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 13)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "s"
        '
        'SNMPBox
        '
        Me.SNMPBox.Controls.Add(Me.AdvancedSNMPBox)
        Me.SNMPBox.Controls.Add(Me.BasicSNMPBox)
        Me.SNMPBox.Location = New System.Drawing.Point(8, 12)
        Me.SNMPBox.Name = "SNMPBox"
        Me.SNMPBox.Size = New System.Drawing.Size(335, 117)
        Me.SNMPBox.TabIndex = 3
        Me.SNMPBox.TabStop = False
        Me.SNMPBox.Text = "SNMP Variable Retrieval"
        '
        'AdvancedSNMPBox
        '
        Me.AdvancedSNMPBox.Controls.Add(Me.PollPeriod)
        Me.AdvancedSNMPBox.Controls.Add(Me.Label15)
        Me.AdvancedSNMPBox.Controls.Add(Me.Label13)
        Me.AdvancedSNMPBox.Controls.Add(Me.Label14)
        Me.AdvancedSNMPBox.Controls.Add(Me.PollingThreads)
        Me.AdvancedSNMPBox.Location = New System.Drawing.Point(157, 19)
        Me.AdvancedSNMPBox.Name = "AdvancedSNMPBox"
        Me.AdvancedSNMPBox.Size = New System.Drawing.Size(165, 87)
        Me.AdvancedSNMPBox.TabIndex = 7
        Me.AdvancedSNMPBox.TabStop = False
        Me.AdvancedSNMPBox.Text = "Advanced"
        '
        'PollPeriod
        '
        Me.PollPeriod.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.PollPeriod.Location = New System.Drawing.Point(80, 24)
        Me.PollPeriod.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.PollPeriod.Name = "PollPeriod"
        Me.PollPeriod.Size = New System.Drawing.Size(63, 20)
        Me.PollPeriod.TabIndex = 9
        Me.PollPeriod.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(140, 26)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(20, 13)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "ms"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 26)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Polling Period:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(31, 58)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Threads:"
        '
        'PollingThreads
        '
        Me.PollingThreads.Location = New System.Drawing.Point(80, 56)
        Me.PollingThreads.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PollingThreads.Name = "PollingThreads"
        Me.PollingThreads.Size = New System.Drawing.Size(63, 20)
        Me.PollingThreads.TabIndex = 10
        Me.PollingThreads.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'BasicSNMPBox
        '
        Me.BasicSNMPBox.Controls.Add(Me.Label9)
        Me.BasicSNMPBox.Controls.Add(Me.Timeout)
        Me.BasicSNMPBox.Controls.Add(Me.Label10)
        Me.BasicSNMPBox.Controls.Add(Me.Retries)
        Me.BasicSNMPBox.Controls.Add(Me.Label11)
        Me.BasicSNMPBox.Location = New System.Drawing.Point(9, 19)
        Me.BasicSNMPBox.Name = "BasicSNMPBox"
        Me.BasicSNMPBox.Size = New System.Drawing.Size(142, 87)
        Me.BasicSNMPBox.TabIndex = 6
        Me.BasicSNMPBox.TabStop = False
        Me.BasicSNMPBox.Text = "Basic"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Timeout:"
        '
        'Timeout
        '
        Me.Timeout.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Timeout.Location = New System.Drawing.Point(53, 24)
        Me.Timeout.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.Timeout.Name = "Timeout"
        Me.Timeout.Size = New System.Drawing.Size(63, 20)
        Me.Timeout.TabIndex = 4
        Me.Timeout.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Retries:"
        '
        'Retries
        '
        Me.Retries.Location = New System.Drawing.Point(53, 56)
        Me.Retries.Name = "Retries"
        Me.Retries.Size = New System.Drawing.Size(63, 20)
        Me.Retries.TabIndex = 5
        Me.Retries.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(113, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "ms"
        '
        'IconyxTab
        '
        Me.IconyxTab.Controls.Add(Me.CheckEnableAutoEQ)
        Me.IconyxTab.Controls.Add(Me.CheckBeamWarnDisable)
        Me.IconyxTab.Controls.Add(Me.MappingBox)
        Me.IconyxTab.Controls.Add(Me.EarHeightBox)
        Me.IconyxTab.Controls.Add(Me.ColorLegendBox)
        Me.IconyxTab.Controls.Add(Me.ScaleLevelBox)
        Me.IconyxTab.Location = New System.Drawing.Point(4, 40)
        Me.IconyxTab.Name = "IconyxTab"
        Me.IconyxTab.Size = New System.Drawing.Size(497, 348)
        Me.IconyxTab.TabIndex = 5
        Me.IconyxTab.Text = "Beam Steering"
        Me.IconyxTab.UseVisualStyleBackColor = True
        '
        'CheckEnableAutoEQ
        '
        Me.CheckEnableAutoEQ.AutoSize = True
        Me.CheckEnableAutoEQ.Location = New System.Drawing.Point(227, 235)
        Me.CheckEnableAutoEQ.Name = "CheckEnableAutoEQ"
        Me.CheckEnableAutoEQ.Size = New System.Drawing.Size(212, 17)
        Me.CheckEnableAutoEQ.TabIndex = 32
        Me.CheckEnableAutoEQ.Text = "Enable Beam EQ Normalization Options"
        Me.CheckEnableAutoEQ.UseVisualStyleBackColor = True
        '
        'CheckBeamWarnDisable
        '
        Me.CheckBeamWarnDisable.AutoSize = True
        Me.CheckBeamWarnDisable.Location = New System.Drawing.Point(227, 210)
        Me.CheckBeamWarnDisable.Name = "CheckBeamWarnDisable"
        Me.CheckBeamWarnDisable.Size = New System.Drawing.Size(228, 17)
        Me.CheckBeamWarnDisable.TabIndex = 31
        Me.CheckBeamWarnDisable.Text = "Disable warnings in Beam Steering window"
        Me.CheckBeamWarnDisable.UseVisualStyleBackColor = True
        '
        'MappingBox
        '
        Me.MappingBox.Controls.Add(Me.checkBoxDrawLevelLines)
        Me.MappingBox.Controls.Add(Me.checkBoxDrawFocalPoints)
        Me.MappingBox.Controls.Add(Me.checkBoxSteeringAngle)
        Me.MappingBox.Controls.Add(Me.checkBoxOpeningAngle)
        Me.MappingBox.Controls.Add(Me.checkBoxShowThirds)
        Me.MappingBox.Controls.Add(Me.checkBoxDrawGrid)
        Me.MappingBox.Controls.Add(Me.checkBoxDrawAxis)
        Me.MappingBox.Location = New System.Drawing.Point(3, 3)
        Me.MappingBox.Name = "MappingBox"
        Me.MappingBox.Size = New System.Drawing.Size(325, 101)
        Me.MappingBox.TabIndex = 30
        Me.MappingBox.TabStop = False
        Me.MappingBox.Text = "Mapping Appearance"
        '
        'checkBoxDrawLevelLines
        '
        Me.checkBoxDrawLevelLines.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.checkBoxDrawLevelLines.Location = New System.Drawing.Point(6, 19)
        Me.checkBoxDrawLevelLines.Name = "checkBoxDrawLevelLines"
        Me.checkBoxDrawLevelLines.Size = New System.Drawing.Size(88, 24)
        Me.checkBoxDrawLevelLines.TabIndex = 19
        Me.checkBoxDrawLevelLines.Text = "Level Lines"
        '
        'checkBoxDrawFocalPoints
        '
        Me.checkBoxDrawFocalPoints.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.checkBoxDrawFocalPoints.Location = New System.Drawing.Point(6, 43)
        Me.checkBoxDrawFocalPoints.Name = "checkBoxDrawFocalPoints"
        Me.checkBoxDrawFocalPoints.Size = New System.Drawing.Size(90, 24)
        Me.checkBoxDrawFocalPoints.TabIndex = 20
        Me.checkBoxDrawFocalPoints.Text = "Aiming Points"
        '
        'checkBoxSteeringAngle
        '
        Me.checkBoxSteeringAngle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.checkBoxSteeringAngle.Location = New System.Drawing.Point(102, 43)
        Me.checkBoxSteeringAngle.Name = "checkBoxSteeringAngle"
        Me.checkBoxSteeringAngle.Size = New System.Drawing.Size(104, 24)
        Me.checkBoxSteeringAngle.TabIndex = 22
        Me.checkBoxSteeringAngle.Text = "Steering Angle"
        '
        'checkBoxOpeningAngle
        '
        Me.checkBoxOpeningAngle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.checkBoxOpeningAngle.Location = New System.Drawing.Point(206, 43)
        Me.checkBoxOpeningAngle.Name = "checkBoxOpeningAngle"
        Me.checkBoxOpeningAngle.Size = New System.Drawing.Size(104, 24)
        Me.checkBoxOpeningAngle.TabIndex = 24
        Me.checkBoxOpeningAngle.Text = "Opening Angle"
        '
        'checkBoxShowThirds
        '
        Me.checkBoxShowThirds.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.checkBoxShowThirds.Location = New System.Drawing.Point(6, 67)
        Me.checkBoxShowThirds.Name = "checkBoxShowThirds"
        Me.checkBoxShowThirds.Size = New System.Drawing.Size(152, 24)
        Me.checkBoxShowThirds.TabIndex = 26
        Me.checkBoxShowThirds.Text = "Show 1/3rd Octaves"
        '
        'checkBoxDrawGrid
        '
        Me.checkBoxDrawGrid.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.checkBoxDrawGrid.Location = New System.Drawing.Point(102, 19)
        Me.checkBoxDrawGrid.Name = "checkBoxDrawGrid"
        Me.checkBoxDrawGrid.Size = New System.Drawing.Size(56, 24)
        Me.checkBoxDrawGrid.TabIndex = 21
        Me.checkBoxDrawGrid.Text = "Grid"
        '
        'checkBoxDrawAxis
        '
        Me.checkBoxDrawAxis.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.checkBoxDrawAxis.Location = New System.Drawing.Point(206, 19)
        Me.checkBoxDrawAxis.Name = "checkBoxDrawAxis"
        Me.checkBoxDrawAxis.Size = New System.Drawing.Size(96, 24)
        Me.checkBoxDrawAxis.TabIndex = 23
        Me.checkBoxDrawAxis.Text = "Axis"
        '
        'EarHeightBox
        '
        Me.EarHeightBox.Controls.Add(Me.textBoxEarHeight)
        Me.EarHeightBox.Location = New System.Drawing.Point(334, 3)
        Me.EarHeightBox.Name = "EarHeightBox"
        Me.EarHeightBox.Size = New System.Drawing.Size(96, 54)
        Me.EarHeightBox.TabIndex = 29
        Me.EarHeightBox.TabStop = False
        Me.EarHeightBox.Text = "Ear Height [ft]"
        '
        'textBoxEarHeight
        '
        Me.textBoxEarHeight.Location = New System.Drawing.Point(12, 19)
        Me.textBoxEarHeight.Name = "textBoxEarHeight"
        Me.textBoxEarHeight.Size = New System.Drawing.Size(60, 20)
        Me.textBoxEarHeight.TabIndex = 18
        Me.textBoxEarHeight.Text = "textBoxEarHeight"
        '
        'ColorLegendBox
        '
        Me.ColorLegendBox.Controls.Add(Me.Label26)
        Me.ColorLegendBox.Controls.Add(Me.textBoxMappingLowerLimit)
        Me.ColorLegendBox.Controls.Add(Me.Label28)
        Me.ColorLegendBox.Controls.Add(Me.textBoxMappingUpperLimit)
        Me.ColorLegendBox.Controls.Add(Me.Label29)
        Me.ColorLegendBox.Location = New System.Drawing.Point(227, 110)
        Me.ColorLegendBox.Name = "ColorLegendBox"
        Me.ColorLegendBox.Size = New System.Drawing.Size(203, 93)
        Me.ColorLegendBox.TabIndex = 28
        Me.ColorLegendBox.TabStop = False
        Me.ColorLegendBox.Text = "Color Legend"
        '
        'Label26
        '
        Me.Label26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label26.Location = New System.Drawing.Point(16, 46)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(96, 20)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "Upper Limit [dB]:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'textBoxMappingLowerLimit
        '
        Me.textBoxMappingLowerLimit.Location = New System.Drawing.Point(120, 70)
        Me.textBoxMappingLowerLimit.Name = "textBoxMappingLowerLimit"
        Me.textBoxMappingLowerLimit.Size = New System.Drawing.Size(64, 20)
        Me.textBoxMappingLowerLimit.TabIndex = 17
        Me.textBoxMappingLowerLimit.Text = "textBox1"
        '
        'Label28
        '
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(16, 70)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(96, 20)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "Lower Limit [dB]:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'textBoxMappingUpperLimit
        '
        Me.textBoxMappingUpperLimit.Location = New System.Drawing.Point(120, 46)
        Me.textBoxMappingUpperLimit.Name = "textBoxMappingUpperLimit"
        Me.textBoxMappingUpperLimit.Size = New System.Drawing.Size(64, 20)
        Me.textBoxMappingUpperLimit.TabIndex = 16
        Me.textBoxMappingUpperLimit.Text = "textBox2"
        '
        'Label29
        '
        Me.Label29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label29.Location = New System.Drawing.Point(16, 24)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(112, 20)
        Me.Label29.TabIndex = 10
        Me.Label29.Text = "Scaling for Mapping:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScaleLevelBox
        '
        Me.ScaleLevelBox.Controls.Add(Me.comboBoxRange)
        Me.ScaleLevelBox.Controls.Add(Me.comboBoxRoundUp)
        Me.ScaleLevelBox.Controls.Add(Me.Label30)
        Me.ScaleLevelBox.Controls.Add(Me.Label31)
        Me.ScaleLevelBox.Controls.Add(Me.radioButtonScaleFixedRange)
        Me.ScaleLevelBox.Controls.Add(Me.radioButtonScaleManually)
        Me.ScaleLevelBox.Controls.Add(Me.radioButtonScaleAutomatically)
        Me.ScaleLevelBox.Controls.Add(Me.textBoxLevelViewLowerLimit)
        Me.ScaleLevelBox.Controls.Add(Me.textBoxLevelViewUpperLimit)
        Me.ScaleLevelBox.Controls.Add(Me.Label32)
        Me.ScaleLevelBox.Controls.Add(Me.Label33)
        Me.ScaleLevelBox.Location = New System.Drawing.Point(3, 110)
        Me.ScaleLevelBox.Name = "ScaleLevelBox"
        Me.ScaleLevelBox.Size = New System.Drawing.Size(213, 200)
        Me.ScaleLevelBox.TabIndex = 27
        Me.ScaleLevelBox.TabStop = False
        Me.ScaleLevelBox.Text = "Scale Level Views"
        '
        'comboBoxRange
        '
        Me.comboBoxRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxRange.Items.AddRange(New Object() {"5", "10", "20", "30", "60"})
        Me.comboBoxRange.Location = New System.Drawing.Point(137, 172)
        Me.comboBoxRange.Name = "comboBoxRange"
        Me.comboBoxRange.Size = New System.Drawing.Size(64, 21)
        Me.comboBoxRange.TabIndex = 6
        '
        'comboBoxRoundUp
        '
        Me.comboBoxRoundUp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxRoundUp.Items.AddRange(New Object() {"1", "5", "10"})
        Me.comboBoxRoundUp.Location = New System.Drawing.Point(137, 149)
        Me.comboBoxRoundUp.Name = "comboBoxRoundUp"
        Me.comboBoxRoundUp.Size = New System.Drawing.Size(64, 21)
        Me.comboBoxRoundUp.TabIndex = 5
        '
        'Label30
        '
        Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label30.Location = New System.Drawing.Point(33, 172)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 21)
        Me.Label30.TabIndex = 10
        Me.Label30.Text = "Show Range [dB]:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label31.Location = New System.Drawing.Point(33, 148)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(120, 21)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "Round Up [dB]:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'radioButtonScaleFixedRange
        '
        Me.radioButtonScaleFixedRange.Location = New System.Drawing.Point(16, 125)
        Me.radioButtonScaleFixedRange.Name = "radioButtonScaleFixedRange"
        Me.radioButtonScaleFixedRange.Size = New System.Drawing.Size(104, 20)
        Me.radioButtonScaleFixedRange.TabIndex = 2
        Me.radioButtonScaleFixedRange.Text = "Fixed Range"
        '
        'radioButtonScaleManually
        '
        Me.radioButtonScaleManually.Checked = True
        Me.radioButtonScaleManually.Location = New System.Drawing.Point(16, 50)
        Me.radioButtonScaleManually.Name = "radioButtonScaleManually"
        Me.radioButtonScaleManually.Size = New System.Drawing.Size(104, 20)
        Me.radioButtonScaleManually.TabIndex = 1
        Me.radioButtonScaleManually.TabStop = True
        Me.radioButtonScaleManually.Text = "Fixed Limits"
        '
        'radioButtonScaleAutomatically
        '
        Me.radioButtonScaleAutomatically.Location = New System.Drawing.Point(16, 24)
        Me.radioButtonScaleAutomatically.Name = "radioButtonScaleAutomatically"
        Me.radioButtonScaleAutomatically.Size = New System.Drawing.Size(120, 16)
        Me.radioButtonScaleAutomatically.TabIndex = 0
        Me.radioButtonScaleAutomatically.Text = "Automatically"
        '
        'textBoxLevelViewLowerLimit
        '
        Me.textBoxLevelViewLowerLimit.Location = New System.Drawing.Point(137, 96)
        Me.textBoxLevelViewLowerLimit.Name = "textBoxLevelViewLowerLimit"
        Me.textBoxLevelViewLowerLimit.Size = New System.Drawing.Size(64, 20)
        Me.textBoxLevelViewLowerLimit.TabIndex = 4
        Me.textBoxLevelViewLowerLimit.Text = "textBox1"
        '
        'textBoxLevelViewUpperLimit
        '
        Me.textBoxLevelViewUpperLimit.Location = New System.Drawing.Point(137, 73)
        Me.textBoxLevelViewUpperLimit.Name = "textBoxLevelViewUpperLimit"
        Me.textBoxLevelViewUpperLimit.Size = New System.Drawing.Size(64, 20)
        Me.textBoxLevelViewUpperLimit.TabIndex = 3
        Me.textBoxLevelViewUpperLimit.Text = "textBox2"
        '
        'Label32
        '
        Me.Label32.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label32.Location = New System.Drawing.Point(33, 73)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 20)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "Upper Limit [dB]:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label33.Location = New System.Drawing.Point(33, 97)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 20)
        Me.Label33.TabIndex = 8
        Me.Label33.Text = "Lower Limit [dB]:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(268, 398)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'IPend
        '
        Me.IPend.Location = New System.Drawing.Point(67, 68)
        Me.IPend.Name = "IPend"
        Me.IPend.Size = New System.Drawing.Size(136, 20)
        Me.IPend.TabIndex = 3
        '
        'IPstart
        '
        Me.IPstart.Location = New System.Drawing.Point(67, 42)
        Me.IPstart.Name = "IPstart"
        Me.IPstart.Size = New System.Drawing.Size(136, 20)
        Me.IPstart.TabIndex = 2
        '
        'PreferencesMenu
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(505, 433)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.PrefsTabs)
        Me.Controls.Add(Me.OKButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PreferencesMenu"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Preferences"
        Me.PrefsTabs.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.FaultRelayBox.ResumeLayout(False)
        Me.FaultRelayBox.PerformLayout()
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        Me.StartupBox.ResumeLayout(False)
        Me.StartupBox.PerformLayout()
        Me.AdapterBox.ResumeLayout(False)
        Me.IPBox.ResumeLayout(False)
        Me.IPBox.PerformLayout()
        Me.TempGroupBox.ResumeLayout(False)
        Me.TempGroupBox.PerformLayout()
        Me.ErrorLogTab.ResumeLayout(False)
        Me.ErrorNotifTab.ResumeLayout(False)
        Me.ErrorNotifTab.PerformLayout()
        Me.NotificationBox.ResumeLayout(False)
        Me.SMTPBox.ResumeLayout(False)
        Me.SMTPBox.PerformLayout()
        Me.AdvancedTab.ResumeLayout(False)
        Me.ExternalCommBox.ResumeLayout(False)
        Me.ExternalCommBox.PerformLayout()
        Me.SocketSettingsBox.ResumeLayout(False)
        Me.SocketSettingsBox.PerformLayout()
        DirectCast(Me.SocketPortNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SerialPortSettingsBox.ResumeLayout(False)
        Me.SerialPortSettingsBox.PerformLayout()
        Me.MiscBox.ResumeLayout(False)
        Me.SerialBox.ResumeLayout(False)
        Me.SerialBox.PerformLayout()
        DirectCast(Me.SerialRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OfflineBox.ResumeLayout(False)
        Me.OfflineBox.PerformLayout()
        DirectCast(Me.MaxDeviceAge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SNMPBox.ResumeLayout(False)
        Me.AdvancedSNMPBox.ResumeLayout(False)
        Me.AdvancedSNMPBox.PerformLayout()
        DirectCast(Me.PollPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.PollingThreads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BasicSNMPBox.ResumeLayout(False)
        Me.BasicSNMPBox.PerformLayout()
        DirectCast(Me.Timeout, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.Retries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IconyxTab.ResumeLayout(False)
        Me.IconyxTab.PerformLayout()
        Me.MappingBox.ResumeLayout(False)
        Me.EarHeightBox.ResumeLayout(False)
        Me.EarHeightBox.PerformLayout()
        Me.ColorLegendBox.ResumeLayout(False)
        Me.ColorLegendBox.PerformLayout()
        Me.ScaleLevelBox.ResumeLayout(False)
        Me.ScaleLevelBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
