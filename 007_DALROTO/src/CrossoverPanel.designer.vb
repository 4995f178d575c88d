Partial Class CrossoverPanel
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TabControlCrossover = New DALROTO.CustomTabControl
        Me.TabAllPass = New System.Windows.Forms.TabPage
        Me.APBox5 = New System.Windows.Forms.GroupBox
        Me.AllPassQ5 = New System.Windows.Forms.NumericUpDown
        Me.AllPassQ5lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassF5lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassFreq5 = New System.Windows.Forms.NumericUpDown
        Me.APBox4 = New System.Windows.Forms.GroupBox
        Me.AllPassQ4 = New System.Windows.Forms.NumericUpDown
        Me.AllPassQ4lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassF4lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassFreq4 = New System.Windows.Forms.NumericUpDown
        Me.APBox3 = New System.Windows.Forms.GroupBox
        Me.AllPassQ3 = New System.Windows.Forms.NumericUpDown
        Me.AllPassQ3lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassF3lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassFreq3 = New System.Windows.Forms.NumericUpDown
        Me.APBox2 = New System.Windows.Forms.GroupBox
        Me.AllPassQ2 = New System.Windows.Forms.NumericUpDown
        Me.AllPassQ2lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassF2lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassFreq2 = New System.Windows.Forms.NumericUpDown
        Me.APBox1 = New System.Windows.Forms.GroupBox
        Me.AllPassQ1 = New System.Windows.Forms.NumericUpDown
        Me.AllPassQ1lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassF1lbl = New DALROTO.AntiAliasLabel(Me.components)
        Me.AllPassFreq1 = New System.Windows.Forms.NumericUpDown
        Me.TotalAPFiltersBox = New System.Windows.Forms.GroupBox
        Me.APNum1 = New System.Windows.Forms.RadioButton
        Me.APNum5 = New System.Windows.Forms.RadioButton
        Me.APNum0 = New System.Windows.Forms.RadioButton
        Me.APNum2 = New System.Windows.Forms.RadioButton
        Me.APNum4 = New System.Windows.Forms.RadioButton
        Me.APNum3 = New System.Windows.Forms.RadioButton
        Me.AllPassOutLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.APArrow2 = New System.Windows.Forms.PictureBox
        Me.APArrow3 = New System.Windows.Forms.PictureBox
        Me.APArrow5 = New System.Windows.Forms.PictureBox
        Me.APArrow4 = New System.Windows.Forms.PictureBox
        Me.APArrow1 = New System.Windows.Forms.PictureBox
        Me.TabChannels = New System.Windows.Forms.TabPage
        Me.TabControlChannels = New DALROTO.CustomTabControl
        Me.TabLF = New System.Windows.Forms.TabPage
        Me.LFLowPassBox = New System.Windows.Forms.GroupBox
        Me.LFLowPassBypass = New System.Windows.Forms.Button
        Me.LFLowPassFreq = New System.Windows.Forms.NumericUpDown
        Me.LFLowPassType = New System.Windows.Forms.DomainUpDown
        Me.LFLowPassSlope = New System.Windows.Forms.DomainUpDown
        Me.Label16 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label15 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label17 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFHighPassBox = New System.Windows.Forms.GroupBox
        Me.LFHighPassBypass = New System.Windows.Forms.Button
        Me.LFHighPassFreq = New System.Windows.Forms.NumericUpDown
        Me.LFHighPassType = New System.Windows.Forms.DomainUpDown
        Me.LFHighPassSlope = New System.Windows.Forms.DomainUpDown
        Me.Label13 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label14 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label12 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFEQBox = New System.Windows.Forms.GroupBox
        Me.Label18 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label19 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label20 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFEQGain4 = New System.Windows.Forms.NumericUpDown
        Me.Label21 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFEQBandwidth1 = New System.Windows.Forms.NumericUpDown
        Me.LFEQFrequency4 = New System.Windows.Forms.NumericUpDown
        Me.LFEQFrequency1 = New System.Windows.Forms.NumericUpDown
        Me.LFEQGain1 = New System.Windows.Forms.NumericUpDown
        Me.LFEQBandwidth4 = New System.Windows.Forms.NumericUpDown
        Me.Label22 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFEQBandwidth2 = New System.Windows.Forms.NumericUpDown
        Me.Label24 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFEQFrequency2 = New System.Windows.Forms.NumericUpDown
        Me.LFEQGain2 = New System.Windows.Forms.NumericUpDown
        Me.LFEQGain3 = New System.Windows.Forms.NumericUpDown
        Me.Label23 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFEQBandwidth3 = New System.Windows.Forms.NumericUpDown
        Me.LFEQFrequency3 = New System.Windows.Forms.NumericUpDown
        Me.LFGainBox = New System.Windows.Forms.GroupBox
        Me.LFGainInvertButton = New System.Windows.Forms.Button
        Me.LFGain = New System.Windows.Forms.NumericUpDown
        Me.Label26 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFDelayBox = New System.Windows.Forms.GroupBox
        Me.LFDelay = New System.Windows.Forms.NumericUpDown
        Me.Label25 = New DALROTO.AntiAliasLabel(Me.components)
        Me.TabMF = New System.Windows.Forms.TabPage
        Me.MFLowPassBox = New System.Windows.Forms.GroupBox
        Me.Label29 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFLowPassFreq = New System.Windows.Forms.NumericUpDown
        Me.MFLowPassType = New System.Windows.Forms.DomainUpDown
        Me.MFLowPassSlope = New System.Windows.Forms.DomainUpDown
        Me.Label27 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFLowPassBypass = New System.Windows.Forms.Button
        Me.Label28 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFEQBox = New System.Windows.Forms.GroupBox
        Me.Label39 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label38 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label37 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label36 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFEQBandwidth1 = New System.Windows.Forms.NumericUpDown
        Me.MFEQGain4 = New System.Windows.Forms.NumericUpDown
        Me.MFEQFrequency1 = New System.Windows.Forms.NumericUpDown
        Me.MFEQGain1 = New System.Windows.Forms.NumericUpDown
        Me.MFEQFrequency4 = New System.Windows.Forms.NumericUpDown
        Me.Label34 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFEQBandwidth2 = New System.Windows.Forms.NumericUpDown
        Me.MFEQBandwidth4 = New System.Windows.Forms.NumericUpDown
        Me.MFEQFrequency2 = New System.Windows.Forms.NumericUpDown
        Me.MFEQGain2 = New System.Windows.Forms.NumericUpDown
        Me.Label32 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label33 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFEQGain3 = New System.Windows.Forms.NumericUpDown
        Me.MFEQBandwidth3 = New System.Windows.Forms.NumericUpDown
        Me.MFEQFrequency3 = New System.Windows.Forms.NumericUpDown
        Me.MFDelayBox = New System.Windows.Forms.GroupBox
        Me.MFDelay = New System.Windows.Forms.NumericUpDown
        Me.Label31 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFGainBox = New System.Windows.Forms.GroupBox
        Me.MFGainInvertButton = New System.Windows.Forms.Button
        Me.MFGain = New System.Windows.Forms.NumericUpDown
        Me.Label30 = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFHighPassBox = New System.Windows.Forms.GroupBox
        Me.MFHighPassFreq = New System.Windows.Forms.NumericUpDown
        Me.MFHighPassType = New System.Windows.Forms.DomainUpDown
        Me.MFHighPassSlope = New System.Windows.Forms.DomainUpDown
        Me.MFHighPassBypass = New System.Windows.Forms.Button
        Me.Label40 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label41 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label42 = New DALROTO.AntiAliasLabel(Me.components)
        Me.TabHF = New System.Windows.Forms.TabPage
        Me.HFEQBox = New System.Windows.Forms.GroupBox
        Me.Label54 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label51 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFEQBandwidth1 = New System.Windows.Forms.NumericUpDown
        Me.HFEQGain4 = New System.Windows.Forms.NumericUpDown
        Me.Label52 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFEQFrequency1 = New System.Windows.Forms.NumericUpDown
        Me.HFEQFrequency4 = New System.Windows.Forms.NumericUpDown
        Me.Label53 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFEQBandwidth4 = New System.Windows.Forms.NumericUpDown
        Me.HFEQGain1 = New System.Windows.Forms.NumericUpDown
        Me.Label50 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label48 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFEQBandwidth2 = New System.Windows.Forms.NumericUpDown
        Me.HFEQGain3 = New System.Windows.Forms.NumericUpDown
        Me.HFEQFrequency2 = New System.Windows.Forms.NumericUpDown
        Me.HFEQGain2 = New System.Windows.Forms.NumericUpDown
        Me.HFEQFrequency3 = New System.Windows.Forms.NumericUpDown
        Me.Label49 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFEQBandwidth3 = New System.Windows.Forms.NumericUpDown
        Me.HFDelayBox = New System.Windows.Forms.GroupBox
        Me.HFDelay = New System.Windows.Forms.NumericUpDown
        Me.Label47 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFGainBox = New System.Windows.Forms.GroupBox
        Me.HFGain = New System.Windows.Forms.NumericUpDown
        Me.Label46 = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFGainInvertButton = New System.Windows.Forms.Button
        Me.HFHighPassBox = New System.Windows.Forms.GroupBox
        Me.HFHighPassBypass = New System.Windows.Forms.Button
        Me.HFHighPassType = New System.Windows.Forms.DomainUpDown
        Me.HFHighPassFreq = New System.Windows.Forms.NumericUpDown
        Me.HFHighPassSlope = New System.Windows.Forms.DomainUpDown
        Me.Label55 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label56 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Label57 = New DALROTO.AntiAliasLabel(Me.components)
        Me.TabGlobalIO = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown7 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.NumericUpDown9 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown10 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown11 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown12 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown13 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown14 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown15 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown16 = New System.Windows.Forms.NumericUpDown
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.NumericUpDown17 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown18 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown19 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown20 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown21 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown22 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown23 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown24 = New System.Windows.Forms.NumericUpDown
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.NumericUpDown25 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown26 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown27 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown28 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown29 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown30 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown31 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown32 = New System.Windows.Forms.NumericUpDown
        Me.TabControlCrossover.SuspendLayout()
        Me.TabAllPass.SuspendLayout()
        Me.APBox5.SuspendLayout()
        CType(Me.AllPassQ5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllPassFreq5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.APBox4.SuspendLayout()
        CType(Me.AllPassQ4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllPassFreq4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.APBox3.SuspendLayout()
        CType(Me.AllPassQ3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllPassFreq3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.APBox2.SuspendLayout()
        CType(Me.AllPassQ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllPassFreq2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.APBox1.SuspendLayout()
        CType(Me.AllPassQ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllPassFreq1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TotalAPFiltersBox.SuspendLayout()
        CType(Me.APArrow2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APArrow3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APArrow5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APArrow4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APArrow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabChannels.SuspendLayout()
        Me.TabControlChannels.SuspendLayout()
        Me.TabLF.SuspendLayout()
        Me.LFLowPassBox.SuspendLayout()
        CType(Me.LFLowPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LFHighPassBox.SuspendLayout()
        CType(Me.LFHighPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LFEQBox.SuspendLayout()
        CType(Me.LFEQGain4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQBandwidth1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQFrequency4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQFrequency1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQGain1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQBandwidth4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQBandwidth2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQFrequency2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQGain2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQGain3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQBandwidth3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFEQFrequency3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LFGainBox.SuspendLayout()
        CType(Me.LFGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LFDelayBox.SuspendLayout()
        CType(Me.LFDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMF.SuspendLayout()
        Me.MFLowPassBox.SuspendLayout()
        CType(Me.MFLowPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MFEQBox.SuspendLayout()
        CType(Me.MFEQBandwidth1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQGain4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQFrequency1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQGain1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQFrequency4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQBandwidth2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQBandwidth4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQFrequency2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQGain2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQGain3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQBandwidth3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MFEQFrequency3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MFDelayBox.SuspendLayout()
        CType(Me.MFDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MFGainBox.SuspendLayout()
        CType(Me.MFGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MFHighPassBox.SuspendLayout()
        CType(Me.MFHighPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabHF.SuspendLayout()
        Me.HFEQBox.SuspendLayout()
        CType(Me.HFEQBandwidth1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQGain4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQFrequency1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQFrequency4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQBandwidth4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQGain1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQBandwidth2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQGain3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQFrequency2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQGain2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQFrequency3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HFEQBandwidth3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HFDelayBox.SuspendLayout()
        CType(Me.HFDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HFGainBox.SuspendLayout()
        CType(Me.HFGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HFHighPassBox.SuspendLayout()
        CType(Me.HFHighPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGlobalIO.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumericUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumericUpDown17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown24, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumericUpDown25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown32, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlCrossover
        '
        Me.TabControlCrossover.Controls.Add(Me.TabAllPass)
        Me.TabControlCrossover.Controls.Add(Me.TabChannels)
        Me.TabControlCrossover.Controls.Add(Me.TabGlobalIO)
        Me.TabControlCrossover.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlCrossover.DrawTabBorder = True
        Me.TabControlCrossover.ItemSize = New System.Drawing.Size(150, 25)
        Me.TabControlCrossover.Location = New System.Drawing.Point(0, 0)
        Me.TabControlCrossover.Name = "TabControlCrossover"
        Me.TabControlCrossover.Padding = New System.Drawing.Point(9, 0)
        Me.TabControlCrossover.SelectedIndex = 0
        Me.TabControlCrossover.Size = New System.Drawing.Size(575, 483)
        Me.TabControlCrossover.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControlCrossover.TabBackImage = Nothing
        Me.TabControlCrossover.TabIndex = 1
        '
        'TabAllPass
        '
        Me.TabAllPass.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabAllPass.Controls.Add(Me.APBox5)
        Me.TabAllPass.Controls.Add(Me.APBox4)
        Me.TabAllPass.Controls.Add(Me.APBox3)
        Me.TabAllPass.Controls.Add(Me.APBox2)
        Me.TabAllPass.Controls.Add(Me.APBox1)
        Me.TabAllPass.Controls.Add(Me.TotalAPFiltersBox)
        Me.TabAllPass.Controls.Add(Me.AllPassOutLabel)
        Me.TabAllPass.Controls.Add(Me.APArrow2)
        Me.TabAllPass.Controls.Add(Me.APArrow3)
        Me.TabAllPass.Controls.Add(Me.APArrow5)
        Me.TabAllPass.Controls.Add(Me.APArrow4)
        Me.TabAllPass.Controls.Add(Me.APArrow1)
        Me.TabAllPass.Location = New System.Drawing.Point(4, 29)
        Me.TabAllPass.Name = "TabAllPass"
        Me.TabAllPass.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAllPass.Size = New System.Drawing.Size(567, 450)
        Me.TabAllPass.TabIndex = 0
        Me.TabAllPass.Text = "All-Pass Filtering"
        Me.TabAllPass.UseVisualStyleBackColor = True
        '
        'APBox5
        '
        Me.APBox5.Controls.Add(Me.AllPassQ5)
        Me.APBox5.Controls.Add(Me.AllPassQ5lbl)
        Me.APBox5.Controls.Add(Me.AllPassF5lbl)
        Me.APBox5.Controls.Add(Me.AllPassFreq5)
        Me.APBox5.Location = New System.Drawing.Point(241, 140)
        Me.APBox5.Name = "APBox5"
        Me.APBox5.Size = New System.Drawing.Size(145, 73)
        Me.APBox5.TabIndex = 16
        Me.APBox5.TabStop = False
        Me.APBox5.Text = "All-Pass 5"
        '
        'AllPassQ5
        '
        Me.AllPassQ5.DecimalPlaces = 1
        Me.AllPassQ5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ5.Location = New System.Drawing.Point(75, 19)
        Me.AllPassQ5.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.AllPassQ5.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ5.Name = "AllPassQ5"
        Me.AllPassQ5.Size = New System.Drawing.Size(64, 20)
        Me.AllPassQ5.TabIndex = 2
        Me.AllPassQ5.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'AllPassQ5lbl
        '
        Me.AllPassQ5lbl.Location = New System.Drawing.Point(36, 16)
        Me.AllPassQ5lbl.Name = "AllPassQ5lbl"
        Me.AllPassQ5lbl.Size = New System.Drawing.Size(33, 23)
        Me.AllPassQ5lbl.TabIndex = 0
        Me.AllPassQ5lbl.Text = "Q"
        Me.AllPassQ5lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassF5lbl
        '
        Me.AllPassF5lbl.Location = New System.Drawing.Point(2, 39)
        Me.AllPassF5lbl.Name = "AllPassF5lbl"
        Me.AllPassF5lbl.Size = New System.Drawing.Size(67, 23)
        Me.AllPassF5lbl.TabIndex = 1
        Me.AllPassF5lbl.Text = "Frequency"
        Me.AllPassF5lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassFreq5
        '
        Me.AllPassFreq5.Location = New System.Drawing.Point(75, 42)
        Me.AllPassFreq5.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.AllPassFreq5.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.AllPassFreq5.Name = "AllPassFreq5"
        Me.AllPassFreq5.Size = New System.Drawing.Size(64, 20)
        Me.AllPassFreq5.TabIndex = 3
        Me.AllPassFreq5.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'APBox4
        '
        Me.APBox4.Controls.Add(Me.AllPassQ4)
        Me.APBox4.Controls.Add(Me.AllPassQ4lbl)
        Me.APBox4.Controls.Add(Me.AllPassF4lbl)
        Me.APBox4.Controls.Add(Me.AllPassFreq4)
        Me.APBox4.Location = New System.Drawing.Point(46, 140)
        Me.APBox4.Name = "APBox4"
        Me.APBox4.Size = New System.Drawing.Size(145, 73)
        Me.APBox4.TabIndex = 15
        Me.APBox4.TabStop = False
        Me.APBox4.Text = "All-Pass 4"
        '
        'AllPassQ4
        '
        Me.AllPassQ4.DecimalPlaces = 1
        Me.AllPassQ4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ4.Location = New System.Drawing.Point(75, 19)
        Me.AllPassQ4.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.AllPassQ4.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ4.Name = "AllPassQ4"
        Me.AllPassQ4.Size = New System.Drawing.Size(64, 20)
        Me.AllPassQ4.TabIndex = 2
        Me.AllPassQ4.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'AllPassQ4lbl
        '
        Me.AllPassQ4lbl.Location = New System.Drawing.Point(36, 16)
        Me.AllPassQ4lbl.Name = "AllPassQ4lbl"
        Me.AllPassQ4lbl.Size = New System.Drawing.Size(33, 23)
        Me.AllPassQ4lbl.TabIndex = 0
        Me.AllPassQ4lbl.Text = "Q"
        Me.AllPassQ4lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassF4lbl
        '
        Me.AllPassF4lbl.Location = New System.Drawing.Point(2, 39)
        Me.AllPassF4lbl.Name = "AllPassF4lbl"
        Me.AllPassF4lbl.Size = New System.Drawing.Size(67, 23)
        Me.AllPassF4lbl.TabIndex = 1
        Me.AllPassF4lbl.Text = "Frequency"
        Me.AllPassF4lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassFreq4
        '
        Me.AllPassFreq4.Location = New System.Drawing.Point(75, 42)
        Me.AllPassFreq4.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.AllPassFreq4.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.AllPassFreq4.Name = "AllPassFreq4"
        Me.AllPassFreq4.Size = New System.Drawing.Size(64, 20)
        Me.AllPassFreq4.TabIndex = 3
        Me.AllPassFreq4.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'APBox3
        '
        Me.APBox3.Controls.Add(Me.AllPassQ3)
        Me.APBox3.Controls.Add(Me.AllPassQ3lbl)
        Me.APBox3.Controls.Add(Me.AllPassF3lbl)
        Me.APBox3.Controls.Add(Me.AllPassFreq3)
        Me.APBox3.Location = New System.Drawing.Point(385, 61)
        Me.APBox3.Name = "APBox3"
        Me.APBox3.Size = New System.Drawing.Size(145, 73)
        Me.APBox3.TabIndex = 14
        Me.APBox3.TabStop = False
        Me.APBox3.Text = "All-Pass 3"
        '
        'AllPassQ3
        '
        Me.AllPassQ3.DecimalPlaces = 1
        Me.AllPassQ3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ3.Location = New System.Drawing.Point(75, 19)
        Me.AllPassQ3.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.AllPassQ3.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ3.Name = "AllPassQ3"
        Me.AllPassQ3.Size = New System.Drawing.Size(64, 20)
        Me.AllPassQ3.TabIndex = 2
        Me.AllPassQ3.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'AllPassQ3lbl
        '
        Me.AllPassQ3lbl.Location = New System.Drawing.Point(36, 16)
        Me.AllPassQ3lbl.Name = "AllPassQ3lbl"
        Me.AllPassQ3lbl.Size = New System.Drawing.Size(33, 23)
        Me.AllPassQ3lbl.TabIndex = 0
        Me.AllPassQ3lbl.Text = "Q"
        Me.AllPassQ3lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassF3lbl
        '
        Me.AllPassF3lbl.Location = New System.Drawing.Point(2, 39)
        Me.AllPassF3lbl.Name = "AllPassF3lbl"
        Me.AllPassF3lbl.Size = New System.Drawing.Size(67, 23)
        Me.AllPassF3lbl.TabIndex = 1
        Me.AllPassF3lbl.Text = "Frequency"
        Me.AllPassF3lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassFreq3
        '
        Me.AllPassFreq3.Location = New System.Drawing.Point(75, 42)
        Me.AllPassFreq3.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.AllPassFreq3.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.AllPassFreq3.Name = "AllPassFreq3"
        Me.AllPassFreq3.Size = New System.Drawing.Size(64, 20)
        Me.AllPassFreq3.TabIndex = 3
        Me.AllPassFreq3.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'APBox2
        '
        Me.APBox2.Controls.Add(Me.AllPassQ2)
        Me.APBox2.Controls.Add(Me.AllPassQ2lbl)
        Me.APBox2.Controls.Add(Me.AllPassF2lbl)
        Me.APBox2.Controls.Add(Me.AllPassFreq2)
        Me.APBox2.Location = New System.Drawing.Point(194, 61)
        Me.APBox2.Name = "APBox2"
        Me.APBox2.Size = New System.Drawing.Size(145, 73)
        Me.APBox2.TabIndex = 13
        Me.APBox2.TabStop = False
        Me.APBox2.Text = "All-Pass 2"
        '
        'AllPassQ2
        '
        Me.AllPassQ2.DecimalPlaces = 1
        Me.AllPassQ2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ2.Location = New System.Drawing.Point(75, 19)
        Me.AllPassQ2.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.AllPassQ2.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ2.Name = "AllPassQ2"
        Me.AllPassQ2.Size = New System.Drawing.Size(64, 20)
        Me.AllPassQ2.TabIndex = 2
        Me.AllPassQ2.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'AllPassQ2lbl
        '
        Me.AllPassQ2lbl.Location = New System.Drawing.Point(36, 16)
        Me.AllPassQ2lbl.Name = "AllPassQ2lbl"
        Me.AllPassQ2lbl.Size = New System.Drawing.Size(33, 23)
        Me.AllPassQ2lbl.TabIndex = 0
        Me.AllPassQ2lbl.Text = "Q"
        Me.AllPassQ2lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassF2lbl
        '
        Me.AllPassF2lbl.Location = New System.Drawing.Point(2, 39)
        Me.AllPassF2lbl.Name = "AllPassF2lbl"
        Me.AllPassF2lbl.Size = New System.Drawing.Size(67, 23)
        Me.AllPassF2lbl.TabIndex = 1
        Me.AllPassF2lbl.Text = "Frequency"
        Me.AllPassF2lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassFreq2
        '
        Me.AllPassFreq2.Location = New System.Drawing.Point(75, 42)
        Me.AllPassFreq2.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.AllPassFreq2.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.AllPassFreq2.Name = "AllPassFreq2"
        Me.AllPassFreq2.Size = New System.Drawing.Size(64, 20)
        Me.AllPassFreq2.TabIndex = 3
        Me.AllPassFreq2.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'APBox1
        '
        Me.APBox1.Controls.Add(Me.AllPassQ1)
        Me.APBox1.Controls.Add(Me.AllPassQ1lbl)
        Me.APBox1.Controls.Add(Me.AllPassF1lbl)
        Me.APBox1.Controls.Add(Me.AllPassFreq1)
        Me.APBox1.Location = New System.Drawing.Point(10, 61)
        Me.APBox1.Name = "APBox1"
        Me.APBox1.Size = New System.Drawing.Size(145, 73)
        Me.APBox1.TabIndex = 12
        Me.APBox1.TabStop = False
        Me.APBox1.Text = "All-Pass 1"
        '
        'AllPassQ1
        '
        Me.AllPassQ1.DecimalPlaces = 1
        Me.AllPassQ1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ1.Location = New System.Drawing.Point(76, 19)
        Me.AllPassQ1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.AllPassQ1.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AllPassQ1.Name = "AllPassQ1"
        Me.AllPassQ1.Size = New System.Drawing.Size(64, 20)
        Me.AllPassQ1.TabIndex = 2
        Me.AllPassQ1.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'AllPassQ1lbl
        '
        Me.AllPassQ1lbl.Location = New System.Drawing.Point(37, 19)
        Me.AllPassQ1lbl.Name = "AllPassQ1lbl"
        Me.AllPassQ1lbl.Size = New System.Drawing.Size(33, 20)
        Me.AllPassQ1lbl.TabIndex = 0
        Me.AllPassQ1lbl.Text = "Q"
        Me.AllPassQ1lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassF1lbl
        '
        Me.AllPassF1lbl.Location = New System.Drawing.Point(3, 39)
        Me.AllPassF1lbl.Name = "AllPassF1lbl"
        Me.AllPassF1lbl.Size = New System.Drawing.Size(67, 23)
        Me.AllPassF1lbl.TabIndex = 1
        Me.AllPassF1lbl.Text = "Frequency"
        Me.AllPassF1lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AllPassFreq1
        '
        Me.AllPassFreq1.Location = New System.Drawing.Point(76, 42)
        Me.AllPassFreq1.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.AllPassFreq1.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.AllPassFreq1.Name = "AllPassFreq1"
        Me.AllPassFreq1.Size = New System.Drawing.Size(64, 20)
        Me.AllPassFreq1.TabIndex = 3
        Me.AllPassFreq1.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'TotalAPFiltersBox
        '
        Me.TotalAPFiltersBox.Controls.Add(Me.APNum1)
        Me.TotalAPFiltersBox.Controls.Add(Me.APNum5)
        Me.TotalAPFiltersBox.Controls.Add(Me.APNum0)
        Me.TotalAPFiltersBox.Controls.Add(Me.APNum2)
        Me.TotalAPFiltersBox.Controls.Add(Me.APNum4)
        Me.TotalAPFiltersBox.Controls.Add(Me.APNum3)
        Me.TotalAPFiltersBox.Location = New System.Drawing.Point(6, 6)
        Me.TotalAPFiltersBox.Name = "TotalAPFiltersBox"
        Me.TotalAPFiltersBox.Size = New System.Drawing.Size(555, 49)
        Me.TotalAPFiltersBox.TabIndex = 11
        Me.TotalAPFiltersBox.TabStop = False
        Me.TotalAPFiltersBox.Text = "Number of Filters to Use"
        '
        'APNum1
        '
        Me.APNum1.AutoSize = True
        Me.APNum1.Location = New System.Drawing.Point(102, 19)
        Me.APNum1.Name = "APNum1"
        Me.APNum1.Size = New System.Drawing.Size(31, 17)
        Me.APNum1.TabIndex = 1
        Me.APNum1.TabStop = True
        Me.APNum1.Text = "1"
        Me.APNum1.UseVisualStyleBackColor = True
        '
        'APNum5
        '
        Me.APNum5.AutoSize = True
        Me.APNum5.Location = New System.Drawing.Point(486, 19)
        Me.APNum5.Name = "APNum5"
        Me.APNum5.Size = New System.Drawing.Size(31, 17)
        Me.APNum5.TabIndex = 5
        Me.APNum5.TabStop = True
        Me.APNum5.Text = "5"
        Me.APNum5.UseVisualStyleBackColor = True
        '
        'APNum0
        '
        Me.APNum0.AutoSize = True
        Me.APNum0.Location = New System.Drawing.Point(6, 19)
        Me.APNum0.Name = "APNum0"
        Me.APNum0.Size = New System.Drawing.Size(31, 17)
        Me.APNum0.TabIndex = 0
        Me.APNum0.TabStop = True
        Me.APNum0.Text = "0"
        Me.APNum0.UseVisualStyleBackColor = True
        '
        'APNum2
        '
        Me.APNum2.AutoSize = True
        Me.APNum2.Location = New System.Drawing.Point(198, 19)
        Me.APNum2.Name = "APNum2"
        Me.APNum2.Size = New System.Drawing.Size(31, 17)
        Me.APNum2.TabIndex = 2
        Me.APNum2.TabStop = True
        Me.APNum2.Text = "2"
        Me.APNum2.UseVisualStyleBackColor = True
        '
        'APNum4
        '
        Me.APNum4.AutoSize = True
        Me.APNum4.Location = New System.Drawing.Point(390, 19)
        Me.APNum4.Name = "APNum4"
        Me.APNum4.Size = New System.Drawing.Size(31, 17)
        Me.APNum4.TabIndex = 4
        Me.APNum4.TabStop = True
        Me.APNum4.Text = "4"
        Me.APNum4.UseVisualStyleBackColor = True
        '
        'APNum3
        '
        Me.APNum3.AutoSize = True
        Me.APNum3.Location = New System.Drawing.Point(294, 19)
        Me.APNum3.Name = "APNum3"
        Me.APNum3.Size = New System.Drawing.Size(31, 17)
        Me.APNum3.TabIndex = 3
        Me.APNum3.TabStop = True
        Me.APNum3.Text = "3"
        Me.APNum3.UseVisualStyleBackColor = True
        '
        'AllPassOutLabel
        '
        Me.AllPassOutLabel.Location = New System.Drawing.Point(428, 168)
        Me.AllPassOutLabel.Name = "AllPassOutLabel"
        Me.AllPassOutLabel.Size = New System.Drawing.Size(120, 21)
        Me.AllPassOutLabel.TabIndex = 10
        Me.AllPassOutLabel.Text = "To Individual Channels"
        '
        'APArrow2
        '
        Me.APArrow2.Image = Global.DALROTO.My.Resources.Resources.right_arrow
        Me.APArrow2.Location = New System.Drawing.Point(349, 80)
        Me.APArrow2.Name = "APArrow2"
        Me.APArrow2.Size = New System.Drawing.Size(30, 30)
        Me.APArrow2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.APArrow2.TabIndex = 9
        Me.APArrow2.TabStop = False
        '
        'APArrow3
        '
        Me.APArrow3.Image = Global.DALROTO.My.Resources.Resources.right_arrow
        Me.APArrow3.Location = New System.Drawing.Point(10, 159)
        Me.APArrow3.Name = "APArrow3"
        Me.APArrow3.Size = New System.Drawing.Size(30, 30)
        Me.APArrow3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.APArrow3.TabIndex = 8
        Me.APArrow3.TabStop = False
        '
        'APArrow5
        '
        Me.APArrow5.Image = Global.DALROTO.My.Resources.Resources.right_arrow
        Me.APArrow5.Location = New System.Drawing.Point(392, 159)
        Me.APArrow5.Name = "APArrow5"
        Me.APArrow5.Size = New System.Drawing.Size(30, 30)
        Me.APArrow5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.APArrow5.TabIndex = 7
        Me.APArrow5.TabStop = False
        '
        'APArrow4
        '
        Me.APArrow4.Image = Global.DALROTO.My.Resources.Resources.right_arrow
        Me.APArrow4.Location = New System.Drawing.Point(201, 159)
        Me.APArrow4.Name = "APArrow4"
        Me.APArrow4.Size = New System.Drawing.Size(30, 30)
        Me.APArrow4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.APArrow4.TabIndex = 6
        Me.APArrow4.TabStop = False
        '
        'APArrow1
        '
        Me.APArrow1.Image = Global.DALROTO.My.Resources.Resources.right_arrow
        Me.APArrow1.Location = New System.Drawing.Point(158, 80)
        Me.APArrow1.Name = "APArrow1"
        Me.APArrow1.Size = New System.Drawing.Size(30, 30)
        Me.APArrow1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.APArrow1.TabIndex = 5
        Me.APArrow1.TabStop = False
        '
        'TabChannels
        '
        Me.TabChannels.BackColor = System.Drawing.Color.Gray
        Me.TabChannels.Controls.Add(Me.TabControlChannels)
        Me.TabChannels.Location = New System.Drawing.Point(4, 29)
        Me.TabChannels.Name = "TabChannels"
        Me.TabChannels.Padding = New System.Windows.Forms.Padding(3)
        Me.TabChannels.Size = New System.Drawing.Size(567, 450)
        Me.TabChannels.TabIndex = 1
        Me.TabChannels.Text = "Individual Channels"
        Me.TabChannels.UseVisualStyleBackColor = True
        '
        'TabControlChannels
        '
        Me.TabControlChannels.Controls.Add(Me.TabLF)
        Me.TabControlChannels.Controls.Add(Me.TabMF)
        Me.TabControlChannels.Controls.Add(Me.TabHF)
        Me.TabControlChannels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlChannels.DrawTabBorder = False
        Me.TabControlChannels.ItemSize = New System.Drawing.Size(100, 15)
        Me.TabControlChannels.Location = New System.Drawing.Point(3, 3)
        Me.TabControlChannels.Name = "TabControlChannels"
        Me.TabControlChannels.Padding = New System.Drawing.Point(9, 0)
        Me.TabControlChannels.SelectedIndex = 0
        Me.TabControlChannels.Size = New System.Drawing.Size(561, 444)
        Me.TabControlChannels.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControlChannels.TabBackImage = Nothing
        Me.TabControlChannels.TabIndex = 0
        '
        'TabLF
        '
        Me.TabLF.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabLF.Controls.Add(Me.LFLowPassBox)
        Me.TabLF.Controls.Add(Me.LFHighPassBox)
        Me.TabLF.Controls.Add(Me.LFEQBox)
        Me.TabLF.Controls.Add(Me.LFGainBox)
        Me.TabLF.Controls.Add(Me.LFDelayBox)
        Me.TabLF.Location = New System.Drawing.Point(4, 19)
        Me.TabLF.Name = "TabLF"
        Me.TabLF.Padding = New System.Windows.Forms.Padding(3)
        Me.TabLF.Size = New System.Drawing.Size(553, 421)
        Me.TabLF.TabIndex = 0
        Me.TabLF.Text = "LF"
        '
        'LFLowPassBox
        '
        Me.LFLowPassBox.Controls.Add(Me.LFLowPassBypass)
        Me.LFLowPassBox.Controls.Add(Me.LFLowPassFreq)
        Me.LFLowPassBox.Controls.Add(Me.LFLowPassType)
        Me.LFLowPassBox.Controls.Add(Me.LFLowPassSlope)
        Me.LFLowPassBox.Controls.Add(Me.Label16)
        Me.LFLowPassBox.Controls.Add(Me.Label15)
        Me.LFLowPassBox.Controls.Add(Me.Label17)
        Me.LFLowPassBox.Location = New System.Drawing.Point(287, 6)
        Me.LFLowPassBox.Name = "LFLowPassBox"
        Me.LFLowPassBox.Size = New System.Drawing.Size(260, 72)
        Me.LFLowPassBox.TabIndex = 82
        Me.LFLowPassBox.TabStop = False
        Me.LFLowPassBox.Text = "Low Pass"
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
        Me.LFLowPassType.Location = New System.Drawing.Point(39, 19)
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
        Me.LFLowPassSlope.Location = New System.Drawing.Point(39, 42)
        Me.LFLowPassSlope.Name = "LFLowPassSlope"
        Me.LFLowPassSlope.ReadOnly = True
        Me.LFLowPassSlope.Size = New System.Drawing.Size(88, 20)
        Me.LFLowPassSlope.TabIndex = 66
        Me.LFLowPassSlope.Text = "Slope"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 13)
        Me.Label16.TabIndex = 74
        Me.Label16.Text = "Type"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(4, 46)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 75
        Me.Label15.Text = "Slope"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(142, 46)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(57, 13)
        Me.Label17.TabIndex = 73
        Me.Label17.Text = "Frequency"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFHighPassBox
        '
        Me.LFHighPassBox.Controls.Add(Me.LFHighPassBypass)
        Me.LFHighPassBox.Controls.Add(Me.LFHighPassFreq)
        Me.LFHighPassBox.Controls.Add(Me.LFHighPassType)
        Me.LFHighPassBox.Controls.Add(Me.LFHighPassSlope)
        Me.LFHighPassBox.Controls.Add(Me.Label13)
        Me.LFHighPassBox.Controls.Add(Me.Label14)
        Me.LFHighPassBox.Controls.Add(Me.Label12)
        Me.LFHighPassBox.Location = New System.Drawing.Point(6, 6)
        Me.LFHighPassBox.Name = "LFHighPassBox"
        Me.LFHighPassBox.Size = New System.Drawing.Size(260, 72)
        Me.LFHighPassBox.TabIndex = 81
        Me.LFHighPassBox.TabStop = False
        Me.LFHighPassBox.Text = "High Pass"
        '
        'LFHighPassBypass
        '
        Me.LFHighPassBypass.Location = New System.Drawing.Point(179, 16)
        Me.LFHighPassBypass.Name = "LFHighPassBypass"
        Me.LFHighPassBypass.Size = New System.Drawing.Size(75, 23)
        Me.LFHighPassBypass.TabIndex = 72
        Me.LFHighPassBypass.Text = "Bypass"
        Me.LFHighPassBypass.UseVisualStyleBackColor = True
        '
        'LFHighPassFreq
        '
        Me.LFHighPassFreq.Location = New System.Drawing.Point(198, 42)
        Me.LFHighPassFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LFHighPassFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LFHighPassFreq.Name = "LFHighPassFreq"
        Me.LFHighPassFreq.Size = New System.Drawing.Size(56, 20)
        Me.LFHighPassFreq.TabIndex = 67
        Me.LFHighPassFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LFHighPassFreq.Value = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'LFHighPassType
        '
        Me.LFHighPassType.BackColor = System.Drawing.Color.White
        Me.LFHighPassType.Items.Add("Bessel")
        Me.LFHighPassType.Items.Add("Butterworth")
        Me.LFHighPassType.Items.Add("Linkwitz-Riley")
        Me.LFHighPassType.Location = New System.Drawing.Point(38, 19)
        Me.LFHighPassType.Name = "LFHighPassType"
        Me.LFHighPassType.ReadOnly = True
        Me.LFHighPassType.Size = New System.Drawing.Size(88, 20)
        Me.LFHighPassType.TabIndex = 65
        Me.LFHighPassType.Text = "Type"
        '
        'LFHighPassSlope
        '
        Me.LFHighPassSlope.BackColor = System.Drawing.Color.White
        Me.LFHighPassSlope.Items.Add("6 dB/Oct")
        Me.LFHighPassSlope.Items.Add("12 dB/Oct")
        Me.LFHighPassSlope.Items.Add("18 dB/Oct")
        Me.LFHighPassSlope.Items.Add("24 dB/Oct")
        Me.LFHighPassSlope.Location = New System.Drawing.Point(38, 42)
        Me.LFHighPassSlope.Name = "LFHighPassSlope"
        Me.LFHighPassSlope.ReadOnly = True
        Me.LFHighPassSlope.Size = New System.Drawing.Size(88, 20)
        Me.LFHighPassSlope.TabIndex = 66
        Me.LFHighPassSlope.Text = "Slope"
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
        'LFEQBox
        '
        Me.LFEQBox.Controls.Add(Me.Label18)
        Me.LFEQBox.Controls.Add(Me.Label19)
        Me.LFEQBox.Controls.Add(Me.Label20)
        Me.LFEQBox.Controls.Add(Me.LFEQGain4)
        Me.LFEQBox.Controls.Add(Me.Label21)
        Me.LFEQBox.Controls.Add(Me.LFEQBandwidth1)
        Me.LFEQBox.Controls.Add(Me.LFEQFrequency4)
        Me.LFEQBox.Controls.Add(Me.LFEQFrequency1)
        Me.LFEQBox.Controls.Add(Me.LFEQGain1)
        Me.LFEQBox.Controls.Add(Me.LFEQBandwidth4)
        Me.LFEQBox.Controls.Add(Me.Label22)
        Me.LFEQBox.Controls.Add(Me.LFEQBandwidth2)
        Me.LFEQBox.Controls.Add(Me.Label24)
        Me.LFEQBox.Controls.Add(Me.LFEQFrequency2)
        Me.LFEQBox.Controls.Add(Me.LFEQGain2)
        Me.LFEQBox.Controls.Add(Me.LFEQGain3)
        Me.LFEQBox.Controls.Add(Me.Label23)
        Me.LFEQBox.Controls.Add(Me.LFEQBandwidth3)
        Me.LFEQBox.Controls.Add(Me.LFEQFrequency3)
        Me.LFEQBox.Location = New System.Drawing.Point(6, 84)
        Me.LFEQBox.Name = "LFEQBox"
        Me.LFEQBox.Size = New System.Drawing.Size(541, 111)
        Me.LFEQBox.TabIndex = 80
        Me.LFEQBox.TabStop = False
        Me.LFEQBox.Text = "Parametric EQs"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(28, 37)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(57, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Bandwidth"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(34, 82)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(51, 13)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Gain (dB)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(79, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Frequency (Hz)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LFEQGain4
        '
        Me.LFEQGain4.DecimalPlaces = 1
        Me.LFEQGain4.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.LFEQGain4.Location = New System.Drawing.Point(415, 78)
        Me.LFEQGain4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.LFEQGain4.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.LFEQGain4.Name = "LFEQGain4"
        Me.LFEQGain4.Size = New System.Drawing.Size(66, 20)
        Me.LFEQGain4.TabIndex = 21
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(114, 15)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(28, 13)
        Me.Label21.TabIndex = 3
        Me.Label21.Text = "EQ1"
        '
        'LFEQBandwidth1
        '
        Me.LFEQBandwidth1.DecimalPlaces = 3
        Me.LFEQBandwidth1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFEQBandwidth1.Location = New System.Drawing.Point(98, 32)
        Me.LFEQBandwidth1.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LFEQBandwidth1.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFEQBandwidth1.Name = "LFEQBandwidth1"
        Me.LFEQBandwidth1.Size = New System.Drawing.Size(66, 20)
        Me.LFEQBandwidth1.TabIndex = 7
        Me.LFEQBandwidth1.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'LFEQFrequency4
        '
        Me.LFEQFrequency4.Location = New System.Drawing.Point(415, 55)
        Me.LFEQFrequency4.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LFEQFrequency4.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LFEQFrequency4.Name = "LFEQFrequency4"
        Me.LFEQFrequency4.Size = New System.Drawing.Size(66, 20)
        Me.LFEQFrequency4.TabIndex = 20
        Me.LFEQFrequency4.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'LFEQFrequency1
        '
        Me.LFEQFrequency1.Location = New System.Drawing.Point(98, 55)
        Me.LFEQFrequency1.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LFEQFrequency1.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LFEQFrequency1.Name = "LFEQFrequency1"
        Me.LFEQFrequency1.Size = New System.Drawing.Size(66, 20)
        Me.LFEQFrequency1.TabIndex = 8
        Me.LFEQFrequency1.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'LFEQGain1
        '
        Me.LFEQGain1.DecimalPlaces = 1
        Me.LFEQGain1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.LFEQGain1.Location = New System.Drawing.Point(98, 78)
        Me.LFEQGain1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.LFEQGain1.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.LFEQGain1.Name = "LFEQGain1"
        Me.LFEQGain1.Size = New System.Drawing.Size(66, 20)
        Me.LFEQGain1.TabIndex = 9
        '
        'LFEQBandwidth4
        '
        Me.LFEQBandwidth4.DecimalPlaces = 3
        Me.LFEQBandwidth4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFEQBandwidth4.Location = New System.Drawing.Point(415, 32)
        Me.LFEQBandwidth4.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LFEQBandwidth4.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFEQBandwidth4.Name = "LFEQBandwidth4"
        Me.LFEQBandwidth4.Size = New System.Drawing.Size(66, 20)
        Me.LFEQBandwidth4.TabIndex = 19
        Me.LFEQBandwidth4.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(220, 15)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(28, 13)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "EQ2"
        '
        'LFEQBandwidth2
        '
        Me.LFEQBandwidth2.DecimalPlaces = 3
        Me.LFEQBandwidth2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFEQBandwidth2.Location = New System.Drawing.Point(204, 32)
        Me.LFEQBandwidth2.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LFEQBandwidth2.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFEQBandwidth2.Name = "LFEQBandwidth2"
        Me.LFEQBandwidth2.Size = New System.Drawing.Size(66, 20)
        Me.LFEQBandwidth2.TabIndex = 11
        Me.LFEQBandwidth2.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(431, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(28, 13)
        Me.Label24.TabIndex = 18
        Me.Label24.Text = "EQ4"
        '
        'LFEQFrequency2
        '
        Me.LFEQFrequency2.Location = New System.Drawing.Point(204, 55)
        Me.LFEQFrequency2.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LFEQFrequency2.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LFEQFrequency2.Name = "LFEQFrequency2"
        Me.LFEQFrequency2.Size = New System.Drawing.Size(66, 20)
        Me.LFEQFrequency2.TabIndex = 12
        Me.LFEQFrequency2.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'LFEQGain2
        '
        Me.LFEQGain2.DecimalPlaces = 1
        Me.LFEQGain2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.LFEQGain2.Location = New System.Drawing.Point(204, 78)
        Me.LFEQGain2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.LFEQGain2.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.LFEQGain2.Name = "LFEQGain2"
        Me.LFEQGain2.Size = New System.Drawing.Size(66, 20)
        Me.LFEQGain2.TabIndex = 13
        '
        'LFEQGain3
        '
        Me.LFEQGain3.DecimalPlaces = 1
        Me.LFEQGain3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.LFEQGain3.Location = New System.Drawing.Point(314, 78)
        Me.LFEQGain3.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.LFEQGain3.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.LFEQGain3.Name = "LFEQGain3"
        Me.LFEQGain3.Size = New System.Drawing.Size(66, 20)
        Me.LFEQGain3.TabIndex = 17
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(330, 15)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(28, 13)
        Me.Label23.TabIndex = 14
        Me.Label23.Text = "EQ3"
        '
        'LFEQBandwidth3
        '
        Me.LFEQBandwidth3.DecimalPlaces = 3
        Me.LFEQBandwidth3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFEQBandwidth3.Location = New System.Drawing.Point(314, 32)
        Me.LFEQBandwidth3.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.LFEQBandwidth3.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LFEQBandwidth3.Name = "LFEQBandwidth3"
        Me.LFEQBandwidth3.Size = New System.Drawing.Size(66, 20)
        Me.LFEQBandwidth3.TabIndex = 15
        Me.LFEQBandwidth3.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'LFEQFrequency3
        '
        Me.LFEQFrequency3.Location = New System.Drawing.Point(314, 55)
        Me.LFEQFrequency3.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LFEQFrequency3.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LFEQFrequency3.Name = "LFEQFrequency3"
        Me.LFEQFrequency3.Size = New System.Drawing.Size(66, 20)
        Me.LFEQFrequency3.TabIndex = 16
        Me.LFEQFrequency3.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'LFGainBox
        '
        Me.LFGainBox.Controls.Add(Me.LFGainInvertButton)
        Me.LFGainBox.Controls.Add(Me.LFGain)
        Me.LFGainBox.Controls.Add(Me.Label26)
        Me.LFGainBox.Location = New System.Drawing.Point(44, 201)
        Me.LFGainBox.Name = "LFGainBox"
        Me.LFGainBox.Size = New System.Drawing.Size(89, 82)
        Me.LFGainBox.TabIndex = 79
        Me.LFGainBox.TabStop = False
        Me.LFGainBox.Text = "Gain"
        '
        'LFGainInvertButton
        '
        Me.LFGainInvertButton.BackColor = System.Drawing.Color.Transparent
        Me.LFGainInvertButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LFGainInvertButton.Location = New System.Drawing.Point(15, 42)
        Me.LFGainInvertButton.Name = "LFGainInvertButton"
        Me.LFGainInvertButton.Size = New System.Drawing.Size(34, 27)
        Me.LFGainInvertButton.TabIndex = 2
        Me.LFGainInvertButton.Text = "±"
        Me.LFGainInvertButton.UseVisualStyleBackColor = False
        '
        'LFGain
        '
        Me.LFGain.DecimalPlaces = 1
        Me.LFGain.Location = New System.Drawing.Point(6, 16)
        Me.LFGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.LFGain.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.LFGain.Name = "LFGain"
        Me.LFGain.Size = New System.Drawing.Size(54, 20)
        Me.LFGain.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(66, 19)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(20, 13)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "dB"
        '
        'LFDelayBox
        '
        Me.LFDelayBox.Controls.Add(Me.LFDelay)
        Me.LFDelayBox.Controls.Add(Me.Label25)
        Me.LFDelayBox.Location = New System.Drawing.Point(421, 201)
        Me.LFDelayBox.Name = "LFDelayBox"
        Me.LFDelayBox.Size = New System.Drawing.Size(95, 50)
        Me.LFDelayBox.TabIndex = 78
        Me.LFDelayBox.TabStop = False
        Me.LFDelayBox.Text = "Delay"
        '
        'LFDelay
        '
        Me.LFDelay.DecimalPlaces = 3
        Me.LFDelay.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.LFDelay.Location = New System.Drawing.Point(6, 17)
        Me.LFDelay.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.LFDelay.Name = "LFDelay"
        Me.LFDelay.Size = New System.Drawing.Size(63, 20)
        Me.LFDelay.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(70, 21)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(20, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "ms"
        '
        'TabMF
        '
        Me.TabMF.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabMF.Controls.Add(Me.MFLowPassBox)
        Me.TabMF.Controls.Add(Me.MFEQBox)
        Me.TabMF.Controls.Add(Me.MFDelayBox)
        Me.TabMF.Controls.Add(Me.MFGainBox)
        Me.TabMF.Controls.Add(Me.MFHighPassBox)
        Me.TabMF.Location = New System.Drawing.Point(4, 19)
        Me.TabMF.Name = "TabMF"
        Me.TabMF.Padding = New System.Windows.Forms.Padding(3)
        Me.TabMF.Size = New System.Drawing.Size(553, 421)
        Me.TabMF.TabIndex = 1
        Me.TabMF.Text = "MF"
        '
        'MFLowPassBox
        '
        Me.MFLowPassBox.Controls.Add(Me.Label29)
        Me.MFLowPassBox.Controls.Add(Me.MFLowPassFreq)
        Me.MFLowPassBox.Controls.Add(Me.MFLowPassType)
        Me.MFLowPassBox.Controls.Add(Me.MFLowPassSlope)
        Me.MFLowPassBox.Controls.Add(Me.Label27)
        Me.MFLowPassBox.Controls.Add(Me.MFLowPassBypass)
        Me.MFLowPassBox.Controls.Add(Me.Label28)
        Me.MFLowPassBox.Location = New System.Drawing.Point(287, 6)
        Me.MFLowPassBox.Name = "MFLowPassBox"
        Me.MFLowPassBox.Size = New System.Drawing.Size(260, 72)
        Me.MFLowPassBox.TabIndex = 80
        Me.MFLowPassBox.TabStop = False
        Me.MFLowPassBox.Text = "Low Pass"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(142, 46)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 13)
        Me.Label29.TabIndex = 73
        Me.Label29.Text = "Frequency"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFLowPassFreq
        '
        Me.MFLowPassFreq.Location = New System.Drawing.Point(198, 42)
        Me.MFLowPassFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.MFLowPassFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.MFLowPassFreq.Name = "MFLowPassFreq"
        Me.MFLowPassFreq.Size = New System.Drawing.Size(56, 20)
        Me.MFLowPassFreq.TabIndex = 67
        Me.MFLowPassFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MFLowPassFreq.Value = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'MFLowPassType
        '
        Me.MFLowPassType.BackColor = System.Drawing.Color.White
        Me.MFLowPassType.Items.Add("Bessel")
        Me.MFLowPassType.Items.Add("Butterworth")
        Me.MFLowPassType.Items.Add("Linkwitz-Riley")
        Me.MFLowPassType.Location = New System.Drawing.Point(39, 19)
        Me.MFLowPassType.Name = "MFLowPassType"
        Me.MFLowPassType.ReadOnly = True
        Me.MFLowPassType.Size = New System.Drawing.Size(88, 20)
        Me.MFLowPassType.TabIndex = 65
        Me.MFLowPassType.Text = "Type"
        '
        'MFLowPassSlope
        '
        Me.MFLowPassSlope.BackColor = System.Drawing.Color.White
        Me.MFLowPassSlope.Items.Add("6 dB/Oct")
        Me.MFLowPassSlope.Items.Add("12 dB/Oct")
        Me.MFLowPassSlope.Items.Add("18 dB/Oct")
        Me.MFLowPassSlope.Items.Add("24 dB/Oct")
        Me.MFLowPassSlope.Location = New System.Drawing.Point(39, 42)
        Me.MFLowPassSlope.Name = "MFLowPassSlope"
        Me.MFLowPassSlope.ReadOnly = True
        Me.MFLowPassSlope.Size = New System.Drawing.Size(88, 20)
        Me.MFLowPassSlope.TabIndex = 66
        Me.MFLowPassSlope.Text = "Slope"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(4, 46)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(34, 13)
        Me.Label27.TabIndex = 75
        Me.Label27.Text = "Slope"
        '
        'MFLowPassBypass
        '
        Me.MFLowPassBypass.Location = New System.Drawing.Point(179, 16)
        Me.MFLowPassBypass.Name = "MFLowPassBypass"
        Me.MFLowPassBypass.Size = New System.Drawing.Size(75, 23)
        Me.MFLowPassBypass.TabIndex = 72
        Me.MFLowPassBypass.Text = "Bypass"
        Me.MFLowPassBypass.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(7, 23)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(31, 13)
        Me.Label28.TabIndex = 74
        Me.Label28.Text = "Type"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFEQBox
        '
        Me.MFEQBox.Controls.Add(Me.Label39)
        Me.MFEQBox.Controls.Add(Me.Label38)
        Me.MFEQBox.Controls.Add(Me.Label37)
        Me.MFEQBox.Controls.Add(Me.Label36)
        Me.MFEQBox.Controls.Add(Me.MFEQBandwidth1)
        Me.MFEQBox.Controls.Add(Me.MFEQGain4)
        Me.MFEQBox.Controls.Add(Me.MFEQFrequency1)
        Me.MFEQBox.Controls.Add(Me.MFEQGain1)
        Me.MFEQBox.Controls.Add(Me.MFEQFrequency4)
        Me.MFEQBox.Controls.Add(Me.Label34)
        Me.MFEQBox.Controls.Add(Me.MFEQBandwidth2)
        Me.MFEQBox.Controls.Add(Me.MFEQBandwidth4)
        Me.MFEQBox.Controls.Add(Me.MFEQFrequency2)
        Me.MFEQBox.Controls.Add(Me.MFEQGain2)
        Me.MFEQBox.Controls.Add(Me.Label32)
        Me.MFEQBox.Controls.Add(Me.Label33)
        Me.MFEQBox.Controls.Add(Me.MFEQGain3)
        Me.MFEQBox.Controls.Add(Me.MFEQBandwidth3)
        Me.MFEQBox.Controls.Add(Me.MFEQFrequency3)
        Me.MFEQBox.Location = New System.Drawing.Point(6, 84)
        Me.MFEQBox.Name = "MFEQBox"
        Me.MFEQBox.Size = New System.Drawing.Size(541, 111)
        Me.MFEQBox.TabIndex = 80
        Me.MFEQBox.TabStop = False
        Me.MFEQBox.Text = "Parametric EQs"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(28, 37)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(57, 13)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Bandwidth"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(34, 82)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(51, 13)
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "Gain (dB)"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 59)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(79, 13)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "Frequency (Hz)"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(114, 15)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(28, 13)
        Me.Label36.TabIndex = 3
        Me.Label36.Text = "EQ1"
        '
        'MFEQBandwidth1
        '
        Me.MFEQBandwidth1.DecimalPlaces = 3
        Me.MFEQBandwidth1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFEQBandwidth1.Location = New System.Drawing.Point(98, 32)
        Me.MFEQBandwidth1.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.MFEQBandwidth1.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFEQBandwidth1.Name = "MFEQBandwidth1"
        Me.MFEQBandwidth1.Size = New System.Drawing.Size(66, 20)
        Me.MFEQBandwidth1.TabIndex = 7
        Me.MFEQBandwidth1.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'MFEQGain4
        '
        Me.MFEQGain4.DecimalPlaces = 1
        Me.MFEQGain4.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MFEQGain4.Location = New System.Drawing.Point(415, 78)
        Me.MFEQGain4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.MFEQGain4.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.MFEQGain4.Name = "MFEQGain4"
        Me.MFEQGain4.Size = New System.Drawing.Size(66, 20)
        Me.MFEQGain4.TabIndex = 21
        '
        'MFEQFrequency1
        '
        Me.MFEQFrequency1.Location = New System.Drawing.Point(98, 55)
        Me.MFEQFrequency1.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.MFEQFrequency1.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.MFEQFrequency1.Name = "MFEQFrequency1"
        Me.MFEQFrequency1.Size = New System.Drawing.Size(66, 20)
        Me.MFEQFrequency1.TabIndex = 8
        Me.MFEQFrequency1.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'MFEQGain1
        '
        Me.MFEQGain1.DecimalPlaces = 1
        Me.MFEQGain1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MFEQGain1.Location = New System.Drawing.Point(98, 78)
        Me.MFEQGain1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.MFEQGain1.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.MFEQGain1.Name = "MFEQGain1"
        Me.MFEQGain1.Size = New System.Drawing.Size(66, 20)
        Me.MFEQGain1.TabIndex = 9
        '
        'MFEQFrequency4
        '
        Me.MFEQFrequency4.Location = New System.Drawing.Point(415, 55)
        Me.MFEQFrequency4.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.MFEQFrequency4.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.MFEQFrequency4.Name = "MFEQFrequency4"
        Me.MFEQFrequency4.Size = New System.Drawing.Size(66, 20)
        Me.MFEQFrequency4.TabIndex = 20
        Me.MFEQFrequency4.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(220, 15)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(28, 13)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "EQ2"
        '
        'MFEQBandwidth2
        '
        Me.MFEQBandwidth2.DecimalPlaces = 3
        Me.MFEQBandwidth2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFEQBandwidth2.Location = New System.Drawing.Point(204, 32)
        Me.MFEQBandwidth2.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.MFEQBandwidth2.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFEQBandwidth2.Name = "MFEQBandwidth2"
        Me.MFEQBandwidth2.Size = New System.Drawing.Size(66, 20)
        Me.MFEQBandwidth2.TabIndex = 11
        Me.MFEQBandwidth2.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'MFEQBandwidth4
        '
        Me.MFEQBandwidth4.DecimalPlaces = 3
        Me.MFEQBandwidth4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFEQBandwidth4.Location = New System.Drawing.Point(415, 32)
        Me.MFEQBandwidth4.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.MFEQBandwidth4.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFEQBandwidth4.Name = "MFEQBandwidth4"
        Me.MFEQBandwidth4.Size = New System.Drawing.Size(66, 20)
        Me.MFEQBandwidth4.TabIndex = 19
        Me.MFEQBandwidth4.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'MFEQFrequency2
        '
        Me.MFEQFrequency2.Location = New System.Drawing.Point(204, 55)
        Me.MFEQFrequency2.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.MFEQFrequency2.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.MFEQFrequency2.Name = "MFEQFrequency2"
        Me.MFEQFrequency2.Size = New System.Drawing.Size(66, 20)
        Me.MFEQFrequency2.TabIndex = 12
        Me.MFEQFrequency2.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'MFEQGain2
        '
        Me.MFEQGain2.DecimalPlaces = 1
        Me.MFEQGain2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MFEQGain2.Location = New System.Drawing.Point(204, 78)
        Me.MFEQGain2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.MFEQGain2.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.MFEQGain2.Name = "MFEQGain2"
        Me.MFEQGain2.Size = New System.Drawing.Size(66, 20)
        Me.MFEQGain2.TabIndex = 13
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(431, 15)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(28, 13)
        Me.Label32.TabIndex = 18
        Me.Label32.Text = "EQ4"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(330, 15)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(28, 13)
        Me.Label33.TabIndex = 14
        Me.Label33.Text = "EQ3"
        '
        'MFEQGain3
        '
        Me.MFEQGain3.DecimalPlaces = 1
        Me.MFEQGain3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MFEQGain3.Location = New System.Drawing.Point(314, 78)
        Me.MFEQGain3.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.MFEQGain3.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.MFEQGain3.Name = "MFEQGain3"
        Me.MFEQGain3.Size = New System.Drawing.Size(66, 20)
        Me.MFEQGain3.TabIndex = 17
        '
        'MFEQBandwidth3
        '
        Me.MFEQBandwidth3.DecimalPlaces = 3
        Me.MFEQBandwidth3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFEQBandwidth3.Location = New System.Drawing.Point(314, 32)
        Me.MFEQBandwidth3.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.MFEQBandwidth3.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MFEQBandwidth3.Name = "MFEQBandwidth3"
        Me.MFEQBandwidth3.Size = New System.Drawing.Size(66, 20)
        Me.MFEQBandwidth3.TabIndex = 15
        Me.MFEQBandwidth3.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'MFEQFrequency3
        '
        Me.MFEQFrequency3.Location = New System.Drawing.Point(314, 55)
        Me.MFEQFrequency3.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.MFEQFrequency3.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.MFEQFrequency3.Name = "MFEQFrequency3"
        Me.MFEQFrequency3.Size = New System.Drawing.Size(66, 20)
        Me.MFEQFrequency3.TabIndex = 16
        Me.MFEQFrequency3.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'MFDelayBox
        '
        Me.MFDelayBox.Controls.Add(Me.MFDelay)
        Me.MFDelayBox.Controls.Add(Me.Label31)
        Me.MFDelayBox.Location = New System.Drawing.Point(421, 201)
        Me.MFDelayBox.Name = "MFDelayBox"
        Me.MFDelayBox.Size = New System.Drawing.Size(95, 50)
        Me.MFDelayBox.TabIndex = 80
        Me.MFDelayBox.TabStop = False
        Me.MFDelayBox.Text = "Delay"
        '
        'MFDelay
        '
        Me.MFDelay.DecimalPlaces = 3
        Me.MFDelay.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MFDelay.Location = New System.Drawing.Point(6, 17)
        Me.MFDelay.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MFDelay.Name = "MFDelay"
        Me.MFDelay.Size = New System.Drawing.Size(63, 20)
        Me.MFDelay.TabIndex = 0
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(70, 21)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(20, 13)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "ms"
        '
        'MFGainBox
        '
        Me.MFGainBox.Controls.Add(Me.MFGainInvertButton)
        Me.MFGainBox.Controls.Add(Me.MFGain)
        Me.MFGainBox.Controls.Add(Me.Label30)
        Me.MFGainBox.Location = New System.Drawing.Point(44, 201)
        Me.MFGainBox.Name = "MFGainBox"
        Me.MFGainBox.Size = New System.Drawing.Size(89, 82)
        Me.MFGainBox.TabIndex = 80
        Me.MFGainBox.TabStop = False
        Me.MFGainBox.Text = "Gain"
        '
        'MFGainInvertButton
        '
        Me.MFGainInvertButton.BackColor = System.Drawing.Color.Transparent
        Me.MFGainInvertButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MFGainInvertButton.Location = New System.Drawing.Point(15, 42)
        Me.MFGainInvertButton.Name = "MFGainInvertButton"
        Me.MFGainInvertButton.Size = New System.Drawing.Size(34, 27)
        Me.MFGainInvertButton.TabIndex = 3
        Me.MFGainInvertButton.Text = "±"
        Me.MFGainInvertButton.UseVisualStyleBackColor = False
        '
        'MFGain
        '
        Me.MFGain.DecimalPlaces = 1
        Me.MFGain.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.MFGain.Location = New System.Drawing.Point(6, 16)
        Me.MFGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.MFGain.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.MFGain.Name = "MFGain"
        Me.MFGain.Size = New System.Drawing.Size(54, 20)
        Me.MFGain.TabIndex = 0
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(66, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(20, 13)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "dB"
        '
        'MFHighPassBox
        '
        Me.MFHighPassBox.Controls.Add(Me.MFHighPassFreq)
        Me.MFHighPassBox.Controls.Add(Me.MFHighPassType)
        Me.MFHighPassBox.Controls.Add(Me.MFHighPassSlope)
        Me.MFHighPassBox.Controls.Add(Me.MFHighPassBypass)
        Me.MFHighPassBox.Controls.Add(Me.Label40)
        Me.MFHighPassBox.Controls.Add(Me.Label41)
        Me.MFHighPassBox.Controls.Add(Me.Label42)
        Me.MFHighPassBox.Location = New System.Drawing.Point(6, 6)
        Me.MFHighPassBox.Name = "MFHighPassBox"
        Me.MFHighPassBox.Size = New System.Drawing.Size(260, 72)
        Me.MFHighPassBox.TabIndex = 79
        Me.MFHighPassBox.TabStop = False
        Me.MFHighPassBox.Text = "High Pass"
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
        'MFHighPassBypass
        '
        Me.MFHighPassBypass.Location = New System.Drawing.Point(179, 16)
        Me.MFHighPassBypass.Name = "MFHighPassBypass"
        Me.MFHighPassBypass.Size = New System.Drawing.Size(75, 23)
        Me.MFHighPassBypass.TabIndex = 72
        Me.MFHighPassBypass.Text = "Bypass"
        Me.MFHighPassBypass.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(3, 46)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(34, 13)
        Me.Label40.TabIndex = 75
        Me.Label40.Text = "Slope"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 23)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(31, 13)
        Me.Label41.TabIndex = 74
        Me.Label41.Text = "Type"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(142, 46)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(57, 13)
        Me.Label42.TabIndex = 73
        Me.Label42.Text = "Frequency"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabHF
        '
        Me.TabHF.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabHF.Controls.Add(Me.HFEQBox)
        Me.TabHF.Controls.Add(Me.HFDelayBox)
        Me.TabHF.Controls.Add(Me.HFGainBox)
        Me.TabHF.Controls.Add(Me.HFHighPassBox)
        Me.TabHF.Location = New System.Drawing.Point(4, 19)
        Me.TabHF.Name = "TabHF"
        Me.TabHF.Size = New System.Drawing.Size(553, 421)
        Me.TabHF.TabIndex = 2
        Me.TabHF.Text = "HF"
        '
        'HFEQBox
        '
        Me.HFEQBox.Controls.Add(Me.Label54)
        Me.HFEQBox.Controls.Add(Me.Label51)
        Me.HFEQBox.Controls.Add(Me.HFEQBandwidth1)
        Me.HFEQBox.Controls.Add(Me.HFEQGain4)
        Me.HFEQBox.Controls.Add(Me.Label52)
        Me.HFEQBox.Controls.Add(Me.HFEQFrequency1)
        Me.HFEQBox.Controls.Add(Me.HFEQFrequency4)
        Me.HFEQBox.Controls.Add(Me.Label53)
        Me.HFEQBox.Controls.Add(Me.HFEQBandwidth4)
        Me.HFEQBox.Controls.Add(Me.HFEQGain1)
        Me.HFEQBox.Controls.Add(Me.Label50)
        Me.HFEQBox.Controls.Add(Me.Label48)
        Me.HFEQBox.Controls.Add(Me.HFEQBandwidth2)
        Me.HFEQBox.Controls.Add(Me.HFEQGain3)
        Me.HFEQBox.Controls.Add(Me.HFEQFrequency2)
        Me.HFEQBox.Controls.Add(Me.HFEQGain2)
        Me.HFEQBox.Controls.Add(Me.HFEQFrequency3)
        Me.HFEQBox.Controls.Add(Me.Label49)
        Me.HFEQBox.Controls.Add(Me.HFEQBandwidth3)
        Me.HFEQBox.Location = New System.Drawing.Point(6, 84)
        Me.HFEQBox.Name = "HFEQBox"
        Me.HFEQBox.Size = New System.Drawing.Size(541, 111)
        Me.HFEQBox.TabIndex = 80
        Me.HFEQBox.TabStop = False
        Me.HFEQBox.Text = "Parametric EQs"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(28, 37)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(57, 13)
        Me.Label54.TabIndex = 0
        Me.Label54.Text = "Bandwidth"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(114, 15)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(28, 13)
        Me.Label51.TabIndex = 3
        Me.Label51.Text = "EQ1"
        '
        'HFEQBandwidth1
        '
        Me.HFEQBandwidth1.DecimalPlaces = 3
        Me.HFEQBandwidth1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFEQBandwidth1.Location = New System.Drawing.Point(98, 32)
        Me.HFEQBandwidth1.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.HFEQBandwidth1.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFEQBandwidth1.Name = "HFEQBandwidth1"
        Me.HFEQBandwidth1.Size = New System.Drawing.Size(66, 20)
        Me.HFEQBandwidth1.TabIndex = 7
        Me.HFEQBandwidth1.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'HFEQGain4
        '
        Me.HFEQGain4.DecimalPlaces = 1
        Me.HFEQGain4.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.HFEQGain4.Location = New System.Drawing.Point(415, 78)
        Me.HFEQGain4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.HFEQGain4.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.HFEQGain4.Name = "HFEQGain4"
        Me.HFEQGain4.Size = New System.Drawing.Size(66, 20)
        Me.HFEQGain4.TabIndex = 21
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(6, 59)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(79, 13)
        Me.Label52.TabIndex = 2
        Me.Label52.Text = "Frequency (Hz)"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFEQFrequency1
        '
        Me.HFEQFrequency1.Location = New System.Drawing.Point(98, 55)
        Me.HFEQFrequency1.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HFEQFrequency1.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HFEQFrequency1.Name = "HFEQFrequency1"
        Me.HFEQFrequency1.Size = New System.Drawing.Size(66, 20)
        Me.HFEQFrequency1.TabIndex = 8
        Me.HFEQFrequency1.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'HFEQFrequency4
        '
        Me.HFEQFrequency4.Location = New System.Drawing.Point(415, 55)
        Me.HFEQFrequency4.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HFEQFrequency4.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HFEQFrequency4.Name = "HFEQFrequency4"
        Me.HFEQFrequency4.Size = New System.Drawing.Size(66, 20)
        Me.HFEQFrequency4.TabIndex = 20
        Me.HFEQFrequency4.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(34, 82)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(51, 13)
        Me.Label53.TabIndex = 1
        Me.Label53.Text = "Gain (dB)"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HFEQBandwidth4
        '
        Me.HFEQBandwidth4.DecimalPlaces = 3
        Me.HFEQBandwidth4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFEQBandwidth4.Location = New System.Drawing.Point(415, 32)
        Me.HFEQBandwidth4.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.HFEQBandwidth4.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFEQBandwidth4.Name = "HFEQBandwidth4"
        Me.HFEQBandwidth4.Size = New System.Drawing.Size(66, 20)
        Me.HFEQBandwidth4.TabIndex = 19
        Me.HFEQBandwidth4.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'HFEQGain1
        '
        Me.HFEQGain1.DecimalPlaces = 1
        Me.HFEQGain1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.HFEQGain1.Location = New System.Drawing.Point(98, 78)
        Me.HFEQGain1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.HFEQGain1.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.HFEQGain1.Name = "HFEQGain1"
        Me.HFEQGain1.Size = New System.Drawing.Size(66, 20)
        Me.HFEQGain1.TabIndex = 9
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(220, 15)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(28, 13)
        Me.Label50.TabIndex = 10
        Me.Label50.Text = "EQ2"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(431, 15)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(28, 13)
        Me.Label48.TabIndex = 18
        Me.Label48.Text = "EQ4"
        '
        'HFEQBandwidth2
        '
        Me.HFEQBandwidth2.DecimalPlaces = 3
        Me.HFEQBandwidth2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFEQBandwidth2.Location = New System.Drawing.Point(204, 32)
        Me.HFEQBandwidth2.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.HFEQBandwidth2.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFEQBandwidth2.Name = "HFEQBandwidth2"
        Me.HFEQBandwidth2.Size = New System.Drawing.Size(66, 20)
        Me.HFEQBandwidth2.TabIndex = 11
        Me.HFEQBandwidth2.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'HFEQGain3
        '
        Me.HFEQGain3.DecimalPlaces = 1
        Me.HFEQGain3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.HFEQGain3.Location = New System.Drawing.Point(314, 78)
        Me.HFEQGain3.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.HFEQGain3.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.HFEQGain3.Name = "HFEQGain3"
        Me.HFEQGain3.Size = New System.Drawing.Size(66, 20)
        Me.HFEQGain3.TabIndex = 17
        '
        'HFEQFrequency2
        '
        Me.HFEQFrequency2.Location = New System.Drawing.Point(204, 55)
        Me.HFEQFrequency2.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HFEQFrequency2.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HFEQFrequency2.Name = "HFEQFrequency2"
        Me.HFEQFrequency2.Size = New System.Drawing.Size(66, 20)
        Me.HFEQFrequency2.TabIndex = 12
        Me.HFEQFrequency2.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'HFEQGain2
        '
        Me.HFEQGain2.DecimalPlaces = 1
        Me.HFEQGain2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.HFEQGain2.Location = New System.Drawing.Point(204, 78)
        Me.HFEQGain2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.HFEQGain2.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.HFEQGain2.Name = "HFEQGain2"
        Me.HFEQGain2.Size = New System.Drawing.Size(66, 20)
        Me.HFEQGain2.TabIndex = 13
        '
        'HFEQFrequency3
        '
        Me.HFEQFrequency3.Location = New System.Drawing.Point(314, 55)
        Me.HFEQFrequency3.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HFEQFrequency3.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HFEQFrequency3.Name = "HFEQFrequency3"
        Me.HFEQFrequency3.Size = New System.Drawing.Size(66, 20)
        Me.HFEQFrequency3.TabIndex = 16
        Me.HFEQFrequency3.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(330, 15)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(28, 13)
        Me.Label49.TabIndex = 14
        Me.Label49.Text = "EQ3"
        '
        'HFEQBandwidth3
        '
        Me.HFEQBandwidth3.DecimalPlaces = 3
        Me.HFEQBandwidth3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFEQBandwidth3.Location = New System.Drawing.Point(314, 32)
        Me.HFEQBandwidth3.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.HFEQBandwidth3.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HFEQBandwidth3.Name = "HFEQBandwidth3"
        Me.HFEQBandwidth3.Size = New System.Drawing.Size(66, 20)
        Me.HFEQBandwidth3.TabIndex = 15
        Me.HFEQBandwidth3.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'HFDelayBox
        '
        Me.HFDelayBox.Controls.Add(Me.HFDelay)
        Me.HFDelayBox.Controls.Add(Me.Label47)
        Me.HFDelayBox.Location = New System.Drawing.Point(421, 201)
        Me.HFDelayBox.Name = "HFDelayBox"
        Me.HFDelayBox.Size = New System.Drawing.Size(95, 50)
        Me.HFDelayBox.TabIndex = 80
        Me.HFDelayBox.TabStop = False
        Me.HFDelayBox.Text = "Delay"
        '
        'HFDelay
        '
        Me.HFDelay.DecimalPlaces = 3
        Me.HFDelay.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.HFDelay.Location = New System.Drawing.Point(6, 17)
        Me.HFDelay.Maximum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.HFDelay.Name = "HFDelay"
        Me.HFDelay.Size = New System.Drawing.Size(63, 20)
        Me.HFDelay.TabIndex = 0
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(70, 21)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(20, 13)
        Me.Label47.TabIndex = 1
        Me.Label47.Text = "ms"
        '
        'HFGainBox
        '
        Me.HFGainBox.Controls.Add(Me.HFGain)
        Me.HFGainBox.Controls.Add(Me.Label46)
        Me.HFGainBox.Controls.Add(Me.HFGainInvertButton)
        Me.HFGainBox.Location = New System.Drawing.Point(44, 201)
        Me.HFGainBox.Name = "HFGainBox"
        Me.HFGainBox.Size = New System.Drawing.Size(89, 82)
        Me.HFGainBox.TabIndex = 80
        Me.HFGainBox.TabStop = False
        Me.HFGainBox.Text = "Gain"
        '
        'HFGain
        '
        Me.HFGain.DecimalPlaces = 1
        Me.HFGain.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.HFGain.Location = New System.Drawing.Point(6, 16)
        Me.HFGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.HFGain.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.HFGain.Name = "HFGain"
        Me.HFGain.Size = New System.Drawing.Size(54, 20)
        Me.HFGain.TabIndex = 0
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(66, 19)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(20, 13)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "dB"
        '
        'HFGainInvertButton
        '
        Me.HFGainInvertButton.BackColor = System.Drawing.Color.Transparent
        Me.HFGainInvertButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HFGainInvertButton.Location = New System.Drawing.Point(15, 42)
        Me.HFGainInvertButton.Name = "HFGainInvertButton"
        Me.HFGainInvertButton.Size = New System.Drawing.Size(34, 27)
        Me.HFGainInvertButton.TabIndex = 3
        Me.HFGainInvertButton.Text = "±"
        Me.HFGainInvertButton.UseVisualStyleBackColor = False
        '
        'HFHighPassBox
        '
        Me.HFHighPassBox.Controls.Add(Me.HFHighPassBypass)
        Me.HFHighPassBox.Controls.Add(Me.HFHighPassType)
        Me.HFHighPassBox.Controls.Add(Me.HFHighPassFreq)
        Me.HFHighPassBox.Controls.Add(Me.HFHighPassSlope)
        Me.HFHighPassBox.Controls.Add(Me.Label55)
        Me.HFHighPassBox.Controls.Add(Me.Label56)
        Me.HFHighPassBox.Controls.Add(Me.Label57)
        Me.HFHighPassBox.Location = New System.Drawing.Point(6, 6)
        Me.HFHighPassBox.Name = "HFHighPassBox"
        Me.HFHighPassBox.Size = New System.Drawing.Size(260, 72)
        Me.HFHighPassBox.TabIndex = 78
        Me.HFHighPassBox.TabStop = False
        Me.HFHighPassBox.Text = "High Pass"
        '
        'HFHighPassBypass
        '
        Me.HFHighPassBypass.Location = New System.Drawing.Point(179, 16)
        Me.HFHighPassBypass.Name = "HFHighPassBypass"
        Me.HFHighPassBypass.Size = New System.Drawing.Size(75, 23)
        Me.HFHighPassBypass.TabIndex = 72
        Me.HFHighPassBypass.Text = "Bypass"
        Me.HFHighPassBypass.UseVisualStyleBackColor = True
        '
        'HFHighPassType
        '
        Me.HFHighPassType.BackColor = System.Drawing.Color.White
        Me.HFHighPassType.Items.Add("Bessel")
        Me.HFHighPassType.Items.Add("Butterworth")
        Me.HFHighPassType.Items.Add("Linkwitz-Riley")
        Me.HFHighPassType.Location = New System.Drawing.Point(38, 19)
        Me.HFHighPassType.Name = "HFHighPassType"
        Me.HFHighPassType.ReadOnly = True
        Me.HFHighPassType.Size = New System.Drawing.Size(88, 20)
        Me.HFHighPassType.TabIndex = 65
        Me.HFHighPassType.Text = "Type"
        '
        'HFHighPassFreq
        '
        Me.HFHighPassFreq.Location = New System.Drawing.Point(198, 42)
        Me.HFHighPassFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HFHighPassFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HFHighPassFreq.Name = "HFHighPassFreq"
        Me.HFHighPassFreq.Size = New System.Drawing.Size(56, 20)
        Me.HFHighPassFreq.TabIndex = 67
        Me.HFHighPassFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HFHighPassFreq.Value = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'HFHighPassSlope
        '
        Me.HFHighPassSlope.BackColor = System.Drawing.Color.White
        Me.HFHighPassSlope.Items.Add("6 dB/Oct")
        Me.HFHighPassSlope.Items.Add("12 dB/Oct")
        Me.HFHighPassSlope.Items.Add("18 dB/Oct")
        Me.HFHighPassSlope.Items.Add("24 dB/Oct")
        Me.HFHighPassSlope.Location = New System.Drawing.Point(38, 42)
        Me.HFHighPassSlope.Name = "HFHighPassSlope"
        Me.HFHighPassSlope.ReadOnly = True
        Me.HFHighPassSlope.Size = New System.Drawing.Size(88, 20)
        Me.HFHighPassSlope.TabIndex = 66
        Me.HFHighPassSlope.Text = "Slope"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(3, 46)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(34, 13)
        Me.Label55.TabIndex = 75
        Me.Label55.Text = "Slope"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 23)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(31, 13)
        Me.Label56.TabIndex = 74
        Me.Label56.Text = "Type"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(142, 46)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(57, 13)
        Me.Label57.TabIndex = 73
        Me.Label57.Text = "Frequency"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabGlobalIO
        '
        Me.TabGlobalIO.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TabGlobalIO.Controls.Add(Me.GroupBox4)
        Me.TabGlobalIO.Controls.Add(Me.GroupBox1)
        Me.TabGlobalIO.Location = New System.Drawing.Point(4, 29)
        Me.TabGlobalIO.Name = "TabGlobalIO"
        Me.TabGlobalIO.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGlobalIO.Size = New System.Drawing.Size(567, 450)
        Me.TabGlobalIO.TabIndex = 2
        Me.TabGlobalIO.Text = "Global I/O"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 46)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(555, 167)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Digital Audio (Analog / AES)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown8)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown7)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown6)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown5)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(543, 65)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Input"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 1
        Me.NumericUpDown1.Location = New System.Drawing.Point(38, 19)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown1.TabIndex = 0
        Me.NumericUpDown1.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.DecimalPlaces = 1
        Me.NumericUpDown2.Location = New System.Drawing.Point(97, 19)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown2.TabIndex = 1
        Me.NumericUpDown2.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.DecimalPlaces = 1
        Me.NumericUpDown3.Location = New System.Drawing.Point(156, 19)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown3.TabIndex = 2
        Me.NumericUpDown3.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.DecimalPlaces = 1
        Me.NumericUpDown4.Location = New System.Drawing.Point(215, 19)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown4.TabIndex = 3
        Me.NumericUpDown4.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.DecimalPlaces = 1
        Me.NumericUpDown5.Location = New System.Drawing.Point(274, 19)
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown5.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown5.TabIndex = 4
        Me.NumericUpDown5.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.DecimalPlaces = 1
        Me.NumericUpDown6.Location = New System.Drawing.Point(333, 19)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown6.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown6.TabIndex = 5
        Me.NumericUpDown6.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.DecimalPlaces = 1
        Me.NumericUpDown7.Location = New System.Drawing.Point(392, 19)
        Me.NumericUpDown7.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown7.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown7.TabIndex = 6
        Me.NumericUpDown7.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown8
        '
        Me.NumericUpDown8.DecimalPlaces = 1
        Me.NumericUpDown8.Location = New System.Drawing.Point(451, 19)
        Me.NumericUpDown8.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown8.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown8.TabIndex = 7
        Me.NumericUpDown8.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(38, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(97, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(156, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(215, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(274, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(333, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(392, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(451, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Controls.Add(Me.Label44)
        Me.GroupBox3.Controls.Add(Me.Label45)
        Me.GroupBox3.Controls.Add(Me.Label58)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown9)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown10)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown11)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown12)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown13)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown14)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown15)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown16)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 90)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(543, 65)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Output"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(451, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "8"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(392, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "7"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(333, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "6"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(274, 42)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(53, 12)
        Me.Label35.TabIndex = 12
        Me.Label35.Text = "5"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(215, 42)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(53, 12)
        Me.Label43.TabIndex = 11
        Me.Label43.Text = "4"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(156, 42)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 12)
        Me.Label44.TabIndex = 10
        Me.Label44.Text = "3"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(97, 42)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(53, 12)
        Me.Label45.TabIndex = 9
        Me.Label45.Text = "2"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(38, 42)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(53, 12)
        Me.Label58.TabIndex = 8
        Me.Label58.Text = "1"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NumericUpDown9
        '
        Me.NumericUpDown9.DecimalPlaces = 1
        Me.NumericUpDown9.Location = New System.Drawing.Point(451, 19)
        Me.NumericUpDown9.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown9.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown9.Name = "NumericUpDown9"
        Me.NumericUpDown9.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown9.TabIndex = 7
        Me.NumericUpDown9.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown10
        '
        Me.NumericUpDown10.DecimalPlaces = 1
        Me.NumericUpDown10.Location = New System.Drawing.Point(392, 19)
        Me.NumericUpDown10.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown10.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown10.Name = "NumericUpDown10"
        Me.NumericUpDown10.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown10.TabIndex = 6
        Me.NumericUpDown10.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown11
        '
        Me.NumericUpDown11.DecimalPlaces = 1
        Me.NumericUpDown11.Location = New System.Drawing.Point(333, 19)
        Me.NumericUpDown11.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown11.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown11.Name = "NumericUpDown11"
        Me.NumericUpDown11.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown11.TabIndex = 5
        Me.NumericUpDown11.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown12
        '
        Me.NumericUpDown12.DecimalPlaces = 1
        Me.NumericUpDown12.Location = New System.Drawing.Point(274, 19)
        Me.NumericUpDown12.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown12.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown12.Name = "NumericUpDown12"
        Me.NumericUpDown12.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown12.TabIndex = 4
        Me.NumericUpDown12.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown13
        '
        Me.NumericUpDown13.DecimalPlaces = 1
        Me.NumericUpDown13.Location = New System.Drawing.Point(215, 19)
        Me.NumericUpDown13.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown13.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown13.Name = "NumericUpDown13"
        Me.NumericUpDown13.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown13.TabIndex = 3
        Me.NumericUpDown13.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown14
        '
        Me.NumericUpDown14.DecimalPlaces = 1
        Me.NumericUpDown14.Location = New System.Drawing.Point(156, 19)
        Me.NumericUpDown14.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown14.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown14.Name = "NumericUpDown14"
        Me.NumericUpDown14.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown14.TabIndex = 2
        Me.NumericUpDown14.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown15
        '
        Me.NumericUpDown15.DecimalPlaces = 1
        Me.NumericUpDown15.Location = New System.Drawing.Point(97, 19)
        Me.NumericUpDown15.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown15.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown15.Name = "NumericUpDown15"
        Me.NumericUpDown15.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown15.TabIndex = 1
        Me.NumericUpDown15.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown16
        '
        Me.NumericUpDown16.DecimalPlaces = 1
        Me.NumericUpDown16.Location = New System.Drawing.Point(38, 19)
        Me.NumericUpDown16.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown16.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown16.Name = "NumericUpDown16"
        Me.NumericUpDown16.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown16.TabIndex = 0
        Me.NumericUpDown16.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 237)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(555, 167)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "CalriLix"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label59)
        Me.GroupBox5.Controls.Add(Me.Label60)
        Me.GroupBox5.Controls.Add(Me.Label61)
        Me.GroupBox5.Controls.Add(Me.Label62)
        Me.GroupBox5.Controls.Add(Me.Label63)
        Me.GroupBox5.Controls.Add(Me.Label64)
        Me.GroupBox5.Controls.Add(Me.Label65)
        Me.GroupBox5.Controls.Add(Me.Label66)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown17)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown18)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown19)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown20)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown21)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown22)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown23)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown24)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 90)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(543, 65)
        Me.GroupBox5.TabIndex = 16
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Tx"
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(451, 42)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(53, 12)
        Me.Label59.TabIndex = 15
        Me.Label59.Text = "8"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(392, 42)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(53, 12)
        Me.Label60.TabIndex = 14
        Me.Label60.Text = "7"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(333, 42)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(53, 12)
        Me.Label61.TabIndex = 13
        Me.Label61.Text = "6"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(274, 42)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(53, 12)
        Me.Label62.TabIndex = 12
        Me.Label62.Text = "5"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(215, 42)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(53, 12)
        Me.Label63.TabIndex = 11
        Me.Label63.Text = "4"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(156, 42)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(53, 12)
        Me.Label64.TabIndex = 10
        Me.Label64.Text = "3"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(97, 42)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(53, 12)
        Me.Label65.TabIndex = 9
        Me.Label65.Text = "2"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(38, 42)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(53, 12)
        Me.Label66.TabIndex = 8
        Me.Label66.Text = "1"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NumericUpDown17
        '
        Me.NumericUpDown17.DecimalPlaces = 1
        Me.NumericUpDown17.Location = New System.Drawing.Point(451, 19)
        Me.NumericUpDown17.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown17.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown17.Name = "NumericUpDown17"
        Me.NumericUpDown17.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown17.TabIndex = 7
        Me.NumericUpDown17.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown18
        '
        Me.NumericUpDown18.DecimalPlaces = 1
        Me.NumericUpDown18.Location = New System.Drawing.Point(392, 19)
        Me.NumericUpDown18.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown18.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown18.Name = "NumericUpDown18"
        Me.NumericUpDown18.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown18.TabIndex = 6
        Me.NumericUpDown18.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown19
        '
        Me.NumericUpDown19.DecimalPlaces = 1
        Me.NumericUpDown19.Location = New System.Drawing.Point(333, 19)
        Me.NumericUpDown19.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown19.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown19.Name = "NumericUpDown19"
        Me.NumericUpDown19.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown19.TabIndex = 5
        Me.NumericUpDown19.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown20
        '
        Me.NumericUpDown20.DecimalPlaces = 1
        Me.NumericUpDown20.Location = New System.Drawing.Point(274, 19)
        Me.NumericUpDown20.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown20.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown20.Name = "NumericUpDown20"
        Me.NumericUpDown20.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown20.TabIndex = 4
        Me.NumericUpDown20.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown21
        '
        Me.NumericUpDown21.DecimalPlaces = 1
        Me.NumericUpDown21.Location = New System.Drawing.Point(215, 19)
        Me.NumericUpDown21.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown21.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown21.Name = "NumericUpDown21"
        Me.NumericUpDown21.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown21.TabIndex = 3
        Me.NumericUpDown21.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown22
        '
        Me.NumericUpDown22.DecimalPlaces = 1
        Me.NumericUpDown22.Location = New System.Drawing.Point(156, 19)
        Me.NumericUpDown22.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown22.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown22.Name = "NumericUpDown22"
        Me.NumericUpDown22.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown22.TabIndex = 2
        Me.NumericUpDown22.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown23
        '
        Me.NumericUpDown23.DecimalPlaces = 1
        Me.NumericUpDown23.Location = New System.Drawing.Point(97, 19)
        Me.NumericUpDown23.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown23.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown23.Name = "NumericUpDown23"
        Me.NumericUpDown23.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown23.TabIndex = 1
        Me.NumericUpDown23.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown24
        '
        Me.NumericUpDown24.DecimalPlaces = 1
        Me.NumericUpDown24.Location = New System.Drawing.Point(38, 19)
        Me.NumericUpDown24.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown24.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown24.Name = "NumericUpDown24"
        Me.NumericUpDown24.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown24.TabIndex = 0
        Me.NumericUpDown24.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label67)
        Me.GroupBox6.Controls.Add(Me.Label68)
        Me.GroupBox6.Controls.Add(Me.Label69)
        Me.GroupBox6.Controls.Add(Me.Label70)
        Me.GroupBox6.Controls.Add(Me.Label71)
        Me.GroupBox6.Controls.Add(Me.Label72)
        Me.GroupBox6.Controls.Add(Me.Label73)
        Me.GroupBox6.Controls.Add(Me.Label74)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown25)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown26)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown27)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown28)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown29)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown30)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown31)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown32)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(543, 65)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Rx"
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(451, 42)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(53, 12)
        Me.Label67.TabIndex = 15
        Me.Label67.Text = "8"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(392, 42)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(53, 12)
        Me.Label68.TabIndex = 14
        Me.Label68.Text = "7"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(333, 42)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(53, 12)
        Me.Label69.TabIndex = 13
        Me.Label69.Text = "6"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(274, 42)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(53, 12)
        Me.Label70.TabIndex = 12
        Me.Label70.Text = "5"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(215, 42)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(53, 12)
        Me.Label71.TabIndex = 11
        Me.Label71.Text = "4"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(156, 42)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(53, 12)
        Me.Label72.TabIndex = 10
        Me.Label72.Text = "3"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(97, 42)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(53, 12)
        Me.Label73.TabIndex = 9
        Me.Label73.Text = "2"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(38, 42)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(53, 12)
        Me.Label74.TabIndex = 8
        Me.Label74.Text = "1"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NumericUpDown25
        '
        Me.NumericUpDown25.DecimalPlaces = 1
        Me.NumericUpDown25.Location = New System.Drawing.Point(451, 19)
        Me.NumericUpDown25.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown25.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown25.Name = "NumericUpDown25"
        Me.NumericUpDown25.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown25.TabIndex = 7
        Me.NumericUpDown25.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown26
        '
        Me.NumericUpDown26.DecimalPlaces = 1
        Me.NumericUpDown26.Location = New System.Drawing.Point(392, 19)
        Me.NumericUpDown26.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown26.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown26.Name = "NumericUpDown26"
        Me.NumericUpDown26.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown26.TabIndex = 6
        Me.NumericUpDown26.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown27
        '
        Me.NumericUpDown27.DecimalPlaces = 1
        Me.NumericUpDown27.Location = New System.Drawing.Point(333, 19)
        Me.NumericUpDown27.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown27.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown27.Name = "NumericUpDown27"
        Me.NumericUpDown27.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown27.TabIndex = 5
        Me.NumericUpDown27.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown28
        '
        Me.NumericUpDown28.DecimalPlaces = 1
        Me.NumericUpDown28.Location = New System.Drawing.Point(274, 19)
        Me.NumericUpDown28.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown28.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown28.Name = "NumericUpDown28"
        Me.NumericUpDown28.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown28.TabIndex = 4
        Me.NumericUpDown28.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown29
        '
        Me.NumericUpDown29.DecimalPlaces = 1
        Me.NumericUpDown29.Location = New System.Drawing.Point(215, 19)
        Me.NumericUpDown29.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown29.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown29.Name = "NumericUpDown29"
        Me.NumericUpDown29.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown29.TabIndex = 3
        Me.NumericUpDown29.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown30
        '
        Me.NumericUpDown30.DecimalPlaces = 1
        Me.NumericUpDown30.Location = New System.Drawing.Point(156, 19)
        Me.NumericUpDown30.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown30.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown30.Name = "NumericUpDown30"
        Me.NumericUpDown30.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown30.TabIndex = 2
        Me.NumericUpDown30.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown31
        '
        Me.NumericUpDown31.DecimalPlaces = 1
        Me.NumericUpDown31.Location = New System.Drawing.Point(97, 19)
        Me.NumericUpDown31.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown31.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown31.Name = "NumericUpDown31"
        Me.NumericUpDown31.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown31.TabIndex = 1
        Me.NumericUpDown31.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'NumericUpDown32
        '
        Me.NumericUpDown32.DecimalPlaces = 1
        Me.NumericUpDown32.Location = New System.Drawing.Point(38, 19)
        Me.NumericUpDown32.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown32.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumericUpDown32.Name = "NumericUpDown32"
        Me.NumericUpDown32.Size = New System.Drawing.Size(53, 20)
        Me.NumericUpDown32.TabIndex = 0
        Me.NumericUpDown32.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'CrossoverPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Controls.Add(Me.TabControlCrossover)
        Me.Name = "CrossoverPanel"
        Me.Size = New System.Drawing.Size(575, 483)
        Me.TabControlCrossover.ResumeLayout(False)
        Me.TabAllPass.ResumeLayout(False)
        Me.APBox5.ResumeLayout(False)
        CType(Me.AllPassQ5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AllPassFreq5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.APBox4.ResumeLayout(False)
        CType(Me.AllPassQ4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AllPassFreq4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.APBox3.ResumeLayout(False)
        CType(Me.AllPassQ3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AllPassFreq3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.APBox2.ResumeLayout(False)
        CType(Me.AllPassQ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AllPassFreq2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.APBox1.ResumeLayout(False)
        CType(Me.AllPassQ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AllPassFreq1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TotalAPFiltersBox.ResumeLayout(False)
        Me.TotalAPFiltersBox.PerformLayout()
        CType(Me.APArrow2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APArrow3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APArrow5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APArrow4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APArrow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabChannels.ResumeLayout(False)
        Me.TabControlChannels.ResumeLayout(False)
        Me.TabLF.ResumeLayout(False)
        Me.LFLowPassBox.ResumeLayout(False)
        Me.LFLowPassBox.PerformLayout()
        CType(Me.LFLowPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LFHighPassBox.ResumeLayout(False)
        Me.LFHighPassBox.PerformLayout()
        CType(Me.LFHighPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LFEQBox.ResumeLayout(False)
        Me.LFEQBox.PerformLayout()
        CType(Me.LFEQGain4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQBandwidth1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQFrequency4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQFrequency1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQGain1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQBandwidth4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQBandwidth2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQFrequency2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQGain2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQGain3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQBandwidth3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LFEQFrequency3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LFGainBox.ResumeLayout(False)
        Me.LFGainBox.PerformLayout()
        CType(Me.LFGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LFDelayBox.ResumeLayout(False)
        Me.LFDelayBox.PerformLayout()
        CType(Me.LFDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMF.ResumeLayout(False)
        Me.MFLowPassBox.ResumeLayout(False)
        Me.MFLowPassBox.PerformLayout()
        CType(Me.MFLowPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MFEQBox.ResumeLayout(False)
        Me.MFEQBox.PerformLayout()
        CType(Me.MFEQBandwidth1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQGain4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQFrequency1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQGain1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQFrequency4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQBandwidth2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQBandwidth4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQFrequency2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQGain2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQGain3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQBandwidth3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MFEQFrequency3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MFDelayBox.ResumeLayout(False)
        Me.MFDelayBox.PerformLayout()
        CType(Me.MFDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MFGainBox.ResumeLayout(False)
        Me.MFGainBox.PerformLayout()
        CType(Me.MFGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MFHighPassBox.ResumeLayout(False)
        Me.MFHighPassBox.PerformLayout()
        CType(Me.MFHighPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabHF.ResumeLayout(False)
        Me.HFEQBox.ResumeLayout(False)
        Me.HFEQBox.PerformLayout()
        CType(Me.HFEQBandwidth1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQGain4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQFrequency1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQFrequency4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQBandwidth4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQGain1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQBandwidth2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQGain3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQFrequency2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQGain2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQFrequency3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HFEQBandwidth3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HFDelayBox.ResumeLayout(False)
        Me.HFDelayBox.PerformLayout()
        CType(Me.HFDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HFGainBox.ResumeLayout(False)
        Me.HFGainBox.PerformLayout()
        CType(Me.HFGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HFHighPassBox.ResumeLayout(False)
        Me.HFHighPassBox.PerformLayout()
        CType(Me.HFHighPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGlobalIO.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.NumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.NumericUpDown17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown24, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.NumericUpDown25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown32, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
