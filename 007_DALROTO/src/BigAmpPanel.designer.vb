
Partial Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BigAmpPanel))
        Me.Label70 = New System.Windows.Forms.Label
        Me.BPToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.LocationText = New System.Windows.Forms.TextBox
        Me.NameText = New System.Windows.Forms.TextBox
        Me.RestartButton = New System.Windows.Forms.Button
        Me.InOutPanel = New System.Windows.Forms.Panel
        Me.GainUpDown = New System.Windows.Forms.NumericUpDown
        Me.GainSlider = New System.Windows.Forms.TrackBar
        Me.VoltsButton = New System.Windows.Forms.Button
        Me.InputGainInvertButton = New System.Windows.Forms.Button
        Me.Labeldbgain = New DALROTO.AntiAliasLabel(Me.components)
        Me.WattsButton = New System.Windows.Forms.Button
        Me.MetersGroupBox = New System.Windows.Forms.Panel
        Me.InputMeter = New LevelMeter
        Me.MFThermalPanel = New System.Windows.Forms.Panel
        Me.AntiAliasLabel22 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFFailPanel = New System.Windows.Forms.Panel
        Me.MFFailPanel = New System.Windows.Forms.Panel
        Me.LFFailPanel = New System.Windows.Forms.Panel
        Me.AntiAliasLabel6 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFPeakPanel = New System.Windows.Forms.Panel
        Me.HFThermalPanel = New System.Windows.Forms.Panel
        Me.HighMeter = New LevelMeter
        Me.MFPeakPanel = New System.Windows.Forms.Panel
        Me.MidMeter = New LevelMeter
        Me.Labelm2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LowMeter = New LevelMeter
        Me.Labelm3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFPeakPanel = New System.Windows.Forms.Panel
        Me.Labelm4 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFThermalPanel = New System.Windows.Forms.Panel
        Me.Labelminus35 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label35 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel7 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Labelzerom = New DALROTO.AntiAliasLabel(Me.components)
        Me.MuteGroupBox = New System.Windows.Forms.Panel
        Me.MuteallButton = New System.Windows.Forms.Button
        Me.Mute1Button = New System.Windows.Forms.Button
        Me.Mute3Button = New System.Windows.Forms.Button
        Me.Mute2Button = New System.Windows.Forms.Button
        Me.SizeButton = New System.Windows.Forms.Button
        Me.TemperaturePanel = New System.Windows.Forms.Panel
        Me.TempMeter = New LevelMeter
        Me.Temperature = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelTempDeg = New DALROTO.AntiAliasLabel(Me.components)
        Me.TempLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.WinkPanel = New System.Windows.Forms.Panel
        Me.TestToneLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.TestTone = New System.Windows.Forms.Button
        Me.SineButton = New System.Windows.Forms.Button
        Me.AmpPic = New System.Windows.Forms.PictureBox
        Me.ToggleLEDButton = New System.Windows.Forms.Button
        Me.TestToneLevelUpDown = New System.Windows.Forms.NumericUpDown
        Me.PinkButton = New System.Windows.Forms.Button
        Me.Labelfreqtone = New DALROTO.AntiAliasLabel(Me.components)
        Me.PinklLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.TestToneFreqUpDown = New System.Windows.Forms.NumericUpDown
        Me.PinkdbLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelHztone = New DALROTO.AntiAliasLabel(Me.components)
        Me.PowerButton = New System.Windows.Forms.Button
        Me.SelectTestLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.PowerLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.saveToDSPButton = New System.Windows.Forms.Button
        Me.SidePanel = New System.Windows.Forms.Panel
        Me.NameBoxLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ModelLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.UnitModelLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.LocationBoxLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.MainTabs = New DALROTO.CustomTabControl
        Me.TabIO = New System.Windows.Forms.TabPage
        Me.TabFilters = New System.Windows.Forms.TabPage
        Me.TabControlIC = New System.Windows.Forms.TabPage
        Me.TabAbout = New DALROTO.CustomTabPage(Me.components)
        Me.TabSuperviseIC = New System.Windows.Forms.TabPage
        Me.TabXover = New System.Windows.Forms.TabPage
        Me.TabEngineering = New System.Windows.Forms.TabPage
        Me.NameLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label67 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label74 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label75 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label76 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label77 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label85 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label86 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label87 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label88 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label96 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label97 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label98 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICArrayLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.InOutPanel.SuspendLayout()
        CType(Me.GainUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MetersGroupBox.SuspendLayout()
        Me.MuteGroupBox.SuspendLayout()
        Me.TemperaturePanel.SuspendLayout()
        Me.WinkPanel.SuspendLayout()
        CType(Me.AmpPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TestToneLevelUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TestToneFreqUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SidePanel.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Black
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label70.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label70.Location = New System.Drawing.Point(2, 2)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(22, 7)
        Me.Label70.TabIndex = 94
        '
        'BPToolTip
        '
        Me.BPToolTip.ShowAlways = True
        '
        'LocationText
        '
        Me.LocationText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LocationText.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocationText.ForeColor = System.Drawing.Color.Black
        Me.LocationText.Location = New System.Drawing.Point(40, 21)
        Me.LocationText.MaxLength = 64
        Me.LocationText.Name = "LocationText"
        Me.LocationText.Size = New System.Drawing.Size(124, 18)
        Me.LocationText.TabIndex = 0
        '
        'NameText
        '
        Me.NameText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NameText.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameText.ForeColor = System.Drawing.Color.Black
        Me.NameText.Location = New System.Drawing.Point(40, 2)
        Me.NameText.MaxLength = 64
        Me.NameText.Name = "NameText"
        Me.NameText.Size = New System.Drawing.Size(124, 18)
        Me.NameText.TabIndex = 0
        '
        'RestartButton
        '
        Me.RestartButton.BackColor = System.Drawing.Color.LightGray
        Me.RestartButton.BackgroundImage = My.Resources.Resources.savechanges_reset_off
        Me.RestartButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RestartButton.FlatAppearance.BorderSize = 0
        Me.RestartButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RestartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RestartButton.ForeColor = System.Drawing.Color.White
        Me.RestartButton.Location = New System.Drawing.Point(88, 485)
        Me.RestartButton.Name = "RestartButton"
        Me.RestartButton.Size = New System.Drawing.Size(73, 21)
        Me.RestartButton.TabIndex = 44
        Me.RestartButton.Tag = ""
        Me.RestartButton.Text = "Restart"
        Me.RestartButton.UseVisualStyleBackColor = False
        '
        'InOutPanel
        '
        Me.InOutPanel.BackgroundImage = My.Resources.Resources.meters_n4
        Me.InOutPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.InOutPanel.Controls.Add(Me.GainUpDown)
        Me.InOutPanel.Controls.Add(Me.GainSlider)
        Me.InOutPanel.Controls.Add(Me.VoltsButton)
        Me.InOutPanel.Controls.Add(Me.InputGainInvertButton)
        Me.InOutPanel.Controls.Add(Me.Labeldbgain)
        Me.InOutPanel.Controls.Add(Me.WattsButton)
        Me.InOutPanel.Controls.Add(Me.MetersGroupBox)
        Me.InOutPanel.Controls.Add(Me.MuteGroupBox)
        Me.InOutPanel.Location = New System.Drawing.Point(11, 159)
        Me.InOutPanel.Name = "InOutPanel"
        Me.InOutPanel.Size = New System.Drawing.Size(150, 283)
        Me.InOutPanel.TabIndex = 42
        '
        'GainUpDown
        '
        Me.GainUpDown.BackColor = System.Drawing.Color.White
        Me.GainUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainUpDown.DecimalPlaces = 1
        Me.GainUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainUpDown.Location = New System.Drawing.Point(20, 222)
        Me.GainUpDown.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.GainUpDown.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.GainUpDown.Name = "GainUpDown"
        Me.GainUpDown.Size = New System.Drawing.Size(43, 18)
        Me.GainUpDown.TabIndex = 12
        Me.GainUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.GainUpDown.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'GainSlider
        '
        Me.GainSlider.AutoSize = False
        Me.GainSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.GainSlider.Location = New System.Drawing.Point(26, 43)
        Me.GainSlider.Maximum = 0
        Me.GainSlider.Minimum = -51
        Me.GainSlider.Name = "GainSlider"
        Me.GainSlider.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.GainSlider.Size = New System.Drawing.Size(30, 183)
        Me.GainSlider.TabIndex = 14
        Me.GainSlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'VoltsButton
        '
        Me.VoltsButton.BackColor = System.Drawing.Color.Transparent
        Me.VoltsButton.BackgroundImage = My.Resources.Resources.volts_watts_on
        Me.VoltsButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.VoltsButton.FlatAppearance.BorderSize = 0
        Me.VoltsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VoltsButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VoltsButton.ForeColor = System.Drawing.Color.Lime
        Me.VoltsButton.Location = New System.Drawing.Point(77, 220)
        Me.VoltsButton.Name = "VoltsButton"
        Me.VoltsButton.Size = New System.Drawing.Size(28, 16)
        Me.VoltsButton.TabIndex = 29
        Me.VoltsButton.Text = "V"
        Me.VoltsButton.UseVisualStyleBackColor = False
        '
        'InputGainInvertButton
        '
        Me.InputGainInvertButton.BackColor = System.Drawing.Color.Transparent
        Me.InputGainInvertButton.BackgroundImage = CType(resources.GetObject("InputGainInvertButton.BackgroundImage"), System.Drawing.Image)
        Me.InputGainInvertButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.InputGainInvertButton.FlatAppearance.BorderSize = 0
        Me.InputGainInvertButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.InputGainInvertButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputGainInvertButton.ForeColor = System.Drawing.Color.White
        Me.InputGainInvertButton.Location = New System.Drawing.Point(27, 243)
        Me.InputGainInvertButton.Name = "InputGainInvertButton"
        Me.InputGainInvertButton.Size = New System.Drawing.Size(28, 16)
        Me.InputGainInvertButton.TabIndex = 60
        Me.InputGainInvertButton.Text = "Inv."
        Me.InputGainInvertButton.UseVisualStyleBackColor = False
        '
        'Labeldbgain
        '
        Me.Labeldbgain.BackColor = System.Drawing.Color.Transparent
        Me.Labeldbgain.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labeldbgain.Location = New System.Drawing.Point(62, 227)
        Me.Labeldbgain.Name = "Labeldbgain"
        Me.Labeldbgain.Size = New System.Drawing.Size(15, 11)
        Me.Labeldbgain.TabIndex = 13
        Me.Labeldbgain.Text = "dB"
        '
        'WattsButton
        '
        Me.WattsButton.BackColor = System.Drawing.Color.Transparent
        Me.WattsButton.BackgroundImage = CType(resources.GetObject("WattsButton.BackgroundImage"), System.Drawing.Image)
        Me.WattsButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.WattsButton.FlatAppearance.BorderSize = 0
        Me.WattsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WattsButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WattsButton.ForeColor = System.Drawing.Color.White
        Me.WattsButton.Location = New System.Drawing.Point(107, 220)
        Me.WattsButton.Margin = New System.Windows.Forms.Padding(0)
        Me.WattsButton.Name = "WattsButton"
        Me.WattsButton.Size = New System.Drawing.Size(28, 16)
        Me.WattsButton.TabIndex = 77
        Me.WattsButton.Text = "W"
        Me.WattsButton.UseVisualStyleBackColor = False
        '
        'MetersGroupBox
        '
        Me.MetersGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.MetersGroupBox.Controls.Add(Me.ICArrayLabel)
        Me.MetersGroupBox.Controls.Add(Me.InputMeter)
        Me.MetersGroupBox.Controls.Add(Me.MFThermalPanel)
        Me.MetersGroupBox.Controls.Add(Me.AntiAliasLabel22)
        Me.MetersGroupBox.Controls.Add(Me.HFFailPanel)
        Me.MetersGroupBox.Controls.Add(Me.MFFailPanel)
        Me.MetersGroupBox.Controls.Add(Me.LFFailPanel)
        Me.MetersGroupBox.Controls.Add(Me.AntiAliasLabel6)
        Me.MetersGroupBox.Controls.Add(Me.HFPeakPanel)
        Me.MetersGroupBox.Controls.Add(Me.HFThermalPanel)
        Me.MetersGroupBox.Controls.Add(Me.HighMeter)
        Me.MetersGroupBox.Controls.Add(Me.MFPeakPanel)
        Me.MetersGroupBox.Controls.Add(Me.MidMeter)
        Me.MetersGroupBox.Controls.Add(Me.Labelm2)
        Me.MetersGroupBox.Controls.Add(Me.LowMeter)
        Me.MetersGroupBox.Controls.Add(Me.Labelm3)
        Me.MetersGroupBox.Controls.Add(Me.AntiAliasLabel3)
        Me.MetersGroupBox.Controls.Add(Me.LFPeakPanel)
        Me.MetersGroupBox.Controls.Add(Me.Labelm4)
        Me.MetersGroupBox.Controls.Add(Me.LFThermalPanel)
        Me.MetersGroupBox.Controls.Add(Me.Labelminus35)
        Me.MetersGroupBox.Controls.Add(Me.Label35)
        Me.MetersGroupBox.Controls.Add(Me.AntiAliasLabel2)
        Me.MetersGroupBox.Controls.Add(Me.AntiAliasLabel7)
        Me.MetersGroupBox.Controls.Add(Me.Labelzerom)
        Me.MetersGroupBox.Location = New System.Drawing.Point(3, 11)
        Me.MetersGroupBox.Name = "MetersGroupBox"
        Me.MetersGroupBox.Size = New System.Drawing.Size(134, 208)
        Me.MetersGroupBox.TabIndex = 78
        '
        'InputMeter
        '
        Me.InputMeter.BackColor = System.Drawing.Color.Black
        Me.InputMeter.BulbSize = 2
        Me.InputMeter.DisabledTransparency = 40
        Me.InputMeter.Level = -100
        Me.InputMeter.Location = New System.Drawing.Point(11, 45)
        Me.InputMeter.MeterType = LevelMeter.MeterTypes.StopLight
        Me.InputMeter.MinimumValue = -40
        Me.InputMeter.Name = "InputMeter"
        Me.InputMeter.Orientation = LevelMeter.OrientationTypes.Vertical
        Me.InputMeter.Peak = -100
        Me.InputMeter.Size = New System.Drawing.Size(8, 157)
        Me.InputMeter.TabIndex = 14
        '
        'MFThermalPanel
        '
        Me.MFThermalPanel.BackColor = System.Drawing.Color.Black
        Me.MFThermalPanel.Location = New System.Drawing.Point(99, 26)
        Me.MFThermalPanel.Name = "MFThermalPanel"
        Me.MFThermalPanel.Size = New System.Drawing.Size(8, 3)
        Me.MFThermalPanel.TabIndex = 67
        '
        'AntiAliasLabel22
        '
        Me.AntiAliasLabel22.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel22.Location = New System.Drawing.Point(52, 6)
        Me.AntiAliasLabel22.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.AntiAliasLabel22.Name = "AntiAliasLabel22"
        Me.AntiAliasLabel22.Size = New System.Drawing.Size(21, 9)
        Me.AntiAliasLabel22.TabIndex = 76
        Me.AntiAliasLabel22.Text = "Fail"
        Me.AntiAliasLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFFailPanel
        '
        Me.HFFailPanel.BackColor = System.Drawing.Color.Black
        Me.HFFailPanel.Location = New System.Drawing.Point(121, 8)
        Me.HFFailPanel.Name = "HFFailPanel"
        Me.HFFailPanel.Size = New System.Drawing.Size(8, 3)
        Me.HFFailPanel.TabIndex = 74
        '
        'MFFailPanel
        '
        Me.MFFailPanel.BackColor = System.Drawing.Color.Black
        Me.MFFailPanel.Location = New System.Drawing.Point(99, 8)
        Me.MFFailPanel.Name = "MFFailPanel"
        Me.MFFailPanel.Size = New System.Drawing.Size(8, 3)
        Me.MFFailPanel.TabIndex = 75
        '
        'LFFailPanel
        '
        Me.LFFailPanel.BackColor = System.Drawing.Color.Black
        Me.LFFailPanel.Location = New System.Drawing.Point(77, 8)
        Me.LFFailPanel.Name = "LFFailPanel"
        Me.LFFailPanel.Size = New System.Drawing.Size(8, 3)
        Me.LFFailPanel.TabIndex = 73
        '
        'AntiAliasLabel6
        '
        Me.AntiAliasLabel6.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel6.Location = New System.Drawing.Point(51, 14)
        Me.AntiAliasLabel6.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.AntiAliasLabel6.Name = "AntiAliasLabel6"
        Me.AntiAliasLabel6.Size = New System.Drawing.Size(21, 11)
        Me.AntiAliasLabel6.TabIndex = 71
        Me.AntiAliasLabel6.Text = "Peak"
        Me.AntiAliasLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFPeakPanel
        '
        Me.HFPeakPanel.BackColor = System.Drawing.Color.Black
        Me.HFPeakPanel.Location = New System.Drawing.Point(121, 17)
        Me.HFPeakPanel.Name = "HFPeakPanel"
        Me.HFPeakPanel.Size = New System.Drawing.Size(8, 3)
        Me.HFPeakPanel.TabIndex = 69
        '
        'HFThermalPanel
        '
        Me.HFThermalPanel.BackColor = System.Drawing.Color.Black
        Me.HFThermalPanel.Location = New System.Drawing.Point(121, 26)
        Me.HFThermalPanel.Name = "HFThermalPanel"
        Me.HFThermalPanel.Size = New System.Drawing.Size(8, 3)
        Me.HFThermalPanel.TabIndex = 67
        '
        'HighMeter
        '
        Me.HighMeter.BackColor = System.Drawing.Color.Black
        Me.HighMeter.BulbSize = 2
        Me.HighMeter.DisabledTransparency = 40
        Me.HighMeter.Level = -100
        Me.HighMeter.Location = New System.Drawing.Point(121, 45)
        Me.HighMeter.MeterType = LevelMeter.MeterTypes.StopLight
        Me.HighMeter.MinimumValue = -40
        Me.HighMeter.Name = "HighMeter"
        Me.HighMeter.Orientation = LevelMeter.OrientationTypes.Vertical
        Me.HighMeter.Peak = -100
        Me.HighMeter.Size = New System.Drawing.Size(8, 157)
        Me.HighMeter.TabIndex = 28
        '
        'MFPeakPanel
        '
        Me.MFPeakPanel.BackColor = System.Drawing.Color.Black
        Me.MFPeakPanel.Location = New System.Drawing.Point(99, 17)
        Me.MFPeakPanel.Name = "MFPeakPanel"
        Me.MFPeakPanel.Size = New System.Drawing.Size(8, 3)
        Me.MFPeakPanel.TabIndex = 70
        '
        'MidMeter
        '
        Me.MidMeter.BackColor = System.Drawing.Color.Black
        Me.MidMeter.BulbSize = 2
        Me.MidMeter.DisabledTransparency = 40
        Me.MidMeter.Level = -100
        Me.MidMeter.Location = New System.Drawing.Point(99, 45)
        Me.MidMeter.MeterType = LevelMeter.MeterTypes.StopLight
        Me.MidMeter.MinimumValue = -40
        Me.MidMeter.Name = "MidMeter"
        Me.MidMeter.Orientation = LevelMeter.OrientationTypes.Vertical
        Me.MidMeter.Peak = -100
        Me.MidMeter.Size = New System.Drawing.Size(8, 157)
        Me.MidMeter.TabIndex = 27
        '
        'Labelm2
        '
        Me.Labelm2.AutoSize = True
        Me.Labelm2.BackColor = System.Drawing.Color.Transparent
        Me.Labelm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelm2.Location = New System.Drawing.Point(71, 33)
        Me.Labelm2.Name = "Labelm2"
        Me.Labelm2.Size = New System.Drawing.Size(19, 9)
        Me.Labelm2.TabIndex = 14
        Me.Labelm2.Text = "Low"
        Me.Labelm2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LowMeter
        '
        Me.LowMeter.BackColor = System.Drawing.Color.Black
        Me.LowMeter.BulbSize = 2
        Me.LowMeter.DisabledTransparency = 40
        Me.LowMeter.Level = -100
        Me.LowMeter.Location = New System.Drawing.Point(77, 45)
        Me.LowMeter.MeterType = LevelMeter.MeterTypes.StopLight
        Me.LowMeter.MinimumValue = -40
        Me.LowMeter.Name = "LowMeter"
        Me.LowMeter.Orientation = LevelMeter.OrientationTypes.Vertical
        Me.LowMeter.Peak = -100
        Me.LowMeter.Size = New System.Drawing.Size(8, 157)
        Me.LowMeter.TabIndex = 26
        '
        'Labelm3
        '
        Me.Labelm3.AutoSize = True
        Me.Labelm3.BackColor = System.Drawing.Color.Transparent
        Me.Labelm3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelm3.Location = New System.Drawing.Point(94, 33)
        Me.Labelm3.Name = "Labelm3"
        Me.Labelm3.Size = New System.Drawing.Size(18, 9)
        Me.Labelm3.TabIndex = 15
        Me.Labelm3.Text = "Mid"
        Me.Labelm3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AntiAliasLabel3
        '
        Me.AntiAliasLabel3.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel3.Location = New System.Drawing.Point(56, 91)
        Me.AntiAliasLabel3.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.AntiAliasLabel3.Name = "AntiAliasLabel3"
        Me.AntiAliasLabel3.Size = New System.Drawing.Size(24, 16)
        Me.AntiAliasLabel3.TabIndex = 63
        Me.AntiAliasLabel3.Text = "-6"
        Me.AntiAliasLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LFPeakPanel
        '
        Me.LFPeakPanel.BackColor = System.Drawing.Color.Black
        Me.LFPeakPanel.Location = New System.Drawing.Point(77, 17)
        Me.LFPeakPanel.Name = "LFPeakPanel"
        Me.LFPeakPanel.Size = New System.Drawing.Size(8, 3)
        Me.LFPeakPanel.TabIndex = 68
        '
        'Labelm4
        '
        Me.Labelm4.AutoSize = True
        Me.Labelm4.BackColor = System.Drawing.Color.Transparent
        Me.Labelm4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelm4.Location = New System.Drawing.Point(113, 33)
        Me.Labelm4.Name = "Labelm4"
        Me.Labelm4.Size = New System.Drawing.Size(21, 9)
        Me.Labelm4.TabIndex = 16
        Me.Labelm4.Text = "High"
        Me.Labelm4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LFThermalPanel
        '
        Me.LFThermalPanel.BackColor = System.Drawing.Color.Black
        Me.LFThermalPanel.Location = New System.Drawing.Point(77, 26)
        Me.LFThermalPanel.Name = "LFThermalPanel"
        Me.LFThermalPanel.Size = New System.Drawing.Size(8, 3)
        Me.LFThermalPanel.TabIndex = 66
        '
        'Labelminus35
        '
        Me.Labelminus35.BackColor = System.Drawing.Color.Transparent
        Me.Labelminus35.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelminus35.Location = New System.Drawing.Point(55, 195)
        Me.Labelminus35.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Labelminus35.Name = "Labelminus35"
        Me.Labelminus35.Size = New System.Drawing.Size(24, 16)
        Me.Labelminus35.TabIndex = 20
        Me.Labelminus35.Text = "-40"
        Me.Labelminus35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(54, 38)
        Me.Label35.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(24, 16)
        Me.Label35.TabIndex = 19
        Me.Label35.Text = "+12"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AntiAliasLabel2
        '
        Me.AntiAliasLabel2.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel2.Location = New System.Drawing.Point(55, 68)
        Me.AntiAliasLabel2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.AntiAliasLabel2.Name = "AntiAliasLabel2"
        Me.AntiAliasLabel2.Size = New System.Drawing.Size(24, 10)
        Me.AntiAliasLabel2.TabIndex = 62
        Me.AntiAliasLabel2.Text = "+3"
        Me.AntiAliasLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AntiAliasLabel7
        '
        Me.AntiAliasLabel7.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel7.Location = New System.Drawing.Point(38, 23)
        Me.AntiAliasLabel7.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.AntiAliasLabel7.Name = "AntiAliasLabel7"
        Me.AntiAliasLabel7.Size = New System.Drawing.Size(35, 11)
        Me.AntiAliasLabel7.TabIndex = 72
        Me.AntiAliasLabel7.Text = "Thermal"
        Me.AntiAliasLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labelzerom
        '
        Me.Labelzerom.BackColor = System.Drawing.Color.Transparent
        Me.Labelzerom.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelzerom.Location = New System.Drawing.Point(58, 76)
        Me.Labelzerom.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Labelzerom.Name = "Labelzerom"
        Me.Labelzerom.Size = New System.Drawing.Size(24, 12)
        Me.Labelzerom.TabIndex = 21
        Me.Labelzerom.Text = "0"
        Me.Labelzerom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MuteGroupBox
        '
        Me.MuteGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.MuteGroupBox.Controls.Add(Me.MuteallButton)
        Me.MuteGroupBox.Controls.Add(Me.Mute1Button)
        Me.MuteGroupBox.Controls.Add(Me.Mute3Button)
        Me.MuteGroupBox.Controls.Add(Me.Mute2Button)
        Me.MuteGroupBox.Location = New System.Drawing.Point(71, 236)
        Me.MuteGroupBox.Name = "MuteGroupBox"
        Me.MuteGroupBox.Size = New System.Drawing.Size(70, 46)
        Me.MuteGroupBox.TabIndex = 13
        '
        'MuteallButton
        '
        Me.MuteallButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.MuteallButton.BackgroundImage = My.Resources.Resources.mute_all_off
        Me.MuteallButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MuteallButton.FlatAppearance.BorderSize = 0
        Me.MuteallButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MuteallButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MuteallButton.ForeColor = System.Drawing.Color.White
        Me.MuteallButton.Location = New System.Drawing.Point(7, 22)
        Me.MuteallButton.Margin = New System.Windows.Forms.Padding(0)
        Me.MuteallButton.Name = "MuteallButton"
        Me.MuteallButton.Size = New System.Drawing.Size(56, 20)
        Me.MuteallButton.TabIndex = 16
        Me.MuteallButton.Text = "Mute All"
        Me.MuteallButton.UseVisualStyleBackColor = False
        '
        'Mute1Button
        '
        Me.Mute1Button.BackColor = System.Drawing.Color.Transparent
        Me.Mute1Button.BackgroundImage = CType(resources.GetObject("Mute1Button.BackgroundImage"), System.Drawing.Image)
        Me.Mute1Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Mute1Button.FlatAppearance.BorderSize = 0
        Me.Mute1Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Mute1Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mute1Button.Location = New System.Drawing.Point(5, 3)
        Me.Mute1Button.Margin = New System.Windows.Forms.Padding(0)
        Me.Mute1Button.Name = "Mute1Button"
        Me.Mute1Button.Size = New System.Drawing.Size(17, 17)
        Me.Mute1Button.TabIndex = 13
        Me.Mute1Button.UseVisualStyleBackColor = False
        '
        'Mute3Button
        '
        Me.Mute3Button.BackgroundImage = CType(resources.GetObject("Mute3Button.BackgroundImage"), System.Drawing.Image)
        Me.Mute3Button.FlatAppearance.BorderSize = 0
        Me.Mute3Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Mute3Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mute3Button.Location = New System.Drawing.Point(49, 3)
        Me.Mute3Button.Margin = New System.Windows.Forms.Padding(0)
        Me.Mute3Button.Name = "Mute3Button"
        Me.Mute3Button.Size = New System.Drawing.Size(17, 17)
        Me.Mute3Button.TabIndex = 15
        '
        'Mute2Button
        '
        Me.Mute2Button.BackgroundImage = CType(resources.GetObject("Mute2Button.BackgroundImage"), System.Drawing.Image)
        Me.Mute2Button.FlatAppearance.BorderSize = 0
        Me.Mute2Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Mute2Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mute2Button.Location = New System.Drawing.Point(27, 3)
        Me.Mute2Button.Margin = New System.Windows.Forms.Padding(0)
        Me.Mute2Button.Name = "Mute2Button"
        Me.Mute2Button.Size = New System.Drawing.Size(17, 17)
        Me.Mute2Button.TabIndex = 14
        '
        'SizeButton
        '
        Me.SizeButton.BackColor = System.Drawing.Color.LightGray
        Me.SizeButton.BackgroundImage = My.Resources.Resources.minimize_it
        Me.SizeButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SizeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SizeButton.Location = New System.Drawing.Point(734, 5)
        Me.SizeButton.Margin = New System.Windows.Forms.Padding(0)
        Me.SizeButton.Name = "SizeButton"
        Me.SizeButton.Size = New System.Drawing.Size(15, 15)
        Me.SizeButton.TabIndex = 10
        Me.SizeButton.UseVisualStyleBackColor = False
        '
        'TemperaturePanel
        '
        Me.TemperaturePanel.BackgroundImage = My.Resources.Resources.temp_back2
        Me.TemperaturePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TemperaturePanel.Controls.Add(Me.TempMeter)
        Me.TemperaturePanel.Controls.Add(Me.Temperature)
        Me.TemperaturePanel.Controls.Add(Me.LabelTempDeg)
        Me.TemperaturePanel.Controls.Add(Me.TempLabel)
        Me.TemperaturePanel.Location = New System.Drawing.Point(11, 444)
        Me.TemperaturePanel.Name = "TemperaturePanel"
        Me.TemperaturePanel.Size = New System.Drawing.Size(150, 38)
        Me.TemperaturePanel.TabIndex = 43
        '
        'TempMeter
        '
        Me.TempMeter.BackColor = System.Drawing.Color.Black
        Me.TempMeter.ColorStopPointG = 175
        Me.TempMeter.ColorStopPointO = 199
        Me.TempMeter.ColorStopPointY = 187
        Me.TempMeter.Level = 180
        Me.TempMeter.Location = New System.Drawing.Point(14, 23)
        Me.TempMeter.MaximumValue = 201
        Me.TempMeter.MeterType = LevelMeter.MeterTypes.StopLight
        Me.TempMeter.MinimumValue = 140
        Me.TempMeter.Name = "TempMeter"
        Me.TempMeter.Orientation = LevelMeter.OrientationTypes.Horizontal
        Me.TempMeter.Peak = 125
        Me.TempMeter.Size = New System.Drawing.Size(123, 8)
        Me.TempMeter.TabIndex = 79
        '
        'Temperature
        '
        Me.Temperature.BackColor = System.Drawing.Color.Transparent
        Me.Temperature.Enabled = False
        Me.Temperature.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Temperature.Location = New System.Drawing.Point(6, 3)
        Me.Temperature.Name = "Temperature"
        Me.Temperature.Size = New System.Drawing.Size(18, 12)
        Me.Temperature.TabIndex = 17
        Me.Temperature.Text = "0"
        Me.Temperature.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Temperature.Visible = False
        '
        'LabelTempDeg
        '
        Me.LabelTempDeg.BackColor = System.Drawing.Color.Transparent
        Me.LabelTempDeg.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDeg.Location = New System.Drawing.Point(95, 3)
        Me.LabelTempDeg.Name = "LabelTempDeg"
        Me.LabelTempDeg.Size = New System.Drawing.Size(25, 12)
        Me.LabelTempDeg.TabIndex = 5
        Me.LabelTempDeg.Text = "--"
        Me.LabelTempDeg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TempLabel
        '
        Me.TempLabel.AutoSize = True
        Me.TempLabel.BackColor = System.Drawing.Color.Transparent
        Me.TempLabel.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TempLabel.Location = New System.Drawing.Point(30, 3)
        Me.TempLabel.Name = "TempLabel"
        Me.TempLabel.Size = New System.Drawing.Size(69, 12)
        Me.TempLabel.TabIndex = 19
        Me.TempLabel.Text = "Temperature"
        '
        'WinkPanel
        '
        Me.WinkPanel.BackgroundImage = My.Resources.Resources.wink_menu2
        Me.WinkPanel.Controls.Add(Me.TestToneLabel)
        Me.WinkPanel.Controls.Add(Me.TestTone)
        Me.WinkPanel.Controls.Add(Me.SineButton)
        Me.WinkPanel.Controls.Add(Me.AmpPic)
        Me.WinkPanel.Controls.Add(Me.ToggleLEDButton)
        Me.WinkPanel.Controls.Add(Me.TestToneLevelUpDown)
        Me.WinkPanel.Controls.Add(Me.PinkButton)
        Me.WinkPanel.Controls.Add(Me.Labelfreqtone)
        Me.WinkPanel.Controls.Add(Me.PinklLabel)
        Me.WinkPanel.Controls.Add(Me.TestToneFreqUpDown)
        Me.WinkPanel.Controls.Add(Me.PinkdbLabel)
        Me.WinkPanel.Controls.Add(Me.LabelHztone)
        Me.WinkPanel.Controls.Add(Me.PowerButton)
        Me.WinkPanel.Controls.Add(Me.SelectTestLabel)
        Me.WinkPanel.Controls.Add(Me.PowerLabel)
        Me.WinkPanel.Controls.Add(Me.ToggleLEDLabel)
        Me.WinkPanel.Location = New System.Drawing.Point(11, 55)
        Me.WinkPanel.Name = "WinkPanel"
        Me.WinkPanel.Size = New System.Drawing.Size(150, 102)
        Me.WinkPanel.TabIndex = 42
        '
        'TestToneLabel
        '
        Me.TestToneLabel.BackColor = System.Drawing.Color.Transparent
        Me.TestToneLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestToneLabel.Location = New System.Drawing.Point(70, 29)
        Me.TestToneLabel.Name = "TestToneLabel"
        Me.TestToneLabel.Size = New System.Drawing.Size(71, 10)
        Me.TestToneLabel.TabIndex = 32
        Me.TestToneLabel.Text = "Wink with Audio"
        '
        'TestTone
        '
        Me.TestTone.BackColor = System.Drawing.Color.Green
        Me.TestTone.BackgroundImage = My.Resources.Resources.wink_audio_off
        Me.TestTone.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestTone.FlatAppearance.BorderSize = 0
        Me.TestTone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestTone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestTone.Location = New System.Drawing.Point(53, 25)
        Me.TestTone.Name = "TestTone"
        Me.TestTone.Size = New System.Drawing.Size(17, 17)
        Me.TestTone.TabIndex = 31
        Me.TestTone.UseVisualStyleBackColor = False
        '
        'SineButton
        '
        Me.SineButton.BackColor = System.Drawing.Color.LightSkyBlue
        Me.SineButton.BackgroundImage = My.Resources.Resources.volts_watts_on
        Me.SineButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SineButton.FlatAppearance.BorderSize = 0
        Me.SineButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SineButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SineButton.ForeColor = System.Drawing.Color.Lime
        Me.SineButton.Location = New System.Drawing.Point(77, 42)
        Me.SineButton.Name = "SineButton"
        Me.SineButton.Size = New System.Drawing.Size(28, 16)
        Me.SineButton.TabIndex = 29
        Me.SineButton.Text = "Sine"
        Me.SineButton.UseVisualStyleBackColor = False
        '
        'AmpPic
        '
        Me.AmpPic.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AmpPic.BackgroundImage = My.Resources.Resources.st41
        Me.AmpPic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.AmpPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.AmpPic.Location = New System.Drawing.Point(3, 22)
        Me.AmpPic.Name = "AmpPic"
        Me.AmpPic.Size = New System.Drawing.Size(40, 76)
        Me.AmpPic.TabIndex = 15
        Me.AmpPic.TabStop = False
        '
        'ToggleLEDButton
        '
        Me.ToggleLEDButton.BackColor = System.Drawing.Color.SteelBlue
        Me.ToggleLEDButton.BackgroundImage = My.Resources.Resources.wink_off
        Me.ToggleLEDButton.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButton.Location = New System.Drawing.Point(53, 3)
        Me.ToggleLEDButton.Name = "ToggleLEDButton"
        Me.ToggleLEDButton.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButton.TabIndex = 25
        Me.ToggleLEDButton.UseVisualStyleBackColor = False
        '
        'TestToneLevelUpDown
        '
        Me.TestToneLevelUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TestToneLevelUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestToneLevelUpDown.Location = New System.Drawing.Point(85, 76)
        Me.TestToneLevelUpDown.Maximum = New Decimal(New Integer() {12, 0, 0, -2147483648})
        Me.TestToneLevelUpDown.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.TestToneLevelUpDown.Name = "TestToneLevelUpDown"
        Me.TestToneLevelUpDown.Size = New System.Drawing.Size(44, 18)
        Me.TestToneLevelUpDown.TabIndex = 10
        Me.TestToneLevelUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TestToneLevelUpDown.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'PinkButton
        '
        Me.PinkButton.BackColor = System.Drawing.Color.LightSkyBlue
        Me.PinkButton.BackgroundImage = My.Resources.Resources.wink_pink_off
        Me.PinkButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PinkButton.FlatAppearance.BorderSize = 0
        Me.PinkButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PinkButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PinkButton.Location = New System.Drawing.Point(108, 42)
        Me.PinkButton.Name = "PinkButton"
        Me.PinkButton.Size = New System.Drawing.Size(28, 16)
        Me.PinkButton.TabIndex = 15
        Me.PinkButton.Text = "Pink"
        Me.PinkButton.UseVisualStyleBackColor = False
        '
        'Labelfreqtone
        '
        Me.Labelfreqtone.BackColor = System.Drawing.Color.Transparent
        Me.Labelfreqtone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelfreqtone.Location = New System.Drawing.Point(52, 61)
        Me.Labelfreqtone.Name = "Labelfreqtone"
        Me.Labelfreqtone.Size = New System.Drawing.Size(29, 16)
        Me.Labelfreqtone.TabIndex = 5
        Me.Labelfreqtone.Text = "Freq"
        Me.Labelfreqtone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PinklLabel
        '
        Me.PinklLabel.BackColor = System.Drawing.Color.Transparent
        Me.PinklLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PinklLabel.Location = New System.Drawing.Point(59, 80)
        Me.PinklLabel.Name = "PinklLabel"
        Me.PinklLabel.Size = New System.Drawing.Size(23, 10)
        Me.PinklLabel.TabIndex = 8
        Me.PinklLabel.Text = "Level"
        '
        'TestToneFreqUpDown
        '
        Me.TestToneFreqUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TestToneFreqUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestToneFreqUpDown.Location = New System.Drawing.Point(85, 59)
        Me.TestToneFreqUpDown.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.TestToneFreqUpDown.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.TestToneFreqUpDown.Name = "TestToneFreqUpDown"
        Me.TestToneFreqUpDown.Size = New System.Drawing.Size(44, 18)
        Me.TestToneFreqUpDown.TabIndex = 8
        Me.TestToneFreqUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TestToneFreqUpDown.Value = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'PinkdbLabel
        '
        Me.PinkdbLabel.BackColor = System.Drawing.Color.Transparent
        Me.PinkdbLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PinkdbLabel.Location = New System.Drawing.Point(131, 81)
        Me.PinkdbLabel.Name = "PinkdbLabel"
        Me.PinkdbLabel.Size = New System.Drawing.Size(18, 11)
        Me.PinkdbLabel.TabIndex = 9
        Me.PinkdbLabel.Text = "dB"
        '
        'LabelHztone
        '
        Me.LabelHztone.BackColor = System.Drawing.Color.Transparent
        Me.LabelHztone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHztone.Location = New System.Drawing.Point(130, 64)
        Me.LabelHztone.Name = "LabelHztone"
        Me.LabelHztone.Size = New System.Drawing.Size(18, 10)
        Me.LabelHztone.TabIndex = 6
        Me.LabelHztone.Text = "Hz"
        '
        'PowerButton
        '
        Me.PowerButton.BackColor = System.Drawing.Color.Green
        Me.PowerButton.BackgroundImage = CType(resources.GetObject("PowerButton.BackgroundImage"), System.Drawing.Image)
        Me.PowerButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PowerButton.FlatAppearance.BorderSize = 0
        Me.PowerButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PowerButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PowerButton.Location = New System.Drawing.Point(3, 3)
        Me.PowerButton.Name = "PowerButton"
        Me.PowerButton.Size = New System.Drawing.Size(16, 17)
        Me.PowerButton.TabIndex = 10
        Me.PowerButton.UseVisualStyleBackColor = False
        '
        'SelectTestLabel
        '
        Me.SelectTestLabel.BackColor = System.Drawing.Color.Transparent
        Me.SelectTestLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectTestLabel.Location = New System.Drawing.Point(47, 42)
        Me.SelectTestLabel.Name = "SelectTestLabel"
        Me.SelectTestLabel.Size = New System.Drawing.Size(29, 16)
        Me.SelectTestLabel.TabIndex = 30
        Me.SelectTestLabel.Text = "Select"
        Me.SelectTestLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PowerLabel
        '
        Me.PowerLabel.BackColor = System.Drawing.Color.Transparent
        Me.PowerLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PowerLabel.Location = New System.Drawing.Point(20, 7)
        Me.PowerLabel.Name = "PowerLabel"
        Me.PowerLabel.Size = New System.Drawing.Size(28, 10)
        Me.PowerLabel.TabIndex = 28
        Me.PowerLabel.Text = "Power"
        '
        'ToggleLEDLabel
        '
        Me.ToggleLEDLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToggleLEDLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDLabel.Location = New System.Drawing.Point(70, 7)
        Me.ToggleLEDLabel.Name = "ToggleLEDLabel"
        Me.ToggleLEDLabel.Size = New System.Drawing.Size(71, 10)
        Me.ToggleLEDLabel.TabIndex = 27
        Me.ToggleLEDLabel.Text = "Wink with Light"
        '
        'saveToDSPButton
        '
        Me.saveToDSPButton.BackColor = System.Drawing.Color.LightGray
        Me.saveToDSPButton.BackgroundImage = My.Resources.Resources.savechanges_reset_off
        Me.saveToDSPButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.saveToDSPButton.Enabled = False
        Me.saveToDSPButton.FlatAppearance.BorderSize = 0
        Me.saveToDSPButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.saveToDSPButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.saveToDSPButton.ForeColor = System.Drawing.Color.White
        Me.saveToDSPButton.Location = New System.Drawing.Point(11, 485)
        Me.saveToDSPButton.Name = "saveToDSPButton"
        Me.saveToDSPButton.Size = New System.Drawing.Size(73, 21)
        Me.saveToDSPButton.TabIndex = 10
        Me.saveToDSPButton.Tag = ""
        Me.saveToDSPButton.Text = "Save"
        Me.saveToDSPButton.UseVisualStyleBackColor = False
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.RestartButton)
        Me.SidePanel.Controls.Add(Me.NameBoxLabel)
        Me.SidePanel.Controls.Add(Me.NameText)
        Me.SidePanel.Controls.Add(Me.InOutPanel)
        Me.SidePanel.Controls.Add(Me.LocationText)
        Me.SidePanel.Controls.Add(Me.TemperaturePanel)
        Me.SidePanel.Controls.Add(Me.saveToDSPButton)
        Me.SidePanel.Controls.Add(Me.WinkPanel)
        Me.SidePanel.Controls.Add(Me.ModelLabel)
        Me.SidePanel.Controls.Add(Me.UnitModelLabel)
        Me.SidePanel.Controls.Add(Me.LocationBoxLabel)
        Me.SidePanel.Location = New System.Drawing.Point(0, 25)
        Me.SidePanel.Name = "SidePanel"
        Me.SidePanel.Size = New System.Drawing.Size(167, 511)
        Me.SidePanel.TabIndex = 0
        '
        'NameBoxLabel
        '
        Me.NameBoxLabel.AutoSize = True
        Me.NameBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameBoxLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameBoxLabel.ForeColor = System.Drawing.Color.Black
        Me.NameBoxLabel.Location = New System.Drawing.Point(10, 5)
        Me.NameBoxLabel.Name = "NameBoxLabel"
        Me.NameBoxLabel.Size = New System.Drawing.Size(30, 12)
        Me.NameBoxLabel.TabIndex = 17
        Me.NameBoxLabel.Text = "Name"
        '
        'ModelLabel
        '
        Me.ModelLabel.AutoSize = True
        Me.ModelLabel.BackColor = System.Drawing.Color.Transparent
        Me.ModelLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModelLabel.Location = New System.Drawing.Point(11, 40)
        Me.ModelLabel.Name = "ModelLabel"
        Me.ModelLabel.Size = New System.Drawing.Size(31, 12)
        Me.ModelLabel.TabIndex = 20
        Me.ModelLabel.Text = "Model"
        '
        'UnitModelLabel
        '
        Me.UnitModelLabel.AutoSize = True
        Me.UnitModelLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnitModelLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitModelLabel.Location = New System.Drawing.Point(43, 40)
        Me.UnitModelLabel.Name = "UnitModelLabel"
        Me.UnitModelLabel.Size = New System.Drawing.Size(50, 12)
        Me.UnitModelLabel.TabIndex = 19
        Me.UnitModelLabel.Text = "Unit Model"
        '
        'LocationBoxLabel
        '
        Me.LocationBoxLabel.AutoSize = True
        Me.LocationBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.LocationBoxLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocationBoxLabel.Location = New System.Drawing.Point(1, 24)
        Me.LocationBoxLabel.Name = "LocationBoxLabel"
        Me.LocationBoxLabel.Size = New System.Drawing.Size(40, 12)
        Me.LocationBoxLabel.TabIndex = 18
        Me.LocationBoxLabel.Text = "Location"
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.TabIO)
        Me.MainTabs.Controls.Add(Me.TabFilters)
        Me.MainTabs.Controls.Add(Me.TabControlIC)
        Me.MainTabs.Controls.Add(Me.TabAbout)
        Me.MainTabs.Controls.Add(Me.TabSuperviseIC)
        Me.MainTabs.Controls.Add(Me.TabXover)
        Me.MainTabs.Controls.Add(Me.TabEngineering)
        Me.MainTabs.DrawTabBorder = False
        Me.MainTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainTabs.ItemSize = New System.Drawing.Size(105, 18)
        Me.MainTabs.Location = New System.Drawing.Point(169, 27)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.Padding = New System.Drawing.Point(9, 0)
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(583, 509)
        Me.MainTabs.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.MainTabs.TabBackImage = Nothing
        Me.MainTabs.TabIndex = 0
        '
        'TabIO
        '
        Me.TabIO.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabIO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TabIO.Location = New System.Drawing.Point(4, 22)
        Me.TabIO.Name = "TabIO"
        Me.TabIO.Size = New System.Drawing.Size(575, 483)
        Me.TabIO.TabIndex = 0
        Me.TabIO.Text = "Connect"
        Me.TabIO.UseVisualStyleBackColor = True
        '
        'TabFilters
        '
        Me.TabFilters.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabFilters.Location = New System.Drawing.Point(4, 22)
        Me.TabFilters.Name = "TabFilters"
        Me.TabFilters.Size = New System.Drawing.Size(575, 483)
        Me.TabFilters.TabIndex = 1
        Me.TabFilters.Text = "Control"
        Me.TabFilters.UseVisualStyleBackColor = True
        '
        'TabControlIC
        '
        Me.TabControlIC.Location = New System.Drawing.Point(4, 22)
        Me.TabControlIC.Name = "TabControlIC"
        Me.TabControlIC.Size = New System.Drawing.Size(575, 483)
        Me.TabControlIC.TabIndex = 9
        Me.TabControlIC.Text = "Beams / Presets"
        Me.TabControlIC.UseVisualStyleBackColor = True
        '
        'TabAbout
        '
        Me.TabAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabAbout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TabAbout.Location = New System.Drawing.Point(4, 22)
        Me.TabAbout.Name = "TabAbout"
        Me.TabAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAbout.Size = New System.Drawing.Size(575, 483)
        Me.TabAbout.TabIndex = 4
        Me.TabAbout.Text = "Supervise"
        Me.TabAbout.UseVisualStyleBackColor = True
        '
        'TabSuperviseIC
        '
        Me.TabSuperviseIC.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabSuperviseIC.Location = New System.Drawing.Point(4, 22)
        Me.TabSuperviseIC.Name = "TabSuperviseIC"
        Me.TabSuperviseIC.Size = New System.Drawing.Size(575, 483)
        Me.TabSuperviseIC.TabIndex = 8
        Me.TabSuperviseIC.Text = "Supervise"
        Me.TabSuperviseIC.UseVisualStyleBackColor = True
        '
        'TabXover
        '
        Me.TabXover.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabXover.Location = New System.Drawing.Point(4, 22)
        Me.TabXover.Name = "TabXover"
        Me.TabXover.Size = New System.Drawing.Size(575, 483)
        Me.TabXover.TabIndex = 6
        Me.TabXover.Text = "Crossover"
        Me.TabXover.UseVisualStyleBackColor = True
        '
        'TabEngineering
        '
        Me.TabEngineering.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabEngineering.Location = New System.Drawing.Point(4, 22)
        Me.TabEngineering.Name = "TabEngineering"
        Me.TabEngineering.Size = New System.Drawing.Size(575, 483)
        Me.TabEngineering.TabIndex = 7
        Me.TabEngineering.Text = "Engineering"
        Me.TabEngineering.UseVisualStyleBackColor = True
        '
        'NameLabel
        '
        Me.NameLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.NameLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.ForeColor = System.Drawing.Color.White
        Me.NameLabel.Location = New System.Drawing.Point(-1, -1)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(753, 25)
        Me.NameLabel.TabIndex = 11
        Me.NameLabel.Text = "Alex's Amp"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Location = New System.Drawing.Point(758, 50)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(53, 13)
        Me.Label67.TabIndex = 27
        Me.Label67.Text = "Password"
        Me.Label67.Visible = False
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(394, 98)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(89, 22)
        Me.Label74.TabIndex = 4
        Me.Label74.Text = "Soft Knee (dB)"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(383, 75)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(100, 12)
        Me.Label75.TabIndex = 3
        Me.Label75.Text = "Release Time (ms)"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(391, 46)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(92, 23)
        Me.Label76.TabIndex = 2
        Me.Label76.Text = "Attack Time (ms)"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(433, 18)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(50, 23)
        Me.Label77.TabIndex = 1
        Me.Label77.Text = "Ratio"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label85
        '
        Me.Label85.Location = New System.Drawing.Point(394, 98)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(89, 22)
        Me.Label85.TabIndex = 4
        Me.Label85.Text = "Soft Knee (dB)"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(383, 75)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(100, 12)
        Me.Label86.TabIndex = 3
        Me.Label86.Text = "Release Time (ms)"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label87
        '
        Me.Label87.Location = New System.Drawing.Point(391, 46)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(92, 23)
        Me.Label87.TabIndex = 2
        Me.Label87.Text = "Attack Time (ms)"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(433, 18)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(50, 23)
        Me.Label88.TabIndex = 1
        Me.Label88.Text = "Ratio"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(15, 44)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(79, 13)
        Me.Label96.TabIndex = 12
        Me.Label96.Text = "Frequency (Hz)"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(43, 67)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(51, 13)
        Me.Label97.TabIndex = 11
        Me.Label97.Text = "Gain (dB)"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(37, 22)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(57, 13)
        Me.Label98.TabIndex = 10
        Me.Label98.Text = "Bandwidth"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ICArrayLabel
        '
        Me.ICArrayLabel.AutoSize = True
        Me.ICArrayLabel.BackColor = System.Drawing.Color.Transparent
        Me.ICArrayLabel.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICArrayLabel.Location = New System.Drawing.Point(3, 8)
        Me.ICArrayLabel.Name = "ICArrayLabel"
        Me.ICArrayLabel.Size = New System.Drawing.Size(36, 24)
        Me.ICArrayLabel.TabIndex = 79
        Me.ICArrayLabel.Text = "*-Top" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   unit"
        Me.ICArrayLabel.Visible = False
        '
        'BigAmpPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.SizeButton)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.Label67)
        Me.Controls.Add(Me.SidePanel)
        Me.Name = "BigAmpPanel"
        Me.Size = New System.Drawing.Size(751, 537)
        Me.InOutPanel.ResumeLayout(False)
        CType(Me.GainUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainSlider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MetersGroupBox.ResumeLayout(False)
        Me.MetersGroupBox.PerformLayout()
        Me.MuteGroupBox.ResumeLayout(False)
        Me.TemperaturePanel.ResumeLayout(False)
        Me.TemperaturePanel.PerformLayout()
        Me.WinkPanel.ResumeLayout(False)
        CType(Me.AmpPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TestToneLevelUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TestToneFreqUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SidePanel.ResumeLayout(False)
        Me.SidePanel.PerformLayout()
        Me.MainTabs.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents MainTabs As DALROTO.CustomTabControl
    Friend WithEvents AmpPic As System.Windows.Forms.PictureBox
    Friend WithEvents NameText As System.Windows.Forms.TextBox
    Friend WithEvents LabelTempDeg As DALROTO.AntiAliasLabel
    Friend WithEvents Temperature As DALROTO.AntiAliasLabel
    Friend WithEvents LocationText As System.Windows.Forms.TextBox
    Friend WithEvents PowerButton As System.Windows.Forms.Button
    Friend WithEvents LabelHztone As DALROTO.AntiAliasLabel
    Friend WithEvents Labelfreqtone As DALROTO.AntiAliasLabel
    Friend WithEvents TestToneFreqUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PinkButton As System.Windows.Forms.Button
    Friend WithEvents PinkdbLabel As DALROTO.AntiAliasLabel
    Friend WithEvents PinklLabel As DALROTO.AntiAliasLabel
    Friend WithEvents TestToneLevelUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainSlider As System.Windows.Forms.TrackBar
    Friend WithEvents Labeldbgain As DALROTO.AntiAliasLabel
    Friend WithEvents GainUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents VoltsButton As System.Windows.Forms.Button
    Friend WithEvents HighMeter As DALROTO.LevelMeter
    Friend WithEvents MidMeter As DALROTO.LevelMeter
    Friend WithEvents LowMeter As DALROTO.LevelMeter
    Friend WithEvents InputMeter As DALROTO.LevelMeter
    Friend WithEvents MuteGroupBox As System.Windows.Forms.Panel
    Friend WithEvents MuteallButton As System.Windows.Forms.Button
    Friend WithEvents Mute1Button As System.Windows.Forms.Button
    Friend WithEvents Mute3Button As System.Windows.Forms.Button
    Friend WithEvents Mute2Button As System.Windows.Forms.Button
    Friend WithEvents Labelminus35 As DALROTO.AntiAliasLabel
    Friend WithEvents Label35 As DALROTO.AntiAliasLabel
    Friend WithEvents Labelm4 As DALROTO.AntiAliasLabel
    Friend WithEvents Labelm3 As DALROTO.AntiAliasLabel
    Friend WithEvents Labelm2 As DALROTO.AntiAliasLabel
    Friend WithEvents Labelzerom As DALROTO.AntiAliasLabel
    Friend WithEvents TabFilters As System.Windows.Forms.TabPage
    Friend WithEvents TabIO As System.Windows.Forms.TabPage
    Friend WithEvents saveToDSPButton As System.Windows.Forms.Button
    Friend WithEvents SizeButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As DALROTO.AntiAliasLabel
    Friend WithEvents NameBoxLabel As DALROTO.AntiAliasLabel
    Friend WithEvents LocationBoxLabel As DALROTO.AntiAliasLabel
    Friend WithEvents TempLabel As DALROTO.AntiAliasLabel
    Friend WithEvents TabXover As System.Windows.Forms.TabPage
    Friend WithEvents TabEngineering As System.Windows.Forms.TabPage
    Friend WithEvents Label74 As DALROTO.AntiAliasLabel
    Friend WithEvents Label75 As DALROTO.AntiAliasLabel
    Friend WithEvents Label76 As DALROTO.AntiAliasLabel
    Friend WithEvents Label77 As DALROTO.AntiAliasLabel
    Friend WithEvents Label85 As DALROTO.AntiAliasLabel
    Friend WithEvents Label86 As DALROTO.AntiAliasLabel
    Friend WithEvents Label87 As DALROTO.AntiAliasLabel
    Friend WithEvents Label88 As DALROTO.AntiAliasLabel
    Friend WithEvents Label96 As DALROTO.AntiAliasLabel
    Friend WithEvents Label97 As DALROTO.AntiAliasLabel
    Friend WithEvents Label98 As DALROTO.AntiAliasLabel
    Friend WithEvents ToggleLEDButton As System.Windows.Forms.Button
    Friend WithEvents Label67 As DALROTO.AntiAliasLabel
    Friend WithEvents TabAbout As DALROTO.CustomTabPage
    Friend WithEvents InputGainInvertButton As System.Windows.Forms.Button
    Friend WithEvents AntiAliasLabel2 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel3 As DALROTO.AntiAliasLabel
    Friend WithEvents HFThermalPanel As System.Windows.Forms.Panel
    Friend WithEvents MFThermalPanel As System.Windows.Forms.Panel
    Friend WithEvents LFThermalPanel As System.Windows.Forms.Panel
    Friend WithEvents HFPeakPanel As System.Windows.Forms.Panel
    Friend WithEvents MFPeakPanel As System.Windows.Forms.Panel
    Friend WithEvents LFPeakPanel As System.Windows.Forms.Panel
    Friend WithEvents AntiAliasLabel7 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel6 As DALROTO.AntiAliasLabel
    Friend WithEvents MetersGroupBox As System.Windows.Forms.Panel

    Friend WithEvents _IconyxPanel As DALROTO.IconyxPanel
    Friend WithEvents _SupervisePanel As DALROTO.SupervisePanel
    Friend WithEvents _SupervisePanelIC As DALROTO.SupervisePanelIC
    Friend WithEvents _CrossoverPanel As DALROTO.CrossoverPanel

End Class
