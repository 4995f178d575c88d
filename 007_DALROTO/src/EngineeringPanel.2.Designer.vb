Partial Class EngineeringPanel
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.EngineeringTabs = New DALROTO.CustomTabControl
        Me.LimitersTab = New System.Windows.Forms.TabPage
        Me.LimiterTabs = New DALROTO.CustomTabControl
        Me.LFLimiterTab = New System.Windows.Forms.TabPage
        Me.LFLowPassBox = New System.Windows.Forms.GroupBox
        Me.LFLowPassBypass = New System.Windows.Forms.Button
        Me.LFLowPassFreq = New System.Windows.Forms.NumericUpDown
        Me.LFLowPassType = New System.Windows.Forms.DomainUpDown
        Me.LFLowPassSlope = New System.Windows.Forms.DomainUpDown
        Me.Label13 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label14 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label12 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFPeakBox = New System.Windows.Forms.GroupBox
        Me.LFPeakBypassButton = New System.Windows.Forms.Button
        Me.LFPeakIntendedLimitLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label68 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFPeakLimit = New System.Windows.Forms.NumericUpDown
        Me.LFPeakSetNewButton = New System.Windows.Forms.Button
        Me.Label66 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFPeakRatio = New System.Windows.Forms.NumericUpDown
        Me.Label65 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFPeakSoftKnee = New System.Windows.Forms.NumericUpDown
        Me.Label71 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFPeakNewThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label64 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFPeakReleaseTime = New System.Windows.Forms.NumericUpDown
        Me.Label63 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFPeakAttackTime = New System.Windows.Forms.NumericUpDown
        Me.LFPeakCurrentThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFThermalBox = New System.Windows.Forms.GroupBox
        Me.LFThermalBypassButton = New System.Windows.Forms.Button
        Me.LFThermalIntendedLimitLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label59 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFThermalLimit = New System.Windows.Forms.NumericUpDown
        Me.LFThermalSetNewButton = New System.Windows.Forms.Button
        Me.Label58 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label60 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label45 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFThermalRatio = New System.Windows.Forms.NumericUpDown
        Me.Label61 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label62 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFThermalCurrentThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFThermalSoftKnee = New System.Windows.Forms.NumericUpDown
        Me.LFThermalAttackTime = New System.Windows.Forms.NumericUpDown
        Me.LFThermalReleaseTime = New System.Windows.Forms.NumericUpDown
        Me.LFThermalNewThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFExcursionBox = New System.Windows.Forms.GroupBox
        Me.Label6 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label4 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFExcursionBandwidth = New System.Windows.Forms.NumericUpDown
        Me.LFExcursionGain = New System.Windows.Forms.NumericUpDown
        Me.LFExcursionFrequency = New System.Windows.Forms.NumericUpDown
        Me.LFKv = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFNominalR = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label9 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label11 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFLimiterTab = New System.Windows.Forms.TabPage
        Me.MFHighPassBox = New System.Windows.Forms.GroupBox
        Me.MFHighPassBypass = New System.Windows.Forms.Button
        Me.MFHighPassFreq = New System.Windows.Forms.NumericUpDown
        Me.MFHighPassType = New System.Windows.Forms.DomainUpDown
        Me.MFHighPassSlope = New System.Windows.Forms.DomainUpDown
        Me.AntiAliasLabel1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFThermalBox = New System.Windows.Forms.GroupBox
        Me.MFThermalBypassButton = New System.Windows.Forms.Button
        Me.MFThermalIntendedLimitLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label115 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFThermalLimit = New System.Windows.Forms.NumericUpDown
        Me.Label113 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFThermalSetNewButton = New System.Windows.Forms.Button
        Me.Label112 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label118 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label111 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFThermalRatio = New System.Windows.Forms.NumericUpDown
        Me.Label110 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFThermalCurrentThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFThermalAttackTime = New System.Windows.Forms.NumericUpDown
        Me.MFThermalReleaseTime = New System.Windows.Forms.NumericUpDown
        Me.MFThermalNewThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFThermalSoftKnee = New System.Windows.Forms.NumericUpDown
        Me.MFExcursionBox = New System.Windows.Forms.GroupBox
        Me.Label123 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label122 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label121 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFExcursionBandwidth = New System.Windows.Forms.NumericUpDown
        Me.MFExcursionGain = New System.Windows.Forms.NumericUpDown
        Me.MFExcursionFrequency = New System.Windows.Forms.NumericUpDown
        Me.MFPeakBox = New System.Windows.Forms.GroupBox
        Me.MFPeakBypassButton = New System.Windows.Forms.Button
        Me.MFPeakIntendedLimitLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label107 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label102 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFPeakRatio = New System.Windows.Forms.NumericUpDown
        Me.Label101 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFPeakSoftKnee = New System.Windows.Forms.NumericUpDown
        Me.MFPeakNewThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFPeakLimit = New System.Windows.Forms.NumericUpDown
        Me.Label100 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFPeakCurrentThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label99 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFPeakSetNewButton = New System.Windows.Forms.Button
        Me.MFPeakReleaseTime = New System.Windows.Forms.NumericUpDown
        Me.MFPeakAttackTime = New System.Windows.Forms.NumericUpDown
        Me.Label104 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFKv = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFNominalR = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel15 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel17 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFLimiterTab = New System.Windows.Forms.TabPage
        Me.HFPeakBox = New System.Windows.Forms.GroupBox
        Me.HFPeakBypassButton = New System.Windows.Forms.Button
        Me.HFPeakIntendedLimitLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label132 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label127 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFPeakCurrentThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label129 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFPeakRatio = New System.Windows.Forms.NumericUpDown
        Me.Label126 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label125 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFPeakNewThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFPeakSoftKnee = New System.Windows.Forms.NumericUpDown
        Me.Label124 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFPeakAttackTime = New System.Windows.Forms.NumericUpDown
        Me.HFPeakLimit = New System.Windows.Forms.NumericUpDown
        Me.HFPeakSetNewButton = New System.Windows.Forms.Button
        Me.HFPeakReleaseTime = New System.Windows.Forms.NumericUpDown
        Me.HFThermalBox = New System.Windows.Forms.GroupBox
        Me.HFThermalBypassButton = New System.Windows.Forms.Button
        Me.HFThermalIntendedLimitLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label137 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label136 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFThermalCurrentThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label140 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label138 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label135 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label143 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFThermalLimit = New System.Windows.Forms.NumericUpDown
        Me.HFThermalAttackTime = New System.Windows.Forms.NumericUpDown
        Me.HFThermalNewThreshold = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFThermalReleaseTime = New System.Windows.Forms.NumericUpDown
        Me.HFThermalSoftKnee = New System.Windows.Forms.NumericUpDown
        Me.HFThermalSetNewButton = New System.Windows.Forms.Button
        Me.HFThermalRatio = New System.Windows.Forms.NumericUpDown
        Me.HFExcursionBox = New System.Windows.Forms.GroupBox
        Me.Label148 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label147 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFExcursionGain = New System.Windows.Forms.NumericUpDown
        Me.Label146 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFExcursionBandwidth = New System.Windows.Forms.NumericUpDown
        Me.HFExcursionFrequency = New System.Windows.Forms.NumericUpDown
        Me.HFKv = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFNominalR = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel20 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel21 = New DALROTO.AntiAliasLabel(Me.components)
        Me.FeedbackTab = New System.Windows.Forms.TabPage
        Me.PullBinTab = New System.Windows.Forms.TabPage
        Me.SaveStatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.PullBinButton = New System.Windows.Forms.Button
        Me.EngineeringTabs.SuspendLayout()
        Me.LimitersTab.SuspendLayout()
        Me.LimiterTabs.SuspendLayout()
        Me.LFLimiterTab.SuspendLayout()
        Me.LFLowPassBox.SuspendLayout()
        CType(Me.LFLowPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LFPeakBox.SuspendLayout()
        CType(Me.LFPeakLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFPeakRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFPeakSoftKnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFPeakReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFPeakAttackTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LFThermalBox.SuspendLayout()
        CType(Me.LFThermalLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFThermalRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFThermalSoftKnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFThermalAttackTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFThermalReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LFExcursionBox.SuspendLayout()
        CType(Me.LFExcursionBandwidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFExcursionGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFExcursionFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MFLimiterTab.SuspendLayout()
        Me.MFHighPassBox.SuspendLayout()
        CType(Me.MFHighPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MFThermalBox.SuspendLayout()
        CType(Me.MFThermalLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFThermalRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFThermalAttackTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFThermalReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFThermalSoftKnee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MFExcursionBox.SuspendLayout()
        CType(Me.MFExcursionBandwidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFExcursionGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFExcursionFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MFPeakBox.SuspendLayout()
        CType(Me.MFPeakRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFPeakSoftKnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFPeakLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFPeakReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFPeakAttackTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HFLimiterTab.SuspendLayout()
        Me.HFPeakBox.SuspendLayout()
        CType(Me.HFPeakRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFPeakSoftKnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFPeakAttackTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFPeakLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFPeakReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HFThermalBox.SuspendLayout()
        CType(Me.HFThermalLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFThermalAttackTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFThermalReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFThermalSoftKnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFThermalRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HFExcursionBox.SuspendLayout()
        CType(Me.HFExcursionGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFExcursionBandwidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFExcursionFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PullBinTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'EngineeringTabs
        '
        Me.EngineeringTabs.Controls.Add(Me.LimitersTab)
        Me.EngineeringTabs.Controls.Add(Me.FeedbackTab)
        Me.EngineeringTabs.Controls.Add(Me.PullBinTab)
        Me.EngineeringTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EngineeringTabs.DrawTabBorder = True
        Me.EngineeringTabs.ItemSize = New System.Drawing.Size(150, 25)
        Me.EngineeringTabs.Location = New System.Drawing.Point(0, 0)
        Me.EngineeringTabs.Name = "EngineeringTabs"
        Me.EngineeringTabs.Padding = New System.Drawing.Point(9, 0)
        Me.EngineeringTabs.SelectedIndex = 0
        Me.EngineeringTabs.Size = New System.Drawing.Size(575, 483)
        Me.EngineeringTabs.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.EngineeringTabs.TabBackImage = Nothing
        Me.EngineeringTabs.TabIndex = 1
        '
        'LimitersTab
        '
        Me.LimitersTab.BackColor = System.Drawing.Color.Gray
        Me.LimitersTab.Controls.Add(Me.LimiterTabs)
        Me.LimitersTab.Location = New System.Drawing.Point(4, 29)
        Me.LimitersTab.Name = "LimitersTab"
        Me.LimitersTab.Padding = New System.Windows.Forms.Padding(3)
        Me.LimitersTab.Size = New System.Drawing.Size(567, 450)
        Me.LimitersTab.TabIndex = 0
        Me.LimitersTab.Text = "Limiters"
        Me.LimitersTab.UseVisualStyleBackColor = True
        '
        'LimiterTabs
        '
        Me.LimiterTabs.Controls.Add(Me.LFLimiterTab)
        Me.LimiterTabs.Controls.Add(Me.MFLimiterTab)
        Me.LimiterTabs.Controls.Add(Me.HFLimiterTab)
        Me.LimiterTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LimiterTabs.DrawTabBorder = False
        Me.LimiterTabs.ItemSize = New System.Drawing.Size(0, 15)
        Me.LimiterTabs.Location = New System.Drawing.Point(3, 3)
        Me.LimiterTabs.Name = "LimiterTabs"
        Me.LimiterTabs.Padding = New System.Drawing.Point(9, 0)
        Me.LimiterTabs.SelectedIndex = 0
        Me.LimiterTabs.Size = New System.Drawing.Size(561, 444)
        Me.LimiterTabs.TabBackImage = Nothing
        Me.LimiterTabs.TabIndex = 0
        '
        'LFLimiterTab
        '
        Me.LFLimiterTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.LFLimiterTab.Controls.Add(Me.LFLowPassBox)
        Me.LFLimiterTab.Controls.Add(Me.LFPeakBox)
        Me.LFLimiterTab.Controls.Add(Me.LFThermalBox)
        Me.LFLimiterTab.Controls.Add(Me.LFExcursionBox)
        Me.LFLimiterTab.Controls.Add(Me.LFKv)
        Me.LFLimiterTab.Controls.Add(Me.LFNominalR)
        Me.LFLimiterTab.Controls.Add(Me.Label9)
        Me.LFLimiterTab.Controls.Add(Me.Label11)
        Me.LFLimiterTab.Location = New System.Drawing.Point(4, 19)
        Me.LFLimiterTab.Name = "LFLimiterTab"
        Me.LFLimiterTab.Padding = New System.Windows.Forms.Padding(3)
        Me.LFLimiterTab.Size = New System.Drawing.Size(553, 421)
        Me.LFLimiterTab.TabIndex = 0
        Me.LFLimiterTab.Text = "LF"
        '
        'LFLowPassBox
        '
        Me.LFLowPassBox.Controls.Add(Me.LFLowPassBypass)
        Me.LFLowPassBox.Controls.Add(Me.LFLowPassFreq)
        Me.LFLowPassBox.Controls.Add(Me.LFLowPassType)
        Me.LFLowPassBox.Controls.Add(Me.LFLowPassSlope)
        Me.LFLowPassBox.Controls.Add(Me.Label13)
        Me.LFLowPassBox.Controls.Add(Me.Label14)
        Me.LFLowPassBox.Controls.Add(Me.Label12)
        Me.LFLowPassBox.Location = New System.Drawing.Point(6, 343)
        Me.LFLowPassBox.Name = "LFLowPassBox"
        Me.LFLowPassBox.Size = New System.Drawing.Size(260, 72)
        Me.LFLowPassBox.TabIndex = 82
        Me.LFLowPassBox.TabStop = False
        Me.LFLowPassBox.Text = "Limit Band Low Pass"
        Me.LFLowPassBox.Visible = False
        '
        'LFLowPassBypass
        '
        Me.LFLowPassBypass.Location = New System.Drawing.Point(179, 16)
        Me.LFLowPassBypass.Name = "LFLowPassBypass"
        Me.LFLowPassBypass.Size = New System.Drawing.Size(75, 23)
        Me.LFLowPassBypass.TabIndex = 72
        Me.LFLowPassBypass.Text = "Bypass"
        Me.LFLowPassBypass.UseVisualStyleBackColor = True
        '
        'LFLowPassFreq
        '
        Me.LFLowPassFreq.Location = New System.Drawing.Point(198, 42)
        Me.LFLowPassFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LFLowPassFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LFLowPassFreq.Name = "LFLowPassFreq"
        Me.LFLowPassFreq.Size = New System.Drawing.Size(56, 20)
        Me.LFLowPassFreq.TabIndex = 67
        Me.LFLowPassFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LFLowPassFreq.Value = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'LFLowPassType
        '
        Me.LFLowPassType.BackColor = System.Drawing.Color.White
        Me.LFLowPassType.Items.Add("Bessel")
        Me.LFLowPassType.Items.Add("Butterworth")
        Me.LFLowPassType.Items.Add("Linkwitz-Riley")
        Me.LFLowPassType.Location = New System.Drawing.Point(38, 19)
        Me.LFLowPassType.Name = "LFLowPassType"
        Me.LFLowPassType.ReadOnly = True
        Me.LFLowPassType.Size = New System.Drawing.Size(88, 20)
        Me.LFLowPassType.TabIndex = 65
        Me.LFLowPassType.Text = "Type"
        '
        'LFLowPassSlope
        '
        Me.LFLowPassSlope.BackColor = System.Drawing.Color.White
        Me.LFLowPassSlope.Items.Add("6 dB/Oct")
        Me.LFLowPassSlope.Items.Add("12 dB/Oct")
        Me.LFLowPassSlope.Items.Add("18 dB/Oct")
        Me.LFLowPassSlope.Items.Add("24 dB/Oct")
        Me.LFLowPassSlope.Location = New System.Drawing.Point(38, 42)
        Me.LFLowPassSlope.Name = "LFLowPassSlope"
        Me.LFLowPassSlope.ReadOnly = True
        Me.LFLowPassSlope.Size = New System.Drawing.Size(88, 20)
        Me.LFLowPassSlope.TabIndex = 66
        Me.LFLowPassSlope.Text = "Slope"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 74
        Me.Label13.Text = "Type"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 46)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 13)
        Me.Label14.TabIndex = 75
        Me.Label14.Text = "Slope"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(142, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 13)
        Me.Label12.TabIndex = 73
        Me.Label12.Text = "Frequency"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFPeakBox
        '
        Me.LFPeakBox.Controls.Add(Me.LFPeakBypassButton)
        Me.LFPeakBox.Controls.Add(Me.LFPeakIntendedLimitLabel)
        Me.LFPeakBox.Controls.Add(Me.Label68)
        Me.LFPeakBox.Controls.Add(Me.LFPeakLimit)
        Me.LFPeakBox.Controls.Add(Me.LFPeakSetNewButton)
        Me.LFPeakBox.Controls.Add(Me.Label66)
        Me.LFPeakBox.Controls.Add(Me.LFPeakRatio)
        Me.LFPeakBox.Controls.Add(Me.Label65)
        Me.LFPeakBox.Controls.Add(Me.LFPeakSoftKnee)
        Me.LFPeakBox.Controls.Add(Me.Label71)
        Me.LFPeakBox.Controls.Add(Me.LFPeakNewThreshold)
        Me.LFPeakBox.Controls.Add(Me.Label64)
        Me.LFPeakBox.Controls.Add(Me.LFPeakReleaseTime)
        Me.LFPeakBox.Controls.Add(Me.Label63)
        Me.LFPeakBox.Controls.Add(Me.LFPeakAttackTime)
        Me.LFPeakBox.Controls.Add(Me.LFPeakCurrentThreshold)
        Me.LFPeakBox.Location = New System.Drawing.Point(6, 224)
        Me.LFPeakBox.Name = "LFPeakBox"
        Me.LFPeakBox.Size = New System.Drawing.Size(484, 118)
        Me.LFPeakBox.TabIndex = 18
        Me.LFPeakBox.TabStop = False
        Me.LFPeakBox.Text = "Peak Limiter"
        '
        'LFPeakBypassButton
        '
        Me.LFPeakBypassButton.Location = New System.Drawing.Point(210, 90)
        Me.LFPeakBypassButton.Name = "LFPeakBypassButton"
        Me.LFPeakBypassButton.Size = New System.Drawing.Size(51, 22)
        Me.LFPeakBypassButton.TabIndex = 10
        Me.LFPeakBypassButton.Text = "Bypass"
        Me.LFPeakBypassButton.UseVisualStyleBackColor = True
        '
        'LFPeakIntendedLimitLabel
        '
        Me.LFPeakIntendedLimitLabel.Location = New System.Drawing.Point(22, 24)
        Me.LFPeakIntendedLimitLabel.Name = "LFPeakIntendedLimitLabel"
        Me.LFPeakIntendedLimitLabel.Size = New System.Drawing.Size(96, 13)
        Me.LFPeakIntendedLimitLabel.TabIndex = 3
        Me.LFPeakIntendedLimitLabel.Text = "Intended Limit (dB)"
        Me.LFPeakIntendedLimitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(27, 41)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(111, 23)
        Me.Label68.TabIndex = 6
        Me.Label68.Text = "New Threshold (dB):"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label68.Visible = False
        '
        'LFPeakLimit
        '
        Me.LFPeakLimit.DecimalPlaces = 1
        Me.LFPeakLimit.Location = New System.Drawing.Point(124, 21)
        Me.LFPeakLimit.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.LFPeakLimit.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.LFPeakLimit.Name = "LFPeakLimit"
        Me.LFPeakLimit.Size = New System.Drawing.Size(76, 20)
        Me.LFPeakLimit.TabIndex = 1
        '
        'LFPeakSetNewButton
        '
        Me.LFPeakSetNewButton.Location = New System.Drawing.Point(45, 66)
        Me.LFPeakSetNewButton.Name = "LFPeakSetNewButton"
        Me.LFPeakSetNewButton.Size = New System.Drawing.Size(120, 22)
        Me.LFPeakSetNewButton.TabIndex = 8
        Me.LFPeakSetNewButton.Text = "Set Threshold"
        Me.LFPeakSetNewButton.UseVisualStyleBackColor = True
        Me.LFPeakSetNewButton.Visible = False
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(335, 10)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(50, 23)
        Me.Label66.TabIndex = 1
        Me.Label66.Text = "Ratio"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFPeakRatio
        '
        Me.LFPeakRatio.DecimalPlaces = 1
        Me.LFPeakRatio.Location = New System.Drawing.Point(391, 12)
        Me.LFPeakRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LFPeakRatio.Name = "LFPeakRatio"
        Me.LFPeakRatio.Size = New System.Drawing.Size(70, 20)
        Me.LFPeakRatio.TabIndex = 8
        Me.LFPeakRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(293, 38)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(92, 23)
        Me.Label65.TabIndex = 2
        Me.Label65.Text = "Attack Time (ms)"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFPeakSoftKnee
        '
        Me.LFPeakSoftKnee.DecimalPlaces = 1
        Me.LFPeakSoftKnee.Location = New System.Drawing.Point(391, 91)
        Me.LFPeakSoftKnee.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.LFPeakSoftKnee.Name = "LFPeakSoftKnee"
        Me.LFPeakSoftKnee.Size = New System.Drawing.Size(70, 20)
        Me.LFPeakSoftKnee.TabIndex = 7
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(18, 92)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(120, 13)
        Me.Label71.TabIndex = 4
        Me.Label71.Text = "Current Threshold (dB):"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label71.Visible = False
        '
        'LFPeakNewThreshold
        '
        Me.LFPeakNewThreshold.Location = New System.Drawing.Point(144, 47)
        Me.LFPeakNewThreshold.Name = "LFPeakNewThreshold"
        Me.LFPeakNewThreshold.Size = New System.Drawing.Size(51, 13)
        Me.LFPeakNewThreshold.TabIndex = 7
        Me.LFPeakNewThreshold.Text = "Label58"
        Me.LFPeakNewThreshold.Visible = False
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(285, 67)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(100, 12)
        Me.Label64.TabIndex = 3
        Me.Label64.Text = "Release Time (ms)"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFPeakReleaseTime
        '
        Me.LFPeakReleaseTime.DecimalPlaces = 2
        Me.LFPeakReleaseTime.Location = New System.Drawing.Point(391, 64)
        Me.LFPeakReleaseTime.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.LFPeakReleaseTime.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.LFPeakReleaseTime.Name = "LFPeakReleaseTime"
        Me.LFPeakReleaseTime.Size = New System.Drawing.Size(70, 20)
        Me.LFPeakReleaseTime.TabIndex = 6
        Me.LFPeakReleaseTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(296, 90)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(89, 22)
        Me.Label63.TabIndex = 4
        Me.Label63.Text = "Soft Knee (dB)"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFPeakAttackTime
        '
        Me.LFPeakAttackTime.DecimalPlaces = 2
        Me.LFPeakAttackTime.Location = New System.Drawing.Point(391, 39)
        Me.LFPeakAttackTime.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.LFPeakAttackTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LFPeakAttackTime.Name = "LFPeakAttackTime"
        Me.LFPeakAttackTime.Size = New System.Drawing.Size(70, 20)
        Me.LFPeakAttackTime.TabIndex = 5
        Me.LFPeakAttackTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LFPeakCurrentThreshold
        '
        Me.LFPeakCurrentThreshold.Location = New System.Drawing.Point(144, 93)
        Me.LFPeakCurrentThreshold.Name = "LFPeakCurrentThreshold"
        Me.LFPeakCurrentThreshold.Size = New System.Drawing.Size(51, 13)
        Me.LFPeakCurrentThreshold.TabIndex = 5
        Me.LFPeakCurrentThreshold.Text = "Label58"
        Me.LFPeakCurrentThreshold.Visible = False
        '
        'LFThermalBox
        '
        Me.LFThermalBox.Controls.Add(Me.LFThermalBypassButton)
        Me.LFThermalBox.Controls.Add(Me.LFThermalIntendedLimitLabel)
        Me.LFThermalBox.Controls.Add(Me.Label59)
        Me.LFThermalBox.Controls.Add(Me.LFThermalLimit)
        Me.LFThermalBox.Controls.Add(Me.LFThermalSetNewButton)
        Me.LFThermalBox.Controls.Add(Me.Label58)
        Me.LFThermalBox.Controls.Add(Me.Label60)
        Me.LFThermalBox.Controls.Add(Me.Label45)
        Me.LFThermalBox.Controls.Add(Me.LFThermalRatio)
        Me.LFThermalBox.Controls.Add(Me.Label61)
        Me.LFThermalBox.Controls.Add(Me.Label62)
        Me.LFThermalBox.Controls.Add(Me.LFThermalCurrentThreshold)
        Me.LFThermalBox.Controls.Add(Me.LFThermalSoftKnee)
        Me.LFThermalBox.Controls.Add(Me.LFThermalAttackTime)
        Me.LFThermalBox.Controls.Add(Me.LFThermalReleaseTime)
        Me.LFThermalBox.Controls.Add(Me.LFThermalNewThreshold)
        Me.LFThermalBox.Location = New System.Drawing.Point(6, 100)
        Me.LFThermalBox.Name = "LFThermalBox"
        Me.LFThermalBox.Size = New System.Drawing.Size(484, 118)
        Me.LFThermalBox.TabIndex = 17
        Me.LFThermalBox.TabStop = False
        Me.LFThermalBox.Text = "Thermal Limiter"
        '
        'LFThermalBypassButton
        '
        Me.LFThermalBypassButton.Location = New System.Drawing.Point(210, 90)
        Me.LFThermalBypassButton.Name = "LFThermalBypassButton"
        Me.LFThermalBypassButton.Size = New System.Drawing.Size(51, 22)
        Me.LFThermalBypassButton.TabIndex = 9
        Me.LFThermalBypassButton.Text = "Bypass"
        Me.LFThermalBypassButton.UseVisualStyleBackColor = True
        '
        'LFThermalIntendedLimitLabel
        '
        Me.LFThermalIntendedLimitLabel.Location = New System.Drawing.Point(19, 24)
        Me.LFThermalIntendedLimitLabel.Name = "LFThermalIntendedLimitLabel"
        Me.LFThermalIntendedLimitLabel.Size = New System.Drawing.Size(99, 13)
        Me.LFThermalIntendedLimitLabel.TabIndex = 3
        Me.LFThermalIntendedLimitLabel.Text = "Intended Limit (dB)"
        Me.LFThermalIntendedLimitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(27, 41)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(111, 23)
        Me.Label59.TabIndex = 6
        Me.Label59.Text = "New Threshold (dB):"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label59.Visible = False
        '
        'LFThermalLimit
        '
        Me.LFThermalLimit.DecimalPlaces = 1
        Me.LFThermalLimit.Location = New System.Drawing.Point(124, 21)
        Me.LFThermalLimit.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.LFThermalLimit.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.LFThermalLimit.Name = "LFThermalLimit"
        Me.LFThermalLimit.Size = New System.Drawing.Size(76, 20)
        Me.LFThermalLimit.TabIndex = 1
        '
        'LFThermalSetNewButton
        '
        Me.LFThermalSetNewButton.Location = New System.Drawing.Point(45, 66)
        Me.LFThermalSetNewButton.Name = "LFThermalSetNewButton"
        Me.LFThermalSetNewButton.Size = New System.Drawing.Size(120, 22)
        Me.LFThermalSetNewButton.TabIndex = 8
        Me.LFThermalSetNewButton.Text = "Set Threshold"
        Me.LFThermalSetNewButton.UseVisualStyleBackColor = True
        Me.LFThermalSetNewButton.Visible = False
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(335, 10)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(50, 23)
        Me.Label58.TabIndex = 1
        Me.Label58.Text = "Ratio"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(293, 38)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(92, 23)
        Me.Label60.TabIndex = 2
        Me.Label60.Text = "Attack Time (ms)"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(18, 92)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(120, 13)
        Me.Label45.TabIndex = 4
        Me.Label45.Text = "Current Threshold (dB):"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label45.Visible = False
        '
        'LFThermalRatio
        '
        Me.LFThermalRatio.DecimalPlaces = 1
        Me.LFThermalRatio.Location = New System.Drawing.Point(391, 12)
        Me.LFThermalRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LFThermalRatio.Name = "LFThermalRatio"
        Me.LFThermalRatio.Size = New System.Drawing.Size(70, 20)
        Me.LFThermalRatio.TabIndex = 8
        Me.LFThermalRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(285, 67)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(100, 12)
        Me.Label61.TabIndex = 3
        Me.Label61.Text = "Release Time (ms)"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(296, 90)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(89, 22)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "Soft Knee (dB)"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFThermalCurrentThreshold
        '
        Me.LFThermalCurrentThreshold.Location = New System.Drawing.Point(144, 93)
        Me.LFThermalCurrentThreshold.Name = "LFThermalCurrentThreshold"
        Me.LFThermalCurrentThreshold.Size = New System.Drawing.Size(51, 13)
        Me.LFThermalCurrentThreshold.TabIndex = 5
        Me.LFThermalCurrentThreshold.Text = "Label58"
        Me.LFThermalCurrentThreshold.Visible = False
        '
        'LFThermalSoftKnee
        '
        Me.LFThermalSoftKnee.DecimalPlaces = 1
        Me.LFThermalSoftKnee.Location = New System.Drawing.Point(391, 91)
        Me.LFThermalSoftKnee.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.LFThermalSoftKnee.Name = "LFThermalSoftKnee"
        Me.LFThermalSoftKnee.Size = New System.Drawing.Size(70, 20)
        Me.LFThermalSoftKnee.TabIndex = 7
        '
        'LFThermalAttackTime
        '
        Me.LFThermalAttackTime.DecimalPlaces = 2
        Me.LFThermalAttackTime.Location = New System.Drawing.Point(391, 39)
        Me.LFThermalAttackTime.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.LFThermalAttackTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LFThermalAttackTime.Name = "LFThermalAttackTime"
        Me.LFThermalAttackTime.Size = New System.Drawing.Size(70, 20)
        Me.LFThermalAttackTime.TabIndex = 5
        Me.LFThermalAttackTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LFThermalReleaseTime
        '
        Me.LFThermalReleaseTime.DecimalPlaces = 2
        Me.LFThermalReleaseTime.Location = New System.Drawing.Point(391, 64)
        Me.LFThermalReleaseTime.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.LFThermalReleaseTime.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.LFThermalReleaseTime.Name = "LFThermalReleaseTime"
        Me.LFThermalReleaseTime.Size = New System.Drawing.Size(70, 20)
        Me.LFThermalReleaseTime.TabIndex = 6
        Me.LFThermalReleaseTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LFThermalNewThreshold
        '
        Me.LFThermalNewThreshold.Location = New System.Drawing.Point(144, 47)
        Me.LFThermalNewThreshold.Name = "LFThermalNewThreshold"
        Me.LFThermalNewThreshold.Size = New System.Drawing.Size(51, 13)
        Me.LFThermalNewThreshold.TabIndex = 7
        Me.LFThermalNewThreshold.Text = "Label58"
        Me.LFThermalNewThreshold.Visible = False
        '
        'LFExcursionBox
        '
        Me.LFExcursionBox.Controls.Add(Me.Label6)
        Me.LFExcursionBox.Controls.Add(Me.Label4)
        Me.LFExcursionBox.Controls.Add(Me.Label1)
        Me.LFExcursionBox.Controls.Add(Me.LFExcursionBandwidth)
        Me.LFExcursionBox.Controls.Add(Me.LFExcursionGain)
        Me.LFExcursionBox.Controls.Add(Me.LFExcursionFrequency)
        Me.LFExcursionBox.Location = New System.Drawing.Point(6, 6)
        Me.LFExcursionBox.Name = "LFExcursionBox"
        Me.LFExcursionBox.Size = New System.Drawing.Size(200, 88)
        Me.LFExcursionBox.TabIndex = 16
        Me.LFExcursionBox.TabStop = False
        Me.LFExcursionBox.Text = "Excursion Filter"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(31, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Bandwidth"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(37, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Gain (dB)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Frequency (Hz)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFExcursionBandwidth
        '
        Me.LFExcursionBandwidth.DecimalPlaces = 1
        Me.LFExcursionBandwidth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFExcursionBandwidth.Location = New System.Drawing.Point(101, 16)
        Me.LFExcursionBandwidth.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LFExcursionBandwidth.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFExcursionBandwidth.Name = "LFExcursionBandwidth"
        Me.LFExcursionBandwidth.Size = New System.Drawing.Size(66, 20)
        Me.LFExcursionBandwidth.TabIndex = 13
        Me.LFExcursionBandwidth.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'LFExcursionGain
        '
        Me.LFExcursionGain.DecimalPlaces = 1
        Me.LFExcursionGain.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.LFExcursionGain.Location = New System.Drawing.Point(101, 62)
        Me.LFExcursionGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.LFExcursionGain.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.LFExcursionGain.Name = "LFExcursionGain"
        Me.LFExcursionGain.Size = New System.Drawing.Size(66, 20)
        Me.LFExcursionGain.TabIndex = 15
        '
        'LFExcursionFrequency
        '
        Me.LFExcursionFrequency.Location = New System.Drawing.Point(101, 39)
        Me.LFExcursionFrequency.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LFExcursionFrequency.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LFExcursionFrequency.Name = "LFExcursionFrequency"
        Me.LFExcursionFrequency.Size = New System.Drawing.Size(66, 20)
        Me.LFExcursionFrequency.TabIndex = 14
        Me.LFExcursionFrequency.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'LFKv
        '
        Me.LFKv.Location = New System.Drawing.Point(499, 27)
        Me.LFKv.Name = "LFKv"
        Me.LFKv.Size = New System.Drawing.Size(49, 11)
        Me.LFKv.TabIndex = 11
        Me.LFKv.Text = "1.234"
        Me.LFKv.Visible = False
        '
        'LFNominalR
        '
        Me.LFNominalR.Location = New System.Drawing.Point(499, 4)
        Me.LFNominalR.Name = "LFNominalR"
        Me.LFNominalR.Size = New System.Drawing.Size(49, 11)
        Me.LFNominalR.TabIndex = 10
        Me.LFNominalR.Text = "1.234"
        Me.LFNominalR.Visible = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(384, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Nominal R (Ohms)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Visible = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(384, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(109, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Kv"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Visible = False
        '
        'MFLimiterTab
        '
        Me.MFLimiterTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.MFLimiterTab.Controls.Add(Me.MFHighPassBox)
        Me.MFLimiterTab.Controls.Add(Me.MFThermalBox)
        Me.MFLimiterTab.Controls.Add(Me.MFExcursionBox)
        Me.MFLimiterTab.Controls.Add(Me.MFPeakBox)
        Me.MFLimiterTab.Controls.Add(Me.MFKv)
        Me.MFLimiterTab.Controls.Add(Me.MFNominalR)
        Me.MFLimiterTab.Controls.Add(Me.AntiAliasLabel15)
        Me.MFLimiterTab.Controls.Add(Me.AntiAliasLabel17)
        Me.MFLimiterTab.Location = New System.Drawing.Point(4, 19)
        Me.MFLimiterTab.Name = "MFLimiterTab"
        Me.MFLimiterTab.Padding = New System.Windows.Forms.Padding(3)
        Me.MFLimiterTab.Size = New System.Drawing.Size(553, 421)
        Me.MFLimiterTab.TabIndex = 1
        Me.MFLimiterTab.Text = "MF"
        '
        'MFHighPassBox
        '
        Me.MFHighPassBox.Controls.Add(Me.MFHighPassBypass)
        Me.MFHighPassBox.Controls.Add(Me.MFHighPassFreq)
        Me.MFHighPassBox.Controls.Add(Me.MFHighPassType)
        Me.MFHighPassBox.Controls.Add(Me.MFHighPassSlope)
        Me.MFHighPassBox.Controls.Add(Me.AntiAliasLabel1)
        Me.MFHighPassBox.Controls.Add(Me.AntiAliasLabel2)
        Me.MFHighPassBox.Controls.Add(Me.AntiAliasLabel3)
        Me.MFHighPassBox.Location = New System.Drawing.Point(6, 343)
        Me.MFHighPassBox.Name = "MFHighPassBox"
        Me.MFHighPassBox.Size = New System.Drawing.Size(260, 72)
        Me.MFHighPassBox.TabIndex = 82
        Me.MFHighPassBox.TabStop = False
        Me.MFHighPassBox.Text = "Limit Band High Pass"
        Me.MFHighPassBox.Visible = False
        '
        'MFHighPassBypass
        '
        Me.MFHighPassBypass.Location = New System.Drawing.Point(179, 16)
        Me.MFHighPassBypass.Name = "MFHighPassBypass"
        Me.MFHighPassBypass.Size = New System.Drawing.Size(75, 23)
        Me.MFHighPassBypass.TabIndex = 72
        Me.MFHighPassBypass.Text = "Bypass"
        Me.MFHighPassBypass.UseVisualStyleBackColor = True
        '
        'MFHighPassFreq
        '
        Me.MFHighPassFreq.Location = New System.Drawing.Point(198, 42)
        Me.MFHighPassFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.MFHighPassFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.MFHighPassFreq.Name = "MFHighPassFreq"
        Me.MFHighPassFreq.Size = New System.Drawing.Size(56, 20)
        Me.MFHighPassFreq.TabIndex = 67
        Me.MFHighPassFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MFHighPassFreq.Value = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'MFHighPassType
        '
        Me.MFHighPassType.BackColor = System.Drawing.Color.White
        Me.MFHighPassType.Items.Add("Bessel")
        Me.MFHighPassType.Items.Add("Butterworth")
        Me.MFHighPassType.Items.Add("Linkwitz-Riley")
        Me.MFHighPassType.Location = New System.Drawing.Point(38, 19)
        Me.MFHighPassType.Name = "MFHighPassType"
        Me.MFHighPassType.ReadOnly = True
        Me.MFHighPassType.Size = New System.Drawing.Size(88, 20)
        Me.MFHighPassType.TabIndex = 65
        Me.MFHighPassType.Text = "Type"
        '
        'MFHighPassSlope
        '
        Me.MFHighPassSlope.BackColor = System.Drawing.Color.White
        Me.MFHighPassSlope.Items.Add("6 dB/Oct")
        Me.MFHighPassSlope.Items.Add("12 dB/Oct")
        Me.MFHighPassSlope.Items.Add("18 dB/Oct")
        Me.MFHighPassSlope.Items.Add("24 dB/Oct")
        Me.MFHighPassSlope.Location = New System.Drawing.Point(38, 42)
        Me.MFHighPassSlope.Name = "MFHighPassSlope"
        Me.MFHighPassSlope.ReadOnly = True
        Me.MFHighPassSlope.Size = New System.Drawing.Size(88, 20)
        Me.MFHighPassSlope.TabIndex = 66
        Me.MFHighPassSlope.Text = "Slope"
        '
        'AntiAliasLabel1
        '
        Me.AntiAliasLabel1.AutoSize = True
        Me.AntiAliasLabel1.Location = New System.Drawing.Point(6, 23)
        Me.AntiAliasLabel1.Name = "AntiAliasLabel1"
        Me.AntiAliasLabel1.Size = New System.Drawing.Size(31, 13)
        Me.AntiAliasLabel1.TabIndex = 74
        Me.AntiAliasLabel1.Text = "Type"
        Me.AntiAliasLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel2
        '
        Me.AntiAliasLabel2.AutoSize = True
        Me.AntiAliasLabel2.Location = New System.Drawing.Point(3, 46)
        Me.AntiAliasLabel2.Name = "AntiAliasLabel2"
        Me.AntiAliasLabel2.Size = New System.Drawing.Size(34, 13)
        Me.AntiAliasLabel2.TabIndex = 75
        Me.AntiAliasLabel2.Text = "Slope"
        '
        'AntiAliasLabel3
        '
        Me.AntiAliasLabel3.AutoSize = True
        Me.AntiAliasLabel3.Location = New System.Drawing.Point(142, 46)
        Me.AntiAliasLabel3.Name = "AntiAliasLabel3"
        Me.AntiAliasLabel3.Size = New System.Drawing.Size(57, 13)
        Me.AntiAliasLabel3.TabIndex = 73
        Me.AntiAliasLabel3.Text = "Frequency"
        Me.AntiAliasLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFThermalBox
        '
        Me.MFThermalBox.Controls.Add(Me.MFThermalBypassButton)
        Me.MFThermalBox.Controls.Add(Me.MFThermalIntendedLimitLabel)
        Me.MFThermalBox.Controls.Add(Me.Label115)
        Me.MFThermalBox.Controls.Add(Me.MFThermalLimit)
        Me.MFThermalBox.Controls.Add(Me.Label113)
        Me.MFThermalBox.Controls.Add(Me.MFThermalSetNewButton)
        Me.MFThermalBox.Controls.Add(Me.Label112)
        Me.MFThermalBox.Controls.Add(Me.Label118)
        Me.MFThermalBox.Controls.Add(Me.Label111)
        Me.MFThermalBox.Controls.Add(Me.MFThermalRatio)
        Me.MFThermalBox.Controls.Add(Me.Label110)
        Me.MFThermalBox.Controls.Add(Me.MFThermalCurrentThreshold)
        Me.MFThermalBox.Controls.Add(Me.MFThermalAttackTime)
        Me.MFThermalBox.Controls.Add(Me.MFThermalReleaseTime)
        Me.MFThermalBox.Controls.Add(Me.MFThermalNewThreshold)
        Me.MFThermalBox.Controls.Add(Me.MFThermalSoftKnee)
        Me.MFThermalBox.Location = New System.Drawing.Point(6, 100)
        Me.MFThermalBox.Name = "MFThermalBox"
        Me.MFThermalBox.Size = New System.Drawing.Size(484, 118)
        Me.MFThermalBox.TabIndex = 18
        Me.MFThermalBox.TabStop = False
        Me.MFThermalBox.Text = "Thermal Limiter"
        '
        'MFThermalBypassButton
        '
        Me.MFThermalBypassButton.Location = New System.Drawing.Point(210, 90)
        Me.MFThermalBypassButton.Name = "MFThermalBypassButton"
        Me.MFThermalBypassButton.Size = New System.Drawing.Size(51, 22)
        Me.MFThermalBypassButton.TabIndex = 10
        Me.MFThermalBypassButton.Text = "Bypass"
        Me.MFThermalBypassButton.UseVisualStyleBackColor = True
        '
        'MFThermalIntendedLimitLabel
        '
        Me.MFThermalIntendedLimitLabel.Location = New System.Drawing.Point(17, 24)
        Me.MFThermalIntendedLimitLabel.Name = "MFThermalIntendedLimitLabel"
        Me.MFThermalIntendedLimitLabel.Size = New System.Drawing.Size(101, 13)
        Me.MFThermalIntendedLimitLabel.TabIndex = 3
        Me.MFThermalIntendedLimitLabel.Text = "Intended Limit (dB)"
        Me.MFThermalIntendedLimitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label115
        '
        Me.Label115.Location = New System.Drawing.Point(27, 41)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(111, 23)
        Me.Label115.TabIndex = 6
        Me.Label115.Text = "New Threshold (dB):"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label115.Visible = False
        '
        'MFThermalLimit
        '
        Me.MFThermalLimit.DecimalPlaces = 1
        Me.MFThermalLimit.Location = New System.Drawing.Point(124, 21)
        Me.MFThermalLimit.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.MFThermalLimit.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.MFThermalLimit.Name = "MFThermalLimit"
        Me.MFThermalLimit.Size = New System.Drawing.Size(76, 20)
        Me.MFThermalLimit.TabIndex = 1
        '
        'Label113
        '
        Me.Label113.Location = New System.Drawing.Point(335, 10)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(50, 23)
        Me.Label113.TabIndex = 1
        Me.Label113.Text = "Ratio"
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFThermalSetNewButton
        '
        Me.MFThermalSetNewButton.Location = New System.Drawing.Point(45, 66)
        Me.MFThermalSetNewButton.Name = "MFThermalSetNewButton"
        Me.MFThermalSetNewButton.Size = New System.Drawing.Size(120, 22)
        Me.MFThermalSetNewButton.TabIndex = 8
        Me.MFThermalSetNewButton.Text = "Set Threshold"
        Me.MFThermalSetNewButton.UseVisualStyleBackColor = True
        Me.MFThermalSetNewButton.Visible = False
        '
        'Label112
        '
        Me.Label112.Location = New System.Drawing.Point(293, 38)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(92, 23)
        Me.Label112.TabIndex = 2
        Me.Label112.Text = "Attack Time (ms)"
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label118
        '
        Me.Label118.Location = New System.Drawing.Point(18, 92)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(120, 13)
        Me.Label118.TabIndex = 4
        Me.Label118.Text = "Current Threshold (dB):"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label118.Visible = False
        '
        'Label111
        '
        Me.Label111.Location = New System.Drawing.Point(285, 67)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(100, 12)
        Me.Label111.TabIndex = 3
        Me.Label111.Text = "Release Time (ms)"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFThermalRatio
        '
        Me.MFThermalRatio.DecimalPlaces = 1
        Me.MFThermalRatio.Location = New System.Drawing.Point(391, 12)
        Me.MFThermalRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MFThermalRatio.Name = "MFThermalRatio"
        Me.MFThermalRatio.Size = New System.Drawing.Size(70, 20)
        Me.MFThermalRatio.TabIndex = 8
        Me.MFThermalRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label110
        '
        Me.Label110.Location = New System.Drawing.Point(296, 90)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(89, 22)
        Me.Label110.TabIndex = 4
        Me.Label110.Text = "Soft Knee (dB)"
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFThermalCurrentThreshold
        '
        Me.MFThermalCurrentThreshold.Location = New System.Drawing.Point(144, 93)
        Me.MFThermalCurrentThreshold.Name = "MFThermalCurrentThreshold"
        Me.MFThermalCurrentThreshold.Size = New System.Drawing.Size(51, 13)
        Me.MFThermalCurrentThreshold.TabIndex = 5
        Me.MFThermalCurrentThreshold.Text = "Label58"
        Me.MFThermalCurrentThreshold.Visible = False
        '
        'MFThermalAttackTime
        '
        Me.MFThermalAttackTime.DecimalPlaces = 2
        Me.MFThermalAttackTime.Location = New System.Drawing.Point(391, 39)
        Me.MFThermalAttackTime.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.MFThermalAttackTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MFThermalAttackTime.Name = "MFThermalAttackTime"
        Me.MFThermalAttackTime.Size = New System.Drawing.Size(70, 20)
        Me.MFThermalAttackTime.TabIndex = 5
        Me.MFThermalAttackTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MFThermalReleaseTime
        '
        Me.MFThermalReleaseTime.DecimalPlaces = 2
        Me.MFThermalReleaseTime.Location = New System.Drawing.Point(391, 64)
        Me.MFThermalReleaseTime.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.MFThermalReleaseTime.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MFThermalReleaseTime.Name = "MFThermalReleaseTime"
        Me.MFThermalReleaseTime.Size = New System.Drawing.Size(70, 20)
        Me.MFThermalReleaseTime.TabIndex = 6
        Me.MFThermalReleaseTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'MFThermalNewThreshold
        '
        Me.MFThermalNewThreshold.Location = New System.Drawing.Point(144, 47)
        Me.MFThermalNewThreshold.Name = "MFThermalNewThreshold"
        Me.MFThermalNewThreshold.Size = New System.Drawing.Size(51, 13)
        Me.MFThermalNewThreshold.TabIndex = 7
        Me.MFThermalNewThreshold.Text = "Label58"
        Me.MFThermalNewThreshold.Visible = False
        '
        'MFThermalSoftKnee
        '
        Me.MFThermalSoftKnee.DecimalPlaces = 1
        Me.MFThermalSoftKnee.Location = New System.Drawing.Point(391, 91)
        Me.MFThermalSoftKnee.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.MFThermalSoftKnee.Name = "MFThermalSoftKnee"
        Me.MFThermalSoftKnee.Size = New System.Drawing.Size(70, 20)
        Me.MFThermalSoftKnee.TabIndex = 7
        '
        'MFExcursionBox
        '
        Me.MFExcursionBox.Controls.Add(Me.Label123)
        Me.MFExcursionBox.Controls.Add(Me.Label122)
        Me.MFExcursionBox.Controls.Add(Me.Label121)
        Me.MFExcursionBox.Controls.Add(Me.MFExcursionBandwidth)
        Me.MFExcursionBox.Controls.Add(Me.MFExcursionGain)
        Me.MFExcursionBox.Controls.Add(Me.MFExcursionFrequency)
        Me.MFExcursionBox.Location = New System.Drawing.Point(6, 6)
        Me.MFExcursionBox.Name = "MFExcursionBox"
        Me.MFExcursionBox.Size = New System.Drawing.Size(200, 88)
        Me.MFExcursionBox.TabIndex = 18
        Me.MFExcursionBox.TabStop = False
        Me.MFExcursionBox.Text = "Excursion Filter"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(31, 21)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(57, 13)
        Me.Label123.TabIndex = 10
        Me.Label123.Text = "Bandwidth"
        Me.Label123.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(37, 66)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(51, 13)
        Me.Label122.TabIndex = 11
        Me.Label122.Text = "Gain (dB)"
        Me.Label122.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(9, 43)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(79, 13)
        Me.Label121.TabIndex = 12
        Me.Label121.Text = "Frequency (Hz)"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFExcursionBandwidth
        '
        Me.MFExcursionBandwidth.DecimalPlaces = 1
        Me.MFExcursionBandwidth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFExcursionBandwidth.Location = New System.Drawing.Point(101, 16)
        Me.MFExcursionBandwidth.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.MFExcursionBandwidth.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFExcursionBandwidth.Name = "MFExcursionBandwidth"
        Me.MFExcursionBandwidth.Size = New System.Drawing.Size(66, 20)
        Me.MFExcursionBandwidth.TabIndex = 13
        Me.MFExcursionBandwidth.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'MFExcursionGain
        '
        Me.MFExcursionGain.DecimalPlaces = 1
        Me.MFExcursionGain.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MFExcursionGain.Location = New System.Drawing.Point(101, 62)
        Me.MFExcursionGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.MFExcursionGain.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.MFExcursionGain.Name = "MFExcursionGain"
        Me.MFExcursionGain.Size = New System.Drawing.Size(66, 20)
        Me.MFExcursionGain.TabIndex = 15
        '
        'MFExcursionFrequency
        '
        Me.MFExcursionFrequency.Location = New System.Drawing.Point(101, 39)
        Me.MFExcursionFrequency.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.MFExcursionFrequency.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.MFExcursionFrequency.Name = "MFExcursionFrequency"
        Me.MFExcursionFrequency.Size = New System.Drawing.Size(66, 20)
        Me.MFExcursionFrequency.TabIndex = 14
        Me.MFExcursionFrequency.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'MFPeakBox
        '
        Me.MFPeakBox.Controls.Add(Me.MFPeakBypassButton)
        Me.MFPeakBox.Controls.Add(Me.MFPeakIntendedLimitLabel)
        Me.MFPeakBox.Controls.Add(Me.Label107)
        Me.MFPeakBox.Controls.Add(Me.Label102)
        Me.MFPeakBox.Controls.Add(Me.MFPeakRatio)
        Me.MFPeakBox.Controls.Add(Me.Label101)
        Me.MFPeakBox.Controls.Add(Me.MFPeakSoftKnee)
        Me.MFPeakBox.Controls.Add(Me.MFPeakNewThreshold)
        Me.MFPeakBox.Controls.Add(Me.MFPeakLimit)
        Me.MFPeakBox.Controls.Add(Me.Label100)
        Me.MFPeakBox.Controls.Add(Me.MFPeakCurrentThreshold)
        Me.MFPeakBox.Controls.Add(Me.Label99)
        Me.MFPeakBox.Controls.Add(Me.MFPeakSetNewButton)
        Me.MFPeakBox.Controls.Add(Me.MFPeakReleaseTime)
        Me.MFPeakBox.Controls.Add(Me.MFPeakAttackTime)
        Me.MFPeakBox.Controls.Add(Me.Label104)
        Me.MFPeakBox.Location = New System.Drawing.Point(6, 224)
        Me.MFPeakBox.Name = "MFPeakBox"
        Me.MFPeakBox.Size = New System.Drawing.Size(484, 118)
        Me.MFPeakBox.TabIndex = 17
        Me.MFPeakBox.TabStop = False
        Me.MFPeakBox.Text = "Peak Limiter"
        '
        'MFPeakBypassButton
        '
        Me.MFPeakBypassButton.Location = New System.Drawing.Point(210, 90)
        Me.MFPeakBypassButton.Name = "MFPeakBypassButton"
        Me.MFPeakBypassButton.Size = New System.Drawing.Size(51, 22)
        Me.MFPeakBypassButton.TabIndex = 10
        Me.MFPeakBypassButton.Text = "Bypass"
        Me.MFPeakBypassButton.UseVisualStyleBackColor = True
        '
        'MFPeakIntendedLimitLabel
        '
        Me.MFPeakIntendedLimitLabel.Location = New System.Drawing.Point(5, 24)
        Me.MFPeakIntendedLimitLabel.Name = "MFPeakIntendedLimitLabel"
        Me.MFPeakIntendedLimitLabel.Size = New System.Drawing.Size(113, 13)
        Me.MFPeakIntendedLimitLabel.TabIndex = 3
        Me.MFPeakIntendedLimitLabel.Text = "Intended Limit (dB)"
        Me.MFPeakIntendedLimitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label107
        '
        Me.Label107.Location = New System.Drawing.Point(18, 92)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(120, 13)
        Me.Label107.TabIndex = 4
        Me.Label107.Text = "Current Threshold (dB):"
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label107.Visible = False
        '
        'Label102
        '
        Me.Label102.Location = New System.Drawing.Point(335, 10)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(50, 23)
        Me.Label102.TabIndex = 1
        Me.Label102.Text = "Ratio"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFPeakRatio
        '
        Me.MFPeakRatio.DecimalPlaces = 1
        Me.MFPeakRatio.Location = New System.Drawing.Point(391, 12)
        Me.MFPeakRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MFPeakRatio.Name = "MFPeakRatio"
        Me.MFPeakRatio.Size = New System.Drawing.Size(70, 20)
        Me.MFPeakRatio.TabIndex = 8
        Me.MFPeakRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(293, 38)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(92, 23)
        Me.Label101.TabIndex = 2
        Me.Label101.Text = "Attack Time (ms)"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFPeakSoftKnee
        '
        Me.MFPeakSoftKnee.DecimalPlaces = 1
        Me.MFPeakSoftKnee.Location = New System.Drawing.Point(391, 91)
        Me.MFPeakSoftKnee.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.MFPeakSoftKnee.Name = "MFPeakSoftKnee"
        Me.MFPeakSoftKnee.Size = New System.Drawing.Size(70, 20)
        Me.MFPeakSoftKnee.TabIndex = 7
        '
        'MFPeakNewThreshold
        '
        Me.MFPeakNewThreshold.Location = New System.Drawing.Point(144, 47)
        Me.MFPeakNewThreshold.Name = "MFPeakNewThreshold"
        Me.MFPeakNewThreshold.Size = New System.Drawing.Size(51, 13)
        Me.MFPeakNewThreshold.TabIndex = 7
        Me.MFPeakNewThreshold.Text = "Label58"
        Me.MFPeakNewThreshold.Visible = False
        '
        'MFPeakLimit
        '
        Me.MFPeakLimit.DecimalPlaces = 1
        Me.MFPeakLimit.Location = New System.Drawing.Point(124, 21)
        Me.MFPeakLimit.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.MFPeakLimit.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.MFPeakLimit.Name = "MFPeakLimit"
        Me.MFPeakLimit.Size = New System.Drawing.Size(76, 20)
        Me.MFPeakLimit.TabIndex = 1
        '
        'Label100
        '
        Me.Label100.Location = New System.Drawing.Point(285, 67)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(100, 12)
        Me.Label100.TabIndex = 3
        Me.Label100.Text = "Release Time (ms)"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFPeakCurrentThreshold
        '
        Me.MFPeakCurrentThreshold.Location = New System.Drawing.Point(144, 93)
        Me.MFPeakCurrentThreshold.Name = "MFPeakCurrentThreshold"
        Me.MFPeakCurrentThreshold.Size = New System.Drawing.Size(51, 13)
        Me.MFPeakCurrentThreshold.TabIndex = 5
        Me.MFPeakCurrentThreshold.Text = "Label58"
        Me.MFPeakCurrentThreshold.Visible = False
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(296, 90)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(89, 22)
        Me.Label99.TabIndex = 4
        Me.Label99.Text = "Soft Knee (dB)"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFPeakSetNewButton
        '
        Me.MFPeakSetNewButton.Location = New System.Drawing.Point(45, 66)
        Me.MFPeakSetNewButton.Name = "MFPeakSetNewButton"
        Me.MFPeakSetNewButton.Size = New System.Drawing.Size(120, 22)
        Me.MFPeakSetNewButton.TabIndex = 8
        Me.MFPeakSetNewButton.Text = "Set Threshold"
        Me.MFPeakSetNewButton.UseVisualStyleBackColor = True
        Me.MFPeakSetNewButton.Visible = False
        '
        'MFPeakReleaseTime
        '
        Me.MFPeakReleaseTime.DecimalPlaces = 2
        Me.MFPeakReleaseTime.Location = New System.Drawing.Point(391, 64)
        Me.MFPeakReleaseTime.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.MFPeakReleaseTime.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MFPeakReleaseTime.Name = "MFPeakReleaseTime"
        Me.MFPeakReleaseTime.Size = New System.Drawing.Size(70, 20)
        Me.MFPeakReleaseTime.TabIndex = 6
        Me.MFPeakReleaseTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'MFPeakAttackTime
        '
        Me.MFPeakAttackTime.DecimalPlaces = 2
        Me.MFPeakAttackTime.Location = New System.Drawing.Point(391, 39)
        Me.MFPeakAttackTime.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.MFPeakAttackTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MFPeakAttackTime.Name = "MFPeakAttackTime"
        Me.MFPeakAttackTime.Size = New System.Drawing.Size(70, 20)
        Me.MFPeakAttackTime.TabIndex = 5
        Me.MFPeakAttackTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label104
        '
        Me.Label104.Location = New System.Drawing.Point(27, 41)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(111, 23)
        Me.Label104.TabIndex = 6
        Me.Label104.Text = "New Threshold (dB):"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label104.Visible = False
        '
        'MFKv
        '
        Me.MFKv.Location = New System.Drawing.Point(499, 27)
        Me.MFKv.Name = "MFKv"
        Me.MFKv.Size = New System.Drawing.Size(49, 11)
        Me.MFKv.TabIndex = 16
        Me.MFKv.Text = "1.234"
        Me.MFKv.Visible = False
        '
        'MFNominalR
        '
        Me.MFNominalR.Location = New System.Drawing.Point(499, 4)
        Me.MFNominalR.Name = "MFNominalR"
        Me.MFNominalR.Size = New System.Drawing.Size(49, 11)
        Me.MFNominalR.TabIndex = 15
        Me.MFNominalR.Text = "1.234"
        Me.MFNominalR.Visible = False
        '
        'AntiAliasLabel15
        '
        Me.AntiAliasLabel15.Location = New System.Drawing.Point(384, 4)
        Me.AntiAliasLabel15.Name = "AntiAliasLabel15"
        Me.AntiAliasLabel15.Size = New System.Drawing.Size(109, 13)
        Me.AntiAliasLabel15.TabIndex = 13
        Me.AntiAliasLabel15.Text = "Nominal R (Ohms)"
        Me.AntiAliasLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AntiAliasLabel15.Visible = False
        '
        'AntiAliasLabel17
        '
        Me.AntiAliasLabel17.Location = New System.Drawing.Point(384, 27)
        Me.AntiAliasLabel17.Name = "AntiAliasLabel17"
        Me.AntiAliasLabel17.Size = New System.Drawing.Size(109, 13)
        Me.AntiAliasLabel17.TabIndex = 14
        Me.AntiAliasLabel17.Text = "Kv"
        Me.AntiAliasLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AntiAliasLabel17.Visible = False
        '
        'HFLimiterTab
        '
        Me.HFLimiterTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.HFLimiterTab.Controls.Add(Me.HFPeakBox)
        Me.HFLimiterTab.Controls.Add(Me.HFThermalBox)
        Me.HFLimiterTab.Controls.Add(Me.HFExcursionBox)
        Me.HFLimiterTab.Controls.Add(Me.HFKv)
        Me.HFLimiterTab.Controls.Add(Me.HFNominalR)
        Me.HFLimiterTab.Controls.Add(Me.AntiAliasLabel20)
        Me.HFLimiterTab.Controls.Add(Me.AntiAliasLabel21)
        Me.HFLimiterTab.Location = New System.Drawing.Point(4, 19)
        Me.HFLimiterTab.Name = "HFLimiterTab"
        Me.HFLimiterTab.Size = New System.Drawing.Size(553, 421)
        Me.HFLimiterTab.TabIndex = 2
        Me.HFLimiterTab.Text = "HF"
        '
        'HFPeakBox
        '
        Me.HFPeakBox.Controls.Add(Me.HFPeakBypassButton)
        Me.HFPeakBox.Controls.Add(Me.HFPeakIntendedLimitLabel)
        Me.HFPeakBox.Controls.Add(Me.Label132)
        Me.HFPeakBox.Controls.Add(Me.Label127)
        Me.HFPeakBox.Controls.Add(Me.HFPeakCurrentThreshold)
        Me.HFPeakBox.Controls.Add(Me.Label129)
        Me.HFPeakBox.Controls.Add(Me.HFPeakRatio)
        Me.HFPeakBox.Controls.Add(Me.Label126)
        Me.HFPeakBox.Controls.Add(Me.Label125)
        Me.HFPeakBox.Controls.Add(Me.HFPeakNewThreshold)
        Me.HFPeakBox.Controls.Add(Me.HFPeakSoftKnee)
        Me.HFPeakBox.Controls.Add(Me.Label124)
        Me.HFPeakBox.Controls.Add(Me.HFPeakAttackTime)
        Me.HFPeakBox.Controls.Add(Me.HFPeakLimit)
        Me.HFPeakBox.Controls.Add(Me.HFPeakSetNewButton)
        Me.HFPeakBox.Controls.Add(Me.HFPeakReleaseTime)
        Me.HFPeakBox.Location = New System.Drawing.Point(6, 224)
        Me.HFPeakBox.Name = "HFPeakBox"
        Me.HFPeakBox.Size = New System.Drawing.Size(484, 118)
        Me.HFPeakBox.TabIndex = 81
        Me.HFPeakBox.TabStop = False
        Me.HFPeakBox.Text = "Peak Limiter"
        '
        'HFPeakBypassButton
        '
        Me.HFPeakBypassButton.Location = New System.Drawing.Point(210, 90)
        Me.HFPeakBypassButton.Name = "HFPeakBypassButton"
        Me.HFPeakBypassButton.Size = New System.Drawing.Size(51, 22)
        Me.HFPeakBypassButton.TabIndex = 10
        Me.HFPeakBypassButton.Text = "Bypass"
        Me.HFPeakBypassButton.UseVisualStyleBackColor = True
        '
        'HFPeakIntendedLimitLabel
        '
        Me.HFPeakIntendedLimitLabel.Location = New System.Drawing.Point(5, 24)
        Me.HFPeakIntendedLimitLabel.Name = "HFPeakIntendedLimitLabel"
        Me.HFPeakIntendedLimitLabel.Size = New System.Drawing.Size(113, 13)
        Me.HFPeakIntendedLimitLabel.TabIndex = 3
        Me.HFPeakIntendedLimitLabel.Text = "Intended Limit (dB)"
        Me.HFPeakIntendedLimitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label132
        '
        Me.Label132.Location = New System.Drawing.Point(18, 92)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(120, 13)
        Me.Label132.TabIndex = 4
        Me.Label132.Text = "Current Threshold (dB):"
        Me.Label132.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label127
        '
        Me.Label127.Location = New System.Drawing.Point(335, 10)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(50, 23)
        Me.Label127.TabIndex = 1
        Me.Label127.Text = "Ratio"
        Me.Label127.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFPeakCurrentThreshold
        '
        Me.HFPeakCurrentThreshold.Location = New System.Drawing.Point(144, 93)
        Me.HFPeakCurrentThreshold.Name = "HFPeakCurrentThreshold"
        Me.HFPeakCurrentThreshold.Size = New System.Drawing.Size(51, 13)
        Me.HFPeakCurrentThreshold.TabIndex = 5
        Me.HFPeakCurrentThreshold.Text = "Label58"
        '
        'Label129
        '
        Me.Label129.Location = New System.Drawing.Point(27, 41)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(111, 23)
        Me.Label129.TabIndex = 6
        Me.Label129.Text = "New Threshold (dB):"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFPeakRatio
        '
        Me.HFPeakRatio.DecimalPlaces = 1
        Me.HFPeakRatio.Location = New System.Drawing.Point(391, 12)
        Me.HFPeakRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.HFPeakRatio.Name = "HFPeakRatio"
        Me.HFPeakRatio.Size = New System.Drawing.Size(70, 20)
        Me.HFPeakRatio.TabIndex = 8
        Me.HFPeakRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label126
        '
        Me.Label126.Location = New System.Drawing.Point(293, 38)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(92, 23)
        Me.Label126.TabIndex = 2
        Me.Label126.Text = "Attack Time (ms)"
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label125
        '
        Me.Label125.Location = New System.Drawing.Point(285, 67)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(100, 12)
        Me.Label125.TabIndex = 3
        Me.Label125.Text = "Release Time (ms)"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFPeakNewThreshold
        '
        Me.HFPeakNewThreshold.Location = New System.Drawing.Point(144, 47)
        Me.HFPeakNewThreshold.Name = "HFPeakNewThreshold"
        Me.HFPeakNewThreshold.Size = New System.Drawing.Size(51, 13)
        Me.HFPeakNewThreshold.TabIndex = 7
        Me.HFPeakNewThreshold.Text = "Label58"
        '
        'HFPeakSoftKnee
        '
        Me.HFPeakSoftKnee.DecimalPlaces = 1
        Me.HFPeakSoftKnee.Location = New System.Drawing.Point(391, 91)
        Me.HFPeakSoftKnee.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.HFPeakSoftKnee.Name = "HFPeakSoftKnee"
        Me.HFPeakSoftKnee.Size = New System.Drawing.Size(70, 20)
        Me.HFPeakSoftKnee.TabIndex = 7
        '
        'Label124
        '
        Me.Label124.Location = New System.Drawing.Point(296, 90)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(89, 22)
        Me.Label124.TabIndex = 4
        Me.Label124.Text = "Soft Knee (dB)"
        Me.Label124.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFPeakAttackTime
        '
        Me.HFPeakAttackTime.DecimalPlaces = 2
        Me.HFPeakAttackTime.Location = New System.Drawing.Point(391, 39)
        Me.HFPeakAttackTime.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.HFPeakAttackTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.HFPeakAttackTime.Name = "HFPeakAttackTime"
        Me.HFPeakAttackTime.Size = New System.Drawing.Size(70, 20)
        Me.HFPeakAttackTime.TabIndex = 5
        Me.HFPeakAttackTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'HFPeakLimit
        '
        Me.HFPeakLimit.DecimalPlaces = 1
        Me.HFPeakLimit.Location = New System.Drawing.Point(124, 21)
        Me.HFPeakLimit.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.HFPeakLimit.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.HFPeakLimit.Name = "HFPeakLimit"
        Me.HFPeakLimit.Size = New System.Drawing.Size(76, 20)
        Me.HFPeakLimit.TabIndex = 1
        '
        'HFPeakSetNewButton
        '
        Me.HFPeakSetNewButton.Location = New System.Drawing.Point(45, 66)
        Me.HFPeakSetNewButton.Name = "HFPeakSetNewButton"
        Me.HFPeakSetNewButton.Size = New System.Drawing.Size(120, 22)
        Me.HFPeakSetNewButton.TabIndex = 8
        Me.HFPeakSetNewButton.Text = "Set Threshold"
        Me.HFPeakSetNewButton.UseVisualStyleBackColor = True
        Me.HFPeakSetNewButton.Visible = False
        '
        'HFPeakReleaseTime
        '
        Me.HFPeakReleaseTime.DecimalPlaces = 2
        Me.HFPeakReleaseTime.Location = New System.Drawing.Point(391, 64)
        Me.HFPeakReleaseTime.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.HFPeakReleaseTime.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.HFPeakReleaseTime.Name = "HFPeakReleaseTime"
        Me.HFPeakReleaseTime.Size = New System.Drawing.Size(70, 20)
        Me.HFPeakReleaseTime.TabIndex = 6
        Me.HFPeakReleaseTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'HFThermalBox
        '
        Me.HFThermalBox.Controls.Add(Me.HFThermalBypassButton)
        Me.HFThermalBox.Controls.Add(Me.HFThermalIntendedLimitLabel)
        Me.HFThermalBox.Controls.Add(Me.Label137)
        Me.HFThermalBox.Controls.Add(Me.Label136)
        Me.HFThermalBox.Controls.Add(Me.HFThermalCurrentThreshold)
        Me.HFThermalBox.Controls.Add(Me.Label140)
        Me.HFThermalBox.Controls.Add(Me.Label138)
        Me.HFThermalBox.Controls.Add(Me.Label135)
        Me.HFThermalBox.Controls.Add(Me.Label143)
        Me.HFThermalBox.Controls.Add(Me.HFThermalLimit)
        Me.HFThermalBox.Controls.Add(Me.HFThermalAttackTime)
        Me.HFThermalBox.Controls.Add(Me.HFThermalNewThreshold)
        Me.HFThermalBox.Controls.Add(Me.HFThermalReleaseTime)
        Me.HFThermalBox.Controls.Add(Me.HFThermalSoftKnee)
        Me.HFThermalBox.Controls.Add(Me.HFThermalSetNewButton)
        Me.HFThermalBox.Controls.Add(Me.HFThermalRatio)
        Me.HFThermalBox.Location = New System.Drawing.Point(6, 100)
        Me.HFThermalBox.Name = "HFThermalBox"
        Me.HFThermalBox.Size = New System.Drawing.Size(484, 118)
        Me.HFThermalBox.TabIndex = 80
        Me.HFThermalBox.TabStop = False
        Me.HFThermalBox.Text = "Thermal Limiter"
        '
        'HFThermalBypassButton
        '
        Me.HFThermalBypassButton.Location = New System.Drawing.Point(210, 90)
        Me.HFThermalBypassButton.Name = "HFThermalBypassButton"
        Me.HFThermalBypassButton.Size = New System.Drawing.Size(51, 22)
        Me.HFThermalBypassButton.TabIndex = 10
        Me.HFThermalBypassButton.Text = "Bypass"
        Me.HFThermalBypassButton.UseVisualStyleBackColor = True
        '
        'HFThermalIntendedLimitLabel
        '
        Me.HFThermalIntendedLimitLabel.Location = New System.Drawing.Point(20, 24)
        Me.HFThermalIntendedLimitLabel.Name = "HFThermalIntendedLimitLabel"
        Me.HFThermalIntendedLimitLabel.Size = New System.Drawing.Size(98, 13)
        Me.HFThermalIntendedLimitLabel.TabIndex = 3
        Me.HFThermalIntendedLimitLabel.Text = "Intended Limit (dB)"
        Me.HFThermalIntendedLimitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label137
        '
        Me.Label137.Location = New System.Drawing.Point(293, 38)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(92, 23)
        Me.Label137.TabIndex = 2
        Me.Label137.Text = "Attack Time (ms)"
        Me.Label137.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label136
        '
        Me.Label136.Location = New System.Drawing.Point(285, 67)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(100, 12)
        Me.Label136.TabIndex = 3
        Me.Label136.Text = "Release Time (ms)"
        Me.Label136.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFThermalCurrentThreshold
        '
        Me.HFThermalCurrentThreshold.Location = New System.Drawing.Point(144, 93)
        Me.HFThermalCurrentThreshold.Name = "HFThermalCurrentThreshold"
        Me.HFThermalCurrentThreshold.Size = New System.Drawing.Size(51, 13)
        Me.HFThermalCurrentThreshold.TabIndex = 5
        Me.HFThermalCurrentThreshold.Text = "Label58"
        '
        'Label140
        '
        Me.Label140.Location = New System.Drawing.Point(27, 41)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(111, 23)
        Me.Label140.TabIndex = 6
        Me.Label140.Text = "New Threshold (dB):"
        Me.Label140.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label138
        '
        Me.Label138.Location = New System.Drawing.Point(335, 10)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(50, 23)
        Me.Label138.TabIndex = 1
        Me.Label138.Text = "Ratio"
        Me.Label138.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label135
        '
        Me.Label135.Location = New System.Drawing.Point(296, 90)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(89, 22)
        Me.Label135.TabIndex = 4
        Me.Label135.Text = "Soft Knee (dB)"
        Me.Label135.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label143
        '
        Me.Label143.Location = New System.Drawing.Point(18, 92)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(120, 13)
        Me.Label143.TabIndex = 4
        Me.Label143.Text = "Current Threshold (dB):"
        Me.Label143.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFThermalLimit
        '
        Me.HFThermalLimit.DecimalPlaces = 1
        Me.HFThermalLimit.Location = New System.Drawing.Point(124, 21)
        Me.HFThermalLimit.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.HFThermalLimit.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.HFThermalLimit.Name = "HFThermalLimit"
        Me.HFThermalLimit.Size = New System.Drawing.Size(76, 20)
        Me.HFThermalLimit.TabIndex = 1
        '
        'HFThermalAttackTime
        '
        Me.HFThermalAttackTime.DecimalPlaces = 2
        Me.HFThermalAttackTime.Location = New System.Drawing.Point(391, 39)
        Me.HFThermalAttackTime.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.HFThermalAttackTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.HFThermalAttackTime.Name = "HFThermalAttackTime"
        Me.HFThermalAttackTime.Size = New System.Drawing.Size(70, 20)
        Me.HFThermalAttackTime.TabIndex = 5
        Me.HFThermalAttackTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'HFThermalNewThreshold
        '
        Me.HFThermalNewThreshold.Location = New System.Drawing.Point(144, 47)
        Me.HFThermalNewThreshold.Name = "HFThermalNewThreshold"
        Me.HFThermalNewThreshold.Size = New System.Drawing.Size(51, 13)
        Me.HFThermalNewThreshold.TabIndex = 7
        Me.HFThermalNewThreshold.Text = "Label58"
        '
        'HFThermalReleaseTime
        '
        Me.HFThermalReleaseTime.DecimalPlaces = 2
        Me.HFThermalReleaseTime.Location = New System.Drawing.Point(391, 64)
        Me.HFThermalReleaseTime.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.HFThermalReleaseTime.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.HFThermalReleaseTime.Name = "HFThermalReleaseTime"
        Me.HFThermalReleaseTime.Size = New System.Drawing.Size(70, 20)
        Me.HFThermalReleaseTime.TabIndex = 6
        Me.HFThermalReleaseTime.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'HFThermalSoftKnee
        '
        Me.HFThermalSoftKnee.DecimalPlaces = 1
        Me.HFThermalSoftKnee.Location = New System.Drawing.Point(391, 91)
        Me.HFThermalSoftKnee.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.HFThermalSoftKnee.Name = "HFThermalSoftKnee"
        Me.HFThermalSoftKnee.Size = New System.Drawing.Size(70, 20)
        Me.HFThermalSoftKnee.TabIndex = 7
        '
        'HFThermalSetNewButton
        '
        Me.HFThermalSetNewButton.Location = New System.Drawing.Point(45, 66)
        Me.HFThermalSetNewButton.Name = "HFThermalSetNewButton"
        Me.HFThermalSetNewButton.Size = New System.Drawing.Size(120, 22)
        Me.HFThermalSetNewButton.TabIndex = 8
        Me.HFThermalSetNewButton.Text = "Set Threshold"
        Me.HFThermalSetNewButton.UseVisualStyleBackColor = True
        Me.HFThermalSetNewButton.Visible = False
        '
        'HFThermalRatio
        '
        Me.HFThermalRatio.DecimalPlaces = 1
        Me.HFThermalRatio.Location = New System.Drawing.Point(391, 12)
        Me.HFThermalRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.HFThermalRatio.Name = "HFThermalRatio"
        Me.HFThermalRatio.Size = New System.Drawing.Size(70, 20)
        Me.HFThermalRatio.TabIndex = 8
        Me.HFThermalRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'HFExcursionBox
        '
        Me.HFExcursionBox.Controls.Add(Me.Label148)
        Me.HFExcursionBox.Controls.Add(Me.Label147)
        Me.HFExcursionBox.Controls.Add(Me.HFExcursionGain)
        Me.HFExcursionBox.Controls.Add(Me.Label146)
        Me.HFExcursionBox.Controls.Add(Me.HFExcursionBandwidth)
        Me.HFExcursionBox.Controls.Add(Me.HFExcursionFrequency)
        Me.HFExcursionBox.Location = New System.Drawing.Point(6, 6)
        Me.HFExcursionBox.Name = "HFExcursionBox"
        Me.HFExcursionBox.Size = New System.Drawing.Size(200, 88)
        Me.HFExcursionBox.TabIndex = 79
        Me.HFExcursionBox.TabStop = False
        Me.HFExcursionBox.Text = "Excursion Filter"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(31, 21)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(57, 13)
        Me.Label148.TabIndex = 10
        Me.Label148.Text = "Bandwidth"
        Me.Label148.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(37, 66)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(51, 13)
        Me.Label147.TabIndex = 11
        Me.Label147.Text = "Gain (dB)"
        Me.Label147.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFExcursionGain
        '
        Me.HFExcursionGain.DecimalPlaces = 1
        Me.HFExcursionGain.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.HFExcursionGain.Location = New System.Drawing.Point(101, 62)
        Me.HFExcursionGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.HFExcursionGain.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.HFExcursionGain.Name = "HFExcursionGain"
        Me.HFExcursionGain.Size = New System.Drawing.Size(66, 20)
        Me.HFExcursionGain.TabIndex = 15
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(9, 43)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(79, 13)
        Me.Label146.TabIndex = 12
        Me.Label146.Text = "Frequency (Hz)"
        Me.Label146.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFExcursionBandwidth
        '
        Me.HFExcursionBandwidth.DecimalPlaces = 1
        Me.HFExcursionBandwidth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFExcursionBandwidth.Location = New System.Drawing.Point(101, 16)
        Me.HFExcursionBandwidth.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.HFExcursionBandwidth.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFExcursionBandwidth.Name = "HFExcursionBandwidth"
        Me.HFExcursionBandwidth.Size = New System.Drawing.Size(66, 20)
        Me.HFExcursionBandwidth.TabIndex = 13
        Me.HFExcursionBandwidth.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'HFExcursionFrequency
        '
        Me.HFExcursionFrequency.Location = New System.Drawing.Point(101, 39)
        Me.HFExcursionFrequency.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HFExcursionFrequency.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HFExcursionFrequency.Name = "HFExcursionFrequency"
        Me.HFExcursionFrequency.Size = New System.Drawing.Size(66, 20)
        Me.HFExcursionFrequency.TabIndex = 14
        Me.HFExcursionFrequency.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'HFKv
        '
        Me.HFKv.Location = New System.Drawing.Point(499, 27)
        Me.HFKv.Name = "HFKv"
        Me.HFKv.Size = New System.Drawing.Size(49, 11)
        Me.HFKv.TabIndex = 16
        Me.HFKv.Text = "1.234"
        '
        'HFNominalR
        '
        Me.HFNominalR.Location = New System.Drawing.Point(499, 4)
        Me.HFNominalR.Name = "HFNominalR"
        Me.HFNominalR.Size = New System.Drawing.Size(49, 11)
        Me.HFNominalR.TabIndex = 15
        Me.HFNominalR.Text = "1.234"
        '
        'AntiAliasLabel20
        '
        Me.AntiAliasLabel20.Location = New System.Drawing.Point(384, 4)
        Me.AntiAliasLabel20.Name = "AntiAliasLabel20"
        Me.AntiAliasLabel20.Size = New System.Drawing.Size(109, 13)
        Me.AntiAliasLabel20.TabIndex = 13
        Me.AntiAliasLabel20.Text = "Nominal R (Ohms)"
        Me.AntiAliasLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel21
        '
        Me.AntiAliasLabel21.Location = New System.Drawing.Point(384, 27)
        Me.AntiAliasLabel21.Name = "AntiAliasLabel21"
        Me.AntiAliasLabel21.Size = New System.Drawing.Size(109, 13)
        Me.AntiAliasLabel21.TabIndex = 14
        Me.AntiAliasLabel21.Text = "Kv"
        Me.AntiAliasLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FeedbackTab
        '
        Me.FeedbackTab.BackColor = System.Drawing.Color.Gray
        Me.FeedbackTab.Location = New System.Drawing.Point(4, 29)
        Me.FeedbackTab.Name = "FeedbackTab"
        Me.FeedbackTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FeedbackTab.Size = New System.Drawing.Size(567, 450)
        Me.FeedbackTab.TabIndex = 1
        Me.FeedbackTab.Text = "Feedback"
        Me.FeedbackTab.UseVisualStyleBackColor = True
        '
        'PullBinTab
        '
        Me.PullBinTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.PullBinTab.Controls.Add(Me.SaveStatusLabel)
        Me.PullBinTab.Controls.Add(Me.PullBinButton)
        Me.PullBinTab.Location = New System.Drawing.Point(4, 29)
        Me.PullBinTab.Name = "PullBinTab"
        Me.PullBinTab.Size = New System.Drawing.Size(567, 450)
        Me.PullBinTab.TabIndex = 2
        Me.PullBinTab.Text = "Pull .bin File"
        '
        'SaveStatusLabel
        '
        Me.SaveStatusLabel.Location = New System.Drawing.Point(189, 192)
        Me.SaveStatusLabel.Name = "SaveStatusLabel"
        Me.SaveStatusLabel.Size = New System.Drawing.Size(212, 46)
        Me.SaveStatusLabel.TabIndex = 1
        Me.SaveStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PullBinButton
        '
        Me.PullBinButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PullBinButton.Location = New System.Drawing.Point(192, 129)
        Me.PullBinButton.Name = "PullBinButton"
        Me.PullBinButton.Size = New System.Drawing.Size(209, 38)
        Me.PullBinButton.TabIndex = 0
        Me.PullBinButton.Text = "Save DSP to .bin File"
        Me.PullBinButton.UseVisualStyleBackColor = False
        '
        'EngineeringPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Controls.Add(Me.EngineeringTabs)
        Me.Name = "EngineeringPanel"
        Me.Size = New System.Drawing.Size(575, 483)
        Me.EngineeringTabs.ResumeLayout(False)
        Me.LimitersTab.ResumeLayout(False)
        Me.LimiterTabs.ResumeLayout(False)
        Me.LFLimiterTab.ResumeLayout(False)
        Me.LFLowPassBox.ResumeLayout(False)
        Me.LFLowPassBox.PerformLayout()
        CType(Me.LFLowPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LFPeakBox.ResumeLayout(False)
        CType(Me.LFPeakLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFPeakRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFPeakSoftKnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFPeakReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFPeakAttackTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LFThermalBox.ResumeLayout(False)
        CType(Me.LFThermalLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFThermalRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFThermalSoftKnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFThermalAttackTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFThermalReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LFExcursionBox.ResumeLayout(False)
        Me.LFExcursionBox.PerformLayout()
        CType(Me.LFExcursionBandwidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFExcursionGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFExcursionFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MFLimiterTab.ResumeLayout(False)
        Me.MFHighPassBox.ResumeLayout(False)
        Me.MFHighPassBox.PerformLayout()
        CType(Me.MFHighPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MFThermalBox.ResumeLayout(False)
        CType(Me.MFThermalLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFThermalRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFThermalAttackTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFThermalReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFThermalSoftKnee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MFExcursionBox.ResumeLayout(False)
        Me.MFExcursionBox.PerformLayout()
        CType(Me.MFExcursionBandwidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFExcursionGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFExcursionFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MFPeakBox.ResumeLayout(False)
        CType(Me.MFPeakRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFPeakSoftKnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFPeakLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFPeakReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFPeakAttackTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HFLimiterTab.ResumeLayout(False)
        Me.HFPeakBox.ResumeLayout(False)
        CType(Me.HFPeakRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFPeakSoftKnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFPeakAttackTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFPeakLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFPeakReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HFThermalBox.ResumeLayout(False)
        CType(Me.HFThermalLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFThermalAttackTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFThermalReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFThermalSoftKnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFThermalRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HFExcursionBox.ResumeLayout(False)
        Me.HFExcursionBox.PerformLayout()
        CType(Me.HFExcursionGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFExcursionBandwidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFExcursionFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PullBinTab.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
