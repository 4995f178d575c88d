Partial Class ControlPanel
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlPanel))
        Me.MakeUpGainUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DuckerStatusLED = New System.Windows.Forms.Label()
        Me.DuckerOnOff = New System.Windows.Forms.CheckBox()
        Me.CompressorCheck = New System.Windows.Forms.CheckBox()
        Me.DuckerThresholdUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DuckerAttackUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DuckerHoldUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DuckerReleaseUpDown = New System.Windows.Forms.NumericUpDown()
        Me.KneeRadioButton = New System.Windows.Forms.RadioButton()
        Me.AbRadioButton = New System.Windows.Forms.RadioButton()
        Me.BelowRadioButton = New System.Windows.Forms.RadioButton()
        Me.DelayUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DelaySlider = New System.Windows.Forms.TrackBar()
        Me.SoftUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ReleaseUpDown = New System.Windows.Forms.NumericUpDown()
        Me.RatioUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ThresholdUpDown = New System.Windows.Forms.NumericUpDown()
        Me.AttackUpDown = New System.Windows.Forms.NumericUpDown()
        Me.MakeUpGainSlider = New System.Windows.Forms.TrackBar()
        Me.LoadPresetUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SavePresetUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SavePresetButton = New System.Windows.Forms.Button()
        Me.LoadPresetButton = New System.Windows.Forms.Button()
        Me.ControlSeperator4 = New System.Windows.Forms.Panel()
        Me.ReductionPanel = New System.Windows.Forms.PictureBox()
        Me.BypassCompressorButton = New System.Windows.Forms.Button()
        Me.ControlSeparator3 = New System.Windows.Forms.Panel()
        Me.ControlSeparator2 = New System.Windows.Forms.Panel()
        Me.DuckerStatusBorder = New System.Windows.Forms.PictureBox()
        Me.EQPanel = New System.Windows.Forms.Panel()
        Me.AntiAliasLabel35 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LowPassBypass = New System.Windows.Forms.Button()
        Me.HighShelfBypass = New System.Windows.Forms.Button()
        Me.EQBypass7 = New System.Windows.Forms.Button()
        Me.EQBypass6 = New System.Windows.Forms.Button()
        Me.EQBypass5 = New System.Windows.Forms.Button()
        Me.EQBypass4 = New System.Windows.Forms.Button()
        Me.EQBypass3 = New System.Windows.Forms.Button()
        Me.EQBypass2 = New System.Windows.Forms.Button()
        Me.EQBypass1 = New System.Windows.Forms.Button()
        Me.LowShelfBypass = New System.Windows.Forms.Button()
        Me.HighPassBypass = New System.Windows.Forms.Button()
        Me.BypassAllFiltersButton = New System.Windows.Forms.Button()
        Me.EQBypass8 = New System.Windows.Forms.Button()
        Me.FilterGraph = New DALROTO.FilterGraph()
        Me.LowshelfFrequency = New System.Windows.Forms.NumericUpDown()
        Me.LowshelfGain = New System.Windows.Forms.NumericUpDown()
        Me.FreqlowListbox = New System.Windows.Forms.NumericUpDown()
        Me.LowtypeListBox = New System.Windows.Forms.DomainUpDown()
        Me.HighSlopeListBox = New System.Windows.Forms.DomainUpDown()
        Me.HightypeListBox = New System.Windows.Forms.DomainUpDown()
        Me.FreqhighListBox = New System.Windows.Forms.NumericUpDown()
        Me.LowSlopeListBox = New System.Windows.Forms.DomainUpDown()
        Me.FreqPEQ1 = New System.Windows.Forms.NumericUpDown()
        Me.HighshelfFrequency = New System.Windows.Forms.NumericUpDown()
        Me.HighshelfGain = New System.Windows.Forms.NumericUpDown()
        Me.BndwPEQ1 = New System.Windows.Forms.NumericUpDown()
        Me.GainPEQ1 = New System.Windows.Forms.NumericUpDown()
        Me.FreqPEQ2 = New System.Windows.Forms.NumericUpDown()
        Me.BndwPEQ2 = New System.Windows.Forms.NumericUpDown()
        Me.GainPEQ2 = New System.Windows.Forms.NumericUpDown()
        Me.FreqPEQ3 = New System.Windows.Forms.NumericUpDown()
        Me.BndwPEQ3 = New System.Windows.Forms.NumericUpDown()
        Me.LowShelfCheck = New System.Windows.Forms.CheckBox()
        Me.GainPEQ3 = New System.Windows.Forms.NumericUpDown()
        Me.LowPassCheck = New System.Windows.Forms.CheckBox()
        Me.FreqPEQ4 = New System.Windows.Forms.NumericUpDown()
        Me.HighShelfCheck = New System.Windows.Forms.CheckBox()
        Me.EQ8Check = New System.Windows.Forms.CheckBox()
        Me.BndwPEQ4 = New System.Windows.Forms.NumericUpDown()
        Me.HighPassCheck = New System.Windows.Forms.CheckBox()
        Me.GainPEQ4 = New System.Windows.Forms.NumericUpDown()
        Me.AntiAliasLabel25 = New DALROTO.AntiAliasLabel(Me.components)
        Me.FreqPEQ5 = New System.Windows.Forms.NumericUpDown()
        Me.EQ7Check = New System.Windows.Forms.CheckBox()
        Me.BndwPEQ5 = New System.Windows.Forms.NumericUpDown()
        Me.GainPEQ5 = New System.Windows.Forms.NumericUpDown()
        Me.FreqPEQ6 = New System.Windows.Forms.NumericUpDown()
        Me.AntiAliasLabel24 = New DALROTO.AntiAliasLabel(Me.components)
        Me.BndwPEQ6 = New System.Windows.Forms.NumericUpDown()
        Me.GainPEQ6 = New System.Windows.Forms.NumericUpDown()
        Me.EQ6Check = New System.Windows.Forms.CheckBox()
        Me.FreqPEQ7 = New System.Windows.Forms.NumericUpDown()
        Me.AntiAliasLabel23 = New DALROTO.AntiAliasLabel(Me.components)
        Me.BndwPEQ7 = New System.Windows.Forms.NumericUpDown()
        Me.EQ5Check = New System.Windows.Forms.CheckBox()
        Me.GainPEQ7 = New System.Windows.Forms.NumericUpDown()
        Me.EQ1Check = New System.Windows.Forms.CheckBox()
        Me.GainPEQ8 = New System.Windows.Forms.NumericUpDown()
        Me.FreqPEQ8 = New System.Windows.Forms.NumericUpDown()
        Me.EQ2Check = New System.Windows.Forms.CheckBox()
        Me.EQ4Check = New System.Windows.Forms.CheckBox()
        Me.BndwPEQ8 = New System.Windows.Forms.NumericUpDown()
        Me.EQ3Check = New System.Windows.Forms.CheckBox()
        Me.ReductionMeter = New DALROTO.LevelMeter()
        Me.ReductionLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.dBmakeup = New DALROTO.AntiAliasLabel(Me.components)
        Me.MakeUpLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerAttackmsLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerStatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerHoldLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerThresholdLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerReleaseLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerAttackLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerSettingsLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.CompressorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DelayLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.signalLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelmsDelay = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerThresholddBLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerReleasemsLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerHoldmsLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.RatioTo1Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.db1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.dbsoft = New DALROTO.AntiAliasLabel(Me.components)
        Me.RatioLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ThreshLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.softLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ms2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.attackLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.releaseLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ms1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Reduction0 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Reduction_minus35 = New DALROTO.AntiAliasLabel(Me.components)
        CType(Me.MakeUpGainUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DuckerThresholdUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DuckerAttackUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DuckerHoldUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DuckerReleaseUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelayUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelaySlider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoftUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReleaseUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RatioUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThresholdUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AttackUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MakeUpGainSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadPresetUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SavePresetUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReductionPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DuckerStatusBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EQPanel.SuspendLayout()
        CType(Me.LowshelfFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LowshelfGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqlowListbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqhighListBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HighshelfFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HighshelfGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BndwPEQ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainPEQ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BndwPEQ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainPEQ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BndwPEQ3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainPEQ3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BndwPEQ4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainPEQ4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BndwPEQ5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainPEQ5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BndwPEQ6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainPEQ6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BndwPEQ7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainPEQ7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GainPEQ8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BndwPEQ8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MakeUpGainUpDown
        '
        Me.MakeUpGainUpDown.BackColor = System.Drawing.Color.White
        Me.MakeUpGainUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MakeUpGainUpDown.DecimalPlaces = 1
        Me.MakeUpGainUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MakeUpGainUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MakeUpGainUpDown.Location = New System.Drawing.Point(196, 447)
        Me.MakeUpGainUpDown.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.MakeUpGainUpDown.Name = "MakeUpGainUpDown"
        Me.MakeUpGainUpDown.Size = New System.Drawing.Size(35, 18)
        Me.MakeUpGainUpDown.TabIndex = 163
        Me.MakeUpGainUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MakeUpGainUpDown.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'DuckerStatusLED
        '
        Me.DuckerStatusLED.BackColor = System.Drawing.Color.Black
        Me.DuckerStatusLED.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DuckerStatusLED.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DuckerStatusLED.Location = New System.Drawing.Point(483, 461)
        Me.DuckerStatusLED.Name = "DuckerStatusLED"
        Me.DuckerStatusLED.Size = New System.Drawing.Size(22, 7)
        Me.DuckerStatusLED.TabIndex = 149
        '
        'DuckerOnOff
        '
        Me.DuckerOnOff.AutoSize = True
        Me.DuckerOnOff.BackColor = System.Drawing.Color.Transparent
        Me.DuckerOnOff.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DuckerOnOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerOnOff.Location = New System.Drawing.Point(459, 365)
        Me.DuckerOnOff.Name = "DuckerOnOff"
        Me.DuckerOnOff.Size = New System.Drawing.Size(90, 16)
        Me.DuckerOnOff.TabIndex = 159
        Me.DuckerOnOff.Text = "Engage Override"
        Me.DuckerOnOff.UseVisualStyleBackColor = False
        '
        'CompressorCheck
        '
        Me.CompressorCheck.BackColor = System.Drawing.Color.Transparent
        Me.CompressorCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CompressorCheck.Location = New System.Drawing.Point(34, 353)
        Me.CompressorCheck.Name = "CompressorCheck"
        Me.CompressorCheck.Size = New System.Drawing.Size(11, 11)
        Me.CompressorCheck.TabIndex = 110
        Me.CompressorCheck.Text = "Compressor"
        Me.CompressorCheck.UseVisualStyleBackColor = False
        '
        'DuckerThresholdUpDown
        '
        Me.DuckerThresholdUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DuckerThresholdUpDown.Enabled = False
        Me.DuckerThresholdUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerThresholdUpDown.Location = New System.Drawing.Point(481, 435)
        Me.DuckerThresholdUpDown.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.DuckerThresholdUpDown.Minimum = New Decimal(New Integer() {45, 0, 0, -2147483648})
        Me.DuckerThresholdUpDown.Name = "DuckerThresholdUpDown"
        Me.DuckerThresholdUpDown.Size = New System.Drawing.Size(55, 18)
        Me.DuckerThresholdUpDown.TabIndex = 126
        '
        'DuckerAttackUpDown
        '
        Me.DuckerAttackUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DuckerAttackUpDown.Enabled = False
        Me.DuckerAttackUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerAttackUpDown.Location = New System.Drawing.Point(481, 384)
        Me.DuckerAttackUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.DuckerAttackUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.DuckerAttackUpDown.Name = "DuckerAttackUpDown"
        Me.DuckerAttackUpDown.Size = New System.Drawing.Size(55, 18)
        Me.DuckerAttackUpDown.TabIndex = 124
        Me.DuckerAttackUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DuckerHoldUpDown
        '
        Me.DuckerHoldUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DuckerHoldUpDown.Enabled = False
        Me.DuckerHoldUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerHoldUpDown.Location = New System.Drawing.Point(481, 401)
        Me.DuckerHoldUpDown.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.DuckerHoldUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.DuckerHoldUpDown.Name = "DuckerHoldUpDown"
        Me.DuckerHoldUpDown.Size = New System.Drawing.Size(55, 18)
        Me.DuckerHoldUpDown.TabIndex = 122
        Me.DuckerHoldUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'DuckerReleaseUpDown
        '
        Me.DuckerReleaseUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DuckerReleaseUpDown.Enabled = False
        Me.DuckerReleaseUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerReleaseUpDown.Location = New System.Drawing.Point(481, 418)
        Me.DuckerReleaseUpDown.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.DuckerReleaseUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.DuckerReleaseUpDown.Name = "DuckerReleaseUpDown"
        Me.DuckerReleaseUpDown.Size = New System.Drawing.Size(55, 18)
        Me.DuckerReleaseUpDown.TabIndex = 121
        Me.DuckerReleaseUpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'KneeRadioButton
        '
        Me.KneeRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.KneeRadioButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KneeRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KneeRadioButton.Location = New System.Drawing.Point(115, 408)
        Me.KneeRadioButton.Name = "KneeRadioButton"
        Me.KneeRadioButton.Size = New System.Drawing.Size(56, 16)
        Me.KneeRadioButton.TabIndex = 137
        Me.KneeRadioButton.Text = "Knee"
        Me.KneeRadioButton.UseVisualStyleBackColor = False
        '
        'AbRadioButton
        '
        Me.AbRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.AbRadioButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AbRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AbRadioButton.Location = New System.Drawing.Point(115, 394)
        Me.AbRadioButton.Name = "AbRadioButton"
        Me.AbRadioButton.Size = New System.Drawing.Size(56, 16)
        Me.AbRadioButton.TabIndex = 136
        Me.AbRadioButton.Text = "Above"
        Me.AbRadioButton.UseVisualStyleBackColor = False
        '
        'BelowRadioButton
        '
        Me.BelowRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.BelowRadioButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BelowRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BelowRadioButton.Location = New System.Drawing.Point(115, 422)
        Me.BelowRadioButton.Name = "BelowRadioButton"
        Me.BelowRadioButton.Size = New System.Drawing.Size(56, 16)
        Me.BelowRadioButton.TabIndex = 138
        Me.BelowRadioButton.Text = "Below"
        Me.BelowRadioButton.UseVisualStyleBackColor = False
        '
        'DelayUpDown
        '
        Me.DelayUpDown.BackColor = System.Drawing.Color.White
        Me.DelayUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DelayUpDown.DecimalPlaces = 2
        Me.DelayUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DelayUpDown.Location = New System.Drawing.Point(299, 397)
        Me.DelayUpDown.Maximum = New Decimal(New Integer() {18, 0, 0, 0})
        Me.DelayUpDown.Name = "DelayUpDown"
        Me.DelayUpDown.Size = New System.Drawing.Size(52, 18)
        Me.DelayUpDown.TabIndex = 111
        Me.DelayUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DelaySlider
        '
        Me.DelaySlider.AutoSize = False
        Me.DelaySlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DelaySlider.Location = New System.Drawing.Point(250, 358)
        Me.DelaySlider.Maximum = 18
        Me.DelaySlider.Name = "DelaySlider"
        Me.DelaySlider.Size = New System.Drawing.Size(161, 34)
        Me.DelaySlider.TabIndex = 114
        Me.DelaySlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'SoftUpDown
        '
        Me.SoftUpDown.BackColor = System.Drawing.Color.White
        Me.SoftUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SoftUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SoftUpDown.Location = New System.Drawing.Point(43, 435)
        Me.SoftUpDown.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.SoftUpDown.Name = "SoftUpDown"
        Me.SoftUpDown.Size = New System.Drawing.Size(55, 18)
        Me.SoftUpDown.TabIndex = 135
        Me.SoftUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SoftUpDown.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'ReleaseUpDown
        '
        Me.ReleaseUpDown.BackColor = System.Drawing.Color.White
        Me.ReleaseUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReleaseUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReleaseUpDown.Location = New System.Drawing.Point(43, 418)
        Me.ReleaseUpDown.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.ReleaseUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ReleaseUpDown.Name = "ReleaseUpDown"
        Me.ReleaseUpDown.Size = New System.Drawing.Size(55, 18)
        Me.ReleaseUpDown.TabIndex = 134
        Me.ReleaseUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ReleaseUpDown.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'RatioUpDown
        '
        Me.RatioUpDown.BackColor = System.Drawing.Color.White
        Me.RatioUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RatioUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RatioUpDown.Location = New System.Drawing.Point(43, 384)
        Me.RatioUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RatioUpDown.Name = "RatioUpDown"
        Me.RatioUpDown.Size = New System.Drawing.Size(55, 18)
        Me.RatioUpDown.TabIndex = 132
        Me.RatioUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RatioUpDown.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'ThresholdUpDown
        '
        Me.ThresholdUpDown.BackColor = System.Drawing.Color.White
        Me.ThresholdUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ThresholdUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThresholdUpDown.Location = New System.Drawing.Point(43, 367)
        Me.ThresholdUpDown.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.ThresholdUpDown.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.ThresholdUpDown.Name = "ThresholdUpDown"
        Me.ThresholdUpDown.Size = New System.Drawing.Size(55, 18)
        Me.ThresholdUpDown.TabIndex = 131
        Me.ThresholdUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ThresholdUpDown.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'AttackUpDown
        '
        Me.AttackUpDown.BackColor = System.Drawing.Color.White
        Me.AttackUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AttackUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AttackUpDown.Location = New System.Drawing.Point(43, 401)
        Me.AttackUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.AttackUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.AttackUpDown.Name = "AttackUpDown"
        Me.AttackUpDown.Size = New System.Drawing.Size(55, 18)
        Me.AttackUpDown.TabIndex = 133
        Me.AttackUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.AttackUpDown.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'MakeUpGainSlider
        '
        Me.MakeUpGainSlider.AutoSize = False
        Me.MakeUpGainSlider.Location = New System.Drawing.Point(198, 346)
        Me.MakeUpGainSlider.Maximum = 12
        Me.MakeUpGainSlider.Name = "MakeUpGainSlider"
        Me.MakeUpGainSlider.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.MakeUpGainSlider.Size = New System.Drawing.Size(34, 104)
        Me.MakeUpGainSlider.TabIndex = 164
        Me.MakeUpGainSlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'LoadPresetUpDown
        '
        Me.LoadPresetUpDown.BackColor = System.Drawing.Color.White
        Me.LoadPresetUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LoadPresetUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadPresetUpDown.Location = New System.Drawing.Point(355, 458)
        Me.LoadPresetUpDown.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.LoadPresetUpDown.Name = "LoadPresetUpDown"
        Me.LoadPresetUpDown.Size = New System.Drawing.Size(40, 18)
        Me.LoadPresetUpDown.TabIndex = 166
        Me.LoadPresetUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LoadPresetUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LoadPresetUpDown.Visible = False
        '
        'SavePresetUpDown
        '
        Me.SavePresetUpDown.BackColor = System.Drawing.Color.White
        Me.SavePresetUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SavePresetUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SavePresetUpDown.Location = New System.Drawing.Point(355, 437)
        Me.SavePresetUpDown.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.SavePresetUpDown.Name = "SavePresetUpDown"
        Me.SavePresetUpDown.Size = New System.Drawing.Size(40, 18)
        Me.SavePresetUpDown.TabIndex = 168
        Me.SavePresetUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SavePresetUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SavePresetUpDown.Visible = False
        '
        'SavePresetButton
        '
        Me.SavePresetButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.SavePresetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SavePresetButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.SavePresetButton.FlatAppearance.BorderSize = 0
        Me.SavePresetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SavePresetButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SavePresetButton.ForeColor = System.Drawing.Color.White
        Me.SavePresetButton.Location = New System.Drawing.Point(264, 436)
        Me.SavePresetButton.Name = "SavePresetButton"
        Me.SavePresetButton.Size = New System.Drawing.Size(88, 20)
        Me.SavePresetButton.TabIndex = 169
        Me.SavePresetButton.Text = "Save DSP Preset"
        Me.SavePresetButton.UseVisualStyleBackColor = True
        Me.SavePresetButton.Visible = False
        '
        'LoadPresetButton
        '
        Me.LoadPresetButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.LoadPresetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LoadPresetButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.LoadPresetButton.FlatAppearance.BorderSize = 0
        Me.LoadPresetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LoadPresetButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadPresetButton.ForeColor = System.Drawing.Color.White
        Me.LoadPresetButton.Location = New System.Drawing.Point(264, 457)
        Me.LoadPresetButton.Name = "LoadPresetButton"
        Me.LoadPresetButton.Size = New System.Drawing.Size(88, 20)
        Me.LoadPresetButton.TabIndex = 167
        Me.LoadPresetButton.Text = "Load Preset"
        Me.LoadPresetButton.UseVisualStyleBackColor = True
        Me.LoadPresetButton.Visible = False
        '
        'ControlSeperator4
        '
        Me.ControlSeperator4.BackgroundImage = My.Resources.Resources.horiz_line_135H
        Me.ControlSeperator4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ControlSeperator4.Location = New System.Drawing.Point(263, 425)
        Me.ControlSeperator4.Name = "ControlSeperator4"
        Me.ControlSeperator4.Size = New System.Drawing.Size(135, 2)
        Me.ControlSeperator4.TabIndex = 154
        Me.ControlSeperator4.Visible = False
        '
        'ReductionPanel
        '
        Me.ReductionPanel.BackgroundImage = My.Resources.Resources.reduction
        Me.ReductionPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ReductionPanel.Location = New System.Drawing.Point(155, 354)
        Me.ReductionPanel.Name = "ReductionPanel"
        Me.ReductionPanel.Size = New System.Drawing.Size(20, 110)
        Me.ReductionPanel.TabIndex = 150
        Me.ReductionPanel.TabStop = False
        '
        'BypassCompressorButton
        '
        Me.BypassCompressorButton.BackColor = System.Drawing.Color.Transparent
        Me.BypassCompressorButton.BackgroundImage = My.Resources.Resources.bypass_compress_off
        Me.BypassCompressorButton.FlatAppearance.BorderSize = 0
        Me.BypassCompressorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BypassCompressorButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BypassCompressorButton.ForeColor = System.Drawing.Color.Lime
        Me.BypassCompressorButton.Location = New System.Drawing.Point(42, 459)
        Me.BypassCompressorButton.Name = "BypassCompressorButton"
        Me.BypassCompressorButton.Size = New System.Drawing.Size(56, 20)
        Me.BypassCompressorButton.TabIndex = 141
        Me.BypassCompressorButton.Text = "Engaged"
        Me.BypassCompressorButton.UseVisualStyleBackColor = False
        '
        'ControlSeparator3
        '
        Me.ControlSeparator3.BackgroundImage = My.Resources.Resources.vertic_line_13_H
        Me.ControlSeparator3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ControlSeparator3.Location = New System.Drawing.Point(416, 346)
        Me.ControlSeparator3.Name = "ControlSeparator3"
        Me.ControlSeparator3.Size = New System.Drawing.Size(2, 135)
        Me.ControlSeparator3.TabIndex = 153
        '
        'ControlSeparator2
        '
        Me.ControlSeparator2.BackgroundImage = My.Resources.Resources.vertic_line_13_H
        Me.ControlSeparator2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ControlSeparator2.Location = New System.Drawing.Point(246, 346)
        Me.ControlSeparator2.Name = "ControlSeparator2"
        Me.ControlSeparator2.Size = New System.Drawing.Size(2, 135)
        Me.ControlSeparator2.TabIndex = 152
        '
        'DuckerStatusBorder
        '
        Me.DuckerStatusBorder.BackgroundImage = CType(resources.GetObject("DuckerStatusBorder.BackgroundImage"), System.Drawing.Image)
        Me.DuckerStatusBorder.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.DuckerStatusBorder.Location = New System.Drawing.Point(481, 459)
        Me.DuckerStatusBorder.Name = "DuckerStatusBorder"
        Me.DuckerStatusBorder.Size = New System.Drawing.Size(26, 11)
        Me.DuckerStatusBorder.TabIndex = 151
        Me.DuckerStatusBorder.TabStop = False
        '
        'EQPanel
        '
        Me.EQPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.EQPanel.BackgroundImage = CType(resources.GetObject("EQPanel.BackgroundImage"), System.Drawing.Image)
        Me.EQPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQPanel.Controls.Add(Me.AntiAliasLabel35)
        Me.EQPanel.Controls.Add(Me.LowPassBypass)
        Me.EQPanel.Controls.Add(Me.HighShelfBypass)
        Me.EQPanel.Controls.Add(Me.EQBypass7)
        Me.EQPanel.Controls.Add(Me.EQBypass6)
        Me.EQPanel.Controls.Add(Me.EQBypass5)
        Me.EQPanel.Controls.Add(Me.EQBypass4)
        Me.EQPanel.Controls.Add(Me.EQBypass3)
        Me.EQPanel.Controls.Add(Me.EQBypass2)
        Me.EQPanel.Controls.Add(Me.EQBypass1)
        Me.EQPanel.Controls.Add(Me.LowShelfBypass)
        Me.EQPanel.Controls.Add(Me.HighPassBypass)
        Me.EQPanel.Controls.Add(Me.BypassAllFiltersButton)
        Me.EQPanel.Controls.Add(Me.EQBypass8)
        Me.EQPanel.Controls.Add(Me.FilterGraph)
        Me.EQPanel.Controls.Add(Me.LowshelfFrequency)
        Me.EQPanel.Controls.Add(Me.LowshelfGain)
        Me.EQPanel.Controls.Add(Me.FreqlowListbox)
        Me.EQPanel.Controls.Add(Me.LowtypeListBox)
        Me.EQPanel.Controls.Add(Me.HighSlopeListBox)
        Me.EQPanel.Controls.Add(Me.HightypeListBox)
        Me.EQPanel.Controls.Add(Me.FreqhighListBox)
        Me.EQPanel.Controls.Add(Me.LowSlopeListBox)
        Me.EQPanel.Controls.Add(Me.FreqPEQ1)
        Me.EQPanel.Controls.Add(Me.HighshelfFrequency)
        Me.EQPanel.Controls.Add(Me.HighshelfGain)
        Me.EQPanel.Controls.Add(Me.BndwPEQ1)
        Me.EQPanel.Controls.Add(Me.GainPEQ1)
        Me.EQPanel.Controls.Add(Me.FreqPEQ2)
        Me.EQPanel.Controls.Add(Me.BndwPEQ2)
        Me.EQPanel.Controls.Add(Me.GainPEQ2)
        Me.EQPanel.Controls.Add(Me.FreqPEQ3)
        Me.EQPanel.Controls.Add(Me.BndwPEQ3)
        Me.EQPanel.Controls.Add(Me.LowShelfCheck)
        Me.EQPanel.Controls.Add(Me.GainPEQ3)
        Me.EQPanel.Controls.Add(Me.LowPassCheck)
        Me.EQPanel.Controls.Add(Me.FreqPEQ4)
        Me.EQPanel.Controls.Add(Me.HighShelfCheck)
        Me.EQPanel.Controls.Add(Me.EQ8Check)
        Me.EQPanel.Controls.Add(Me.BndwPEQ4)
        Me.EQPanel.Controls.Add(Me.HighPassCheck)
        Me.EQPanel.Controls.Add(Me.GainPEQ4)
        Me.EQPanel.Controls.Add(Me.AntiAliasLabel25)
        Me.EQPanel.Controls.Add(Me.FreqPEQ5)
        Me.EQPanel.Controls.Add(Me.EQ7Check)
        Me.EQPanel.Controls.Add(Me.BndwPEQ5)
        Me.EQPanel.Controls.Add(Me.GainPEQ5)
        Me.EQPanel.Controls.Add(Me.FreqPEQ6)
        Me.EQPanel.Controls.Add(Me.AntiAliasLabel24)
        Me.EQPanel.Controls.Add(Me.BndwPEQ6)
        Me.EQPanel.Controls.Add(Me.GainPEQ6)
        Me.EQPanel.Controls.Add(Me.EQ6Check)
        Me.EQPanel.Controls.Add(Me.FreqPEQ7)
        Me.EQPanel.Controls.Add(Me.AntiAliasLabel23)
        Me.EQPanel.Controls.Add(Me.BndwPEQ7)
        Me.EQPanel.Controls.Add(Me.EQ5Check)
        Me.EQPanel.Controls.Add(Me.GainPEQ7)
        Me.EQPanel.Controls.Add(Me.EQ1Check)
        Me.EQPanel.Controls.Add(Me.GainPEQ8)
        Me.EQPanel.Controls.Add(Me.FreqPEQ8)
        Me.EQPanel.Controls.Add(Me.EQ2Check)
        Me.EQPanel.Controls.Add(Me.EQ4Check)
        Me.EQPanel.Controls.Add(Me.BndwPEQ8)
        Me.EQPanel.Controls.Add(Me.EQ3Check)
        Me.EQPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.EQPanel.Location = New System.Drawing.Point(0, 0)
        Me.EQPanel.Name = "EQPanel"
        Me.EQPanel.Size = New System.Drawing.Size(575, 340)
        Me.EQPanel.TabIndex = 112
        '
        'AntiAliasLabel35
        '
        Me.AntiAliasLabel35.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AntiAliasLabel35.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel35.ForeColor = System.Drawing.Color.White
        Me.AntiAliasLabel35.Location = New System.Drawing.Point(259, 219)
        Me.AntiAliasLabel35.Name = "AntiAliasLabel35"
        Me.AntiAliasLabel35.Size = New System.Drawing.Size(90, 10)
        Me.AntiAliasLabel35.TabIndex = 102
        Me.AntiAliasLabel35.Text = "Parametric Equalizers"
        Me.AntiAliasLabel35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LowPassBypass
        '
        Me.LowPassBypass.BackgroundImage = CType(resources.GetObject("LowPassBypass.BackgroundImage"), System.Drawing.Image)
        Me.LowPassBypass.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LowPassBypass.FlatAppearance.BorderSize = 0
        Me.LowPassBypass.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LowPassBypass.Location = New System.Drawing.Point(527, 229)
        Me.LowPassBypass.Name = "LowPassBypass"
        Me.LowPassBypass.Size = New System.Drawing.Size(30, 18)
        Me.LowPassBypass.TabIndex = 101
        Me.LowPassBypass.UseVisualStyleBackColor = True
        '
        'HighShelfBypass
        '
        Me.HighShelfBypass.BackgroundImage = CType(resources.GetObject("HighShelfBypass.BackgroundImage"), System.Drawing.Image)
        Me.HighShelfBypass.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.HighShelfBypass.FlatAppearance.BorderSize = 0
        Me.HighShelfBypass.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HighShelfBypass.Location = New System.Drawing.Point(481, 229)
        Me.HighShelfBypass.Name = "HighShelfBypass"
        Me.HighShelfBypass.Size = New System.Drawing.Size(30, 18)
        Me.HighShelfBypass.TabIndex = 100
        Me.HighShelfBypass.UseVisualStyleBackColor = True
        '
        'EQBypass7
        '
        Me.EQBypass7.BackgroundImage = CType(resources.GetObject("EQBypass7.BackgroundImage"), System.Drawing.Image)
        Me.EQBypass7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQBypass7.FlatAppearance.BorderSize = 0
        Me.EQBypass7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQBypass7.Location = New System.Drawing.Point(394, 229)
        Me.EQBypass7.Name = "EQBypass7"
        Me.EQBypass7.Size = New System.Drawing.Size(30, 18)
        Me.EQBypass7.TabIndex = 99
        Me.EQBypass7.UseVisualStyleBackColor = True
        '
        'EQBypass6
        '
        Me.EQBypass6.BackgroundImage = CType(resources.GetObject("EQBypass6.BackgroundImage"), System.Drawing.Image)
        Me.EQBypass6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQBypass6.FlatAppearance.BorderSize = 0
        Me.EQBypass6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQBypass6.Location = New System.Drawing.Point(352, 229)
        Me.EQBypass6.Name = "EQBypass6"
        Me.EQBypass6.Size = New System.Drawing.Size(30, 18)
        Me.EQBypass6.TabIndex = 98
        Me.EQBypass6.UseVisualStyleBackColor = True
        '
        'EQBypass5
        '
        Me.EQBypass5.BackgroundImage = CType(resources.GetObject("EQBypass5.BackgroundImage"), System.Drawing.Image)
        Me.EQBypass5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQBypass5.FlatAppearance.BorderSize = 0
        Me.EQBypass5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQBypass5.Location = New System.Drawing.Point(310, 229)
        Me.EQBypass5.Name = "EQBypass5"
        Me.EQBypass5.Size = New System.Drawing.Size(30, 18)
        Me.EQBypass5.TabIndex = 97
        Me.EQBypass5.UseVisualStyleBackColor = True
        '
        'EQBypass4
        '
        Me.EQBypass4.BackgroundImage = CType(resources.GetObject("EQBypass4.BackgroundImage"), System.Drawing.Image)
        Me.EQBypass4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQBypass4.FlatAppearance.BorderSize = 0
        Me.EQBypass4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQBypass4.Location = New System.Drawing.Point(269, 229)
        Me.EQBypass4.Name = "EQBypass4"
        Me.EQBypass4.Size = New System.Drawing.Size(30, 18)
        Me.EQBypass4.TabIndex = 96
        Me.EQBypass4.UseVisualStyleBackColor = True
        '
        'EQBypass3
        '
        Me.EQBypass3.BackgroundImage = CType(resources.GetObject("EQBypass3.BackgroundImage"), System.Drawing.Image)
        Me.EQBypass3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQBypass3.FlatAppearance.BorderSize = 0
        Me.EQBypass3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQBypass3.Location = New System.Drawing.Point(227, 229)
        Me.EQBypass3.Name = "EQBypass3"
        Me.EQBypass3.Size = New System.Drawing.Size(30, 18)
        Me.EQBypass3.TabIndex = 95
        Me.EQBypass3.UseVisualStyleBackColor = True
        '
        'EQBypass2
        '
        Me.EQBypass2.BackgroundImage = CType(resources.GetObject("EQBypass2.BackgroundImage"), System.Drawing.Image)
        Me.EQBypass2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQBypass2.FlatAppearance.BorderSize = 0
        Me.EQBypass2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQBypass2.Location = New System.Drawing.Point(186, 229)
        Me.EQBypass2.Name = "EQBypass2"
        Me.EQBypass2.Size = New System.Drawing.Size(30, 18)
        Me.EQBypass2.TabIndex = 94
        Me.EQBypass2.UseVisualStyleBackColor = True
        '
        'EQBypass1
        '
        Me.EQBypass1.BackgroundImage = CType(resources.GetObject("EQBypass1.BackgroundImage"), System.Drawing.Image)
        Me.EQBypass1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQBypass1.FlatAppearance.BorderSize = 0
        Me.EQBypass1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQBypass1.Location = New System.Drawing.Point(144, 229)
        Me.EQBypass1.Name = "EQBypass1"
        Me.EQBypass1.Size = New System.Drawing.Size(30, 18)
        Me.EQBypass1.TabIndex = 93
        Me.EQBypass1.UseVisualStyleBackColor = True
        '
        'LowShelfBypass
        '
        Me.LowShelfBypass.BackgroundImage = CType(resources.GetObject("LowShelfBypass.BackgroundImage"), System.Drawing.Image)
        Me.LowShelfBypass.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LowShelfBypass.FlatAppearance.BorderSize = 0
        Me.LowShelfBypass.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LowShelfBypass.Location = New System.Drawing.Point(102, 229)
        Me.LowShelfBypass.Name = "LowShelfBypass"
        Me.LowShelfBypass.Size = New System.Drawing.Size(30, 18)
        Me.LowShelfBypass.TabIndex = 92
        Me.LowShelfBypass.UseVisualStyleBackColor = True
        '
        'HighPassBypass
        '
        Me.HighPassBypass.BackgroundImage = CType(resources.GetObject("HighPassBypass.BackgroundImage"), System.Drawing.Image)
        Me.HighPassBypass.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.HighPassBypass.FlatAppearance.BorderSize = 0
        Me.HighPassBypass.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HighPassBypass.Location = New System.Drawing.Point(52, 229)
        Me.HighPassBypass.Name = "HighPassBypass"
        Me.HighPassBypass.Size = New System.Drawing.Size(30, 18)
        Me.HighPassBypass.TabIndex = 91
        Me.HighPassBypass.UseVisualStyleBackColor = True
        '
        'BypassAllFiltersButton
        '
        Me.BypassAllFiltersButton.BackColor = System.Drawing.Color.DarkGray
        Me.BypassAllFiltersButton.BackgroundImage = My.Resources.Resources.mute_all_off
        Me.BypassAllFiltersButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BypassAllFiltersButton.FlatAppearance.BorderSize = 0
        Me.BypassAllFiltersButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BypassAllFiltersButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BypassAllFiltersButton.ForeColor = System.Drawing.Color.White
        Me.BypassAllFiltersButton.Location = New System.Drawing.Point(271, 317)
        Me.BypassAllFiltersButton.Margin = New System.Windows.Forms.Padding(0)
        Me.BypassAllFiltersButton.Name = "BypassAllFiltersButton"
        Me.BypassAllFiltersButton.Size = New System.Drawing.Size(64, 20)
        Me.BypassAllFiltersButton.TabIndex = 90
        Me.BypassAllFiltersButton.Text = "Bypass All"
        Me.BypassAllFiltersButton.UseVisualStyleBackColor = False
        '
        'EQBypass8
        '
        Me.EQBypass8.BackgroundImage = CType(resources.GetObject("EQBypass8.BackgroundImage"), System.Drawing.Image)
        Me.EQBypass8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.EQBypass8.FlatAppearance.BorderSize = 0
        Me.EQBypass8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQBypass8.Location = New System.Drawing.Point(437, 229)
        Me.EQBypass8.Name = "EQBypass8"
        Me.EQBypass8.Size = New System.Drawing.Size(30, 18)
        Me.EQBypass8.TabIndex = 89
        Me.EQBypass8.UseVisualStyleBackColor = True
        '
        'FilterGraph
        '
        Me.FilterGraph.AxisLabelFont = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterGraph.BackColor = System.Drawing.Color.Transparent
        Me.FilterGraph.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FilterGraph.Dock = System.Windows.Forms.DockStyle.Top
        Me.FilterGraph.ForeColor = System.Drawing.Color.Black
        Me.FilterGraph.Location = New System.Drawing.Point(0, 0)
        Me.FilterGraph.Name = "FilterGraph"
        Me.FilterGraph.Size = New System.Drawing.Size(575, 221)
        Me.FilterGraph.TabIndex = 11
        '
        'LowshelfFrequency
        '
        Me.LowshelfFrequency.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LowshelfFrequency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowshelfFrequency.Location = New System.Drawing.Point(96, 249)
        Me.LowshelfFrequency.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LowshelfFrequency.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LowshelfFrequency.Name = "LowshelfFrequency"
        Me.LowshelfFrequency.Size = New System.Drawing.Size(43, 16)
        Me.LowshelfFrequency.TabIndex = 28
        Me.LowshelfFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LowshelfFrequency.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'LowshelfGain
        '
        Me.LowshelfGain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LowshelfGain.DecimalPlaces = 1
        Me.LowshelfGain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowshelfGain.Location = New System.Drawing.Point(96, 266)
        Me.LowshelfGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.LowshelfGain.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.LowshelfGain.Name = "LowshelfGain"
        Me.LowshelfGain.Size = New System.Drawing.Size(43, 16)
        Me.LowshelfGain.TabIndex = 29
        Me.LowshelfGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqlowListbox
        '
        Me.FreqlowListbox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqlowListbox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqlowListbox.Location = New System.Drawing.Point(517, 249)
        Me.FreqlowListbox.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqlowListbox.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqlowListbox.Name = "FreqlowListbox"
        Me.FreqlowListbox.Size = New System.Drawing.Size(56, 16)
        Me.FreqlowListbox.TabIndex = 11
        Me.FreqlowListbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FreqlowListbox.Value = New Decimal(New Integer() {8000, 0, 0, 0})
        '
        'LowtypeListBox
        '
        Me.LowtypeListBox.BackColor = System.Drawing.Color.White
        Me.LowtypeListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LowtypeListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowtypeListBox.Items.Add("Bessel")
        Me.LowtypeListBox.Items.Add("Butterworth")
        Me.LowtypeListBox.Items.Add("Linkwitz-Riley")
        Me.LowtypeListBox.Location = New System.Drawing.Point(517, 266)
        Me.LowtypeListBox.Name = "LowtypeListBox"
        Me.LowtypeListBox.ReadOnly = True
        Me.LowtypeListBox.Size = New System.Drawing.Size(56, 16)
        Me.LowtypeListBox.TabIndex = 8
        Me.LowtypeListBox.Text = "Type"
        '
        'HighSlopeListBox
        '
        Me.HighSlopeListBox.BackColor = System.Drawing.Color.White
        Me.HighSlopeListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HighSlopeListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HighSlopeListBox.Items.Add("6 dB/Oct")
        Me.HighSlopeListBox.Items.Add("12 dB/Oct")
        Me.HighSlopeListBox.Items.Add("18 dB/Oct")
        Me.HighSlopeListBox.Items.Add("24 dB/Oct")
        Me.HighSlopeListBox.Location = New System.Drawing.Point(40, 283)
        Me.HighSlopeListBox.Name = "HighSlopeListBox"
        Me.HighSlopeListBox.ReadOnly = True
        Me.HighSlopeListBox.Size = New System.Drawing.Size(56, 16)
        Me.HighSlopeListBox.TabIndex = 3
        Me.HighSlopeListBox.Text = "Slope"
        '
        'HightypeListBox
        '
        Me.HightypeListBox.BackColor = System.Drawing.Color.White
        Me.HightypeListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HightypeListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HightypeListBox.Items.Add("Bessel")
        Me.HightypeListBox.Items.Add("Butterworth")
        Me.HightypeListBox.Items.Add("Linkwitz-Riley")
        Me.HightypeListBox.Location = New System.Drawing.Point(40, 266)
        Me.HightypeListBox.Name = "HightypeListBox"
        Me.HightypeListBox.ReadOnly = True
        Me.HightypeListBox.Size = New System.Drawing.Size(56, 16)
        Me.HightypeListBox.TabIndex = 2
        Me.HightypeListBox.Text = "Type"
        '
        'FreqhighListBox
        '
        Me.FreqhighListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqhighListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqhighListBox.Location = New System.Drawing.Point(40, 249)
        Me.FreqhighListBox.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqhighListBox.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqhighListBox.Name = "FreqhighListBox"
        Me.FreqhighListBox.Size = New System.Drawing.Size(56, 16)
        Me.FreqhighListBox.TabIndex = 5
        Me.FreqhighListBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FreqhighListBox.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'LowSlopeListBox
        '
        Me.LowSlopeListBox.BackColor = System.Drawing.Color.White
        Me.LowSlopeListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LowSlopeListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowSlopeListBox.Items.Add("6 dB/Oct")
        Me.LowSlopeListBox.Items.Add("12 dB/Oct")
        Me.LowSlopeListBox.Items.Add("18 dB/Oct")
        Me.LowSlopeListBox.Items.Add("24 dB/Oct")
        Me.LowSlopeListBox.Location = New System.Drawing.Point(517, 283)
        Me.LowSlopeListBox.Name = "LowSlopeListBox"
        Me.LowSlopeListBox.ReadOnly = True
        Me.LowSlopeListBox.Size = New System.Drawing.Size(56, 16)
        Me.LowSlopeListBox.TabIndex = 9
        Me.LowSlopeListBox.Text = "Slope"
        '
        'FreqPEQ1
        '
        Me.FreqPEQ1.BackColor = System.Drawing.Color.White
        Me.FreqPEQ1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqPEQ1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ1.Location = New System.Drawing.Point(138, 249)
        Me.FreqPEQ1.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ1.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ1.Name = "FreqPEQ1"
        Me.FreqPEQ1.Size = New System.Drawing.Size(43, 16)
        Me.FreqPEQ1.TabIndex = 1
        Me.FreqPEQ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ1.Value = New Decimal(New Integer() {63, 0, 0, 0})
        '
        'HighshelfFrequency
        '
        Me.HighshelfFrequency.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HighshelfFrequency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HighshelfFrequency.Location = New System.Drawing.Point(474, 249)
        Me.HighshelfFrequency.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HighshelfFrequency.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HighshelfFrequency.Name = "HighshelfFrequency"
        Me.HighshelfFrequency.Size = New System.Drawing.Size(43, 16)
        Me.HighshelfFrequency.TabIndex = 24
        Me.HighshelfFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HighshelfFrequency.Value = New Decimal(New Integer() {8000, 0, 0, 0})
        '
        'HighshelfGain
        '
        Me.HighshelfGain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HighshelfGain.DecimalPlaces = 1
        Me.HighshelfGain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HighshelfGain.Location = New System.Drawing.Point(474, 266)
        Me.HighshelfGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.HighshelfGain.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.HighshelfGain.Name = "HighshelfGain"
        Me.HighshelfGain.Size = New System.Drawing.Size(43, 16)
        Me.HighshelfGain.TabIndex = 25
        Me.HighshelfGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BndwPEQ1
        '
        Me.BndwPEQ1.BackColor = System.Drawing.Color.White
        Me.BndwPEQ1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BndwPEQ1.DecimalPlaces = 1
        Me.BndwPEQ1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ1.Location = New System.Drawing.Point(138, 283)
        Me.BndwPEQ1.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ1.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ1.Name = "BndwPEQ1"
        Me.BndwPEQ1.Size = New System.Drawing.Size(43, 16)
        Me.BndwPEQ1.TabIndex = 0
        Me.BndwPEQ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ1.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'GainPEQ1
        '
        Me.GainPEQ1.BackColor = System.Drawing.Color.White
        Me.GainPEQ1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GainPEQ1.DecimalPlaces = 1
        Me.GainPEQ1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ1.Location = New System.Drawing.Point(138, 266)
        Me.GainPEQ1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ1.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ1.Name = "GainPEQ1"
        Me.GainPEQ1.Size = New System.Drawing.Size(43, 16)
        Me.GainPEQ1.TabIndex = 2
        Me.GainPEQ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqPEQ2
        '
        Me.FreqPEQ2.BackColor = System.Drawing.Color.White
        Me.FreqPEQ2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqPEQ2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ2.Location = New System.Drawing.Point(180, 249)
        Me.FreqPEQ2.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ2.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ2.Name = "FreqPEQ2"
        Me.FreqPEQ2.Size = New System.Drawing.Size(43, 16)
        Me.FreqPEQ2.TabIndex = 66
        Me.FreqPEQ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ2.Value = New Decimal(New Integer() {125, 0, 0, 0})
        '
        'BndwPEQ2
        '
        Me.BndwPEQ2.BackColor = System.Drawing.Color.White
        Me.BndwPEQ2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BndwPEQ2.DecimalPlaces = 1
        Me.BndwPEQ2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ2.Location = New System.Drawing.Point(180, 283)
        Me.BndwPEQ2.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ2.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ2.Name = "BndwPEQ2"
        Me.BndwPEQ2.Size = New System.Drawing.Size(43, 16)
        Me.BndwPEQ2.TabIndex = 65
        Me.BndwPEQ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ2.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'GainPEQ2
        '
        Me.GainPEQ2.BackColor = System.Drawing.Color.White
        Me.GainPEQ2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GainPEQ2.DecimalPlaces = 1
        Me.GainPEQ2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ2.Location = New System.Drawing.Point(180, 266)
        Me.GainPEQ2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ2.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ2.Name = "GainPEQ2"
        Me.GainPEQ2.Size = New System.Drawing.Size(43, 16)
        Me.GainPEQ2.TabIndex = 67
        Me.GainPEQ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqPEQ3
        '
        Me.FreqPEQ3.BackColor = System.Drawing.Color.White
        Me.FreqPEQ3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqPEQ3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ3.Location = New System.Drawing.Point(222, 249)
        Me.FreqPEQ3.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ3.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ3.Name = "FreqPEQ3"
        Me.FreqPEQ3.Size = New System.Drawing.Size(43, 16)
        Me.FreqPEQ3.TabIndex = 69
        Me.FreqPEQ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ3.Value = New Decimal(New Integer() {315, 0, 0, 0})
        '
        'BndwPEQ3
        '
        Me.BndwPEQ3.BackColor = System.Drawing.Color.White
        Me.BndwPEQ3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BndwPEQ3.DecimalPlaces = 1
        Me.BndwPEQ3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ3.Location = New System.Drawing.Point(222, 283)
        Me.BndwPEQ3.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ3.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ3.Name = "BndwPEQ3"
        Me.BndwPEQ3.Size = New System.Drawing.Size(43, 16)
        Me.BndwPEQ3.TabIndex = 68
        Me.BndwPEQ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ3.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'LowShelfCheck
        '
        Me.LowShelfCheck.BackColor = System.Drawing.Color.Transparent
        Me.LowShelfCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LowShelfCheck.Location = New System.Drawing.Point(111, 304)
        Me.LowShelfCheck.Name = "LowShelfCheck"
        Me.LowShelfCheck.Size = New System.Drawing.Size(11, 11)
        Me.LowShelfCheck.TabIndex = 10
        Me.LowShelfCheck.Text = "Low Shelf Filter"
        Me.LowShelfCheck.UseVisualStyleBackColor = False
        '
        'GainPEQ3
        '
        Me.GainPEQ3.BackColor = System.Drawing.Color.White
        Me.GainPEQ3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GainPEQ3.DecimalPlaces = 1
        Me.GainPEQ3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ3.Location = New System.Drawing.Point(222, 266)
        Me.GainPEQ3.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ3.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ3.Name = "GainPEQ3"
        Me.GainPEQ3.Size = New System.Drawing.Size(43, 16)
        Me.GainPEQ3.TabIndex = 70
        Me.GainPEQ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LowPassCheck
        '
        Me.LowPassCheck.BackColor = System.Drawing.Color.Transparent
        Me.LowPassCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LowPassCheck.Location = New System.Drawing.Point(536, 304)
        Me.LowPassCheck.Name = "LowPassCheck"
        Me.LowPassCheck.Size = New System.Drawing.Size(11, 11)
        Me.LowPassCheck.TabIndex = 10
        Me.LowPassCheck.Text = "Low Pass Filter"
        Me.LowPassCheck.UseVisualStyleBackColor = False
        '
        'FreqPEQ4
        '
        Me.FreqPEQ4.BackColor = System.Drawing.Color.White
        Me.FreqPEQ4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqPEQ4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ4.Location = New System.Drawing.Point(264, 249)
        Me.FreqPEQ4.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ4.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ4.Name = "FreqPEQ4"
        Me.FreqPEQ4.Size = New System.Drawing.Size(43, 16)
        Me.FreqPEQ4.TabIndex = 72
        Me.FreqPEQ4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ4.Value = New Decimal(New Integer() {630, 0, 0, 0})
        '
        'HighShelfCheck
        '
        Me.HighShelfCheck.BackColor = System.Drawing.Color.Transparent
        Me.HighShelfCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HighShelfCheck.Location = New System.Drawing.Point(490, 304)
        Me.HighShelfCheck.Name = "HighShelfCheck"
        Me.HighShelfCheck.Size = New System.Drawing.Size(11, 11)
        Me.HighShelfCheck.TabIndex = 9
        Me.HighShelfCheck.Text = "High Shelf Filter"
        Me.HighShelfCheck.UseVisualStyleBackColor = False
        '
        'EQ8Check
        '
        Me.EQ8Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ8Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ8Check.Location = New System.Drawing.Point(448, 304)
        Me.EQ8Check.Name = "EQ8Check"
        Me.EQ8Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ8Check.TabIndex = 8
        Me.EQ8Check.Text = "EQ8"
        Me.EQ8Check.UseVisualStyleBackColor = False
        '
        'BndwPEQ4
        '
        Me.BndwPEQ4.BackColor = System.Drawing.Color.White
        Me.BndwPEQ4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BndwPEQ4.DecimalPlaces = 1
        Me.BndwPEQ4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ4.Location = New System.Drawing.Point(264, 283)
        Me.BndwPEQ4.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ4.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ4.Name = "BndwPEQ4"
        Me.BndwPEQ4.Size = New System.Drawing.Size(43, 16)
        Me.BndwPEQ4.TabIndex = 71
        Me.BndwPEQ4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ4.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'HighPassCheck
        '
        Me.HighPassCheck.BackColor = System.Drawing.Color.Transparent
        Me.HighPassCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HighPassCheck.Location = New System.Drawing.Point(58, 304)
        Me.HighPassCheck.Name = "HighPassCheck"
        Me.HighPassCheck.Size = New System.Drawing.Size(11, 11)
        Me.HighPassCheck.TabIndex = 9
        Me.HighPassCheck.Text = "High Pass Filter"
        Me.HighPassCheck.UseVisualStyleBackColor = False
        '
        'GainPEQ4
        '
        Me.GainPEQ4.BackColor = System.Drawing.Color.White
        Me.GainPEQ4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GainPEQ4.DecimalPlaces = 1
        Me.GainPEQ4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ4.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ4.Location = New System.Drawing.Point(264, 266)
        Me.GainPEQ4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ4.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ4.Name = "GainPEQ4"
        Me.GainPEQ4.Size = New System.Drawing.Size(43, 16)
        Me.GainPEQ4.TabIndex = 73
        Me.GainPEQ4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AntiAliasLabel25
        '
        Me.AntiAliasLabel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AntiAliasLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel25.Location = New System.Drawing.Point(2, 288)
        Me.AntiAliasLabel25.Name = "AntiAliasLabel25"
        Me.AntiAliasLabel25.Size = New System.Drawing.Size(38, 10)
        Me.AntiAliasLabel25.TabIndex = 88
        Me.AntiAliasLabel25.Text = "Slope/BW"
        Me.AntiAliasLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FreqPEQ5
        '
        Me.FreqPEQ5.BackColor = System.Drawing.Color.White
        Me.FreqPEQ5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqPEQ5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ5.Location = New System.Drawing.Point(306, 249)
        Me.FreqPEQ5.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ5.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ5.Name = "FreqPEQ5"
        Me.FreqPEQ5.Size = New System.Drawing.Size(43, 16)
        Me.FreqPEQ5.TabIndex = 75
        Me.FreqPEQ5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ5.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'EQ7Check
        '
        Me.EQ7Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ7Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ7Check.Location = New System.Drawing.Point(406, 304)
        Me.EQ7Check.Name = "EQ7Check"
        Me.EQ7Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ7Check.TabIndex = 7
        Me.EQ7Check.Text = "EQ7"
        Me.EQ7Check.UseVisualStyleBackColor = False
        '
        'BndwPEQ5
        '
        Me.BndwPEQ5.BackColor = System.Drawing.Color.White
        Me.BndwPEQ5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BndwPEQ5.DecimalPlaces = 1
        Me.BndwPEQ5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ5.Location = New System.Drawing.Point(306, 283)
        Me.BndwPEQ5.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ5.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ5.Name = "BndwPEQ5"
        Me.BndwPEQ5.Size = New System.Drawing.Size(43, 16)
        Me.BndwPEQ5.TabIndex = 74
        Me.BndwPEQ5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ5.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'GainPEQ5
        '
        Me.GainPEQ5.BackColor = System.Drawing.Color.White
        Me.GainPEQ5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GainPEQ5.DecimalPlaces = 1
        Me.GainPEQ5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ5.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ5.Location = New System.Drawing.Point(306, 266)
        Me.GainPEQ5.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ5.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ5.Name = "GainPEQ5"
        Me.GainPEQ5.Size = New System.Drawing.Size(43, 16)
        Me.GainPEQ5.TabIndex = 76
        Me.GainPEQ5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqPEQ6
        '
        Me.FreqPEQ6.BackColor = System.Drawing.Color.White
        Me.FreqPEQ6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqPEQ6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ6.Location = New System.Drawing.Point(348, 249)
        Me.FreqPEQ6.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ6.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ6.Name = "FreqPEQ6"
        Me.FreqPEQ6.Size = New System.Drawing.Size(43, 16)
        Me.FreqPEQ6.TabIndex = 78
        Me.FreqPEQ6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ6.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'AntiAliasLabel24
        '
        Me.AntiAliasLabel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AntiAliasLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel24.Location = New System.Drawing.Point(5, 268)
        Me.AntiAliasLabel24.Name = "AntiAliasLabel24"
        Me.AntiAliasLabel24.Size = New System.Drawing.Size(34, 16)
        Me.AntiAliasLabel24.TabIndex = 87
        Me.AntiAliasLabel24.Text = "Type/dB"
        Me.AntiAliasLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BndwPEQ6
        '
        Me.BndwPEQ6.BackColor = System.Drawing.Color.White
        Me.BndwPEQ6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BndwPEQ6.DecimalPlaces = 1
        Me.BndwPEQ6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ6.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ6.Location = New System.Drawing.Point(348, 283)
        Me.BndwPEQ6.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ6.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ6.Name = "BndwPEQ6"
        Me.BndwPEQ6.Size = New System.Drawing.Size(43, 16)
        Me.BndwPEQ6.TabIndex = 77
        Me.BndwPEQ6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ6.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'GainPEQ6
        '
        Me.GainPEQ6.BackColor = System.Drawing.Color.White
        Me.GainPEQ6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GainPEQ6.DecimalPlaces = 1
        Me.GainPEQ6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ6.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ6.Location = New System.Drawing.Point(348, 266)
        Me.GainPEQ6.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ6.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ6.Name = "GainPEQ6"
        Me.GainPEQ6.Size = New System.Drawing.Size(43, 16)
        Me.GainPEQ6.TabIndex = 79
        Me.GainPEQ6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'EQ6Check
        '
        Me.EQ6Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ6Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ6Check.Location = New System.Drawing.Point(364, 304)
        Me.EQ6Check.Name = "EQ6Check"
        Me.EQ6Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ6Check.TabIndex = 6
        Me.EQ6Check.Text = "EQ6"
        Me.EQ6Check.UseVisualStyleBackColor = False
        '
        'FreqPEQ7
        '
        Me.FreqPEQ7.BackColor = System.Drawing.Color.White
        Me.FreqPEQ7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqPEQ7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ7.Location = New System.Drawing.Point(390, 249)
        Me.FreqPEQ7.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ7.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ7.Name = "FreqPEQ7"
        Me.FreqPEQ7.Size = New System.Drawing.Size(43, 16)
        Me.FreqPEQ7.TabIndex = 81
        Me.FreqPEQ7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ7.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'AntiAliasLabel23
        '
        Me.AntiAliasLabel23.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AntiAliasLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel23.Location = New System.Drawing.Point(18, 250)
        Me.AntiAliasLabel23.Name = "AntiAliasLabel23"
        Me.AntiAliasLabel23.Size = New System.Drawing.Size(21, 16)
        Me.AntiAliasLabel23.TabIndex = 86
        Me.AntiAliasLabel23.Text = "Freq"
        Me.AntiAliasLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BndwPEQ7
        '
        Me.BndwPEQ7.BackColor = System.Drawing.Color.White
        Me.BndwPEQ7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BndwPEQ7.DecimalPlaces = 1
        Me.BndwPEQ7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ7.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ7.Location = New System.Drawing.Point(390, 283)
        Me.BndwPEQ7.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ7.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ7.Name = "BndwPEQ7"
        Me.BndwPEQ7.Size = New System.Drawing.Size(43, 16)
        Me.BndwPEQ7.TabIndex = 80
        Me.BndwPEQ7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ7.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'EQ5Check
        '
        Me.EQ5Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ5Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ5Check.Location = New System.Drawing.Point(322, 304)
        Me.EQ5Check.Name = "EQ5Check"
        Me.EQ5Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ5Check.TabIndex = 5
        Me.EQ5Check.Text = "EQ5"
        Me.EQ5Check.UseVisualStyleBackColor = False
        '
        'GainPEQ7
        '
        Me.GainPEQ7.BackColor = System.Drawing.Color.White
        Me.GainPEQ7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GainPEQ7.DecimalPlaces = 1
        Me.GainPEQ7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ7.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ7.Location = New System.Drawing.Point(390, 266)
        Me.GainPEQ7.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ7.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ7.Name = "GainPEQ7"
        Me.GainPEQ7.Size = New System.Drawing.Size(43, 16)
        Me.GainPEQ7.TabIndex = 82
        Me.GainPEQ7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'EQ1Check
        '
        Me.EQ1Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ1Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ1Check.Location = New System.Drawing.Point(154, 304)
        Me.EQ1Check.Name = "EQ1Check"
        Me.EQ1Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ1Check.TabIndex = 1
        Me.EQ1Check.Text = "EQ1"
        Me.EQ1Check.UseVisualStyleBackColor = False
        '
        'GainPEQ8
        '
        Me.GainPEQ8.BackColor = System.Drawing.Color.White
        Me.GainPEQ8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GainPEQ8.DecimalPlaces = 1
        Me.GainPEQ8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ8.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ8.Location = New System.Drawing.Point(432, 266)
        Me.GainPEQ8.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ8.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ8.Name = "GainPEQ8"
        Me.GainPEQ8.Size = New System.Drawing.Size(43, 16)
        Me.GainPEQ8.TabIndex = 85
        Me.GainPEQ8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqPEQ8
        '
        Me.FreqPEQ8.BackColor = System.Drawing.Color.White
        Me.FreqPEQ8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FreqPEQ8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ8.Location = New System.Drawing.Point(432, 249)
        Me.FreqPEQ8.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ8.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ8.Name = "FreqPEQ8"
        Me.FreqPEQ8.Size = New System.Drawing.Size(43, 16)
        Me.FreqPEQ8.TabIndex = 84
        Me.FreqPEQ8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FreqPEQ8.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'EQ2Check
        '
        Me.EQ2Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ2Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ2Check.Location = New System.Drawing.Point(196, 304)
        Me.EQ2Check.Name = "EQ2Check"
        Me.EQ2Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ2Check.TabIndex = 2
        Me.EQ2Check.Text = "EQ2"
        Me.EQ2Check.UseVisualStyleBackColor = False
        '
        'EQ4Check
        '
        Me.EQ4Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ4Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ4Check.Location = New System.Drawing.Point(280, 304)
        Me.EQ4Check.Name = "EQ4Check"
        Me.EQ4Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ4Check.TabIndex = 4
        Me.EQ4Check.Text = "EQ4"
        Me.EQ4Check.UseVisualStyleBackColor = False
        '
        'BndwPEQ8
        '
        Me.BndwPEQ8.BackColor = System.Drawing.Color.White
        Me.BndwPEQ8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.BndwPEQ8.DecimalPlaces = 1
        Me.BndwPEQ8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ8.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ8.Location = New System.Drawing.Point(432, 283)
        Me.BndwPEQ8.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ8.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ8.Name = "BndwPEQ8"
        Me.BndwPEQ8.Size = New System.Drawing.Size(43, 16)
        Me.BndwPEQ8.TabIndex = 83
        Me.BndwPEQ8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ8.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'EQ3Check
        '
        Me.EQ3Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ3Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ3Check.Location = New System.Drawing.Point(238, 304)
        Me.EQ3Check.Name = "EQ3Check"
        Me.EQ3Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ3Check.TabIndex = 3
        Me.EQ3Check.Text = "EQ3"
        Me.EQ3Check.UseVisualStyleBackColor = False
        '
        'ReductionMeter
        '
        Me.ReductionMeter.BackColor = System.Drawing.Color.Black
        Me.ReductionMeter.BulbSize = 2
        Me.ReductionMeter.DisabledTransparency = 40
        Me.ReductionMeter.Level = 5
        Me.ReductionMeter.Location = New System.Drawing.Point(165, 356)
        Me.ReductionMeter.MaximumValue = 35
        Me.ReductionMeter.MeterType = DALROTO.LevelMeter.MeterTypes.Plain
        Me.ReductionMeter.MinimumValue = 0
        Me.ReductionMeter.Name = "ReductionMeter"
        Me.ReductionMeter.Orientation = DALROTO.LevelMeter.OrientationTypes.Vertical
        Me.ReductionMeter.Peak = 5
        Me.ReductionMeter.Size = New System.Drawing.Size(8, 106)
        Me.ReductionMeter.TabIndex = 139
        '
        'ReductionLabel
        '
        Me.ReductionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ReductionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReductionLabel.Location = New System.Drawing.Point(141, 468)
        Me.ReductionLabel.Name = "ReductionLabel"
        Me.ReductionLabel.Size = New System.Drawing.Size(45, 10)
        Me.ReductionLabel.TabIndex = 154
        Me.ReductionLabel.Text = "Reduction"
        Me.ReductionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dBmakeup
        '
        Me.dBmakeup.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.dBmakeup.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dBmakeup.Location = New System.Drawing.Point(231, 453)
        Me.dBmakeup.Name = "dBmakeup"
        Me.dBmakeup.Size = New System.Drawing.Size(11, 12)
        Me.dBmakeup.TabIndex = 162
        Me.dBmakeup.Text = "dB"
        '
        'MakeUpLabel
        '
        Me.MakeUpLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.MakeUpLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MakeUpLabel.Location = New System.Drawing.Point(190, 465)
        Me.MakeUpLabel.Name = "MakeUpLabel"
        Me.MakeUpLabel.Size = New System.Drawing.Size(54, 16)
        Me.MakeUpLabel.TabIndex = 161
        Me.MakeUpLabel.Text = "Make Up Gain"
        Me.MakeUpLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DuckerAttackmsLabel
        '
        Me.DuckerAttackmsLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerAttackmsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerAttackmsLabel.Location = New System.Drawing.Point(536, 388)
        Me.DuckerAttackmsLabel.Name = "DuckerAttackmsLabel"
        Me.DuckerAttackmsLabel.Size = New System.Drawing.Size(24, 10)
        Me.DuckerAttackmsLabel.TabIndex = 158
        Me.DuckerAttackmsLabel.Text = "ms"
        '
        'DuckerStatusLabel
        '
        Me.DuckerStatusLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerStatusLabel.Location = New System.Drawing.Point(441, 460)
        Me.DuckerStatusLabel.Name = "DuckerStatusLabel"
        Me.DuckerStatusLabel.Size = New System.Drawing.Size(39, 10)
        Me.DuckerStatusLabel.TabIndex = 148
        Me.DuckerStatusLabel.Text = "Active"
        Me.DuckerStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DuckerHoldLabel
        '
        Me.DuckerHoldLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerHoldLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerHoldLabel.Location = New System.Drawing.Point(441, 406)
        Me.DuckerHoldLabel.Name = "DuckerHoldLabel"
        Me.DuckerHoldLabel.Size = New System.Drawing.Size(39, 10)
        Me.DuckerHoldLabel.TabIndex = 147
        Me.DuckerHoldLabel.Text = "Hold Time"
        Me.DuckerHoldLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DuckerThresholdLabel
        '
        Me.DuckerThresholdLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerThresholdLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerThresholdLabel.Location = New System.Drawing.Point(441, 441)
        Me.DuckerThresholdLabel.Name = "DuckerThresholdLabel"
        Me.DuckerThresholdLabel.Size = New System.Drawing.Size(39, 10)
        Me.DuckerThresholdLabel.TabIndex = 146
        Me.DuckerThresholdLabel.Text = "Threshold"
        Me.DuckerThresholdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DuckerReleaseLabel
        '
        Me.DuckerReleaseLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerReleaseLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerReleaseLabel.Location = New System.Drawing.Point(424, 423)
        Me.DuckerReleaseLabel.Name = "DuckerReleaseLabel"
        Me.DuckerReleaseLabel.Size = New System.Drawing.Size(56, 10)
        Me.DuckerReleaseLabel.TabIndex = 145
        Me.DuckerReleaseLabel.Text = "Release Time"
        Me.DuckerReleaseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DuckerAttackLabel
        '
        Me.DuckerAttackLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerAttackLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerAttackLabel.Location = New System.Drawing.Point(423, 388)
        Me.DuckerAttackLabel.Name = "DuckerAttackLabel"
        Me.DuckerAttackLabel.Size = New System.Drawing.Size(57, 13)
        Me.DuckerAttackLabel.TabIndex = 144
        Me.DuckerAttackLabel.Text = "Attack Time"
        Me.DuckerAttackLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DuckerSettingsLabel
        '
        Me.DuckerSettingsLabel.AutoSize = True
        Me.DuckerSettingsLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerSettingsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerSettingsLabel.ForeColor = System.Drawing.Color.DimGray
        Me.DuckerSettingsLabel.Location = New System.Drawing.Point(420, 347)
        Me.DuckerSettingsLabel.Name = "DuckerSettingsLabel"
        Me.DuckerSettingsLabel.Size = New System.Drawing.Size(200, 13)
        Me.DuckerSettingsLabel.TabIndex = 128
        Me.DuckerSettingsLabel.Text = "PRIORITY OVERRIDE SETTINGS"
        '
        'CompressorLabel
        '
        Me.CompressorLabel.AutoSize = True
        Me.CompressorLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.CompressorLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompressorLabel.ForeColor = System.Drawing.Color.DimGray
        Me.CompressorLabel.Location = New System.Drawing.Point(54, 347)
        Me.CompressorLabel.Name = "CompressorLabel"
        Me.CompressorLabel.Size = New System.Drawing.Size(93, 13)
        Me.CompressorLabel.TabIndex = 140
        Me.CompressorLabel.Text = "COMPRESSOR"
        '
        'DelayLabel
        '
        Me.DelayLabel.AutoSize = True
        Me.DelayLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DelayLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DelayLabel.ForeColor = System.Drawing.Color.DimGray
        Me.DelayLabel.Location = New System.Drawing.Point(310, 347)
        Me.DelayLabel.Name = "DelayLabel"
        Me.DelayLabel.Size = New System.Drawing.Size(47, 13)
        Me.DelayLabel.TabIndex = 115
        Me.DelayLabel.Text = "DELAY"
        '
        'signalLabel
        '
        Me.signalLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.signalLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.signalLabel.Location = New System.Drawing.Point(116, 380)
        Me.signalLabel.Name = "signalLabel"
        Me.signalLabel.Size = New System.Drawing.Size(40, 10)
        Me.signalLabel.TabIndex = 127
        Me.signalLabel.Text = "Signal"
        Me.signalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelmsDelay
        '
        Me.LabelmsDelay.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.LabelmsDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelmsDelay.Location = New System.Drawing.Point(351, 403)
        Me.LabelmsDelay.Name = "LabelmsDelay"
        Me.LabelmsDelay.Size = New System.Drawing.Size(24, 10)
        Me.LabelmsDelay.TabIndex = 113
        Me.LabelmsDelay.Text = "ms"
        '
        'DuckerThresholddBLabel
        '
        Me.DuckerThresholddBLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerThresholddBLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerThresholddBLabel.Location = New System.Drawing.Point(536, 441)
        Me.DuckerThresholddBLabel.Name = "DuckerThresholddBLabel"
        Me.DuckerThresholddBLabel.Size = New System.Drawing.Size(24, 16)
        Me.DuckerThresholddBLabel.TabIndex = 157
        Me.DuckerThresholddBLabel.Text = "dB"
        '
        'DuckerReleasemsLabel
        '
        Me.DuckerReleasemsLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerReleasemsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerReleasemsLabel.Location = New System.Drawing.Point(536, 424)
        Me.DuckerReleasemsLabel.Name = "DuckerReleasemsLabel"
        Me.DuckerReleasemsLabel.Size = New System.Drawing.Size(24, 16)
        Me.DuckerReleasemsLabel.TabIndex = 156
        Me.DuckerReleasemsLabel.Text = "ms"
        '
        'DuckerHoldmsLabel
        '
        Me.DuckerHoldmsLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerHoldmsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerHoldmsLabel.Location = New System.Drawing.Point(536, 408)
        Me.DuckerHoldmsLabel.Name = "DuckerHoldmsLabel"
        Me.DuckerHoldmsLabel.Size = New System.Drawing.Size(24, 10)
        Me.DuckerHoldmsLabel.TabIndex = 155
        Me.DuckerHoldmsLabel.Text = "ms"
        '
        'RatioTo1Label
        '
        Me.RatioTo1Label.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.RatioTo1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RatioTo1Label.Location = New System.Drawing.Point(98, 390)
        Me.RatioTo1Label.Name = "RatioTo1Label"
        Me.RatioTo1Label.Size = New System.Drawing.Size(24, 13)
        Me.RatioTo1Label.TabIndex = 160
        Me.RatioTo1Label.Text = ":1"
        '
        'db1
        '
        Me.db1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.db1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.db1.Location = New System.Drawing.Point(98, 374)
        Me.db1.Name = "db1"
        Me.db1.Size = New System.Drawing.Size(24, 13)
        Me.db1.TabIndex = 130
        Me.db1.Text = "dB"
        '
        'dbsoft
        '
        Me.dbsoft.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.dbsoft.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dbsoft.Location = New System.Drawing.Point(98, 441)
        Me.dbsoft.Name = "dbsoft"
        Me.dbsoft.Size = New System.Drawing.Size(24, 16)
        Me.dbsoft.TabIndex = 129
        Me.dbsoft.Text = "dB"
        '
        'RatioLabel
        '
        Me.RatioLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.RatioLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RatioLabel.Location = New System.Drawing.Point(6, 388)
        Me.RatioLabel.Name = "RatioLabel"
        Me.RatioLabel.Size = New System.Drawing.Size(37, 13)
        Me.RatioLabel.TabIndex = 118
        Me.RatioLabel.Text = "Ratio"
        Me.RatioLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThreshLabel
        '
        Me.ThreshLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ThreshLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThreshLabel.Location = New System.Drawing.Point(3, 373)
        Me.ThreshLabel.Name = "ThreshLabel"
        Me.ThreshLabel.Size = New System.Drawing.Size(39, 10)
        Me.ThreshLabel.TabIndex = 116
        Me.ThreshLabel.Text = "Threshold"
        Me.ThreshLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'softLabel
        '
        Me.softLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.softLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.softLabel.Location = New System.Drawing.Point(4, 437)
        Me.softLabel.Name = "softLabel"
        Me.softLabel.Size = New System.Drawing.Size(39, 16)
        Me.softLabel.TabIndex = 125
        Me.softLabel.Text = "Soft Knee "
        Me.softLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ms2
        '
        Me.ms2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ms2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ms2.Location = New System.Drawing.Point(98, 424)
        Me.ms2.Name = "ms2"
        Me.ms2.Size = New System.Drawing.Size(24, 16)
        Me.ms2.TabIndex = 123
        Me.ms2.Text = "ms"
        '
        'attackLabel
        '
        Me.attackLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.attackLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.attackLabel.Location = New System.Drawing.Point(8, 406)
        Me.attackLabel.Name = "attackLabel"
        Me.attackLabel.Size = New System.Drawing.Size(34, 13)
        Me.attackLabel.TabIndex = 119
        Me.attackLabel.Text = "Attack"
        Me.attackLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'releaseLabel
        '
        Me.releaseLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.releaseLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.releaseLabel.Location = New System.Drawing.Point(5, 423)
        Me.releaseLabel.Name = "releaseLabel"
        Me.releaseLabel.Size = New System.Drawing.Size(37, 10)
        Me.releaseLabel.TabIndex = 120
        Me.releaseLabel.Text = "Release"
        Me.releaseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ms1
        '
        Me.ms1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ms1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ms1.Location = New System.Drawing.Point(98, 408)
        Me.ms1.Name = "ms1"
        Me.ms1.Size = New System.Drawing.Size(24, 10)
        Me.ms1.TabIndex = 117
        Me.ms1.Text = "ms"
        '
        'Reduction0
        '
        Me.Reduction0.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Reduction0.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Reduction0.Location = New System.Drawing.Point(138, 350)
        Me.Reduction0.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Reduction0.Name = "Reduction0"
        Me.Reduction0.Size = New System.Drawing.Size(24, 12)
        Me.Reduction0.TabIndex = 143
        Me.Reduction0.Text = "0"
        Me.Reduction0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Reduction_minus35
        '
        Me.Reduction_minus35.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Reduction_minus35.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Reduction_minus35.Location = New System.Drawing.Point(133, 455)
        Me.Reduction_minus35.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Reduction_minus35.Name = "Reduction_minus35"
        Me.Reduction_minus35.Size = New System.Drawing.Size(24, 16)
        Me.Reduction_minus35.TabIndex = 142
        Me.Reduction_minus35.Text = "-35"
        Me.Reduction_minus35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ControlPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Controls.Add(Me.SavePresetButton)
        Me.Controls.Add(Me.SavePresetUpDown)
        Me.Controls.Add(Me.LoadPresetButton)
        Me.Controls.Add(Me.LoadPresetUpDown)
        Me.Controls.Add(Me.ControlSeperator4)
        Me.Controls.Add(Me.ReductionMeter)
        Me.Controls.Add(Me.ReductionPanel)
        Me.Controls.Add(Me.ReductionLabel)
        Me.Controls.Add(Me.MakeUpGainUpDown)
        Me.Controls.Add(Me.dBmakeup)
        Me.Controls.Add(Me.MakeUpLabel)
        Me.Controls.Add(Me.DuckerStatusLED)
        Me.Controls.Add(Me.DuckerOnOff)
        Me.Controls.Add(Me.DuckerAttackmsLabel)
        Me.Controls.Add(Me.CompressorCheck)
        Me.Controls.Add(Me.DuckerStatusLabel)
        Me.Controls.Add(Me.DuckerHoldLabel)
        Me.Controls.Add(Me.DuckerThresholdLabel)
        Me.Controls.Add(Me.DuckerReleaseLabel)
        Me.Controls.Add(Me.DuckerAttackLabel)
        Me.Controls.Add(Me.DuckerThresholdUpDown)
        Me.Controls.Add(Me.DuckerAttackUpDown)
        Me.Controls.Add(Me.DuckerHoldUpDown)
        Me.Controls.Add(Me.DuckerReleaseUpDown)
        Me.Controls.Add(Me.DuckerSettingsLabel)
        Me.Controls.Add(Me.CompressorLabel)
        Me.Controls.Add(Me.KneeRadioButton)
        Me.Controls.Add(Me.DelayLabel)
        Me.Controls.Add(Me.AbRadioButton)
        Me.Controls.Add(Me.signalLabel)
        Me.Controls.Add(Me.BelowRadioButton)
        Me.Controls.Add(Me.DelayUpDown)
        Me.Controls.Add(Me.LabelmsDelay)
        Me.Controls.Add(Me.DelaySlider)
        Me.Controls.Add(Me.DuckerThresholddBLabel)
        Me.Controls.Add(Me.DuckerReleasemsLabel)
        Me.Controls.Add(Me.DuckerHoldmsLabel)
        Me.Controls.Add(Me.RatioTo1Label)
        Me.Controls.Add(Me.SoftUpDown)
        Me.Controls.Add(Me.ReleaseUpDown)
        Me.Controls.Add(Me.RatioUpDown)
        Me.Controls.Add(Me.ThresholdUpDown)
        Me.Controls.Add(Me.db1)
        Me.Controls.Add(Me.dbsoft)
        Me.Controls.Add(Me.RatioLabel)
        Me.Controls.Add(Me.ThreshLabel)
        Me.Controls.Add(Me.softLabel)
        Me.Controls.Add(Me.AttackUpDown)
        Me.Controls.Add(Me.ms2)
        Me.Controls.Add(Me.attackLabel)
        Me.Controls.Add(Me.releaseLabel)
        Me.Controls.Add(Me.ms1)
        Me.Controls.Add(Me.MakeUpGainSlider)
        Me.Controls.Add(Me.Reduction0)
        Me.Controls.Add(Me.Reduction_minus35)
        Me.Controls.Add(Me.BypassCompressorButton)
        Me.Controls.Add(Me.ControlSeparator3)
        Me.Controls.Add(Me.ControlSeparator2)
        Me.Controls.Add(Me.DuckerStatusBorder)
        Me.Controls.Add(Me.EQPanel)
        Me.Name = "ControlPanel"
        Me.Size = New System.Drawing.Size(575, 483)
        CType(Me.MakeUpGainUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DuckerThresholdUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DuckerAttackUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DuckerHoldUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DuckerReleaseUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelayUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelaySlider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoftUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReleaseUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RatioUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThresholdUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AttackUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MakeUpGainSlider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadPresetUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SavePresetUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReductionPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DuckerStatusBorder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EQPanel.ResumeLayout(False)
        CType(Me.LowshelfFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LowshelfGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqlowListbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqhighListBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HighshelfFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HighshelfGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BndwPEQ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainPEQ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BndwPEQ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainPEQ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BndwPEQ3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainPEQ3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BndwPEQ4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainPEQ4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BndwPEQ5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainPEQ5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BndwPEQ6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainPEQ6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BndwPEQ7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainPEQ7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GainPEQ8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BndwPEQ8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
