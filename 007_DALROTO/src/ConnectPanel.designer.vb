Partial Class ConnectPanel
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConnectPanel))
        Me.PanelCNOut2 = New System.Windows.Forms.Panel
        Me.RadioCNOut2FB3 = New System.Windows.Forms.RadioButton
        Me.RadioCNOut2Analog1 = New System.Windows.Forms.RadioButton
        Me.RadioCNOut2Analog2 = New System.Windows.Forms.RadioButton
        Me.RadioCNOut2Main = New System.Windows.Forms.RadioButton
        Me.RadioCNOut2Priority = New System.Windows.Forms.RadioButton
        Me.RadioCNOut2FBMix = New System.Windows.Forms.RadioButton
        Me.RadioCNOut2FB1 = New System.Windows.Forms.RadioButton
        Me.RadioCNOut2None = New System.Windows.Forms.RadioButton
        Me.RadioCNOut2FB2 = New System.Windows.Forms.RadioButton
        Me.PanelCNOut1 = New System.Windows.Forms.Panel
        Me.RadioCNOut1None = New System.Windows.Forms.RadioButton
        Me.RadioCNOut1Analog1 = New System.Windows.Forms.RadioButton
        Me.RadioCNOut1Analog2 = New System.Windows.Forms.RadioButton
        Me.RadioCNOut1Main = New System.Windows.Forms.RadioButton
        Me.RadioCNOut1Priority = New System.Windows.Forms.RadioButton
        Me.RadioCNOut1FBMix = New System.Windows.Forms.RadioButton
        Me.RadioCNOut1FB1 = New System.Windows.Forms.RadioButton
        Me.RadioCNOut1FB2 = New System.Windows.Forms.RadioButton
        Me.RadioCNOut1FB3 = New System.Windows.Forms.RadioButton
        Me.DuckerCheck = New System.Windows.Forms.CheckBox
        Me.InputCheck = New System.Windows.Forms.CheckBox
        Me.LoadPresetUpDown = New System.Windows.Forms.NumericUpDown
        Me.DSPIOTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.InputTitleLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.CalrilixLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutFB3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutFB2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutFB1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutFBMix = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutPriority = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutMain = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutAnalog2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutAnalog1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelCNOutNone = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelInputAES2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelInputAES1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelInputCalrilix2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelInputCalrilix1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelInputAnalog2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelInputNone = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelInputAnalog1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Cob2Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.Cob1Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckingLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.InputLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ControlSeperator4 = New System.Windows.Forms.Panel
        Me.LoadPresetButton = New System.Windows.Forms.Button
        Me.MonitorIcon = New System.Windows.Forms.PictureBox
        Me.BeamButton = New System.Windows.Forms.Button
        Me.InputPanel = New System.Windows.Forms.Panel
        Me.PresenceAES2 = New System.Windows.Forms.Label
        Me.PresenceAES1 = New System.Windows.Forms.Label
        Me.PresenceCalrilix2 = New System.Windows.Forms.Label
        Me.PresenceCalrilix1 = New System.Windows.Forms.Label
        Me.PresenceAnalog2 = New System.Windows.Forms.Label
        Me.PresenceAnalog1 = New System.Windows.Forms.Label
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.RadioMainAES2 = New System.Windows.Forms.RadioButton
        Me.RadioMainNone = New System.Windows.Forms.RadioButton
        Me.RadioMainAnalog1 = New System.Windows.Forms.RadioButton
        Me.RadioMainAES1 = New System.Windows.Forms.RadioButton
        Me.RadioMainCalrilix2 = New System.Windows.Forms.RadioButton
        Me.RadioMainAnalog2 = New System.Windows.Forms.RadioButton
        Me.RadioMainCalrilix1 = New System.Windows.Forms.RadioButton
        Me.PanelPriority = New System.Windows.Forms.Panel
        Me.RadioPriorityAES1 = New System.Windows.Forms.RadioButton
        Me.RadioPriorityNone = New System.Windows.Forms.RadioButton
        Me.RadioPriorityAES2 = New System.Windows.Forms.RadioButton
        Me.RadioPriorityAnalog1 = New System.Windows.Forms.RadioButton
        Me.RadioPriorityCalrilix2 = New System.Windows.Forms.RadioButton
        Me.RadioPriorityAnalog2 = New System.Windows.Forms.RadioButton
        Me.RadioPriorityCalrilix1 = New System.Windows.Forms.RadioButton
        Me.PresenceAnalog1Panel = New System.Windows.Forms.PictureBox
        Me.PresenceAnalog2Panel = New System.Windows.Forms.PictureBox
        Me.PresenceCalrilix1Panel = New System.Windows.Forms.PictureBox
        Me.PresenceAES2Panel = New System.Windows.Forms.PictureBox
        Me.PresenceCalrilix2Panel = New System.Windows.Forms.PictureBox
        Me.PresenceAES1Panel = New System.Windows.Forms.PictureBox
        Me.PadButton = New System.Windows.Forms.Button
        Me.ConnectSeparator = New System.Windows.Forms.Panel
        Me.CNRoutingPanel = New System.Windows.Forms.Panel
        Me.CNIOCanvas = New DALROTO.CNIOConnectionCanvas
        Me.ICArrayLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.CalrilixRoutingTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.DSPAvatar = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1Ch1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1 = New System.Windows.Forms.Panel
        Me.Rx1Label = New DALROTO.AnyAngleLabel
        Me.CNDataRx1Ch8 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx1Ch8Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch7 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx1Ch7Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch6 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx1Ch6Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch5 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx1Ch5Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch4 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx1Ch4Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx1Ch3Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx1Ch2Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx1Ch1Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNRx2 = New System.Windows.Forms.Panel
        Me.Rx2Label = New DALROTO.AnyAngleLabel
        Me.CNDataRx2Ch8 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx2Ch8Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch7 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx2Ch7Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch6 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx2Ch6Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch5 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx2Ch5Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch4 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx2Ch4Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx2Ch3Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx2Ch2Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Rx2Ch1Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx2Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNRx1Ch2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1Ch3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1Ch4 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1Ch5 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1Ch6 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1Ch7 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx1Ch8 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx2Ch1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx2Ch2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx2Ch3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx2Ch4 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx2Ch5 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNTx1 = New System.Windows.Forms.Panel
        Me.CNTx1BR2 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1BR1 = New System.Windows.Forms.DomainUpDown
        Me.Tx1Label = New DALROTO.AnyAngleLabel
        Me.CNDataTx1Ch2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Tx1Ch2Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataTx1Ch1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Tx1Ch1Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNTx1Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNTx2 = New System.Windows.Forms.Panel
        Me.CNTx2BR2 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2BR1 = New System.Windows.Forms.DomainUpDown
        Me.Tx2Label = New DALROTO.AnyAngleLabel
        Me.CNDataTx2Ch2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Tx2Ch2Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNDataTx2Ch1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.Tx2Ch1Label = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNTx2Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNTx1Ch1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNTx1Ch2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNTx2Ch1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNTx2Ch2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNIn1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNIn2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNOut1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNOut2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.DSPInLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DSPOutLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRoutingCheck = New System.Windows.Forms.CheckBox
        Me.CNRx2Ch7 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx2Ch8 = New DALROTO.AntiAliasLabel(Me.components)
        Me.CNRx2Ch6 = New DALROTO.AntiAliasLabel(Me.components)
        Me.PanelCNOut2.SuspendLayout()
        Me.PanelCNOut1.SuspendLayout()
        CType(Me.LoadPresetUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonitorIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InputPanel.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.PanelPriority.SuspendLayout()
        CType(Me.PresenceAnalog1Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresenceAnalog2Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresenceCalrilix1Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresenceAES2Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresenceCalrilix2Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PresenceAES1Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNRoutingPanel.SuspendLayout()
        Me.CNIOCanvas.SuspendLayout()
        Me.CNRx1.SuspendLayout()
        CType(Me.CNRx1Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNRx2.SuspendLayout()
        CType(Me.CNRx2Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNTx1.SuspendLayout()
        CType(Me.CNTx1Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNTx2.SuspendLayout()
        CType(Me.CNTx2Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelCNOut2
        '
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2FB3)
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2Analog1)
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2Analog2)
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2Main)
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2Priority)
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2FBMix)
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2FB1)
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2None)
        Me.PanelCNOut2.Controls.Add(Me.RadioCNOut2FB2)
        Me.PanelCNOut2.Location = New System.Drawing.Point(464, 73)
        Me.PanelCNOut2.Name = "PanelCNOut2"
        Me.PanelCNOut2.Size = New System.Drawing.Size(18, 168)
        Me.PanelCNOut2.TabIndex = 181
        '
        'RadioCNOut2FB3
        '
        Me.RadioCNOut2FB3.AutoSize = True
        Me.RadioCNOut2FB3.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2FB3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2FB3.Location = New System.Drawing.Point(2, 153)
        Me.RadioCNOut2FB3.Name = "RadioCNOut2FB3"
        Me.RadioCNOut2FB3.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2FB3.TabIndex = 117
        Me.RadioCNOut2FB3.UseVisualStyleBackColor = False
        '
        'RadioCNOut2Analog1
        '
        Me.RadioCNOut2Analog1.AutoSize = True
        Me.RadioCNOut2Analog1.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2Analog1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2Analog1.Location = New System.Drawing.Point(2, 20)
        Me.RadioCNOut2Analog1.Name = "RadioCNOut2Analog1"
        Me.RadioCNOut2Analog1.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2Analog1.TabIndex = 109
        Me.RadioCNOut2Analog1.UseVisualStyleBackColor = False
        '
        'RadioCNOut2Analog2
        '
        Me.RadioCNOut2Analog2.AutoSize = True
        Me.RadioCNOut2Analog2.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2Analog2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2Analog2.Location = New System.Drawing.Point(2, 39)
        Me.RadioCNOut2Analog2.Name = "RadioCNOut2Analog2"
        Me.RadioCNOut2Analog2.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2Analog2.TabIndex = 110
        Me.RadioCNOut2Analog2.UseVisualStyleBackColor = False
        '
        'RadioCNOut2Main
        '
        Me.RadioCNOut2Main.AutoSize = True
        Me.RadioCNOut2Main.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2Main.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2Main.Location = New System.Drawing.Point(2, 58)
        Me.RadioCNOut2Main.Name = "RadioCNOut2Main"
        Me.RadioCNOut2Main.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2Main.TabIndex = 111
        Me.RadioCNOut2Main.UseVisualStyleBackColor = False
        '
        'RadioCNOut2Priority
        '
        Me.RadioCNOut2Priority.AutoSize = True
        Me.RadioCNOut2Priority.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2Priority.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2Priority.Location = New System.Drawing.Point(2, 77)
        Me.RadioCNOut2Priority.Name = "RadioCNOut2Priority"
        Me.RadioCNOut2Priority.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2Priority.TabIndex = 112
        Me.RadioCNOut2Priority.UseVisualStyleBackColor = False
        '
        'RadioCNOut2FBMix
        '
        Me.RadioCNOut2FBMix.AutoSize = True
        Me.RadioCNOut2FBMix.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2FBMix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2FBMix.Location = New System.Drawing.Point(2, 96)
        Me.RadioCNOut2FBMix.Name = "RadioCNOut2FBMix"
        Me.RadioCNOut2FBMix.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2FBMix.TabIndex = 113
        Me.RadioCNOut2FBMix.UseVisualStyleBackColor = False
        '
        'RadioCNOut2FB1
        '
        Me.RadioCNOut2FB1.AutoSize = True
        Me.RadioCNOut2FB1.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2FB1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2FB1.Location = New System.Drawing.Point(2, 115)
        Me.RadioCNOut2FB1.Name = "RadioCNOut2FB1"
        Me.RadioCNOut2FB1.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2FB1.TabIndex = 114
        Me.RadioCNOut2FB1.UseVisualStyleBackColor = False
        '
        'RadioCNOut2None
        '
        Me.RadioCNOut2None.AutoSize = True
        Me.RadioCNOut2None.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2None.Checked = True
        Me.RadioCNOut2None.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2None.Location = New System.Drawing.Point(2, 1)
        Me.RadioCNOut2None.Name = "RadioCNOut2None"
        Me.RadioCNOut2None.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2None.TabIndex = 115
        Me.RadioCNOut2None.TabStop = True
        Me.RadioCNOut2None.UseVisualStyleBackColor = False
        '
        'RadioCNOut2FB2
        '
        Me.RadioCNOut2FB2.AutoSize = True
        Me.RadioCNOut2FB2.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut2FB2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut2FB2.Location = New System.Drawing.Point(2, 134)
        Me.RadioCNOut2FB2.Name = "RadioCNOut2FB2"
        Me.RadioCNOut2FB2.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut2FB2.TabIndex = 116
        Me.RadioCNOut2FB2.UseVisualStyleBackColor = False
        '
        'PanelCNOut1
        '
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1None)
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1Analog1)
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1Analog2)
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1Main)
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1Priority)
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1FBMix)
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1FB1)
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1FB2)
        Me.PanelCNOut1.Controls.Add(Me.RadioCNOut1FB3)
        Me.PanelCNOut1.Location = New System.Drawing.Point(419, 73)
        Me.PanelCNOut1.Name = "PanelCNOut1"
        Me.PanelCNOut1.Size = New System.Drawing.Size(18, 168)
        Me.PanelCNOut1.TabIndex = 180
        '
        'RadioCNOut1None
        '
        Me.RadioCNOut1None.AutoSize = True
        Me.RadioCNOut1None.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1None.Checked = True
        Me.RadioCNOut1None.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1None.Location = New System.Drawing.Point(2, 1)
        Me.RadioCNOut1None.Name = "RadioCNOut1None"
        Me.RadioCNOut1None.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1None.TabIndex = 124
        Me.RadioCNOut1None.TabStop = True
        Me.RadioCNOut1None.UseVisualStyleBackColor = False
        '
        'RadioCNOut1Analog1
        '
        Me.RadioCNOut1Analog1.AutoSize = True
        Me.RadioCNOut1Analog1.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1Analog1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1Analog1.Location = New System.Drawing.Point(2, 20)
        Me.RadioCNOut1Analog1.Name = "RadioCNOut1Analog1"
        Me.RadioCNOut1Analog1.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1Analog1.TabIndex = 118
        Me.RadioCNOut1Analog1.UseVisualStyleBackColor = False
        '
        'RadioCNOut1Analog2
        '
        Me.RadioCNOut1Analog2.AutoSize = True
        Me.RadioCNOut1Analog2.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1Analog2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1Analog2.Location = New System.Drawing.Point(2, 39)
        Me.RadioCNOut1Analog2.Name = "RadioCNOut1Analog2"
        Me.RadioCNOut1Analog2.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1Analog2.TabIndex = 119
        Me.RadioCNOut1Analog2.UseVisualStyleBackColor = False
        '
        'RadioCNOut1Main
        '
        Me.RadioCNOut1Main.AutoSize = True
        Me.RadioCNOut1Main.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1Main.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1Main.Location = New System.Drawing.Point(2, 58)
        Me.RadioCNOut1Main.Name = "RadioCNOut1Main"
        Me.RadioCNOut1Main.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1Main.TabIndex = 120
        Me.RadioCNOut1Main.UseVisualStyleBackColor = False
        '
        'RadioCNOut1Priority
        '
        Me.RadioCNOut1Priority.AutoSize = True
        Me.RadioCNOut1Priority.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1Priority.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1Priority.Location = New System.Drawing.Point(2, 77)
        Me.RadioCNOut1Priority.Name = "RadioCNOut1Priority"
        Me.RadioCNOut1Priority.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1Priority.TabIndex = 121
        Me.RadioCNOut1Priority.UseVisualStyleBackColor = False
        '
        'RadioCNOut1FBMix
        '
        Me.RadioCNOut1FBMix.AutoSize = True
        Me.RadioCNOut1FBMix.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1FBMix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1FBMix.Location = New System.Drawing.Point(2, 96)
        Me.RadioCNOut1FBMix.Name = "RadioCNOut1FBMix"
        Me.RadioCNOut1FBMix.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1FBMix.TabIndex = 122
        Me.RadioCNOut1FBMix.UseVisualStyleBackColor = False
        '
        'RadioCNOut1FB1
        '
        Me.RadioCNOut1FB1.AutoSize = True
        Me.RadioCNOut1FB1.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1FB1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1FB1.Location = New System.Drawing.Point(2, 115)
        Me.RadioCNOut1FB1.Name = "RadioCNOut1FB1"
        Me.RadioCNOut1FB1.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1FB1.TabIndex = 123
        Me.RadioCNOut1FB1.UseVisualStyleBackColor = False
        '
        'RadioCNOut1FB2
        '
        Me.RadioCNOut1FB2.AutoSize = True
        Me.RadioCNOut1FB2.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1FB2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1FB2.Location = New System.Drawing.Point(2, 134)
        Me.RadioCNOut1FB2.Name = "RadioCNOut1FB2"
        Me.RadioCNOut1FB2.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1FB2.TabIndex = 125
        Me.RadioCNOut1FB2.UseVisualStyleBackColor = False
        '
        'RadioCNOut1FB3
        '
        Me.RadioCNOut1FB3.AutoSize = True
        Me.RadioCNOut1FB3.BackColor = System.Drawing.Color.Transparent
        Me.RadioCNOut1FB3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioCNOut1FB3.Location = New System.Drawing.Point(2, 153)
        Me.RadioCNOut1FB3.Name = "RadioCNOut1FB3"
        Me.RadioCNOut1FB3.Size = New System.Drawing.Size(13, 12)
        Me.RadioCNOut1FB3.TabIndex = 126
        Me.RadioCNOut1FB3.UseVisualStyleBackColor = False
        '
        'DuckerCheck
        '
        Me.DuckerCheck.BackColor = System.Drawing.Color.Transparent
        Me.DuckerCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DuckerCheck.Location = New System.Drawing.Point(160, 41)
        Me.DuckerCheck.Name = "DuckerCheck"
        Me.DuckerCheck.Size = New System.Drawing.Size(11, 11)
        Me.DuckerCheck.TabIndex = 158
        Me.DuckerCheck.Text = "Priority Input"
        Me.DuckerCheck.UseVisualStyleBackColor = False
        '
        'InputCheck
        '
        Me.InputCheck.BackColor = System.Drawing.Color.Transparent
        Me.InputCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.InputCheck.Location = New System.Drawing.Point(114, 41)
        Me.InputCheck.Name = "InputCheck"
        Me.InputCheck.Size = New System.Drawing.Size(11, 11)
        Me.InputCheck.TabIndex = 157
        Me.InputCheck.Text = "Input"
        Me.InputCheck.UseVisualStyleBackColor = False
        '
        'LoadPresetUpDown
        '
        Me.LoadPresetUpDown.BackColor = System.Drawing.Color.White
        Me.LoadPresetUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LoadPresetUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadPresetUpDown.Location = New System.Drawing.Point(334, 220)
        Me.LoadPresetUpDown.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.LoadPresetUpDown.Name = "LoadPresetUpDown"
        Me.LoadPresetUpDown.Size = New System.Drawing.Size(30, 18)
        Me.LoadPresetUpDown.TabIndex = 170
        Me.LoadPresetUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LoadPresetUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.LoadPresetUpDown.Visible = False
        '
        'DSPIOTitle
        '
        Me.DSPIOTitle.AutoSize = True
        Me.DSPIOTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DSPIOTitle.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSPIOTitle.ForeColor = System.Drawing.Color.Black
        Me.DSPIOTitle.Location = New System.Drawing.Point(227, 4)
        Me.DSPIOTitle.Name = "DSPIOTitle"
        Me.DSPIOTitle.Size = New System.Drawing.Size(149, 15)
        Me.DSPIOTitle.TabIndex = 187
        Me.DSPIOTitle.Text = "INTERNAL DSP CONNECTIONS"
        '
        'InputTitleLabel
        '
        Me.InputTitleLabel.AutoSize = True
        Me.InputTitleLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputTitleLabel.ForeColor = System.Drawing.Color.DimGray
        Me.InputTitleLabel.Location = New System.Drawing.Point(86, 26)
        Me.InputTitleLabel.Name = "InputTitleLabel"
        Me.InputTitleLabel.Size = New System.Drawing.Size(135, 15)
        Me.InputTitleLabel.TabIndex = 185
        Me.InputTitleLabel.Text = "ASSIGN AMPLIFIER INPUTS"
        '
        'CalrilixLabel
        '
        Me.CalrilixLabel.AutoSize = True
        Me.CalrilixLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalrilixLabel.ForeColor = System.Drawing.Color.DimGray
        Me.CalrilixLabel.Location = New System.Drawing.Point(376, 26)
        Me.CalrilixLabel.Name = "CalrilixLabel"
        Me.CalrilixLabel.Size = New System.Drawing.Size(145, 15)
        Me.CalrilixLabel.TabIndex = 184
        Me.CalrilixLabel.Text = "ASSIGN CALRILIX OUTPUTS"
        '
        'LabelCNOutFB3
        '
        Me.LabelCNOutFB3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutFB3.Location = New System.Drawing.Point(335, 227)
        Me.LabelCNOutFB3.Name = "LabelCNOutFB3"
        Me.LabelCNOutFB3.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutFB3.TabIndex = 179
        Me.LabelCNOutFB3.Text = "Monitor (Ch 3)"
        Me.LabelCNOutFB3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCNOutFB2
        '
        Me.LabelCNOutFB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutFB2.Location = New System.Drawing.Point(335, 208)
        Me.LabelCNOutFB2.Name = "LabelCNOutFB2"
        Me.LabelCNOutFB2.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutFB2.TabIndex = 178
        Me.LabelCNOutFB2.Text = "Monitor (Ch 2)"
        Me.LabelCNOutFB2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCNOutFB1
        '
        Me.LabelCNOutFB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutFB1.Location = New System.Drawing.Point(335, 189)
        Me.LabelCNOutFB1.Name = "LabelCNOutFB1"
        Me.LabelCNOutFB1.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutFB1.TabIndex = 177
        Me.LabelCNOutFB1.Text = "Monitor (Ch 1)"
        Me.LabelCNOutFB1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCNOutFBMix
        '
        Me.LabelCNOutFBMix.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutFBMix.Location = New System.Drawing.Point(335, 169)
        Me.LabelCNOutFBMix.Name = "LabelCNOutFBMix"
        Me.LabelCNOutFBMix.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutFBMix.TabIndex = 176
        Me.LabelCNOutFBMix.Text = "Monitor (All)"
        Me.LabelCNOutFBMix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCNOutPriority
        '
        Me.LabelCNOutPriority.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutPriority.Location = New System.Drawing.Point(335, 151)
        Me.LabelCNOutPriority.Name = "LabelCNOutPriority"
        Me.LabelCNOutPriority.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutPriority.TabIndex = 175
        Me.LabelCNOutPriority.Text = "Priority Input"
        Me.LabelCNOutPriority.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCNOutMain
        '
        Me.LabelCNOutMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutMain.Location = New System.Drawing.Point(335, 131)
        Me.LabelCNOutMain.Name = "LabelCNOutMain"
        Me.LabelCNOutMain.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutMain.TabIndex = 174
        Me.LabelCNOutMain.Text = "Main Input"
        Me.LabelCNOutMain.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCNOutAnalog2
        '
        Me.LabelCNOutAnalog2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutAnalog2.Location = New System.Drawing.Point(335, 112)
        Me.LabelCNOutAnalog2.Name = "LabelCNOutAnalog2"
        Me.LabelCNOutAnalog2.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutAnalog2.TabIndex = 173
        Me.LabelCNOutAnalog2.Text = "Analog 2"
        Me.LabelCNOutAnalog2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCNOutAnalog1
        '
        Me.LabelCNOutAnalog1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutAnalog1.Location = New System.Drawing.Point(335, 93)
        Me.LabelCNOutAnalog1.Name = "LabelCNOutAnalog1"
        Me.LabelCNOutAnalog1.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutAnalog1.TabIndex = 172
        Me.LabelCNOutAnalog1.Text = "Analog 1"
        Me.LabelCNOutAnalog1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCNOutNone
        '
        Me.LabelCNOutNone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCNOutNone.Location = New System.Drawing.Point(335, 74)
        Me.LabelCNOutNone.Name = "LabelCNOutNone"
        Me.LabelCNOutNone.Size = New System.Drawing.Size(80, 12)
        Me.LabelCNOutNone.TabIndex = 171
        Me.LabelCNOutNone.Text = "None"
        Me.LabelCNOutNone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInputAES2
        '
        Me.LabelInputAES2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInputAES2.Location = New System.Drawing.Point(52, 210)
        Me.LabelInputAES2.Name = "LabelInputAES2"
        Me.LabelInputAES2.Size = New System.Drawing.Size(55, 12)
        Me.LabelInputAES2.TabIndex = 170
        Me.LabelInputAES2.Text = "AES/EBU 2"
        Me.LabelInputAES2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInputAES1
        '
        Me.LabelInputAES1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInputAES1.Location = New System.Drawing.Point(52, 189)
        Me.LabelInputAES1.Name = "LabelInputAES1"
        Me.LabelInputAES1.Size = New System.Drawing.Size(55, 12)
        Me.LabelInputAES1.TabIndex = 169
        Me.LabelInputAES1.Text = "AES/EBU 1"
        Me.LabelInputAES1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInputCalrilix2
        '
        Me.LabelInputCalrilix2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInputCalrilix2.Location = New System.Drawing.Point(52, 152)
        Me.LabelInputCalrilix2.Name = "LabelInputCalrilix2"
        Me.LabelInputCalrilix2.Size = New System.Drawing.Size(55, 12)
        Me.LabelInputCalrilix2.TabIndex = 168
        Me.LabelInputCalrilix2.Text = "Calrilix 2"
        Me.LabelInputCalrilix2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInputCalrilix1
        '
        Me.LabelInputCalrilix1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInputCalrilix1.Location = New System.Drawing.Point(52, 133)
        Me.LabelInputCalrilix1.Name = "LabelInputCalrilix1"
        Me.LabelInputCalrilix1.Size = New System.Drawing.Size(55, 12)
        Me.LabelInputCalrilix1.TabIndex = 167
        Me.LabelInputCalrilix1.Text = "Calrilix 1"
        Me.LabelInputCalrilix1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInputAnalog2
        '
        Me.LabelInputAnalog2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInputAnalog2.Location = New System.Drawing.Point(52, 113)
        Me.LabelInputAnalog2.Name = "LabelInputAnalog2"
        Me.LabelInputAnalog2.Size = New System.Drawing.Size(55, 12)
        Me.LabelInputAnalog2.TabIndex = 166
        Me.LabelInputAnalog2.Text = "Analog 2"
        Me.LabelInputAnalog2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInputNone
        '
        Me.LabelInputNone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInputNone.Location = New System.Drawing.Point(52, 76)
        Me.LabelInputNone.Name = "LabelInputNone"
        Me.LabelInputNone.Size = New System.Drawing.Size(55, 12)
        Me.LabelInputNone.TabIndex = 164
        Me.LabelInputNone.Text = "None"
        Me.LabelInputNone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInputAnalog1
        '
        Me.LabelInputAnalog1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInputAnalog1.Location = New System.Drawing.Point(52, 94)
        Me.LabelInputAnalog1.Name = "LabelInputAnalog1"
        Me.LabelInputAnalog1.Size = New System.Drawing.Size(55, 12)
        Me.LabelInputAnalog1.TabIndex = 165
        Me.LabelInputAnalog1.Text = "Analog 1"
        Me.LabelInputAnalog1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Cob2Label
        '
        Me.Cob2Label.AutoSize = True
        Me.Cob2Label.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cob2Label.ForeColor = System.Drawing.Color.DimGray
        Me.Cob2Label.Location = New System.Drawing.Point(451, 47)
        Me.Cob2Label.Name = "Cob2Label"
        Me.Cob2Label.Size = New System.Drawing.Size(58, 30)
        Me.Cob2Label.TabIndex = 162
        Me.Cob2Label.Text = "OUTPUT 2 /" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "LISTEN"
        Me.Cob2Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Cob1Label
        '
        Me.Cob1Label.AutoSize = True
        Me.Cob1Label.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cob1Label.ForeColor = System.Drawing.Color.DimGray
        Me.Cob1Label.Location = New System.Drawing.Point(395, 53)
        Me.Cob1Label.Name = "Cob1Label"
        Me.Cob1Label.Size = New System.Drawing.Size(52, 15)
        Me.Cob1Label.TabIndex = 161
        Me.Cob1Label.Text = "OUTPUT 1"
        '
        'DuckingLabel
        '
        Me.DuckingLabel.AutoSize = True
        Me.DuckingLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckingLabel.ForeColor = System.Drawing.Color.DimGray
        Me.DuckingLabel.Location = New System.Drawing.Point(142, 53)
        Me.DuckingLabel.Name = "DuckingLabel"
        Me.DuckingLabel.Size = New System.Drawing.Size(51, 15)
        Me.DuckingLabel.TabIndex = 160
        Me.DuckingLabel.Text = "PRIORITY"
        '
        'InputLabel
        '
        Me.InputLabel.AutoSize = True
        Me.InputLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputLabel.ForeColor = System.Drawing.Color.DimGray
        Me.InputLabel.Location = New System.Drawing.Point(105, 53)
        Me.InputLabel.Name = "InputLabel"
        Me.InputLabel.Size = New System.Drawing.Size(32, 15)
        Me.InputLabel.TabIndex = 159
        Me.InputLabel.Text = "MAIN"
        '
        'ControlSeperator4
        '
        Me.ControlSeperator4.BackgroundImage = Global.DALROTO.My.Resources.Resources.horiz_line_135H
        Me.ControlSeperator4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ControlSeperator4.Location = New System.Drawing.Point(245, 174)
        Me.ControlSeperator4.Name = "ControlSeperator4"
        Me.ControlSeperator4.Size = New System.Drawing.Size(135, 2)
        Me.ControlSeperator4.TabIndex = 168
        Me.ControlSeperator4.Visible = False
        '
        'LoadPresetButton
        '
        Me.LoadPresetButton.BackgroundImage = Global.DALROTO.My.Resources.Resources.beam_steering
        Me.LoadPresetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LoadPresetButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.LoadPresetButton.FlatAppearance.BorderSize = 0
        Me.LoadPresetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LoadPresetButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadPresetButton.ForeColor = System.Drawing.Color.White
        Me.LoadPresetButton.Location = New System.Drawing.Point(253, 218)
        Me.LoadPresetButton.Name = "LoadPresetButton"
        Me.LoadPresetButton.Size = New System.Drawing.Size(75, 20)
        Me.LoadPresetButton.TabIndex = 171
        Me.LoadPresetButton.Text = "Load Preset"
        Me.LoadPresetButton.UseVisualStyleBackColor = True
        Me.LoadPresetButton.Visible = False
        '
        'MonitorIcon
        '
        Me.MonitorIcon.BackgroundImage = Global.DALROTO.My.Resources.Resources.connect_monitor_listen
        Me.MonitorIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MonitorIcon.Location = New System.Drawing.Point(481, 174)
        Me.MonitorIcon.Name = "MonitorIcon"
        Me.MonitorIcon.Size = New System.Drawing.Size(46, 69)
        Me.MonitorIcon.TabIndex = 188
        Me.MonitorIcon.TabStop = False
        '
        'BeamButton
        '
        Me.BeamButton.BackgroundImage = Global.DALROTO.My.Resources.Resources.beam_steering
        Me.BeamButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BeamButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.BeamButton.FlatAppearance.BorderSize = 0
        Me.BeamButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BeamButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BeamButton.ForeColor = System.Drawing.Color.White
        Me.BeamButton.Location = New System.Drawing.Point(274, 185)
        Me.BeamButton.Name = "BeamButton"
        Me.BeamButton.Size = New System.Drawing.Size(75, 20)
        Me.BeamButton.TabIndex = 169
        Me.BeamButton.Text = "Beam Steering"
        Me.BeamButton.UseVisualStyleBackColor = True
        Me.BeamButton.Visible = False
        '
        'InputPanel
        '
        Me.InputPanel.BackgroundImage = Global.DALROTO.My.Resources.Resources.connect_inputs_back
        Me.InputPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.InputPanel.Controls.Add(Me.PresenceAES2)
        Me.InputPanel.Controls.Add(Me.PresenceAES1)
        Me.InputPanel.Controls.Add(Me.PresenceCalrilix2)
        Me.InputPanel.Controls.Add(Me.PresenceCalrilix1)
        Me.InputPanel.Controls.Add(Me.PresenceAnalog2)
        Me.InputPanel.Controls.Add(Me.PresenceAnalog1)
        Me.InputPanel.Controls.Add(Me.PanelMain)
        Me.InputPanel.Controls.Add(Me.PanelPriority)
        Me.InputPanel.Controls.Add(Me.PresenceAnalog1Panel)
        Me.InputPanel.Controls.Add(Me.PresenceAnalog2Panel)
        Me.InputPanel.Controls.Add(Me.PresenceCalrilix1Panel)
        Me.InputPanel.Controls.Add(Me.PresenceAES2Panel)
        Me.InputPanel.Controls.Add(Me.PresenceCalrilix2Panel)
        Me.InputPanel.Controls.Add(Me.PresenceAES1Panel)
        Me.InputPanel.Location = New System.Drawing.Point(113, 65)
        Me.InputPanel.Name = "InputPanel"
        Me.InputPanel.Size = New System.Drawing.Size(165, 168)
        Me.InputPanel.TabIndex = 186
        '
        'PresenceAES2
        '
        Me.PresenceAES2.BackColor = System.Drawing.Color.Black
        Me.PresenceAES2.Location = New System.Drawing.Point(29, 147)
        Me.PresenceAES2.Name = "PresenceAES2"
        Me.PresenceAES2.Size = New System.Drawing.Size(5, 5)
        Me.PresenceAES2.TabIndex = 108
        '
        'PresenceAES1
        '
        Me.PresenceAES1.BackColor = System.Drawing.Color.Black
        Me.PresenceAES1.Location = New System.Drawing.Point(29, 126)
        Me.PresenceAES1.Name = "PresenceAES1"
        Me.PresenceAES1.Size = New System.Drawing.Size(5, 5)
        Me.PresenceAES1.TabIndex = 107
        '
        'PresenceCalrilix2
        '
        Me.PresenceCalrilix2.BackColor = System.Drawing.Color.Black
        Me.PresenceCalrilix2.Location = New System.Drawing.Point(29, 89)
        Me.PresenceCalrilix2.Name = "PresenceCalrilix2"
        Me.PresenceCalrilix2.Size = New System.Drawing.Size(5, 5)
        Me.PresenceCalrilix2.TabIndex = 106
        '
        'PresenceCalrilix1
        '
        Me.PresenceCalrilix1.BackColor = System.Drawing.Color.Black
        Me.PresenceCalrilix1.Location = New System.Drawing.Point(29, 70)
        Me.PresenceCalrilix1.Name = "PresenceCalrilix1"
        Me.PresenceCalrilix1.Size = New System.Drawing.Size(5, 5)
        Me.PresenceCalrilix1.TabIndex = 105
        '
        'PresenceAnalog2
        '
        Me.PresenceAnalog2.BackColor = System.Drawing.Color.Black
        Me.PresenceAnalog2.Location = New System.Drawing.Point(29, 51)
        Me.PresenceAnalog2.Name = "PresenceAnalog2"
        Me.PresenceAnalog2.Size = New System.Drawing.Size(5, 5)
        Me.PresenceAnalog2.TabIndex = 104
        '
        'PresenceAnalog1
        '
        Me.PresenceAnalog1.BackColor = System.Drawing.Color.Black
        Me.PresenceAnalog1.Location = New System.Drawing.Point(29, 32)
        Me.PresenceAnalog1.Name = "PresenceAnalog1"
        Me.PresenceAnalog1.Size = New System.Drawing.Size(5, 5)
        Me.PresenceAnalog1.TabIndex = 103
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.RadioMainAES2)
        Me.PanelMain.Controls.Add(Me.RadioMainNone)
        Me.PanelMain.Controls.Add(Me.RadioMainAnalog1)
        Me.PanelMain.Controls.Add(Me.RadioMainAES1)
        Me.PanelMain.Controls.Add(Me.RadioMainCalrilix2)
        Me.PanelMain.Controls.Add(Me.RadioMainAnalog2)
        Me.PanelMain.Controls.Add(Me.RadioMainCalrilix1)
        Me.PanelMain.Location = New System.Drawing.Point(0, 8)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(16, 152)
        Me.PanelMain.TabIndex = 142
        '
        'RadioMainAES2
        '
        Me.RadioMainAES2.AutoSize = True
        Me.RadioMainAES2.BackColor = System.Drawing.Color.Transparent
        Me.RadioMainAES2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioMainAES2.Location = New System.Drawing.Point(2, 134)
        Me.RadioMainAES2.Name = "RadioMainAES2"
        Me.RadioMainAES2.Size = New System.Drawing.Size(13, 12)
        Me.RadioMainAES2.TabIndex = 99
        Me.RadioMainAES2.UseVisualStyleBackColor = False
        '
        'RadioMainNone
        '
        Me.RadioMainNone.AutoSize = True
        Me.RadioMainNone.BackColor = System.Drawing.Color.Transparent
        Me.RadioMainNone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioMainNone.Location = New System.Drawing.Point(2, 1)
        Me.RadioMainNone.Name = "RadioMainNone"
        Me.RadioMainNone.Size = New System.Drawing.Size(13, 12)
        Me.RadioMainNone.TabIndex = 101
        Me.RadioMainNone.TabStop = True
        Me.RadioMainNone.UseVisualStyleBackColor = False
        Me.RadioMainNone.Visible = False
        '
        'RadioMainAnalog1
        '
        Me.RadioMainAnalog1.AutoSize = True
        Me.RadioMainAnalog1.BackColor = System.Drawing.Color.Transparent
        Me.RadioMainAnalog1.Checked = True
        Me.RadioMainAnalog1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioMainAnalog1.Location = New System.Drawing.Point(2, 20)
        Me.RadioMainAnalog1.Name = "RadioMainAnalog1"
        Me.RadioMainAnalog1.Size = New System.Drawing.Size(13, 12)
        Me.RadioMainAnalog1.TabIndex = 89
        Me.RadioMainAnalog1.TabStop = True
        Me.RadioMainAnalog1.UseVisualStyleBackColor = False
        '
        'RadioMainAES1
        '
        Me.RadioMainAES1.AutoSize = True
        Me.RadioMainAES1.BackColor = System.Drawing.Color.Transparent
        Me.RadioMainAES1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioMainAES1.Location = New System.Drawing.Point(2, 115)
        Me.RadioMainAES1.Name = "RadioMainAES1"
        Me.RadioMainAES1.Size = New System.Drawing.Size(13, 12)
        Me.RadioMainAES1.TabIndex = 97
        Me.RadioMainAES1.UseVisualStyleBackColor = False
        '
        'RadioMainCalrilix2
        '
        Me.RadioMainCalrilix2.AutoSize = True
        Me.RadioMainCalrilix2.BackColor = System.Drawing.Color.Transparent
        Me.RadioMainCalrilix2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioMainCalrilix2.Location = New System.Drawing.Point(2, 77)
        Me.RadioMainCalrilix2.Name = "RadioMainCalrilix2"
        Me.RadioMainCalrilix2.Size = New System.Drawing.Size(13, 12)
        Me.RadioMainCalrilix2.TabIndex = 95
        Me.RadioMainCalrilix2.UseVisualStyleBackColor = False
        '
        'RadioMainAnalog2
        '
        Me.RadioMainAnalog2.AutoSize = True
        Me.RadioMainAnalog2.BackColor = System.Drawing.Color.Transparent
        Me.RadioMainAnalog2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioMainAnalog2.Location = New System.Drawing.Point(2, 39)
        Me.RadioMainAnalog2.Name = "RadioMainAnalog2"
        Me.RadioMainAnalog2.Size = New System.Drawing.Size(13, 12)
        Me.RadioMainAnalog2.TabIndex = 91
        Me.RadioMainAnalog2.UseVisualStyleBackColor = False
        '
        'RadioMainCalrilix1
        '
        Me.RadioMainCalrilix1.AutoSize = True
        Me.RadioMainCalrilix1.BackColor = System.Drawing.Color.Transparent
        Me.RadioMainCalrilix1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioMainCalrilix1.Location = New System.Drawing.Point(2, 58)
        Me.RadioMainCalrilix1.Name = "RadioMainCalrilix1"
        Me.RadioMainCalrilix1.Size = New System.Drawing.Size(13, 12)
        Me.RadioMainCalrilix1.TabIndex = 93
        Me.RadioMainCalrilix1.UseVisualStyleBackColor = False
        '
        'PanelPriority
        '
        Me.PanelPriority.Controls.Add(Me.RadioPriorityAES1)
        Me.PanelPriority.Controls.Add(Me.RadioPriorityNone)
        Me.PanelPriority.Controls.Add(Me.RadioPriorityAES2)
        Me.PanelPriority.Controls.Add(Me.RadioPriorityAnalog1)
        Me.PanelPriority.Controls.Add(Me.RadioPriorityCalrilix2)
        Me.PanelPriority.Controls.Add(Me.RadioPriorityAnalog2)
        Me.PanelPriority.Controls.Add(Me.RadioPriorityCalrilix1)
        Me.PanelPriority.Location = New System.Drawing.Point(45, 8)
        Me.PanelPriority.Name = "PanelPriority"
        Me.PanelPriority.Size = New System.Drawing.Size(16, 152)
        Me.PanelPriority.TabIndex = 143
        '
        'RadioPriorityAES1
        '
        Me.RadioPriorityAES1.AutoSize = True
        Me.RadioPriorityAES1.BackColor = System.Drawing.Color.Transparent
        Me.RadioPriorityAES1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioPriorityAES1.Location = New System.Drawing.Point(2, 115)
        Me.RadioPriorityAES1.Name = "RadioPriorityAES1"
        Me.RadioPriorityAES1.Size = New System.Drawing.Size(13, 12)
        Me.RadioPriorityAES1.TabIndex = 98
        Me.RadioPriorityAES1.UseVisualStyleBackColor = False
        '
        'RadioPriorityNone
        '
        Me.RadioPriorityNone.AutoSize = True
        Me.RadioPriorityNone.BackColor = System.Drawing.Color.Transparent
        Me.RadioPriorityNone.Checked = True
        Me.RadioPriorityNone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioPriorityNone.Location = New System.Drawing.Point(2, 1)
        Me.RadioPriorityNone.Name = "RadioPriorityNone"
        Me.RadioPriorityNone.Size = New System.Drawing.Size(13, 12)
        Me.RadioPriorityNone.TabIndex = 102
        Me.RadioPriorityNone.TabStop = True
        Me.RadioPriorityNone.UseVisualStyleBackColor = False
        '
        'RadioPriorityAES2
        '
        Me.RadioPriorityAES2.AutoSize = True
        Me.RadioPriorityAES2.BackColor = System.Drawing.Color.Transparent
        Me.RadioPriorityAES2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioPriorityAES2.Location = New System.Drawing.Point(2, 134)
        Me.RadioPriorityAES2.Name = "RadioPriorityAES2"
        Me.RadioPriorityAES2.Size = New System.Drawing.Size(13, 12)
        Me.RadioPriorityAES2.TabIndex = 100
        Me.RadioPriorityAES2.UseVisualStyleBackColor = False
        '
        'RadioPriorityAnalog1
        '
        Me.RadioPriorityAnalog1.AutoSize = True
        Me.RadioPriorityAnalog1.BackColor = System.Drawing.Color.Transparent
        Me.RadioPriorityAnalog1.Enabled = False
        Me.RadioPriorityAnalog1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioPriorityAnalog1.Location = New System.Drawing.Point(2, 20)
        Me.RadioPriorityAnalog1.Name = "RadioPriorityAnalog1"
        Me.RadioPriorityAnalog1.Size = New System.Drawing.Size(13, 12)
        Me.RadioPriorityAnalog1.TabIndex = 90
        Me.RadioPriorityAnalog1.UseVisualStyleBackColor = False
        '
        'RadioPriorityCalrilix2
        '
        Me.RadioPriorityCalrilix2.AutoSize = True
        Me.RadioPriorityCalrilix2.BackColor = System.Drawing.Color.Transparent
        Me.RadioPriorityCalrilix2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioPriorityCalrilix2.Location = New System.Drawing.Point(2, 77)
        Me.RadioPriorityCalrilix2.Name = "RadioPriorityCalrilix2"
        Me.RadioPriorityCalrilix2.Size = New System.Drawing.Size(13, 12)
        Me.RadioPriorityCalrilix2.TabIndex = 96
        Me.RadioPriorityCalrilix2.UseVisualStyleBackColor = False
        '
        'RadioPriorityAnalog2
        '
        Me.RadioPriorityAnalog2.AutoSize = True
        Me.RadioPriorityAnalog2.BackColor = System.Drawing.Color.Transparent
        Me.RadioPriorityAnalog2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioPriorityAnalog2.Location = New System.Drawing.Point(2, 39)
        Me.RadioPriorityAnalog2.Name = "RadioPriorityAnalog2"
        Me.RadioPriorityAnalog2.Size = New System.Drawing.Size(13, 12)
        Me.RadioPriorityAnalog2.TabIndex = 92
        Me.RadioPriorityAnalog2.UseVisualStyleBackColor = False
        '
        'RadioPriorityCalrilix1
        '
        Me.RadioPriorityCalrilix1.AutoSize = True
        Me.RadioPriorityCalrilix1.BackColor = System.Drawing.Color.Transparent
        Me.RadioPriorityCalrilix1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadioPriorityCalrilix1.Location = New System.Drawing.Point(2, 58)
        Me.RadioPriorityCalrilix1.Name = "RadioPriorityCalrilix1"
        Me.RadioPriorityCalrilix1.Size = New System.Drawing.Size(13, 12)
        Me.RadioPriorityCalrilix1.TabIndex = 94
        Me.RadioPriorityCalrilix1.UseVisualStyleBackColor = False
        '
        'PresenceAnalog1Panel
        '
        Me.PresenceAnalog1Panel.BackgroundImage = Global.DALROTO.My.Resources.Resources.connect_signal_off
        Me.PresenceAnalog1Panel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PresenceAnalog1Panel.Location = New System.Drawing.Point(27, 30)
        Me.PresenceAnalog1Panel.Name = "PresenceAnalog1Panel"
        Me.PresenceAnalog1Panel.Size = New System.Drawing.Size(9, 9)
        Me.PresenceAnalog1Panel.TabIndex = 145
        Me.PresenceAnalog1Panel.TabStop = False
        '
        'PresenceAnalog2Panel
        '
        Me.PresenceAnalog2Panel.BackgroundImage = Global.DALROTO.My.Resources.Resources.connect_signal_off
        Me.PresenceAnalog2Panel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PresenceAnalog2Panel.Location = New System.Drawing.Point(27, 49)
        Me.PresenceAnalog2Panel.Name = "PresenceAnalog2Panel"
        Me.PresenceAnalog2Panel.Size = New System.Drawing.Size(9, 9)
        Me.PresenceAnalog2Panel.TabIndex = 146
        Me.PresenceAnalog2Panel.TabStop = False
        '
        'PresenceCalrilix1Panel
        '
        Me.PresenceCalrilix1Panel.BackgroundImage = Global.DALROTO.My.Resources.Resources.connect_signal_off
        Me.PresenceCalrilix1Panel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PresenceCalrilix1Panel.Location = New System.Drawing.Point(27, 68)
        Me.PresenceCalrilix1Panel.Name = "PresenceCalrilix1Panel"
        Me.PresenceCalrilix1Panel.Size = New System.Drawing.Size(9, 9)
        Me.PresenceCalrilix1Panel.TabIndex = 147
        Me.PresenceCalrilix1Panel.TabStop = False
        '
        'PresenceAES2Panel
        '
        Me.PresenceAES2Panel.BackgroundImage = Global.DALROTO.My.Resources.Resources.connect_signal_off
        Me.PresenceAES2Panel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PresenceAES2Panel.Location = New System.Drawing.Point(27, 145)
        Me.PresenceAES2Panel.Name = "PresenceAES2Panel"
        Me.PresenceAES2Panel.Size = New System.Drawing.Size(9, 9)
        Me.PresenceAES2Panel.TabIndex = 150
        Me.PresenceAES2Panel.TabStop = False
        '
        'PresenceCalrilix2Panel
        '
        Me.PresenceCalrilix2Panel.BackgroundImage = Global.DALROTO.My.Resources.Resources.connect_signal_off
        Me.PresenceCalrilix2Panel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PresenceCalrilix2Panel.Location = New System.Drawing.Point(27, 87)
        Me.PresenceCalrilix2Panel.Name = "PresenceCalrilix2Panel"
        Me.PresenceCalrilix2Panel.Size = New System.Drawing.Size(9, 9)
        Me.PresenceCalrilix2Panel.TabIndex = 148
        Me.PresenceCalrilix2Panel.TabStop = False
        '
        'PresenceAES1Panel
        '
        Me.PresenceAES1Panel.BackgroundImage = Global.DALROTO.My.Resources.Resources.connect_signal_off
        Me.PresenceAES1Panel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PresenceAES1Panel.Location = New System.Drawing.Point(27, 124)
        Me.PresenceAES1Panel.Name = "PresenceAES1Panel"
        Me.PresenceAES1Panel.Size = New System.Drawing.Size(9, 9)
        Me.PresenceAES1Panel.TabIndex = 149
        Me.PresenceAES1Panel.TabStop = False
        '
        'PadButton
        '
        Me.PadButton.BackgroundImage = CType(resources.GetObject("PadButton.BackgroundImage"), System.Drawing.Image)
        Me.PadButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PadButton.FlatAppearance.BorderSize = 0
        Me.PadButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PadButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PadButton.ForeColor = System.Drawing.Color.White
        Me.PadButton.Location = New System.Drawing.Point(27, 91)
        Me.PadButton.Name = "PadButton"
        Me.PadButton.Size = New System.Drawing.Size(38, 15)
        Me.PadButton.TabIndex = 163
        Me.PadButton.Text = "-10 dB"
        Me.PadButton.UseVisualStyleBackColor = True
        '
        'ConnectSeparator
        '
        Me.ConnectSeparator.BackgroundImage = Global.DALROTO.My.Resources.Resources.vertic_line_13_H
        Me.ConnectSeparator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ConnectSeparator.Location = New System.Drawing.Point(311, 22)
        Me.ConnectSeparator.Name = "ConnectSeparator"
        Me.ConnectSeparator.Size = New System.Drawing.Size(2, 220)
        Me.ConnectSeparator.TabIndex = 183
        '
        'CNRoutingPanel
        '
        Me.CNRoutingPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CNRoutingPanel.BackgroundImage = CType(resources.GetObject("CNRoutingPanel.BackgroundImage"), System.Drawing.Image)
        Me.CNRoutingPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CNRoutingPanel.Controls.Add(Me.CNIOCanvas)
        Me.CNRoutingPanel.Controls.Add(Me.DSPAvatar)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1Ch1)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1Ch2)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1Ch3)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1Ch4)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1Ch5)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1Ch6)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1Ch7)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx1Ch8)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2Ch1)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2Ch2)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2Ch3)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2Ch4)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2Ch5)
        Me.CNRoutingPanel.Controls.Add(Me.CNTx1)
        Me.CNRoutingPanel.Controls.Add(Me.CNTx2)
        Me.CNRoutingPanel.Controls.Add(Me.CNTx1Ch1)
        Me.CNRoutingPanel.Controls.Add(Me.CNTx1Ch2)
        Me.CNRoutingPanel.Controls.Add(Me.CNTx2Ch1)
        Me.CNRoutingPanel.Controls.Add(Me.CNTx2Ch2)
        Me.CNRoutingPanel.Controls.Add(Me.CNIn1)
        Me.CNRoutingPanel.Controls.Add(Me.CNIn2)
        Me.CNRoutingPanel.Controls.Add(Me.CNOut1)
        Me.CNRoutingPanel.Controls.Add(Me.CNOut2)
        Me.CNRoutingPanel.Controls.Add(Me.DSPInLabel)
        Me.CNRoutingPanel.Controls.Add(Me.DSPOutLabel)
        Me.CNRoutingPanel.Controls.Add(Me.CNRoutingCheck)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2Ch7)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2Ch8)
        Me.CNRoutingPanel.Controls.Add(Me.CNRx2Ch6)
        Me.CNRoutingPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CNRoutingPanel.Location = New System.Drawing.Point(0, 253)
        Me.CNRoutingPanel.Name = "CNRoutingPanel"
        Me.CNRoutingPanel.Size = New System.Drawing.Size(575, 230)
        Me.CNRoutingPanel.TabIndex = 182
        '
        'CNIOCanvas
        '
        Me.CNIOCanvas.BackColor = System.Drawing.Color.Silver
        Me.CNIOCanvas.Controls.Add(Me.ICArrayLabel)
        Me.CNIOCanvas.Controls.Add(Me.CalrilixRoutingTitle)
        Me.CNIOCanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CNIOCanvas.Location = New System.Drawing.Point(0, 0)
        Me.CNIOCanvas.Name = "CNIOCanvas"
        Me.CNIOCanvas.Size = New System.Drawing.Size(575, 230)
        Me.CNIOCanvas.TabIndex = 80
        '
        'ICArrayLabel
        '
        Me.ICArrayLabel.AutoSize = True
        Me.ICArrayLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.ICArrayLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICArrayLabel.ForeColor = System.Drawing.Color.Black
        Me.ICArrayLabel.Location = New System.Drawing.Point(233, 23)
        Me.ICArrayLabel.Name = "ICArrayLabel"
        Me.ICArrayLabel.Size = New System.Drawing.Size(139, 15)
        Me.ICArrayLabel.TabIndex = 155
        Me.ICArrayLabel.Text = "* - Indicators from Top-most unit"
        Me.ICArrayLabel.Visible = False
        '
        'CalrilixRoutingTitle
        '
        Me.CalrilixRoutingTitle.AutoSize = True
        Me.CalrilixRoutingTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.CalrilixRoutingTitle.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalrilixRoutingTitle.ForeColor = System.Drawing.Color.Black
        Me.CalrilixRoutingTitle.Location = New System.Drawing.Point(214, 5)
        Me.CalrilixRoutingTitle.Name = "CalrilixRoutingTitle"
        Me.CalrilixRoutingTitle.Size = New System.Drawing.Size(177, 15)
        Me.CalrilixRoutingTitle.TabIndex = 154
        Me.CalrilixRoutingTitle.Text = "CALRILIX ROUTING ASSIGNMENTS"
        '
        'DSPAvatar
        '
        Me.DSPAvatar.BackColor = System.Drawing.Color.CornflowerBlue
        Me.DSPAvatar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DSPAvatar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSPAvatar.Location = New System.Drawing.Point(255, 101)
        Me.DSPAvatar.Name = "DSPAvatar"
        Me.DSPAvatar.Size = New System.Drawing.Size(100, 52)
        Me.DSPAvatar.TabIndex = 73
        Me.DSPAvatar.Text = "DSP"
        Me.DSPAvatar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNRx1Ch1
        '
        Me.CNRx1Ch1.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch1.Location = New System.Drawing.Point(167, 25)
        Me.CNRx1Ch1.Name = "CNRx1Ch1"
        Me.CNRx1Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch1.TabIndex = 47
        '
        'CNRx1
        '
        Me.CNRx1.BackColor = System.Drawing.Color.Gainsboro
        Me.CNRx1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1.Controls.Add(Me.Rx1Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch8)
        Me.CNRx1.Controls.Add(Me.Rx1Ch8Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch7)
        Me.CNRx1.Controls.Add(Me.Rx1Ch7Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch6)
        Me.CNRx1.Controls.Add(Me.Rx1Ch6Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch5)
        Me.CNRx1.Controls.Add(Me.Rx1Ch5Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch4)
        Me.CNRx1.Controls.Add(Me.Rx1Ch4Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch3)
        Me.CNRx1.Controls.Add(Me.Rx1Ch3Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch2)
        Me.CNRx1.Controls.Add(Me.Rx1Ch2Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch1)
        Me.CNRx1.Controls.Add(Me.Rx1Ch1Label)
        Me.CNRx1.Controls.Add(Me.CNRx1Bundle)
        Me.CNRx1.Location = New System.Drawing.Point(3, 22)
        Me.CNRx1.Name = "CNRx1"
        Me.CNRx1.Size = New System.Drawing.Size(164, 103)
        Me.CNRx1.TabIndex = 55
        '
        'Rx1Label
        '
        Me.Rx1Label.Location = New System.Drawing.Point(6, 24)
        Me.Rx1Label.Name = "Rx1Label"
        Me.Rx1Label.RotationAngle = -90
        Me.Rx1Label.Size = New System.Drawing.Size(25, 74)
        Me.Rx1Label.TabIndex = 17
        Me.Rx1Label.Text = "Receiver 1"
        Me.Rx1Label.TextDirection = DALROTO.Direction.Clockwise
        Me.Rx1Label.TextOrientation = DALROTO.Orientation.Rotate
        '
        'CNDataRx1Ch8
        '
        Me.CNDataRx1Ch8.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch8.Location = New System.Drawing.Point(66, 86)
        Me.CNDataRx1Ch8.Name = "CNDataRx1Ch8"
        Me.CNDataRx1Ch8.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch8.TabIndex = 16
        '
        'Rx1Ch8Label
        '
        Me.Rx1Ch8Label.AutoSize = True
        Me.Rx1Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch8Label.Location = New System.Drawing.Point(54, 87)
        Me.Rx1Ch8Label.Name = "Rx1Ch8Label"
        Me.Rx1Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch8Label.TabIndex = 15
        Me.Rx1Ch8Label.Text = "8"
        '
        'CNDataRx1Ch7
        '
        Me.CNDataRx1Ch7.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch7.Location = New System.Drawing.Point(66, 74)
        Me.CNDataRx1Ch7.Name = "CNDataRx1Ch7"
        Me.CNDataRx1Ch7.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch7.TabIndex = 14
        '
        'Rx1Ch7Label
        '
        Me.Rx1Ch7Label.AutoSize = True
        Me.Rx1Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch7Label.Location = New System.Drawing.Point(54, 75)
        Me.Rx1Ch7Label.Name = "Rx1Ch7Label"
        Me.Rx1Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch7Label.TabIndex = 13
        Me.Rx1Ch7Label.Text = "7"
        '
        'CNDataRx1Ch6
        '
        Me.CNDataRx1Ch6.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch6.Location = New System.Drawing.Point(66, 62)
        Me.CNDataRx1Ch6.Name = "CNDataRx1Ch6"
        Me.CNDataRx1Ch6.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch6.TabIndex = 12
        '
        'Rx1Ch6Label
        '
        Me.Rx1Ch6Label.AutoSize = True
        Me.Rx1Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch6Label.Location = New System.Drawing.Point(54, 63)
        Me.Rx1Ch6Label.Name = "Rx1Ch6Label"
        Me.Rx1Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch6Label.TabIndex = 11
        Me.Rx1Ch6Label.Text = "6"
        '
        'CNDataRx1Ch5
        '
        Me.CNDataRx1Ch5.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch5.Location = New System.Drawing.Point(66, 50)
        Me.CNDataRx1Ch5.Name = "CNDataRx1Ch5"
        Me.CNDataRx1Ch5.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch5.TabIndex = 10
        '
        'Rx1Ch5Label
        '
        Me.Rx1Ch5Label.AutoSize = True
        Me.Rx1Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch5Label.Location = New System.Drawing.Point(54, 51)
        Me.Rx1Ch5Label.Name = "Rx1Ch5Label"
        Me.Rx1Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch5Label.TabIndex = 9
        Me.Rx1Ch5Label.Text = "5"
        '
        'CNDataRx1Ch4
        '
        Me.CNDataRx1Ch4.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch4.Location = New System.Drawing.Point(66, 38)
        Me.CNDataRx1Ch4.Name = "CNDataRx1Ch4"
        Me.CNDataRx1Ch4.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch4.TabIndex = 8
        '
        'Rx1Ch4Label
        '
        Me.Rx1Ch4Label.AutoSize = True
        Me.Rx1Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch4Label.Location = New System.Drawing.Point(54, 39)
        Me.Rx1Ch4Label.Name = "Rx1Ch4Label"
        Me.Rx1Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch4Label.TabIndex = 7
        Me.Rx1Ch4Label.Text = "4"
        '
        'CNDataRx1Ch3
        '
        Me.CNDataRx1Ch3.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch3.Location = New System.Drawing.Point(66, 26)
        Me.CNDataRx1Ch3.Name = "CNDataRx1Ch3"
        Me.CNDataRx1Ch3.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch3.TabIndex = 6
        '
        'Rx1Ch3Label
        '
        Me.Rx1Ch3Label.AutoSize = True
        Me.Rx1Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch3Label.Location = New System.Drawing.Point(54, 27)
        Me.Rx1Ch3Label.Name = "Rx1Ch3Label"
        Me.Rx1Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch3Label.TabIndex = 5
        Me.Rx1Ch3Label.Text = "3"
        '
        'CNDataRx1Ch2
        '
        Me.CNDataRx1Ch2.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch2.Location = New System.Drawing.Point(66, 14)
        Me.CNDataRx1Ch2.Name = "CNDataRx1Ch2"
        Me.CNDataRx1Ch2.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch2.TabIndex = 4
        '
        'Rx1Ch2Label
        '
        Me.Rx1Ch2Label.AutoSize = True
        Me.Rx1Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch2Label.Location = New System.Drawing.Point(54, 15)
        Me.Rx1Ch2Label.Name = "Rx1Ch2Label"
        Me.Rx1Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch2Label.TabIndex = 3
        Me.Rx1Ch2Label.Text = "2"
        '
        'CNDataRx1Ch1
        '
        Me.CNDataRx1Ch1.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch1.Location = New System.Drawing.Point(66, 2)
        Me.CNDataRx1Ch1.Name = "CNDataRx1Ch1"
        Me.CNDataRx1Ch1.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch1.TabIndex = 2
        '
        'Rx1Ch1Label
        '
        Me.Rx1Ch1Label.AutoSize = True
        Me.Rx1Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch1Label.Location = New System.Drawing.Point(54, 3)
        Me.Rx1Ch1Label.Name = "Rx1Ch1Label"
        Me.Rx1Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch1Label.TabIndex = 1
        Me.Rx1Ch1Label.Text = "1"
        '
        'CNRx1Bundle
        '
        Me.CNRx1Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Bundle.Location = New System.Drawing.Point(3, 3)
        Me.CNRx1Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNRx1Bundle.Name = "CNRx1Bundle"
        Me.CNRx1Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNRx1Bundle.TabIndex = 0
        Me.CNRx1Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNRx2
        '
        Me.CNRx2.BackColor = System.Drawing.Color.Gainsboro
        Me.CNRx2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2.Controls.Add(Me.Rx2Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch8)
        Me.CNRx2.Controls.Add(Me.Rx2Ch8Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch7)
        Me.CNRx2.Controls.Add(Me.Rx2Ch7Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch6)
        Me.CNRx2.Controls.Add(Me.Rx2Ch6Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch5)
        Me.CNRx2.Controls.Add(Me.Rx2Ch5Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch4)
        Me.CNRx2.Controls.Add(Me.Rx2Ch4Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch3)
        Me.CNRx2.Controls.Add(Me.Rx2Ch3Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch2)
        Me.CNRx2.Controls.Add(Me.Rx2Ch2Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch1)
        Me.CNRx2.Controls.Add(Me.Rx2Ch1Label)
        Me.CNRx2.Controls.Add(Me.CNRx2Bundle)
        Me.CNRx2.Location = New System.Drawing.Point(3, 125)
        Me.CNRx2.Name = "CNRx2"
        Me.CNRx2.Size = New System.Drawing.Size(164, 103)
        Me.CNRx2.TabIndex = 56
        '
        'Rx2Label
        '
        Me.Rx2Label.Location = New System.Drawing.Point(6, 24)
        Me.Rx2Label.Name = "Rx2Label"
        Me.Rx2Label.RotationAngle = -90
        Me.Rx2Label.Size = New System.Drawing.Size(25, 74)
        Me.Rx2Label.TabIndex = 18
        Me.Rx2Label.Text = "Receiver 2"
        Me.Rx2Label.TextDirection = DALROTO.Direction.Clockwise
        Me.Rx2Label.TextOrientation = DALROTO.Orientation.Rotate
        '
        'CNDataRx2Ch8
        '
        Me.CNDataRx2Ch8.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch8.Location = New System.Drawing.Point(66, 86)
        Me.CNDataRx2Ch8.Name = "CNDataRx2Ch8"
        Me.CNDataRx2Ch8.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch8.TabIndex = 16
        '
        'Rx2Ch8Label
        '
        Me.Rx2Ch8Label.AutoSize = True
        Me.Rx2Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch8Label.Location = New System.Drawing.Point(54, 87)
        Me.Rx2Ch8Label.Name = "Rx2Ch8Label"
        Me.Rx2Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch8Label.TabIndex = 15
        Me.Rx2Ch8Label.Text = "8"
        '
        'CNDataRx2Ch7
        '
        Me.CNDataRx2Ch7.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch7.Location = New System.Drawing.Point(66, 74)
        Me.CNDataRx2Ch7.Name = "CNDataRx2Ch7"
        Me.CNDataRx2Ch7.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch7.TabIndex = 14
        '
        'Rx2Ch7Label
        '
        Me.Rx2Ch7Label.AutoSize = True
        Me.Rx2Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch7Label.Location = New System.Drawing.Point(54, 75)
        Me.Rx2Ch7Label.Name = "Rx2Ch7Label"
        Me.Rx2Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch7Label.TabIndex = 13
        Me.Rx2Ch7Label.Text = "7"
        '
        'CNDataRx2Ch6
        '
        Me.CNDataRx2Ch6.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch6.Location = New System.Drawing.Point(66, 62)
        Me.CNDataRx2Ch6.Name = "CNDataRx2Ch6"
        Me.CNDataRx2Ch6.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch6.TabIndex = 12
        '
        'Rx2Ch6Label
        '
        Me.Rx2Ch6Label.AutoSize = True
        Me.Rx2Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch6Label.Location = New System.Drawing.Point(54, 63)
        Me.Rx2Ch6Label.Name = "Rx2Ch6Label"
        Me.Rx2Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch6Label.TabIndex = 11
        Me.Rx2Ch6Label.Text = "6"
        '
        'CNDataRx2Ch5
        '
        Me.CNDataRx2Ch5.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch5.Location = New System.Drawing.Point(66, 50)
        Me.CNDataRx2Ch5.Name = "CNDataRx2Ch5"
        Me.CNDataRx2Ch5.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch5.TabIndex = 10
        '
        'Rx2Ch5Label
        '
        Me.Rx2Ch5Label.AutoSize = True
        Me.Rx2Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch5Label.Location = New System.Drawing.Point(54, 51)
        Me.Rx2Ch5Label.Name = "Rx2Ch5Label"
        Me.Rx2Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch5Label.TabIndex = 9
        Me.Rx2Ch5Label.Text = "5"
        '
        'CNDataRx2Ch4
        '
        Me.CNDataRx2Ch4.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch4.Location = New System.Drawing.Point(66, 38)
        Me.CNDataRx2Ch4.Name = "CNDataRx2Ch4"
        Me.CNDataRx2Ch4.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch4.TabIndex = 8
        '
        'Rx2Ch4Label
        '
        Me.Rx2Ch4Label.AutoSize = True
        Me.Rx2Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch4Label.Location = New System.Drawing.Point(54, 39)
        Me.Rx2Ch4Label.Name = "Rx2Ch4Label"
        Me.Rx2Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch4Label.TabIndex = 7
        Me.Rx2Ch4Label.Text = "4"
        '
        'CNDataRx2Ch3
        '
        Me.CNDataRx2Ch3.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch3.Location = New System.Drawing.Point(66, 26)
        Me.CNDataRx2Ch3.Name = "CNDataRx2Ch3"
        Me.CNDataRx2Ch3.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch3.TabIndex = 6
        '
        'Rx2Ch3Label
        '
        Me.Rx2Ch3Label.AutoSize = True
        Me.Rx2Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch3Label.Location = New System.Drawing.Point(54, 27)
        Me.Rx2Ch3Label.Name = "Rx2Ch3Label"
        Me.Rx2Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch3Label.TabIndex = 5
        Me.Rx2Ch3Label.Text = "3"
        '
        'CNDataRx2Ch2
        '
        Me.CNDataRx2Ch2.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch2.Location = New System.Drawing.Point(66, 14)
        Me.CNDataRx2Ch2.Name = "CNDataRx2Ch2"
        Me.CNDataRx2Ch2.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch2.TabIndex = 4
        '
        'Rx2Ch2Label
        '
        Me.Rx2Ch2Label.AutoSize = True
        Me.Rx2Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch2Label.Location = New System.Drawing.Point(54, 15)
        Me.Rx2Ch2Label.Name = "Rx2Ch2Label"
        Me.Rx2Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch2Label.TabIndex = 3
        Me.Rx2Ch2Label.Text = "2"
        '
        'CNDataRx2Ch1
        '
        Me.CNDataRx2Ch1.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch1.Location = New System.Drawing.Point(66, 2)
        Me.CNDataRx2Ch1.Name = "CNDataRx2Ch1"
        Me.CNDataRx2Ch1.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch1.TabIndex = 2
        '
        'Rx2Ch1Label
        '
        Me.Rx2Ch1Label.AutoSize = True
        Me.Rx2Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch1Label.Location = New System.Drawing.Point(54, 3)
        Me.Rx2Ch1Label.Name = "Rx2Ch1Label"
        Me.Rx2Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch1Label.TabIndex = 1
        Me.Rx2Ch1Label.Text = "1"
        '
        'CNRx2Bundle
        '
        Me.CNRx2Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Bundle.Location = New System.Drawing.Point(3, 3)
        Me.CNRx2Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNRx2Bundle.Name = "CNRx2Bundle"
        Me.CNRx2Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNRx2Bundle.TabIndex = 0
        Me.CNRx2Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNRx1Ch2
        '
        Me.CNRx1Ch2.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch2.Location = New System.Drawing.Point(167, 37)
        Me.CNRx1Ch2.Name = "CNRx1Ch2"
        Me.CNRx1Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch2.TabIndex = 48
        '
        'CNRx1Ch3
        '
        Me.CNRx1Ch3.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch3.Location = New System.Drawing.Point(167, 49)
        Me.CNRx1Ch3.Name = "CNRx1Ch3"
        Me.CNRx1Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch3.TabIndex = 49
        '
        'CNRx1Ch4
        '
        Me.CNRx1Ch4.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch4.Location = New System.Drawing.Point(167, 61)
        Me.CNRx1Ch4.Name = "CNRx1Ch4"
        Me.CNRx1Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch4.TabIndex = 50
        '
        'CNRx1Ch5
        '
        Me.CNRx1Ch5.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch5.Location = New System.Drawing.Point(167, 73)
        Me.CNRx1Ch5.Name = "CNRx1Ch5"
        Me.CNRx1Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch5.TabIndex = 51
        '
        'CNRx1Ch6
        '
        Me.CNRx1Ch6.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch6.Location = New System.Drawing.Point(167, 85)
        Me.CNRx1Ch6.Name = "CNRx1Ch6"
        Me.CNRx1Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch6.TabIndex = 52
        '
        'CNRx1Ch7
        '
        Me.CNRx1Ch7.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch7.Location = New System.Drawing.Point(167, 97)
        Me.CNRx1Ch7.Name = "CNRx1Ch7"
        Me.CNRx1Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch7.TabIndex = 53
        '
        'CNRx1Ch8
        '
        Me.CNRx1Ch8.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch8.Location = New System.Drawing.Point(167, 109)
        Me.CNRx1Ch8.Name = "CNRx1Ch8"
        Me.CNRx1Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch8.TabIndex = 54
        '
        'CNRx2Ch1
        '
        Me.CNRx2Ch1.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch1.Location = New System.Drawing.Point(167, 128)
        Me.CNRx2Ch1.Name = "CNRx2Ch1"
        Me.CNRx2Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch1.TabIndex = 57
        '
        'CNRx2Ch2
        '
        Me.CNRx2Ch2.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch2.Location = New System.Drawing.Point(167, 140)
        Me.CNRx2Ch2.Name = "CNRx2Ch2"
        Me.CNRx2Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch2.TabIndex = 58
        '
        'CNRx2Ch3
        '
        Me.CNRx2Ch3.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch3.Location = New System.Drawing.Point(167, 152)
        Me.CNRx2Ch3.Name = "CNRx2Ch3"
        Me.CNRx2Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch3.TabIndex = 59
        '
        'CNRx2Ch4
        '
        Me.CNRx2Ch4.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch4.Location = New System.Drawing.Point(167, 164)
        Me.CNRx2Ch4.Name = "CNRx2Ch4"
        Me.CNRx2Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch4.TabIndex = 60
        '
        'CNRx2Ch5
        '
        Me.CNRx2Ch5.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch5.Location = New System.Drawing.Point(167, 176)
        Me.CNRx2Ch5.Name = "CNRx2Ch5"
        Me.CNRx2Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch5.TabIndex = 61
        '
        'CNTx1
        '
        Me.CNTx1.BackColor = System.Drawing.Color.Gainsboro
        Me.CNTx1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1.Controls.Add(Me.CNTx1BR2)
        Me.CNTx1.Controls.Add(Me.CNTx1BR1)
        Me.CNTx1.Controls.Add(Me.Tx1Label)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch2)
        Me.CNTx1.Controls.Add(Me.Tx1Ch2Label)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch1)
        Me.CNTx1.Controls.Add(Me.Tx1Ch1Label)
        Me.CNTx1.Controls.Add(Me.CNTx1Bundle)
        Me.CNTx1.Location = New System.Drawing.Point(425, 41)
        Me.CNTx1.Name = "CNTx1"
        Me.CNTx1.Size = New System.Drawing.Size(145, 84)
        Me.CNTx1.TabIndex = 67
        '
        'CNTx1BR2
        '
        Me.CNTx1BR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR2.Items.Add("24")
        Me.CNTx1BR2.Items.Add("20")
        Me.CNTx1BR2.Items.Add("16")
        Me.CNTx1BR2.Location = New System.Drawing.Point(77, 44)
        Me.CNTx1BR2.Name = "CNTx1BR2"
        Me.CNTx1BR2.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR2.TabIndex = 19
        Me.CNTx1BR2.Text = "24"
        '
        'CNTx1BR1
        '
        Me.CNTx1BR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR1.Items.Add("24")
        Me.CNTx1BR1.Items.Add("20")
        Me.CNTx1BR1.Items.Add("16")
        Me.CNTx1BR1.Location = New System.Drawing.Point(77, 21)
        Me.CNTx1BR1.Name = "CNTx1BR1"
        Me.CNTx1BR1.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR1.TabIndex = 18
        Me.CNTx1BR1.Text = "24"
        '
        'Tx1Label
        '
        Me.Tx1Label.Location = New System.Drawing.Point(115, 3)
        Me.Tx1Label.Name = "Tx1Label"
        Me.Tx1Label.RotationAngle = 90
        Me.Tx1Label.Size = New System.Drawing.Size(25, 74)
        Me.Tx1Label.TabIndex = 17
        Me.Tx1Label.Text = "Transmitter 1"
        Me.Tx1Label.TextDirection = DALROTO.Direction.Clockwise
        Me.Tx1Label.TextOrientation = DALROTO.Orientation.Rotate
        '
        'CNDataTx1Ch2
        '
        Me.CNDataTx1Ch2.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch2.Location = New System.Drawing.Point(7, 47)
        Me.CNDataTx1Ch2.Name = "CNDataTx1Ch2"
        Me.CNDataTx1Ch2.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch2.TabIndex = 4
        '
        'Tx1Ch2Label
        '
        Me.Tx1Ch2Label.AutoSize = True
        Me.Tx1Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch2Label.Location = New System.Drawing.Point(-1, 48)
        Me.Tx1Ch2Label.Name = "Tx1Ch2Label"
        Me.Tx1Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch2Label.TabIndex = 3
        Me.Tx1Ch2Label.Text = "2"
        '
        'CNDataTx1Ch1
        '
        Me.CNDataTx1Ch1.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch1.Location = New System.Drawing.Point(7, 24)
        Me.CNDataTx1Ch1.Name = "CNDataTx1Ch1"
        Me.CNDataTx1Ch1.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch1.TabIndex = 2
        '
        'Tx1Ch1Label
        '
        Me.Tx1Ch1Label.AutoSize = True
        Me.Tx1Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch1Label.Location = New System.Drawing.Point(-1, 25)
        Me.Tx1Ch1Label.Name = "Tx1Ch1Label"
        Me.Tx1Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch1Label.TabIndex = 1
        Me.Tx1Ch1Label.Text = "1"
        '
        'CNTx1Bundle
        '
        Me.CNTx1Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Bundle.Location = New System.Drawing.Point(7, 1)
        Me.CNTx1Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNTx1Bundle.Name = "CNTx1Bundle"
        Me.CNTx1Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNTx1Bundle.TabIndex = 0
        Me.CNTx1Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNTx2
        '
        Me.CNTx2.BackColor = System.Drawing.Color.Gainsboro
        Me.CNTx2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2.Controls.Add(Me.CNTx2BR2)
        Me.CNTx2.Controls.Add(Me.CNTx2BR1)
        Me.CNTx2.Controls.Add(Me.Tx2Label)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch2)
        Me.CNTx2.Controls.Add(Me.Tx2Ch2Label)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch1)
        Me.CNTx2.Controls.Add(Me.Tx2Ch1Label)
        Me.CNTx2.Controls.Add(Me.CNTx2Bundle)
        Me.CNTx2.Location = New System.Drawing.Point(425, 125)
        Me.CNTx2.Name = "CNTx2"
        Me.CNTx2.Size = New System.Drawing.Size(145, 84)
        Me.CNTx2.TabIndex = 68
        '
        'CNTx2BR2
        '
        Me.CNTx2BR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR2.Items.Add("24")
        Me.CNTx2BR2.Items.Add("20")
        Me.CNTx2BR2.Items.Add("16")
        Me.CNTx2BR2.Location = New System.Drawing.Point(77, 44)
        Me.CNTx2BR2.Name = "CNTx2BR2"
        Me.CNTx2BR2.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR2.TabIndex = 19
        Me.CNTx2BR2.Text = "24"
        '
        'CNTx2BR1
        '
        Me.CNTx2BR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR1.Items.Add("24")
        Me.CNTx2BR1.Items.Add("20")
        Me.CNTx2BR1.Items.Add("16")
        Me.CNTx2BR1.Location = New System.Drawing.Point(77, 21)
        Me.CNTx2BR1.Name = "CNTx2BR1"
        Me.CNTx2BR1.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR1.TabIndex = 18
        Me.CNTx2BR1.Text = "24"
        '
        'Tx2Label
        '
        Me.Tx2Label.Location = New System.Drawing.Point(115, 3)
        Me.Tx2Label.Name = "Tx2Label"
        Me.Tx2Label.RotationAngle = 90
        Me.Tx2Label.Size = New System.Drawing.Size(25, 74)
        Me.Tx2Label.TabIndex = 17
        Me.Tx2Label.Text = "Transmitter 2"
        Me.Tx2Label.TextDirection = DALROTO.Direction.Clockwise
        Me.Tx2Label.TextOrientation = DALROTO.Orientation.Rotate
        '
        'CNDataTx2Ch2
        '
        Me.CNDataTx2Ch2.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch2.Location = New System.Drawing.Point(7, 47)
        Me.CNDataTx2Ch2.Name = "CNDataTx2Ch2"
        Me.CNDataTx2Ch2.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch2.TabIndex = 4
        '
        'Tx2Ch2Label
        '
        Me.Tx2Ch2Label.AutoSize = True
        Me.Tx2Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch2Label.Location = New System.Drawing.Point(-1, 48)
        Me.Tx2Ch2Label.Name = "Tx2Ch2Label"
        Me.Tx2Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch2Label.TabIndex = 3
        Me.Tx2Ch2Label.Text = "2"
        '
        'CNDataTx2Ch1
        '
        Me.CNDataTx2Ch1.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch1.Location = New System.Drawing.Point(7, 24)
        Me.CNDataTx2Ch1.Name = "CNDataTx2Ch1"
        Me.CNDataTx2Ch1.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch1.TabIndex = 2
        '
        'Tx2Ch1Label
        '
        Me.Tx2Ch1Label.AutoSize = True
        Me.Tx2Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch1Label.Location = New System.Drawing.Point(-1, 25)
        Me.Tx2Ch1Label.Name = "Tx2Ch1Label"
        Me.Tx2Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch1Label.TabIndex = 1
        Me.Tx2Ch1Label.Text = "1"
        '
        'CNTx2Bundle
        '
        Me.CNTx2Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Bundle.Location = New System.Drawing.Point(7, 1)
        Me.CNTx2Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNTx2Bundle.Name = "CNTx2Bundle"
        Me.CNTx2Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNTx2Bundle.TabIndex = 0
        Me.CNTx2Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNTx1Ch1
        '
        Me.CNTx1Ch1.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch1.Location = New System.Drawing.Point(412, 66)
        Me.CNTx1Ch1.Name = "CNTx1Ch1"
        Me.CNTx1Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch1.TabIndex = 69
        '
        'CNTx1Ch2
        '
        Me.CNTx1Ch2.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch2.Location = New System.Drawing.Point(412, 89)
        Me.CNTx1Ch2.Name = "CNTx1Ch2"
        Me.CNTx1Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch2.TabIndex = 70
        '
        'CNTx2Ch1
        '
        Me.CNTx2Ch1.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch1.Location = New System.Drawing.Point(412, 150)
        Me.CNTx2Ch1.Name = "CNTx2Ch1"
        Me.CNTx2Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch1.TabIndex = 71
        '
        'CNTx2Ch2
        '
        Me.CNTx2Ch2.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch2.Location = New System.Drawing.Point(412, 173)
        Me.CNTx2Ch2.Name = "CNTx2Ch2"
        Me.CNTx2Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch2.TabIndex = 72
        '
        'CNIn1
        '
        Me.CNIn1.BackColor = System.Drawing.Color.Tomato
        Me.CNIn1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn1.Location = New System.Drawing.Point(243, 107)
        Me.CNIn1.Name = "CNIn1"
        Me.CNIn1.Size = New System.Drawing.Size(12, 14)
        Me.CNIn1.TabIndex = 74
        Me.CNIn1.Text = "1"
        Me.CNIn1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNIn2
        '
        Me.CNIn2.BackColor = System.Drawing.Color.Tomato
        Me.CNIn2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn2.Location = New System.Drawing.Point(243, 134)
        Me.CNIn2.Name = "CNIn2"
        Me.CNIn2.Size = New System.Drawing.Size(12, 14)
        Me.CNIn2.TabIndex = 75
        Me.CNIn2.Text = "2"
        Me.CNIn2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNOut1
        '
        Me.CNOut1.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut1.Location = New System.Drawing.Point(355, 107)
        Me.CNOut1.Name = "CNOut1"
        Me.CNOut1.Size = New System.Drawing.Size(12, 14)
        Me.CNOut1.TabIndex = 76
        Me.CNOut1.Text = "1"
        Me.CNOut1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNOut2
        '
        Me.CNOut2.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut2.Location = New System.Drawing.Point(355, 134)
        Me.CNOut2.Name = "CNOut2"
        Me.CNOut2.Size = New System.Drawing.Size(12, 14)
        Me.CNOut2.TabIndex = 77
        Me.CNOut2.Text = "2"
        Me.CNOut2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DSPInLabel
        '
        Me.DSPInLabel.Location = New System.Drawing.Point(234, 82)
        Me.DSPInLabel.Name = "DSPInLabel"
        Me.DSPInLabel.Size = New System.Drawing.Size(37, 16)
        Me.DSPInLabel.TabIndex = 78
        Me.DSPInLabel.Text = "Inputs"
        '
        'DSPOutLabel
        '
        Me.DSPOutLabel.Location = New System.Drawing.Point(334, 82)
        Me.DSPOutLabel.Name = "DSPOutLabel"
        Me.DSPOutLabel.Size = New System.Drawing.Size(45, 16)
        Me.DSPOutLabel.TabIndex = 79
        Me.DSPOutLabel.Text = "Outputs"
        '
        'CNRoutingCheck
        '
        Me.CNRoutingCheck.AutoSize = True
        Me.CNRoutingCheck.BackColor = System.Drawing.Color.Transparent
        Me.CNRoutingCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CNRoutingCheck.Location = New System.Drawing.Point(5, 3)
        Me.CNRoutingCheck.Name = "CNRoutingCheck"
        Me.CNRoutingCheck.Size = New System.Drawing.Size(101, 17)
        Me.CNRoutingCheck.TabIndex = 0
        Me.CNRoutingCheck.Text = "Routing Settings"
        Me.CNRoutingCheck.UseVisualStyleBackColor = False
        Me.CNRoutingCheck.Visible = False
        '
        'CNRx2Ch7
        '
        Me.CNRx2Ch7.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch7.Location = New System.Drawing.Point(167, 200)
        Me.CNRx2Ch7.Name = "CNRx2Ch7"
        Me.CNRx2Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch7.TabIndex = 63
        '
        'CNRx2Ch8
        '
        Me.CNRx2Ch8.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch8.Location = New System.Drawing.Point(167, 212)
        Me.CNRx2Ch8.Name = "CNRx2Ch8"
        Me.CNRx2Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch8.TabIndex = 64
        '
        'CNRx2Ch6
        '
        Me.CNRx2Ch6.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch6.Location = New System.Drawing.Point(167, 188)
        Me.CNRx2Ch6.Name = "CNRx2Ch6"
        Me.CNRx2Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch6.TabIndex = 62
        '
        'ConnectPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Controls.Add(Me.ControlSeperator4)
        Me.Controls.Add(Me.LoadPresetButton)
        Me.Controls.Add(Me.LoadPresetUpDown)
        Me.Controls.Add(Me.MonitorIcon)
        Me.Controls.Add(Me.DSPIOTitle)
        Me.Controls.Add(Me.BeamButton)
        Me.Controls.Add(Me.InputPanel)
        Me.Controls.Add(Me.PadButton)
        Me.Controls.Add(Me.InputTitleLabel)
        Me.Controls.Add(Me.CalrilixLabel)
        Me.Controls.Add(Me.ConnectSeparator)
        Me.Controls.Add(Me.CNRoutingPanel)
        Me.Controls.Add(Me.PanelCNOut2)
        Me.Controls.Add(Me.PanelCNOut1)
        Me.Controls.Add(Me.LabelCNOutFB3)
        Me.Controls.Add(Me.LabelCNOutFB2)
        Me.Controls.Add(Me.LabelCNOutFB1)
        Me.Controls.Add(Me.LabelCNOutFBMix)
        Me.Controls.Add(Me.LabelCNOutPriority)
        Me.Controls.Add(Me.LabelCNOutMain)
        Me.Controls.Add(Me.LabelCNOutAnalog2)
        Me.Controls.Add(Me.LabelCNOutAnalog1)
        Me.Controls.Add(Me.LabelCNOutNone)
        Me.Controls.Add(Me.LabelInputAES2)
        Me.Controls.Add(Me.LabelInputAES1)
        Me.Controls.Add(Me.LabelInputCalrilix2)
        Me.Controls.Add(Me.LabelInputCalrilix1)
        Me.Controls.Add(Me.LabelInputAnalog2)
        Me.Controls.Add(Me.LabelInputNone)
        Me.Controls.Add(Me.LabelInputAnalog1)
        Me.Controls.Add(Me.DuckerCheck)
        Me.Controls.Add(Me.InputCheck)
        Me.Controls.Add(Me.Cob2Label)
        Me.Controls.Add(Me.Cob1Label)
        Me.Controls.Add(Me.DuckingLabel)
        Me.Controls.Add(Me.InputLabel)
        Me.Name = "ConnectPanel"
        Me.Size = New System.Drawing.Size(575, 483)
        Me.PanelCNOut2.ResumeLayout(False)
        Me.PanelCNOut2.PerformLayout()
        Me.PanelCNOut1.ResumeLayout(False)
        Me.PanelCNOut1.PerformLayout()
        CType(Me.LoadPresetUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonitorIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InputPanel.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.PanelPriority.ResumeLayout(False)
        Me.PanelPriority.PerformLayout()
        CType(Me.PresenceAnalog1Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresenceAnalog2Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresenceCalrilix1Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresenceAES2Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresenceCalrilix2Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PresenceAES1Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNRoutingPanel.ResumeLayout(False)
        Me.CNRoutingPanel.PerformLayout()
        Me.CNIOCanvas.ResumeLayout(False)
        Me.CNIOCanvas.PerformLayout()
        Me.CNRx1.ResumeLayout(False)
        Me.CNRx1.PerformLayout()
        CType(Me.CNRx1Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNRx2.ResumeLayout(False)
        Me.CNRx2.PerformLayout()
        CType(Me.CNRx2Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNTx1.ResumeLayout(False)
        Me.CNTx1.PerformLayout()
        CType(Me.CNTx1Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNTx2.ResumeLayout(False)
        Me.CNTx2.PerformLayout()
        CType(Me.CNTx2Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
