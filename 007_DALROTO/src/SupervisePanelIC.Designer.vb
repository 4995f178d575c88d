Partial Class SupervisePanelIC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SupervisePanelIC))
        Me.TestToneLevel = New System.Windows.Forms.NumericUpDown()
        Me.TestToneFrequency = New System.Windows.Forms.NumericUpDown()
        Me.TestToneLow = New System.Windows.Forms.RadioButton()
        Me.TestToneHigh = New System.Windows.Forms.RadioButton()
        Me.ICStatusPanel6 = New System.Windows.Forms.Panel()
        Me.IC6ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip6 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC6 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature6 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC6 = New System.Windows.Forms.Button()
        Me.IC6Light1 = New System.Windows.Forms.Label()
        Me.IC6Light3 = New System.Windows.Forms.Label()
        Me.IC6Light4 = New System.Windows.Forms.Label()
        Me.IC6Light2 = New System.Windows.Forms.Label()
        Me.IC6Light5 = New System.Windows.Forms.Label()
        Me.IC6Light6 = New System.Windows.Forms.Label()
        Me.IC6Light7 = New System.Windows.Forms.Label()
        Me.IC6Light8 = New System.Windows.Forms.Label()
        Me.TestIC6Button = New System.Windows.Forms.Button()
        Me.IC6StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel5 = New System.Windows.Forms.Panel()
        Me.IC5ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip5 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC5 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature5 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC5 = New System.Windows.Forms.Button()
        Me.IC5Light1 = New System.Windows.Forms.Label()
        Me.IC5Light3 = New System.Windows.Forms.Label()
        Me.IC5Light4 = New System.Windows.Forms.Label()
        Me.IC5Light2 = New System.Windows.Forms.Label()
        Me.IC5Light5 = New System.Windows.Forms.Label()
        Me.IC5Light6 = New System.Windows.Forms.Label()
        Me.IC5Light7 = New System.Windows.Forms.Label()
        Me.IC5Light8 = New System.Windows.Forms.Label()
        Me.TestIC5Button = New System.Windows.Forms.Button()
        Me.IC5StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel4 = New System.Windows.Forms.Panel()
        Me.IC4ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip4 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC4 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature4 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC4 = New System.Windows.Forms.Button()
        Me.IC4Light1 = New System.Windows.Forms.Label()
        Me.IC4Light3 = New System.Windows.Forms.Label()
        Me.IC4Light4 = New System.Windows.Forms.Label()
        Me.IC4Light2 = New System.Windows.Forms.Label()
        Me.IC4Light5 = New System.Windows.Forms.Label()
        Me.IC4Light6 = New System.Windows.Forms.Label()
        Me.IC4Light7 = New System.Windows.Forms.Label()
        Me.IC4Light8 = New System.Windows.Forms.Label()
        Me.TestIC4Button = New System.Windows.Forms.Button()
        Me.IC4StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel3 = New System.Windows.Forms.Panel()
        Me.IC3ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip3 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature3 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC3 = New System.Windows.Forms.Button()
        Me.IC3Light1 = New System.Windows.Forms.Label()
        Me.IC3Light3 = New System.Windows.Forms.Label()
        Me.IC3Light4 = New System.Windows.Forms.Label()
        Me.IC3Light2 = New System.Windows.Forms.Label()
        Me.IC3Light5 = New System.Windows.Forms.Label()
        Me.IC3Light6 = New System.Windows.Forms.Label()
        Me.IC3Light7 = New System.Windows.Forms.Label()
        Me.IC3Light8 = New System.Windows.Forms.Label()
        Me.TestIC3Button = New System.Windows.Forms.Button()
        Me.IC3StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel2 = New System.Windows.Forms.Panel()
        Me.IC2ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip2 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature2 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC2 = New System.Windows.Forms.Button()
        Me.IC2Light1 = New System.Windows.Forms.Label()
        Me.IC2Light3 = New System.Windows.Forms.Label()
        Me.IC2Light4 = New System.Windows.Forms.Label()
        Me.IC2Light2 = New System.Windows.Forms.Label()
        Me.IC2Light5 = New System.Windows.Forms.Label()
        Me.IC2Light6 = New System.Windows.Forms.Label()
        Me.IC2Light7 = New System.Windows.Forms.Label()
        Me.IC2Light8 = New System.Windows.Forms.Label()
        Me.TestIC2Button = New System.Windows.Forms.Button()
        Me.IC2StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.TestWarningPanel = New System.Windows.Forms.Panel()
        Me.TestWarningLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.SuperviseDataPanel = New System.Windows.Forms.Panel()
        Me.AESLockStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.AESLockLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ErrorsDetected = New DALROTO.AntiAliasLabel(Me.components)
        Me.ErrorsDetectedTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.ViewLogButton = New System.Windows.Forms.Button()
        Me.DuckerStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.NICStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.RelayStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.VoltageStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerStatusTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel43 = New DALROTO.AntiAliasLabel(Me.components)
        Me.FaultRelayLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel39 = New DALROTO.AntiAliasLabel(Me.components)
        Me.PasswordLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.password = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel1 = New System.Windows.Forms.Panel()
        Me.IC1ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip1 = New System.Windows.Forms.NumericUpDown()
        Me.ICTemperature1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelTempDegIC1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC1 = New System.Windows.Forms.Button()
        Me.IC1Light1 = New System.Windows.Forms.Label()
        Me.IC1Light3 = New System.Windows.Forms.Label()
        Me.IC1Light4 = New System.Windows.Forms.Label()
        Me.IC1Light2 = New System.Windows.Forms.Label()
        Me.IC1Light5 = New System.Windows.Forms.Label()
        Me.IC1Light6 = New System.Windows.Forms.Label()
        Me.IC1Light7 = New System.Windows.Forms.Label()
        Me.IC1Light8 = New System.Windows.Forms.Label()
        Me.TestIC1Button = New System.Windows.Forms.Button()
        Me.IC1StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.FirmwareBox = New System.Windows.Forms.Panel()
        Me.FirmwareRevLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.DSPFirmwareVersionLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.MicroVersionLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.versionDSP = New DALROTO.AntiAliasLabel(Me.components)
        Me.versionMicro = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel12 = New System.Windows.Forms.Panel()
        Me.IC12ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip12 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC12 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature12 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC12 = New System.Windows.Forms.Button()
        Me.IC12Light1 = New System.Windows.Forms.Label()
        Me.IC12Light3 = New System.Windows.Forms.Label()
        Me.IC12Light4 = New System.Windows.Forms.Label()
        Me.IC12Light2 = New System.Windows.Forms.Label()
        Me.IC12Light5 = New System.Windows.Forms.Label()
        Me.IC12Light6 = New System.Windows.Forms.Label()
        Me.IC12Light7 = New System.Windows.Forms.Label()
        Me.IC12Light8 = New System.Windows.Forms.Label()
        Me.TestIC12Button = New System.Windows.Forms.Button()
        Me.IC12StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel11 = New System.Windows.Forms.Panel()
        Me.IC11ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip11 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC11 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature11 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC11 = New System.Windows.Forms.Button()
        Me.IC11Light1 = New System.Windows.Forms.Label()
        Me.IC11Light3 = New System.Windows.Forms.Label()
        Me.IC11Light4 = New System.Windows.Forms.Label()
        Me.IC11Light2 = New System.Windows.Forms.Label()
        Me.IC11Light5 = New System.Windows.Forms.Label()
        Me.IC11Light6 = New System.Windows.Forms.Label()
        Me.IC11Light7 = New System.Windows.Forms.Label()
        Me.IC11Light8 = New System.Windows.Forms.Label()
        Me.TestIC11Button = New System.Windows.Forms.Button()
        Me.IC11StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel10 = New System.Windows.Forms.Panel()
        Me.IC10ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip10 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC10 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature10 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC10 = New System.Windows.Forms.Button()
        Me.IC10Light1 = New System.Windows.Forms.Label()
        Me.IC10Light3 = New System.Windows.Forms.Label()
        Me.IC10Light4 = New System.Windows.Forms.Label()
        Me.IC10Light2 = New System.Windows.Forms.Label()
        Me.IC10Light5 = New System.Windows.Forms.Label()
        Me.IC10Light6 = New System.Windows.Forms.Label()
        Me.IC10Light7 = New System.Windows.Forms.Label()
        Me.IC10Light8 = New System.Windows.Forms.Label()
        Me.TestIC10Button = New System.Windows.Forms.Button()
        Me.IC10StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel9 = New System.Windows.Forms.Panel()
        Me.IC9ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip9 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC9 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature9 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC9 = New System.Windows.Forms.Button()
        Me.IC9Light1 = New System.Windows.Forms.Label()
        Me.IC9Light3 = New System.Windows.Forms.Label()
        Me.IC9Light4 = New System.Windows.Forms.Label()
        Me.IC9Light2 = New System.Windows.Forms.Label()
        Me.IC9Light5 = New System.Windows.Forms.Label()
        Me.IC9Light6 = New System.Windows.Forms.Label()
        Me.IC9Light7 = New System.Windows.Forms.Label()
        Me.IC9Light8 = New System.Windows.Forms.Label()
        Me.TestIC9Button = New System.Windows.Forms.Button()
        Me.IC9StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel8 = New System.Windows.Forms.Panel()
        Me.IC8ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip8 = New System.Windows.Forms.NumericUpDown()
        Me.LabelTempDegIC8 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICTemperature8 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC8 = New System.Windows.Forms.Button()
        Me.IC8Light1 = New System.Windows.Forms.Label()
        Me.IC8Light3 = New System.Windows.Forms.Label()
        Me.IC8Light4 = New System.Windows.Forms.Label()
        Me.IC8Light2 = New System.Windows.Forms.Label()
        Me.IC8Light5 = New System.Windows.Forms.Label()
        Me.IC8Light6 = New System.Windows.Forms.Label()
        Me.IC8Light7 = New System.Windows.Forms.Label()
        Me.IC8Light8 = New System.Windows.Forms.Label()
        Me.TestIC8Button = New System.Windows.Forms.Button()
        Me.IC8StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ICStatusPanel7 = New System.Windows.Forms.Panel()
        Me.IC7ErrorLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Dip7 = New System.Windows.Forms.NumericUpDown()
        Me.ICTemperature7 = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelTempDegIC7 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ToggleLEDButtonIC7 = New System.Windows.Forms.Button()
        Me.IC7Light1 = New System.Windows.Forms.Label()
        Me.IC7Light3 = New System.Windows.Forms.Label()
        Me.IC7Light4 = New System.Windows.Forms.Label()
        Me.IC7Light2 = New System.Windows.Forms.Label()
        Me.IC7Light5 = New System.Windows.Forms.Label()
        Me.IC7Light6 = New System.Windows.Forms.Label()
        Me.IC7Light7 = New System.Windows.Forms.Label()
        Me.IC7Light8 = New System.Windows.Forms.Label()
        Me.TestIC7Button = New System.Windows.Forms.Button()
        Me.IC7StatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.TestSettingsLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel18 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel8 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel5 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ChannelStatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.StopLightLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.Labelfreqtone = New DALROTO.AntiAliasLabel(Me.components)
        Me.PinklLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.PinkdbLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.LabelHztone = New DALROTO.AntiAliasLabel(Me.components)
        CType(Me.TestToneLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TestToneFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel6.SuspendLayout()
        CType(Me.Dip6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel5.SuspendLayout()
        CType(Me.Dip5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel4.SuspendLayout()
        CType(Me.Dip4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel3.SuspendLayout()
        CType(Me.Dip3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel2.SuspendLayout()
        CType(Me.Dip2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TestWarningPanel.SuspendLayout()
        Me.SuperviseDataPanel.SuspendLayout()
        Me.ICStatusPanel1.SuspendLayout()
        CType(Me.Dip1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FirmwareBox.SuspendLayout()
        Me.ICStatusPanel12.SuspendLayout()
        CType(Me.Dip12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel11.SuspendLayout()
        CType(Me.Dip11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel10.SuspendLayout()
        CType(Me.Dip10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel9.SuspendLayout()
        CType(Me.Dip9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel8.SuspendLayout()
        CType(Me.Dip8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ICStatusPanel7.SuspendLayout()
        CType(Me.Dip7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TestToneLevel
        '
        Me.TestToneLevel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TestToneLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestToneLevel.Location = New System.Drawing.Point(137, 356)
        Me.TestToneLevel.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.TestToneLevel.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.TestToneLevel.Name = "TestToneLevel"
        Me.TestToneLevel.Size = New System.Drawing.Size(40, 18)
        Me.TestToneLevel.TabIndex = 202
        Me.TestToneLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TestToneLevel.Value = New Decimal(New Integer() {36, 0, 0, -2147483648})
        Me.TestToneLevel.Visible = False
        '
        'TestToneFrequency
        '
        Me.TestToneFrequency.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TestToneFrequency.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestToneFrequency.Location = New System.Drawing.Point(55, 9)
        Me.TestToneFrequency.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.TestToneFrequency.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.TestToneFrequency.Name = "TestToneFrequency"
        Me.TestToneFrequency.Size = New System.Drawing.Size(44, 18)
        Me.TestToneFrequency.TabIndex = 199
        Me.TestToneFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TestToneFrequency.Value = New Decimal(New Integer() {440, 0, 0, 0})
        Me.TestToneFrequency.Visible = False
        '
        'TestToneLow
        '
        Me.TestToneLow.AutoSize = True
        Me.TestToneLow.BackColor = System.Drawing.Color.Transparent
        Me.TestToneLow.Checked = True
        Me.TestToneLow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestToneLow.Location = New System.Drawing.Point(107, 356)
        Me.TestToneLow.Name = "TestToneLow"
        Me.TestToneLow.Size = New System.Drawing.Size(36, 17)
        Me.TestToneLow.TabIndex = 204
        Me.TestToneLow.TabStop = True
        Me.TestToneLow.Text = "LF"
        Me.TestToneLow.UseVisualStyleBackColor = False
        '
        'TestToneHigh
        '
        Me.TestToneHigh.AutoSize = True
        Me.TestToneHigh.BackColor = System.Drawing.Color.Transparent
        Me.TestToneHigh.Enabled = False
        Me.TestToneHigh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestToneHigh.Location = New System.Drawing.Point(107, 373)
        Me.TestToneHigh.Name = "TestToneHigh"
        Me.TestToneHigh.Size = New System.Drawing.Size(38, 17)
        Me.TestToneHigh.TabIndex = 205
        Me.TestToneHigh.Text = "HF"
        Me.TestToneHigh.UseVisualStyleBackColor = False
        '
        'ICStatusPanel6
        '
        Me.ICStatusPanel6.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel6.Controls.Add(Me.IC6ErrorLabel)
        Me.ICStatusPanel6.Controls.Add(Me.Dip6)
        Me.ICStatusPanel6.Controls.Add(Me.LabelTempDegIC6)
        Me.ICStatusPanel6.Controls.Add(Me.ICTemperature6)
        Me.ICStatusPanel6.Controls.Add(Me.ToggleLEDButtonIC6)
        Me.ICStatusPanel6.Controls.Add(Me.IC6Light1)
        Me.ICStatusPanel6.Controls.Add(Me.IC6Light3)
        Me.ICStatusPanel6.Controls.Add(Me.IC6Light4)
        Me.ICStatusPanel6.Controls.Add(Me.IC6Light2)
        Me.ICStatusPanel6.Controls.Add(Me.IC6Light5)
        Me.ICStatusPanel6.Controls.Add(Me.IC6Light6)
        Me.ICStatusPanel6.Controls.Add(Me.IC6Light7)
        Me.ICStatusPanel6.Controls.Add(Me.IC6Light8)
        Me.ICStatusPanel6.Controls.Add(Me.TestIC6Button)
        Me.ICStatusPanel6.Controls.Add(Me.IC6StatusLabel)
        Me.ICStatusPanel6.Location = New System.Drawing.Point(449, 24)
        Me.ICStatusPanel6.Name = "ICStatusPanel6"
        Me.ICStatusPanel6.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel6.TabIndex = 207
        Me.ICStatusPanel6.Visible = False
        '
        'IC6ErrorLabel
        '
        Me.IC6ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC6ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC6ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC6ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC6ErrorLabel.Name = "IC6ErrorLabel"
        Me.IC6ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC6ErrorLabel.TabIndex = 206
        Me.IC6ErrorLabel.Text = "ERROR"
        Me.IC6ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC6ErrorLabel.Visible = False
        '
        'Dip6
        '
        Me.Dip6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip6.Location = New System.Drawing.Point(3, 220)
        Me.Dip6.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Dip6.Name = "Dip6"
        Me.Dip6.Size = New System.Drawing.Size(28, 20)
        Me.Dip6.TabIndex = 205
        Me.Dip6.Value = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Dip6.Visible = False
        '
        'LabelTempDegIC6
        '
        Me.LabelTempDegIC6.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC6.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC6.Name = "LabelTempDegIC6"
        Me.LabelTempDegIC6.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC6.TabIndex = 50
        Me.LabelTempDegIC6.Text = "F"
        '
        'ICTemperature6
        '
        Me.ICTemperature6.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature6.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature6.Name = "ICTemperature6"
        Me.ICTemperature6.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature6.TabIndex = 49
        Me.ICTemperature6.Text = "123"
        Me.ICTemperature6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC6
        '
        Me.ToggleLEDButtonIC6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC6.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC6.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC6.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC6.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToggleLEDButtonIC6.Location = New System.Drawing.Point(3, 246)
        Me.ToggleLEDButtonIC6.Name = "ToggleLEDButtonIC6"
        Me.ToggleLEDButtonIC6.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC6.TabIndex = 45
        Me.ToggleLEDButtonIC6.UseVisualStyleBackColor = False
        '
        'IC6Light1
        '
        Me.IC6Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC6Light1.Image = CType(resources.GetObject("IC6Light1.Image"), System.Drawing.Image)
        Me.IC6Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC6Light1.Name = "IC6Light1"
        Me.IC6Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC6Light1.TabIndex = 41
        '
        'IC6Light3
        '
        Me.IC6Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC6Light3.Image = CType(resources.GetObject("IC6Light3.Image"), System.Drawing.Image)
        Me.IC6Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC6Light3.Name = "IC6Light3"
        Me.IC6Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC6Light3.TabIndex = 39
        '
        'IC6Light4
        '
        Me.IC6Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC6Light4.Image = CType(resources.GetObject("IC6Light4.Image"), System.Drawing.Image)
        Me.IC6Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC6Light4.Name = "IC6Light4"
        Me.IC6Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC6Light4.TabIndex = 38
        '
        'IC6Light2
        '
        Me.IC6Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC6Light2.Image = CType(resources.GetObject("IC6Light2.Image"), System.Drawing.Image)
        Me.IC6Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC6Light2.Name = "IC6Light2"
        Me.IC6Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC6Light2.TabIndex = 40
        '
        'IC6Light5
        '
        Me.IC6Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC6Light5.Image = CType(resources.GetObject("IC6Light5.Image"), System.Drawing.Image)
        Me.IC6Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC6Light5.Name = "IC6Light5"
        Me.IC6Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC6Light5.TabIndex = 37
        '
        'IC6Light6
        '
        Me.IC6Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC6Light6.Image = CType(resources.GetObject("IC6Light6.Image"), System.Drawing.Image)
        Me.IC6Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC6Light6.Name = "IC6Light6"
        Me.IC6Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC6Light6.TabIndex = 36
        '
        'IC6Light7
        '
        Me.IC6Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC6Light7.Image = CType(resources.GetObject("IC6Light7.Image"), System.Drawing.Image)
        Me.IC6Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC6Light7.Name = "IC6Light7"
        Me.IC6Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC6Light7.TabIndex = 35
        '
        'IC6Light8
        '
        Me.IC6Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC6Light8.Image = CType(resources.GetObject("IC6Light8.Image"), System.Drawing.Image)
        Me.IC6Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC6Light8.Name = "IC6Light8"
        Me.IC6Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC6Light8.TabIndex = 34
        '
        'TestIC6Button
        '
        Me.TestIC6Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC6Button.BackgroundImage = CType(resources.GetObject("TestIC6Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC6Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC6Button.FlatAppearance.BorderSize = 0
        Me.TestIC6Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC6Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC6Button.ForeColor = System.Drawing.Color.White
        Me.TestIC6Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC6Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC6Button.Name = "TestIC6Button"
        Me.TestIC6Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC6Button.TabIndex = 33
        Me.TestIC6Button.Text = "Test"
        Me.TestIC6Button.UseVisualStyleBackColor = False
        '
        'IC6StatusLabel
        '
        Me.IC6StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC6StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC6StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC6StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC6StatusLabel.Name = "IC6StatusLabel"
        Me.IC6StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC6StatusLabel.TabIndex = 28
        Me.IC6StatusLabel.Text = "Top"
        Me.IC6StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel5
        '
        Me.ICStatusPanel5.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel5.Controls.Add(Me.IC5ErrorLabel)
        Me.ICStatusPanel5.Controls.Add(Me.Dip5)
        Me.ICStatusPanel5.Controls.Add(Me.LabelTempDegIC5)
        Me.ICStatusPanel5.Controls.Add(Me.ICTemperature5)
        Me.ICStatusPanel5.Controls.Add(Me.ToggleLEDButtonIC5)
        Me.ICStatusPanel5.Controls.Add(Me.IC5Light1)
        Me.ICStatusPanel5.Controls.Add(Me.IC5Light3)
        Me.ICStatusPanel5.Controls.Add(Me.IC5Light4)
        Me.ICStatusPanel5.Controls.Add(Me.IC5Light2)
        Me.ICStatusPanel5.Controls.Add(Me.IC5Light5)
        Me.ICStatusPanel5.Controls.Add(Me.IC5Light6)
        Me.ICStatusPanel5.Controls.Add(Me.IC5Light7)
        Me.ICStatusPanel5.Controls.Add(Me.IC5Light8)
        Me.ICStatusPanel5.Controls.Add(Me.TestIC5Button)
        Me.ICStatusPanel5.Controls.Add(Me.IC5StatusLabel)
        Me.ICStatusPanel5.Location = New System.Drawing.Point(430, 38)
        Me.ICStatusPanel5.Name = "ICStatusPanel5"
        Me.ICStatusPanel5.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel5.TabIndex = 207
        Me.ICStatusPanel5.Visible = False
        '
        'IC5ErrorLabel
        '
        Me.IC5ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC5ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC5ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC5ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC5ErrorLabel.Name = "IC5ErrorLabel"
        Me.IC5ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC5ErrorLabel.TabIndex = 206
        Me.IC5ErrorLabel.Text = "ERROR"
        Me.IC5ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC5ErrorLabel.Visible = False
        '
        'Dip5
        '
        Me.Dip5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip5.Location = New System.Drawing.Point(3, 220)
        Me.Dip5.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Dip5.Name = "Dip5"
        Me.Dip5.Size = New System.Drawing.Size(28, 20)
        Me.Dip5.TabIndex = 205
        Me.Dip5.Value = New Decimal(New Integer() {4, 0, 0, 0})
        Me.Dip5.Visible = False
        '
        'LabelTempDegIC5
        '
        Me.LabelTempDegIC5.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC5.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC5.Name = "LabelTempDegIC5"
        Me.LabelTempDegIC5.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC5.TabIndex = 50
        Me.LabelTempDegIC5.Text = "F"
        '
        'ICTemperature5
        '
        Me.ICTemperature5.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature5.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature5.Name = "ICTemperature5"
        Me.ICTemperature5.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature5.TabIndex = 49
        Me.ICTemperature5.Text = "123"
        Me.ICTemperature5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC5
        '
        Me.ToggleLEDButtonIC5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC5.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC5.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC5.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC5.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToggleLEDButtonIC5.Location = New System.Drawing.Point(3, 246)
        Me.ToggleLEDButtonIC5.Name = "ToggleLEDButtonIC5"
        Me.ToggleLEDButtonIC5.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC5.TabIndex = 45
        Me.ToggleLEDButtonIC5.UseVisualStyleBackColor = False
        '
        'IC5Light1
        '
        Me.IC5Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC5Light1.Image = CType(resources.GetObject("IC5Light1.Image"), System.Drawing.Image)
        Me.IC5Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC5Light1.Name = "IC5Light1"
        Me.IC5Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC5Light1.TabIndex = 41
        '
        'IC5Light3
        '
        Me.IC5Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC5Light3.Image = CType(resources.GetObject("IC5Light3.Image"), System.Drawing.Image)
        Me.IC5Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC5Light3.Name = "IC5Light3"
        Me.IC5Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC5Light3.TabIndex = 39
        '
        'IC5Light4
        '
        Me.IC5Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC5Light4.Image = CType(resources.GetObject("IC5Light4.Image"), System.Drawing.Image)
        Me.IC5Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC5Light4.Name = "IC5Light4"
        Me.IC5Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC5Light4.TabIndex = 38
        '
        'IC5Light2
        '
        Me.IC5Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC5Light2.Image = CType(resources.GetObject("IC5Light2.Image"), System.Drawing.Image)
        Me.IC5Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC5Light2.Name = "IC5Light2"
        Me.IC5Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC5Light2.TabIndex = 40
        '
        'IC5Light5
        '
        Me.IC5Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC5Light5.Image = CType(resources.GetObject("IC5Light5.Image"), System.Drawing.Image)
        Me.IC5Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC5Light5.Name = "IC5Light5"
        Me.IC5Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC5Light5.TabIndex = 37
        '
        'IC5Light6
        '
        Me.IC5Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC5Light6.Image = CType(resources.GetObject("IC5Light6.Image"), System.Drawing.Image)
        Me.IC5Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC5Light6.Name = "IC5Light6"
        Me.IC5Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC5Light6.TabIndex = 36
        '
        'IC5Light7
        '
        Me.IC5Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC5Light7.Image = CType(resources.GetObject("IC5Light7.Image"), System.Drawing.Image)
        Me.IC5Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC5Light7.Name = "IC5Light7"
        Me.IC5Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC5Light7.TabIndex = 35
        '
        'IC5Light8
        '
        Me.IC5Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC5Light8.Image = CType(resources.GetObject("IC5Light8.Image"), System.Drawing.Image)
        Me.IC5Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC5Light8.Name = "IC5Light8"
        Me.IC5Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC5Light8.TabIndex = 34
        '
        'TestIC5Button
        '
        Me.TestIC5Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC5Button.BackgroundImage = CType(resources.GetObject("TestIC5Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC5Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC5Button.FlatAppearance.BorderSize = 0
        Me.TestIC5Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC5Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC5Button.ForeColor = System.Drawing.Color.White
        Me.TestIC5Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC5Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC5Button.Name = "TestIC5Button"
        Me.TestIC5Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC5Button.TabIndex = 33
        Me.TestIC5Button.Text = "Test"
        Me.TestIC5Button.UseVisualStyleBackColor = False
        '
        'IC5StatusLabel
        '
        Me.IC5StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC5StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC5StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC5StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC5StatusLabel.Name = "IC5StatusLabel"
        Me.IC5StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC5StatusLabel.TabIndex = 28
        Me.IC5StatusLabel.Text = "Top"
        Me.IC5StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel4
        '
        Me.ICStatusPanel4.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel4.Controls.Add(Me.IC4ErrorLabel)
        Me.ICStatusPanel4.Controls.Add(Me.Dip4)
        Me.ICStatusPanel4.Controls.Add(Me.LabelTempDegIC4)
        Me.ICStatusPanel4.Controls.Add(Me.ICTemperature4)
        Me.ICStatusPanel4.Controls.Add(Me.ToggleLEDButtonIC4)
        Me.ICStatusPanel4.Controls.Add(Me.IC4Light1)
        Me.ICStatusPanel4.Controls.Add(Me.IC4Light3)
        Me.ICStatusPanel4.Controls.Add(Me.IC4Light4)
        Me.ICStatusPanel4.Controls.Add(Me.IC4Light2)
        Me.ICStatusPanel4.Controls.Add(Me.IC4Light5)
        Me.ICStatusPanel4.Controls.Add(Me.IC4Light6)
        Me.ICStatusPanel4.Controls.Add(Me.IC4Light7)
        Me.ICStatusPanel4.Controls.Add(Me.IC4Light8)
        Me.ICStatusPanel4.Controls.Add(Me.TestIC4Button)
        Me.ICStatusPanel4.Controls.Add(Me.IC4StatusLabel)
        Me.ICStatusPanel4.Location = New System.Drawing.Point(418, 60)
        Me.ICStatusPanel4.Name = "ICStatusPanel4"
        Me.ICStatusPanel4.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel4.TabIndex = 186
        '
        'IC4ErrorLabel
        '
        Me.IC4ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC4ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC4ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC4ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC4ErrorLabel.Name = "IC4ErrorLabel"
        Me.IC4ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC4ErrorLabel.TabIndex = 206
        Me.IC4ErrorLabel.Text = "ERROR"
        Me.IC4ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC4ErrorLabel.Visible = False
        '
        'Dip4
        '
        Me.Dip4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip4.Location = New System.Drawing.Point(3, 220)
        Me.Dip4.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip4.Name = "Dip4"
        Me.Dip4.Size = New System.Drawing.Size(28, 20)
        Me.Dip4.TabIndex = 205
        Me.Dip4.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip4.Visible = False
        '
        'LabelTempDegIC4
        '
        Me.LabelTempDegIC4.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC4.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC4.Name = "LabelTempDegIC4"
        Me.LabelTempDegIC4.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC4.TabIndex = 50
        Me.LabelTempDegIC4.Text = "F"
        '
        'ICTemperature4
        '
        Me.ICTemperature4.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature4.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature4.Name = "ICTemperature4"
        Me.ICTemperature4.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature4.TabIndex = 49
        Me.ICTemperature4.Text = "123"
        Me.ICTemperature4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC4
        '
        Me.ToggleLEDButtonIC4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC4.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC4.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC4.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC4.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToggleLEDButtonIC4.Location = New System.Drawing.Point(3, 246)
        Me.ToggleLEDButtonIC4.Name = "ToggleLEDButtonIC4"
        Me.ToggleLEDButtonIC4.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC4.TabIndex = 45
        Me.ToggleLEDButtonIC4.UseVisualStyleBackColor = False
        '
        'IC4Light1
        '
        Me.IC4Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC4Light1.Image = CType(resources.GetObject("IC4Light1.Image"), System.Drawing.Image)
        Me.IC4Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC4Light1.Name = "IC4Light1"
        Me.IC4Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC4Light1.TabIndex = 41
        '
        'IC4Light3
        '
        Me.IC4Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC4Light3.Image = CType(resources.GetObject("IC4Light3.Image"), System.Drawing.Image)
        Me.IC4Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC4Light3.Name = "IC4Light3"
        Me.IC4Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC4Light3.TabIndex = 39
        '
        'IC4Light4
        '
        Me.IC4Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC4Light4.Image = CType(resources.GetObject("IC4Light4.Image"), System.Drawing.Image)
        Me.IC4Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC4Light4.Name = "IC4Light4"
        Me.IC4Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC4Light4.TabIndex = 38
        '
        'IC4Light2
        '
        Me.IC4Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC4Light2.Image = CType(resources.GetObject("IC4Light2.Image"), System.Drawing.Image)
        Me.IC4Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC4Light2.Name = "IC4Light2"
        Me.IC4Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC4Light2.TabIndex = 40
        '
        'IC4Light5
        '
        Me.IC4Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC4Light5.Image = CType(resources.GetObject("IC4Light5.Image"), System.Drawing.Image)
        Me.IC4Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC4Light5.Name = "IC4Light5"
        Me.IC4Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC4Light5.TabIndex = 37
        '
        'IC4Light6
        '
        Me.IC4Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC4Light6.Image = CType(resources.GetObject("IC4Light6.Image"), System.Drawing.Image)
        Me.IC4Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC4Light6.Name = "IC4Light6"
        Me.IC4Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC4Light6.TabIndex = 36
        '
        'IC4Light7
        '
        Me.IC4Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC4Light7.Image = CType(resources.GetObject("IC4Light7.Image"), System.Drawing.Image)
        Me.IC4Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC4Light7.Name = "IC4Light7"
        Me.IC4Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC4Light7.TabIndex = 35
        '
        'IC4Light8
        '
        Me.IC4Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC4Light8.Image = CType(resources.GetObject("IC4Light8.Image"), System.Drawing.Image)
        Me.IC4Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC4Light8.Name = "IC4Light8"
        Me.IC4Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC4Light8.TabIndex = 34
        '
        'TestIC4Button
        '
        Me.TestIC4Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC4Button.BackgroundImage = CType(resources.GetObject("TestIC4Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC4Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC4Button.FlatAppearance.BorderSize = 0
        Me.TestIC4Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC4Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC4Button.ForeColor = System.Drawing.Color.White
        Me.TestIC4Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC4Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC4Button.Name = "TestIC4Button"
        Me.TestIC4Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC4Button.TabIndex = 33
        Me.TestIC4Button.Text = "Test"
        Me.TestIC4Button.UseVisualStyleBackColor = False
        '
        'IC4StatusLabel
        '
        Me.IC4StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC4StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC4StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC4StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC4StatusLabel.Name = "IC4StatusLabel"
        Me.IC4StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC4StatusLabel.TabIndex = 28
        Me.IC4StatusLabel.Text = "Top"
        Me.IC4StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel3
        '
        Me.ICStatusPanel3.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel3.Controls.Add(Me.IC3ErrorLabel)
        Me.ICStatusPanel3.Controls.Add(Me.Dip3)
        Me.ICStatusPanel3.Controls.Add(Me.LabelTempDegIC3)
        Me.ICStatusPanel3.Controls.Add(Me.ICTemperature3)
        Me.ICStatusPanel3.Controls.Add(Me.ToggleLEDButtonIC3)
        Me.ICStatusPanel3.Controls.Add(Me.IC3Light1)
        Me.ICStatusPanel3.Controls.Add(Me.IC3Light3)
        Me.ICStatusPanel3.Controls.Add(Me.IC3Light4)
        Me.ICStatusPanel3.Controls.Add(Me.IC3Light2)
        Me.ICStatusPanel3.Controls.Add(Me.IC3Light5)
        Me.ICStatusPanel3.Controls.Add(Me.IC3Light6)
        Me.ICStatusPanel3.Controls.Add(Me.IC3Light7)
        Me.ICStatusPanel3.Controls.Add(Me.IC3Light8)
        Me.ICStatusPanel3.Controls.Add(Me.TestIC3Button)
        Me.ICStatusPanel3.Controls.Add(Me.IC3StatusLabel)
        Me.ICStatusPanel3.Location = New System.Drawing.Point(289, 60)
        Me.ICStatusPanel3.Name = "ICStatusPanel3"
        Me.ICStatusPanel3.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel3.TabIndex = 186
        '
        'IC3ErrorLabel
        '
        Me.IC3ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC3ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC3ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC3ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC3ErrorLabel.Name = "IC3ErrorLabel"
        Me.IC3ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC3ErrorLabel.TabIndex = 206
        Me.IC3ErrorLabel.Text = "ERROR"
        Me.IC3ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC3ErrorLabel.Visible = False
        '
        'Dip3
        '
        Me.Dip3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip3.Location = New System.Drawing.Point(3, 220)
        Me.Dip3.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip3.Name = "Dip3"
        Me.Dip3.Size = New System.Drawing.Size(28, 20)
        Me.Dip3.TabIndex = 205
        Me.Dip3.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.Dip3.Visible = False
        '
        'LabelTempDegIC3
        '
        Me.LabelTempDegIC3.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC3.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC3.Name = "LabelTempDegIC3"
        Me.LabelTempDegIC3.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC3.TabIndex = 49
        Me.LabelTempDegIC3.Text = "F"
        '
        'ICTemperature3
        '
        Me.ICTemperature3.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature3.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature3.Name = "ICTemperature3"
        Me.ICTemperature3.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature3.TabIndex = 48
        Me.ICTemperature3.Text = "123"
        Me.ICTemperature3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC3
        '
        Me.ToggleLEDButtonIC3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC3.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC3.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC3.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC3.Location = New System.Drawing.Point(3, 246)
        Me.ToggleLEDButtonIC3.Name = "ToggleLEDButtonIC3"
        Me.ToggleLEDButtonIC3.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC3.TabIndex = 44
        Me.ToggleLEDButtonIC3.UseVisualStyleBackColor = False
        '
        'IC3Light1
        '
        Me.IC3Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC3Light1.Image = CType(resources.GetObject("IC3Light1.Image"), System.Drawing.Image)
        Me.IC3Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC3Light1.Name = "IC3Light1"
        Me.IC3Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC3Light1.TabIndex = 41
        '
        'IC3Light3
        '
        Me.IC3Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC3Light3.Image = CType(resources.GetObject("IC3Light3.Image"), System.Drawing.Image)
        Me.IC3Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC3Light3.Name = "IC3Light3"
        Me.IC3Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC3Light3.TabIndex = 39
        '
        'IC3Light4
        '
        Me.IC3Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC3Light4.Image = CType(resources.GetObject("IC3Light4.Image"), System.Drawing.Image)
        Me.IC3Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC3Light4.Name = "IC3Light4"
        Me.IC3Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC3Light4.TabIndex = 38
        '
        'IC3Light2
        '
        Me.IC3Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC3Light2.Image = CType(resources.GetObject("IC3Light2.Image"), System.Drawing.Image)
        Me.IC3Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC3Light2.Name = "IC3Light2"
        Me.IC3Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC3Light2.TabIndex = 40
        '
        'IC3Light5
        '
        Me.IC3Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC3Light5.Image = CType(resources.GetObject("IC3Light5.Image"), System.Drawing.Image)
        Me.IC3Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC3Light5.Name = "IC3Light5"
        Me.IC3Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC3Light5.TabIndex = 37
        '
        'IC3Light6
        '
        Me.IC3Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC3Light6.Image = CType(resources.GetObject("IC3Light6.Image"), System.Drawing.Image)
        Me.IC3Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC3Light6.Name = "IC3Light6"
        Me.IC3Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC3Light6.TabIndex = 36
        '
        'IC3Light7
        '
        Me.IC3Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC3Light7.Image = CType(resources.GetObject("IC3Light7.Image"), System.Drawing.Image)
        Me.IC3Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC3Light7.Name = "IC3Light7"
        Me.IC3Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC3Light7.TabIndex = 35
        '
        'IC3Light8
        '
        Me.IC3Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC3Light8.Image = CType(resources.GetObject("IC3Light8.Image"), System.Drawing.Image)
        Me.IC3Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC3Light8.Name = "IC3Light8"
        Me.IC3Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC3Light8.TabIndex = 34
        '
        'TestIC3Button
        '
        Me.TestIC3Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC3Button.BackgroundImage = CType(resources.GetObject("TestIC3Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC3Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC3Button.FlatAppearance.BorderSize = 0
        Me.TestIC3Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC3Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC3Button.ForeColor = System.Drawing.Color.White
        Me.TestIC3Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC3Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC3Button.Name = "TestIC3Button"
        Me.TestIC3Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC3Button.TabIndex = 33
        Me.TestIC3Button.Text = "Test"
        Me.TestIC3Button.UseVisualStyleBackColor = False
        '
        'IC3StatusLabel
        '
        Me.IC3StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC3StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC3StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC3StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC3StatusLabel.Name = "IC3StatusLabel"
        Me.IC3StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC3StatusLabel.TabIndex = 28
        Me.IC3StatusLabel.Text = "Upper Middle"
        Me.IC3StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel2
        '
        Me.ICStatusPanel2.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel2.Controls.Add(Me.IC2ErrorLabel)
        Me.ICStatusPanel2.Controls.Add(Me.Dip2)
        Me.ICStatusPanel2.Controls.Add(Me.LabelTempDegIC2)
        Me.ICStatusPanel2.Controls.Add(Me.ICTemperature2)
        Me.ICStatusPanel2.Controls.Add(Me.ToggleLEDButtonIC2)
        Me.ICStatusPanel2.Controls.Add(Me.IC2Light1)
        Me.ICStatusPanel2.Controls.Add(Me.IC2Light3)
        Me.ICStatusPanel2.Controls.Add(Me.IC2Light4)
        Me.ICStatusPanel2.Controls.Add(Me.IC2Light2)
        Me.ICStatusPanel2.Controls.Add(Me.IC2Light5)
        Me.ICStatusPanel2.Controls.Add(Me.IC2Light6)
        Me.ICStatusPanel2.Controls.Add(Me.IC2Light7)
        Me.ICStatusPanel2.Controls.Add(Me.IC2Light8)
        Me.ICStatusPanel2.Controls.Add(Me.TestIC2Button)
        Me.ICStatusPanel2.Controls.Add(Me.IC2StatusLabel)
        Me.ICStatusPanel2.Location = New System.Drawing.Point(160, 60)
        Me.ICStatusPanel2.Name = "ICStatusPanel2"
        Me.ICStatusPanel2.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel2.TabIndex = 185
        '
        'IC2ErrorLabel
        '
        Me.IC2ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC2ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC2ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC2ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC2ErrorLabel.Name = "IC2ErrorLabel"
        Me.IC2ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC2ErrorLabel.TabIndex = 206
        Me.IC2ErrorLabel.Text = "ERROR"
        Me.IC2ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC2ErrorLabel.Visible = False
        '
        'Dip2
        '
        Me.Dip2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip2.Location = New System.Drawing.Point(3, 220)
        Me.Dip2.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip2.Name = "Dip2"
        Me.Dip2.Size = New System.Drawing.Size(28, 20)
        Me.Dip2.TabIndex = 205
        Me.Dip2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Dip2.Visible = False
        '
        'LabelTempDegIC2
        '
        Me.LabelTempDegIC2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC2.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC2.Name = "LabelTempDegIC2"
        Me.LabelTempDegIC2.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC2.TabIndex = 48
        Me.LabelTempDegIC2.Text = "F"
        '
        'ICTemperature2
        '
        Me.ICTemperature2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature2.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature2.Name = "ICTemperature2"
        Me.ICTemperature2.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature2.TabIndex = 47
        Me.ICTemperature2.Text = "123"
        Me.ICTemperature2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC2
        '
        Me.ToggleLEDButtonIC2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC2.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC2.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC2.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC2.Location = New System.Drawing.Point(6, 246)
        Me.ToggleLEDButtonIC2.Name = "ToggleLEDButtonIC2"
        Me.ToggleLEDButtonIC2.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC2.TabIndex = 43
        Me.ToggleLEDButtonIC2.UseVisualStyleBackColor = False
        '
        'IC2Light1
        '
        Me.IC2Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC2Light1.Image = CType(resources.GetObject("IC2Light1.Image"), System.Drawing.Image)
        Me.IC2Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC2Light1.Name = "IC2Light1"
        Me.IC2Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC2Light1.TabIndex = 41
        '
        'IC2Light3
        '
        Me.IC2Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC2Light3.Image = CType(resources.GetObject("IC2Light3.Image"), System.Drawing.Image)
        Me.IC2Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC2Light3.Name = "IC2Light3"
        Me.IC2Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC2Light3.TabIndex = 39
        '
        'IC2Light4
        '
        Me.IC2Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC2Light4.Image = CType(resources.GetObject("IC2Light4.Image"), System.Drawing.Image)
        Me.IC2Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC2Light4.Name = "IC2Light4"
        Me.IC2Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC2Light4.TabIndex = 38
        '
        'IC2Light2
        '
        Me.IC2Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC2Light2.Image = CType(resources.GetObject("IC2Light2.Image"), System.Drawing.Image)
        Me.IC2Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC2Light2.Name = "IC2Light2"
        Me.IC2Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC2Light2.TabIndex = 40
        '
        'IC2Light5
        '
        Me.IC2Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC2Light5.Image = CType(resources.GetObject("IC2Light5.Image"), System.Drawing.Image)
        Me.IC2Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC2Light5.Name = "IC2Light5"
        Me.IC2Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC2Light5.TabIndex = 37
        '
        'IC2Light6
        '
        Me.IC2Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC2Light6.Image = CType(resources.GetObject("IC2Light6.Image"), System.Drawing.Image)
        Me.IC2Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC2Light6.Name = "IC2Light6"
        Me.IC2Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC2Light6.TabIndex = 36
        '
        'IC2Light7
        '
        Me.IC2Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC2Light7.Image = CType(resources.GetObject("IC2Light7.Image"), System.Drawing.Image)
        Me.IC2Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC2Light7.Name = "IC2Light7"
        Me.IC2Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC2Light7.TabIndex = 35
        '
        'IC2Light8
        '
        Me.IC2Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC2Light8.Image = CType(resources.GetObject("IC2Light8.Image"), System.Drawing.Image)
        Me.IC2Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC2Light8.Name = "IC2Light8"
        Me.IC2Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC2Light8.TabIndex = 34
        '
        'TestIC2Button
        '
        Me.TestIC2Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC2Button.BackgroundImage = CType(resources.GetObject("TestIC2Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC2Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC2Button.FlatAppearance.BorderSize = 0
        Me.TestIC2Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC2Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC2Button.ForeColor = System.Drawing.Color.White
        Me.TestIC2Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC2Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC2Button.Name = "TestIC2Button"
        Me.TestIC2Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC2Button.TabIndex = 33
        Me.TestIC2Button.Text = "Test"
        Me.TestIC2Button.UseVisualStyleBackColor = False
        '
        'IC2StatusLabel
        '
        Me.IC2StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC2StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC2StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC2StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC2StatusLabel.Name = "IC2StatusLabel"
        Me.IC2StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC2StatusLabel.TabIndex = 28
        Me.IC2StatusLabel.Text = "Lower Middle"
        Me.IC2StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TestWarningPanel
        '
        Me.TestWarningPanel.BackgroundImage = My.Resources.Resources.supervise_warningtext_space
        Me.TestWarningPanel.Controls.Add(Me.TestWarningLabel)
        Me.TestWarningPanel.Location = New System.Drawing.Point(179, 359)
        Me.TestWarningPanel.Name = "TestWarningPanel"
        Me.TestWarningPanel.Size = New System.Drawing.Size(392, 31)
        Me.TestWarningPanel.TabIndex = 189
        '
        'TestWarningLabel
        '
        Me.TestWarningLabel.BackColor = System.Drawing.Color.Transparent
        Me.TestWarningLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TestWarningLabel.Location = New System.Drawing.Point(0, 0)
        Me.TestWarningLabel.Name = "TestWarningLabel"
        Me.TestWarningLabel.Size = New System.Drawing.Size(392, 31)
        Me.TestWarningLabel.TabIndex = 0
        Me.TestWarningLabel.Text = "Warning: Testing a column will temporarily interrupt your current program." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sy" & _
            "stem may output high SPL levels during testing."
        Me.TestWarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SuperviseDataPanel
        '
        Me.SuperviseDataPanel.BackgroundImage = CType(resources.GetObject("SuperviseDataPanel.BackgroundImage"), System.Drawing.Image)
        Me.SuperviseDataPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SuperviseDataPanel.Controls.Add(Me.AESLockStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.AESLockLabel)
        Me.SuperviseDataPanel.Controls.Add(Me.ErrorsDetected)
        Me.SuperviseDataPanel.Controls.Add(Me.ErrorsDetectedTitle)
        Me.SuperviseDataPanel.Controls.Add(Me.ViewLogButton)
        Me.SuperviseDataPanel.Controls.Add(Me.DuckerStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.NICStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.RelayStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.VoltageStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.DuckerStatusTitle)
        Me.SuperviseDataPanel.Controls.Add(Me.AntiAliasLabel43)
        Me.SuperviseDataPanel.Controls.Add(Me.FaultRelayLabel)
        Me.SuperviseDataPanel.Controls.Add(Me.AntiAliasLabel39)
        Me.SuperviseDataPanel.Location = New System.Drawing.Point(1, 393)
        Me.SuperviseDataPanel.Name = "SuperviseDataPanel"
        Me.SuperviseDataPanel.Size = New System.Drawing.Size(406, 80)
        Me.SuperviseDataPanel.TabIndex = 187
        '
        'AESLockStatus
        '
        Me.AESLockStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.AESLockStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AESLockStatus.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AESLockStatus.ForeColor = System.Drawing.Color.Black
        Me.AESLockStatus.Location = New System.Drawing.Point(244, 50)
        Me.AESLockStatus.Name = "AESLockStatus"
        Me.AESLockStatus.Size = New System.Drawing.Size(87, 26)
        Me.AESLockStatus.TabIndex = 164
        Me.AESLockStatus.Text = "UNLOCKED"
        Me.AESLockStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AESLockLabel
        '
        Me.AESLockLabel.BackColor = System.Drawing.Color.Transparent
        Me.AESLockLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AESLockLabel.ForeColor = System.Drawing.Color.DimGray
        Me.AESLockLabel.Location = New System.Drawing.Point(172, 56)
        Me.AESLockLabel.Name = "AESLockLabel"
        Me.AESLockLabel.Size = New System.Drawing.Size(76, 14)
        Me.AESLockLabel.TabIndex = 163
        Me.AESLockLabel.Text = "AES LOCK"
        Me.AESLockLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AESLockLabel.Visible = False
        '
        'ErrorsDetected
        '
        Me.ErrorsDetected.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ErrorsDetected.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ErrorsDetected.Font = New System.Drawing.Font("Arial Narrow", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorsDetected.ForeColor = System.Drawing.Color.DodgerBlue
        Me.ErrorsDetected.Location = New System.Drawing.Point(105, 50)
        Me.ErrorsDetected.Name = "ErrorsDetected"
        Me.ErrorsDetected.Size = New System.Drawing.Size(77, 26)
        Me.ErrorsDetected.TabIndex = 162
        Me.ErrorsDetected.Text = "NONE"
        Me.ErrorsDetected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ErrorsDetectedTitle
        '
        Me.ErrorsDetectedTitle.BackColor = System.Drawing.Color.Transparent
        Me.ErrorsDetectedTitle.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorsDetectedTitle.ForeColor = System.Drawing.Color.DimGray
        Me.ErrorsDetectedTitle.Location = New System.Drawing.Point(4, 56)
        Me.ErrorsDetectedTitle.Name = "ErrorsDetectedTitle"
        Me.ErrorsDetectedTitle.Size = New System.Drawing.Size(95, 14)
        Me.ErrorsDetectedTitle.TabIndex = 161
        Me.ErrorsDetectedTitle.Text = "ERRORS DETECTED"
        Me.ErrorsDetectedTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ViewLogButton
        '
        Me.ViewLogButton.BackColor = System.Drawing.Color.DarkGray
        Me.ViewLogButton.BackgroundImage = CType(resources.GetObject("ViewLogButton.BackgroundImage"), System.Drawing.Image)
        Me.ViewLogButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ViewLogButton.FlatAppearance.BorderSize = 0
        Me.ViewLogButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ViewLogButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ViewLogButton.ForeColor = System.Drawing.Color.White
        Me.ViewLogButton.Location = New System.Drawing.Point(341, 54)
        Me.ViewLogButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ViewLogButton.Name = "ViewLogButton"
        Me.ViewLogButton.Size = New System.Drawing.Size(56, 20)
        Me.ViewLogButton.TabIndex = 17
        Me.ViewLogButton.Text = "View Log"
        Me.ViewLogButton.UseVisualStyleBackColor = False
        '
        'DuckerStatus
        '
        Me.DuckerStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.DuckerStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DuckerStatus.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerStatus.ForeColor = System.Drawing.Color.Black
        Me.DuckerStatus.Location = New System.Drawing.Point(289, 25)
        Me.DuckerStatus.Name = "DuckerStatus"
        Me.DuckerStatus.Size = New System.Drawing.Size(75, 26)
        Me.DuckerStatus.TabIndex = 160
        Me.DuckerStatus.Text = "INACTIVE"
        Me.DuckerStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NICStatus
        '
        Me.NICStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.NICStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NICStatus.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NICStatus.ForeColor = System.Drawing.Color.Black
        Me.NICStatus.Location = New System.Drawing.Point(179, 25)
        Me.NICStatus.Name = "NICStatus"
        Me.NICStatus.Size = New System.Drawing.Size(87, 26)
        Me.NICStatus.TabIndex = 159
        Me.NICStatus.Text = "PRIMARY"
        Me.NICStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RelayStatus
        '
        Me.RelayStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.RelayStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RelayStatus.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RelayStatus.ForeColor = System.Drawing.Color.Black
        Me.RelayStatus.Location = New System.Drawing.Point(98, 25)
        Me.RelayStatus.Name = "RelayStatus"
        Me.RelayStatus.Size = New System.Drawing.Size(75, 26)
        Me.RelayStatus.TabIndex = 158
        Me.RelayStatus.Text = "OFF"
        Me.RelayStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VoltageStatus
        '
        Me.VoltageStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.VoltageStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VoltageStatus.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VoltageStatus.ForeColor = System.Drawing.Color.Black
        Me.VoltageStatus.Location = New System.Drawing.Point(11, 25)
        Me.VoltageStatus.Name = "VoltageStatus"
        Me.VoltageStatus.Size = New System.Drawing.Size(75, 26)
        Me.VoltageStatus.TabIndex = 154
        Me.VoltageStatus.Text = "UNKNOWN"
        Me.VoltageStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DuckerStatusTitle
        '
        Me.DuckerStatusTitle.BackColor = System.Drawing.Color.Transparent
        Me.DuckerStatusTitle.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DuckerStatusTitle.ForeColor = System.Drawing.Color.DimGray
        Me.DuckerStatusTitle.Location = New System.Drawing.Point(279, 12)
        Me.DuckerStatusTitle.Name = "DuckerStatusTitle"
        Me.DuckerStatusTitle.Size = New System.Drawing.Size(96, 14)
        Me.DuckerStatusTitle.TabIndex = 157
        Me.DuckerStatusTitle.Text = "PRIORITY OVERRIDE"
        Me.DuckerStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AntiAliasLabel43
        '
        Me.AntiAliasLabel43.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel43.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel43.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel43.Location = New System.Drawing.Point(176, 12)
        Me.AntiAliasLabel43.Name = "AntiAliasLabel43"
        Me.AntiAliasLabel43.Size = New System.Drawing.Size(96, 14)
        Me.AntiAliasLabel43.TabIndex = 156
        Me.AntiAliasLabel43.Text = "ETHERNET STATUS"
        Me.AntiAliasLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FaultRelayLabel
        '
        Me.FaultRelayLabel.BackColor = System.Drawing.Color.Transparent
        Me.FaultRelayLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FaultRelayLabel.ForeColor = System.Drawing.Color.DimGray
        Me.FaultRelayLabel.Location = New System.Drawing.Point(102, 12)
        Me.FaultRelayLabel.Name = "FaultRelayLabel"
        Me.FaultRelayLabel.Size = New System.Drawing.Size(66, 14)
        Me.FaultRelayLabel.TabIndex = 155
        Me.FaultRelayLabel.Text = "FAULT RELAY"
        Me.FaultRelayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AntiAliasLabel39
        '
        Me.AntiAliasLabel39.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel39.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel39.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel39.Location = New System.Drawing.Point(2, 12)
        Me.AntiAliasLabel39.Name = "AntiAliasLabel39"
        Me.AntiAliasLabel39.Size = New System.Drawing.Size(96, 14)
        Me.AntiAliasLabel39.TabIndex = 154
        Me.AntiAliasLabel39.Text = "VOLTAGE DETECT"
        Me.AntiAliasLabel39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PasswordLabel
        '
        Me.PasswordLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.PasswordLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordLabel.Location = New System.Drawing.Point(367, 8)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(80, 13)
        Me.PasswordLabel.TabIndex = 42
        Me.PasswordLabel.Text = "Password:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PasswordLabel.Visible = False
        '
        'password
        '
        Me.password.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.password.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.password.Location = New System.Drawing.Point(456, 8)
        Me.password.Name = "password"
        Me.password.Size = New System.Drawing.Size(65, 13)
        Me.password.TabIndex = 41
        Me.password.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.password.Visible = False
        '
        'ICStatusPanel1
        '
        Me.ICStatusPanel1.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel1.Controls.Add(Me.IC1ErrorLabel)
        Me.ICStatusPanel1.Controls.Add(Me.Dip1)
        Me.ICStatusPanel1.Controls.Add(Me.ICTemperature1)
        Me.ICStatusPanel1.Controls.Add(Me.LabelTempDegIC1)
        Me.ICStatusPanel1.Controls.Add(Me.ToggleLEDButtonIC1)
        Me.ICStatusPanel1.Controls.Add(Me.IC1Light1)
        Me.ICStatusPanel1.Controls.Add(Me.IC1Light3)
        Me.ICStatusPanel1.Controls.Add(Me.IC1Light4)
        Me.ICStatusPanel1.Controls.Add(Me.IC1Light2)
        Me.ICStatusPanel1.Controls.Add(Me.IC1Light5)
        Me.ICStatusPanel1.Controls.Add(Me.IC1Light6)
        Me.ICStatusPanel1.Controls.Add(Me.IC1Light7)
        Me.ICStatusPanel1.Controls.Add(Me.IC1Light8)
        Me.ICStatusPanel1.Controls.Add(Me.TestIC1Button)
        Me.ICStatusPanel1.Controls.Add(Me.IC1StatusLabel)
        Me.ICStatusPanel1.Location = New System.Drawing.Point(31, 60)
        Me.ICStatusPanel1.Name = "ICStatusPanel1"
        Me.ICStatusPanel1.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel1.TabIndex = 184
        '
        'IC1ErrorLabel
        '
        Me.IC1ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC1ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC1ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC1ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC1ErrorLabel.Name = "IC1ErrorLabel"
        Me.IC1ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC1ErrorLabel.TabIndex = 205
        Me.IC1ErrorLabel.Text = "ERROR"
        Me.IC1ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC1ErrorLabel.Visible = False
        '
        'Dip1
        '
        Me.Dip1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip1.Location = New System.Drawing.Point(3, 220)
        Me.Dip1.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip1.Name = "Dip1"
        Me.Dip1.Size = New System.Drawing.Size(28, 20)
        Me.Dip1.TabIndex = 204
        Me.Dip1.Visible = False
        '
        'ICTemperature1
        '
        Me.ICTemperature1.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature1.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature1.Name = "ICTemperature1"
        Me.ICTemperature1.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature1.TabIndex = 46
        Me.ICTemperature1.Text = "123"
        Me.ICTemperature1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTempDegIC1
        '
        Me.LabelTempDegIC1.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC1.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC1.Name = "LabelTempDegIC1"
        Me.LabelTempDegIC1.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC1.TabIndex = 47
        Me.LabelTempDegIC1.Text = "F"
        '
        'ToggleLEDButtonIC1
        '
        Me.ToggleLEDButtonIC1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC1.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC1.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC1.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC1.Location = New System.Drawing.Point(6, 246)
        Me.ToggleLEDButtonIC1.Name = "ToggleLEDButtonIC1"
        Me.ToggleLEDButtonIC1.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC1.TabIndex = 42
        Me.ToggleLEDButtonIC1.UseVisualStyleBackColor = False
        '
        'IC1Light1
        '
        Me.IC1Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC1Light1.Image = CType(resources.GetObject("IC1Light1.Image"), System.Drawing.Image)
        Me.IC1Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC1Light1.Name = "IC1Light1"
        Me.IC1Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC1Light1.TabIndex = 41
        '
        'IC1Light3
        '
        Me.IC1Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC1Light3.Image = CType(resources.GetObject("IC1Light3.Image"), System.Drawing.Image)
        Me.IC1Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC1Light3.Name = "IC1Light3"
        Me.IC1Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC1Light3.TabIndex = 39
        '
        'IC1Light4
        '
        Me.IC1Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC1Light4.Image = CType(resources.GetObject("IC1Light4.Image"), System.Drawing.Image)
        Me.IC1Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC1Light4.Name = "IC1Light4"
        Me.IC1Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC1Light4.TabIndex = 38
        '
        'IC1Light2
        '
        Me.IC1Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC1Light2.Image = CType(resources.GetObject("IC1Light2.Image"), System.Drawing.Image)
        Me.IC1Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC1Light2.Name = "IC1Light2"
        Me.IC1Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC1Light2.TabIndex = 40
        '
        'IC1Light5
        '
        Me.IC1Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC1Light5.Image = CType(resources.GetObject("IC1Light5.Image"), System.Drawing.Image)
        Me.IC1Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC1Light5.Name = "IC1Light5"
        Me.IC1Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC1Light5.TabIndex = 37
        '
        'IC1Light6
        '
        Me.IC1Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC1Light6.Image = CType(resources.GetObject("IC1Light6.Image"), System.Drawing.Image)
        Me.IC1Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC1Light6.Name = "IC1Light6"
        Me.IC1Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC1Light6.TabIndex = 36
        '
        'IC1Light7
        '
        Me.IC1Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC1Light7.Image = CType(resources.GetObject("IC1Light7.Image"), System.Drawing.Image)
        Me.IC1Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC1Light7.Name = "IC1Light7"
        Me.IC1Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC1Light7.TabIndex = 35
        '
        'IC1Light8
        '
        Me.IC1Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC1Light8.Image = CType(resources.GetObject("IC1Light8.Image"), System.Drawing.Image)
        Me.IC1Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC1Light8.Name = "IC1Light8"
        Me.IC1Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC1Light8.TabIndex = 34
        '
        'TestIC1Button
        '
        Me.TestIC1Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC1Button.BackgroundImage = CType(resources.GetObject("TestIC1Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC1Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC1Button.FlatAppearance.BorderSize = 0
        Me.TestIC1Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC1Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC1Button.ForeColor = System.Drawing.Color.White
        Me.TestIC1Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC1Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC1Button.Name = "TestIC1Button"
        Me.TestIC1Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC1Button.TabIndex = 33
        Me.TestIC1Button.Text = "Test"
        Me.TestIC1Button.UseVisualStyleBackColor = False
        '
        'IC1StatusLabel
        '
        Me.IC1StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC1StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC1StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC1StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC1StatusLabel.Name = "IC1StatusLabel"
        Me.IC1StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC1StatusLabel.TabIndex = 28
        Me.IC1StatusLabel.Text = "Bottom"
        Me.IC1StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FirmwareBox
        '
        Me.FirmwareBox.BackgroundImage = CType(resources.GetObject("FirmwareBox.BackgroundImage"), System.Drawing.Image)
        Me.FirmwareBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FirmwareBox.Controls.Add(Me.FirmwareRevLabel)
        Me.FirmwareBox.Controls.Add(Me.DSPFirmwareVersionLabel)
        Me.FirmwareBox.Controls.Add(Me.MicroVersionLabel)
        Me.FirmwareBox.Controls.Add(Me.versionDSP)
        Me.FirmwareBox.Controls.Add(Me.versionMicro)
        Me.FirmwareBox.Location = New System.Drawing.Point(411, 393)
        Me.FirmwareBox.Name = "FirmwareBox"
        Me.FirmwareBox.Size = New System.Drawing.Size(163, 80)
        Me.FirmwareBox.TabIndex = 179
        '
        'FirmwareRevLabel
        '
        Me.FirmwareRevLabel.BackColor = System.Drawing.Color.Transparent
        Me.FirmwareRevLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirmwareRevLabel.Location = New System.Drawing.Point(5, 12)
        Me.FirmwareRevLabel.Name = "FirmwareRevLabel"
        Me.FirmwareRevLabel.Size = New System.Drawing.Size(154, 14)
        Me.FirmwareRevLabel.TabIndex = 40
        Me.FirmwareRevLabel.Text = "FIRMWARE"
        Me.FirmwareRevLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DSPFirmwareVersionLabel
        '
        Me.DSPFirmwareVersionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.DSPFirmwareVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSPFirmwareVersionLabel.Location = New System.Drawing.Point(3, 25)
        Me.DSPFirmwareVersionLabel.Name = "DSPFirmwareVersionLabel"
        Me.DSPFirmwareVersionLabel.Size = New System.Drawing.Size(82, 13)
        Me.DSPFirmwareVersionLabel.TabIndex = 36
        Me.DSPFirmwareVersionLabel.Text = "DSP:"
        Me.DSPFirmwareVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MicroVersionLabel
        '
        Me.MicroVersionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.MicroVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MicroVersionLabel.Location = New System.Drawing.Point(3, 38)
        Me.MicroVersionLabel.Name = "MicroVersionLabel"
        Me.MicroVersionLabel.Size = New System.Drawing.Size(82, 13)
        Me.MicroVersionLabel.TabIndex = 39
        Me.MicroVersionLabel.Text = "Microcontroller:"
        Me.MicroVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'versionDSP
        '
        Me.versionDSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.versionDSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.versionDSP.Location = New System.Drawing.Point(94, 25)
        Me.versionDSP.Name = "versionDSP"
        Me.versionDSP.Size = New System.Drawing.Size(65, 13)
        Me.versionDSP.TabIndex = 37
        Me.versionDSP.Text = "v"
        '
        'versionMicro
        '
        Me.versionMicro.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.versionMicro.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.versionMicro.Location = New System.Drawing.Point(94, 38)
        Me.versionMicro.Name = "versionMicro"
        Me.versionMicro.Size = New System.Drawing.Size(65, 38)
        Me.versionMicro.TabIndex = 38
        Me.versionMicro.Text = "v" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ICStatusPanel12
        '
        Me.ICStatusPanel12.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel12.Controls.Add(Me.IC12ErrorLabel)
        Me.ICStatusPanel12.Controls.Add(Me.Dip12)
        Me.ICStatusPanel12.Controls.Add(Me.LabelTempDegIC12)
        Me.ICStatusPanel12.Controls.Add(Me.ICTemperature12)
        Me.ICStatusPanel12.Controls.Add(Me.ToggleLEDButtonIC12)
        Me.ICStatusPanel12.Controls.Add(Me.IC12Light1)
        Me.ICStatusPanel12.Controls.Add(Me.IC12Light3)
        Me.ICStatusPanel12.Controls.Add(Me.IC12Light4)
        Me.ICStatusPanel12.Controls.Add(Me.IC12Light2)
        Me.ICStatusPanel12.Controls.Add(Me.IC12Light5)
        Me.ICStatusPanel12.Controls.Add(Me.IC12Light6)
        Me.ICStatusPanel12.Controls.Add(Me.IC12Light7)
        Me.ICStatusPanel12.Controls.Add(Me.IC12Light8)
        Me.ICStatusPanel12.Controls.Add(Me.TestIC12Button)
        Me.ICStatusPanel12.Controls.Add(Me.IC12StatusLabel)
        Me.ICStatusPanel12.Location = New System.Drawing.Point(433, 80)
        Me.ICStatusPanel12.Name = "ICStatusPanel12"
        Me.ICStatusPanel12.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel12.TabIndex = 212
        Me.ICStatusPanel12.Visible = False
        '
        'IC12ErrorLabel
        '
        Me.IC12ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC12ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC12ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC12ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC12ErrorLabel.Name = "IC12ErrorLabel"
        Me.IC12ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC12ErrorLabel.TabIndex = 206
        Me.IC12ErrorLabel.Text = "ERROR"
        Me.IC12ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC12ErrorLabel.Visible = False
        '
        'Dip12
        '
        Me.Dip12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip12.Location = New System.Drawing.Point(3, 220)
        Me.Dip12.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Dip12.Name = "Dip12"
        Me.Dip12.Size = New System.Drawing.Size(28, 20)
        Me.Dip12.TabIndex = 205
        Me.Dip12.Value = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Dip12.Visible = False
        '
        'LabelTempDegIC12
        '
        Me.LabelTempDegIC12.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC12.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC12.Name = "LabelTempDegIC12"
        Me.LabelTempDegIC12.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC12.TabIndex = 50
        Me.LabelTempDegIC12.Text = "F"
        '
        'ICTemperature12
        '
        Me.ICTemperature12.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature12.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature12.Name = "ICTemperature12"
        Me.ICTemperature12.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature12.TabIndex = 49
        Me.ICTemperature12.Text = "123"
        Me.ICTemperature12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC12
        '
        Me.ToggleLEDButtonIC12.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC12.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC12.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC12.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC12.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToggleLEDButtonIC12.Location = New System.Drawing.Point(3, 246)
        Me.ToggleLEDButtonIC12.Name = "ToggleLEDButtonIC12"
        Me.ToggleLEDButtonIC12.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC12.TabIndex = 45
        Me.ToggleLEDButtonIC12.UseVisualStyleBackColor = False
        '
        'IC12Light1
        '
        Me.IC12Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC12Light1.Image = CType(resources.GetObject("IC12Light1.Image"), System.Drawing.Image)
        Me.IC12Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC12Light1.Name = "IC12Light1"
        Me.IC12Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC12Light1.TabIndex = 41
        '
        'IC12Light3
        '
        Me.IC12Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC12Light3.Image = CType(resources.GetObject("IC12Light3.Image"), System.Drawing.Image)
        Me.IC12Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC12Light3.Name = "IC12Light3"
        Me.IC12Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC12Light3.TabIndex = 39
        '
        'IC12Light4
        '
        Me.IC12Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC12Light4.Image = CType(resources.GetObject("IC12Light4.Image"), System.Drawing.Image)
        Me.IC12Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC12Light4.Name = "IC12Light4"
        Me.IC12Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC12Light4.TabIndex = 38
        '
        'IC12Light2
        '
        Me.IC12Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC12Light2.Image = CType(resources.GetObject("IC12Light2.Image"), System.Drawing.Image)
        Me.IC12Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC12Light2.Name = "IC12Light2"
        Me.IC12Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC12Light2.TabIndex = 40
        '
        'IC12Light5
        '
        Me.IC12Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC12Light5.Image = CType(resources.GetObject("IC12Light5.Image"), System.Drawing.Image)
        Me.IC12Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC12Light5.Name = "IC12Light5"
        Me.IC12Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC12Light5.TabIndex = 37
        '
        'IC12Light6
        '
        Me.IC12Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC12Light6.Image = CType(resources.GetObject("IC12Light6.Image"), System.Drawing.Image)
        Me.IC12Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC12Light6.Name = "IC12Light6"
        Me.IC12Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC12Light6.TabIndex = 36
        '
        'IC12Light7
        '
        Me.IC12Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC12Light7.Image = CType(resources.GetObject("IC12Light7.Image"), System.Drawing.Image)
        Me.IC12Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC12Light7.Name = "IC12Light7"
        Me.IC12Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC12Light7.TabIndex = 35
        '
        'IC12Light8
        '
        Me.IC12Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC12Light8.Image = CType(resources.GetObject("IC12Light8.Image"), System.Drawing.Image)
        Me.IC12Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC12Light8.Name = "IC12Light8"
        Me.IC12Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC12Light8.TabIndex = 34
        '
        'TestIC12Button
        '
        Me.TestIC12Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC12Button.BackgroundImage = CType(resources.GetObject("TestIC12Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC12Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC12Button.FlatAppearance.BorderSize = 0
        Me.TestIC12Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC12Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC12Button.ForeColor = System.Drawing.Color.White
        Me.TestIC12Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC12Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC12Button.Name = "TestIC12Button"
        Me.TestIC12Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC12Button.TabIndex = 33
        Me.TestIC12Button.Text = "Test"
        Me.TestIC12Button.UseVisualStyleBackColor = False
        '
        'IC12StatusLabel
        '
        Me.IC12StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC12StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC12StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC12StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC12StatusLabel.Name = "IC12StatusLabel"
        Me.IC12StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC12StatusLabel.TabIndex = 28
        Me.IC12StatusLabel.Text = "Top"
        Me.IC12StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel11
        '
        Me.ICStatusPanel11.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel11.Controls.Add(Me.IC11ErrorLabel)
        Me.ICStatusPanel11.Controls.Add(Me.Dip11)
        Me.ICStatusPanel11.Controls.Add(Me.LabelTempDegIC11)
        Me.ICStatusPanel11.Controls.Add(Me.ICTemperature11)
        Me.ICStatusPanel11.Controls.Add(Me.ToggleLEDButtonIC11)
        Me.ICStatusPanel11.Controls.Add(Me.IC11Light1)
        Me.ICStatusPanel11.Controls.Add(Me.IC11Light3)
        Me.ICStatusPanel11.Controls.Add(Me.IC11Light4)
        Me.ICStatusPanel11.Controls.Add(Me.IC11Light2)
        Me.ICStatusPanel11.Controls.Add(Me.IC11Light5)
        Me.ICStatusPanel11.Controls.Add(Me.IC11Light6)
        Me.ICStatusPanel11.Controls.Add(Me.IC11Light7)
        Me.ICStatusPanel11.Controls.Add(Me.IC11Light8)
        Me.ICStatusPanel11.Controls.Add(Me.TestIC11Button)
        Me.ICStatusPanel11.Controls.Add(Me.IC11StatusLabel)
        Me.ICStatusPanel11.Location = New System.Drawing.Point(414, 94)
        Me.ICStatusPanel11.Name = "ICStatusPanel11"
        Me.ICStatusPanel11.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel11.TabIndex = 213
        Me.ICStatusPanel11.Visible = False
        '
        'IC11ErrorLabel
        '
        Me.IC11ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC11ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC11ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC11ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC11ErrorLabel.Name = "IC11ErrorLabel"
        Me.IC11ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC11ErrorLabel.TabIndex = 206
        Me.IC11ErrorLabel.Text = "ERROR"
        Me.IC11ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC11ErrorLabel.Visible = False
        '
        'Dip11
        '
        Me.Dip11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip11.Location = New System.Drawing.Point(3, 220)
        Me.Dip11.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Dip11.Name = "Dip11"
        Me.Dip11.Size = New System.Drawing.Size(28, 20)
        Me.Dip11.TabIndex = 205
        Me.Dip11.Value = New Decimal(New Integer() {4, 0, 0, 0})
        Me.Dip11.Visible = False
        '
        'LabelTempDegIC11
        '
        Me.LabelTempDegIC11.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC11.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC11.Name = "LabelTempDegIC11"
        Me.LabelTempDegIC11.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC11.TabIndex = 50
        Me.LabelTempDegIC11.Text = "F"
        '
        'ICTemperature11
        '
        Me.ICTemperature11.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature11.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature11.Name = "ICTemperature11"
        Me.ICTemperature11.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature11.TabIndex = 49
        Me.ICTemperature11.Text = "123"
        Me.ICTemperature11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC11
        '
        Me.ToggleLEDButtonIC11.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC11.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC11.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC11.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC11.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToggleLEDButtonIC11.Location = New System.Drawing.Point(3, 246)
        Me.ToggleLEDButtonIC11.Name = "ToggleLEDButtonIC11"
        Me.ToggleLEDButtonIC11.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC11.TabIndex = 45
        Me.ToggleLEDButtonIC11.UseVisualStyleBackColor = False
        '
        'IC11Light1
        '
        Me.IC11Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC11Light1.Image = CType(resources.GetObject("IC11Light1.Image"), System.Drawing.Image)
        Me.IC11Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC11Light1.Name = "IC11Light1"
        Me.IC11Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC11Light1.TabIndex = 41
        '
        'IC11Light3
        '
        Me.IC11Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC11Light3.Image = CType(resources.GetObject("IC11Light3.Image"), System.Drawing.Image)
        Me.IC11Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC11Light3.Name = "IC11Light3"
        Me.IC11Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC11Light3.TabIndex = 39
        '
        'IC11Light4
        '
        Me.IC11Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC11Light4.Image = CType(resources.GetObject("IC11Light4.Image"), System.Drawing.Image)
        Me.IC11Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC11Light4.Name = "IC11Light4"
        Me.IC11Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC11Light4.TabIndex = 38
        '
        'IC11Light2
        '
        Me.IC11Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC11Light2.Image = CType(resources.GetObject("IC11Light2.Image"), System.Drawing.Image)
        Me.IC11Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC11Light2.Name = "IC11Light2"
        Me.IC11Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC11Light2.TabIndex = 40
        '
        'IC11Light5
        '
        Me.IC11Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC11Light5.Image = CType(resources.GetObject("IC11Light5.Image"), System.Drawing.Image)
        Me.IC11Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC11Light5.Name = "IC11Light5"
        Me.IC11Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC11Light5.TabIndex = 37
        '
        'IC11Light6
        '
        Me.IC11Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC11Light6.Image = CType(resources.GetObject("IC11Light6.Image"), System.Drawing.Image)
        Me.IC11Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC11Light6.Name = "IC11Light6"
        Me.IC11Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC11Light6.TabIndex = 36
        '
        'IC11Light7
        '
        Me.IC11Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC11Light7.Image = CType(resources.GetObject("IC11Light7.Image"), System.Drawing.Image)
        Me.IC11Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC11Light7.Name = "IC11Light7"
        Me.IC11Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC11Light7.TabIndex = 35
        '
        'IC11Light8
        '
        Me.IC11Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC11Light8.Image = CType(resources.GetObject("IC11Light8.Image"), System.Drawing.Image)
        Me.IC11Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC11Light8.Name = "IC11Light8"
        Me.IC11Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC11Light8.TabIndex = 34
        '
        'TestIC11Button
        '
        Me.TestIC11Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC11Button.BackgroundImage = CType(resources.GetObject("TestIC11Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC11Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC11Button.FlatAppearance.BorderSize = 0
        Me.TestIC11Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC11Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC11Button.ForeColor = System.Drawing.Color.White
        Me.TestIC11Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC11Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC11Button.Name = "TestIC11Button"
        Me.TestIC11Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC11Button.TabIndex = 33
        Me.TestIC11Button.Text = "Test"
        Me.TestIC11Button.UseVisualStyleBackColor = False
        '
        'IC11StatusLabel
        '
        Me.IC11StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC11StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC11StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC11StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC11StatusLabel.Name = "IC11StatusLabel"
        Me.IC11StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC11StatusLabel.TabIndex = 28
        Me.IC11StatusLabel.Text = "Top"
        Me.IC11StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel10
        '
        Me.ICStatusPanel10.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel10.Controls.Add(Me.IC10ErrorLabel)
        Me.ICStatusPanel10.Controls.Add(Me.Dip10)
        Me.ICStatusPanel10.Controls.Add(Me.LabelTempDegIC10)
        Me.ICStatusPanel10.Controls.Add(Me.ICTemperature10)
        Me.ICStatusPanel10.Controls.Add(Me.ToggleLEDButtonIC10)
        Me.ICStatusPanel10.Controls.Add(Me.IC10Light1)
        Me.ICStatusPanel10.Controls.Add(Me.IC10Light3)
        Me.ICStatusPanel10.Controls.Add(Me.IC10Light4)
        Me.ICStatusPanel10.Controls.Add(Me.IC10Light2)
        Me.ICStatusPanel10.Controls.Add(Me.IC10Light5)
        Me.ICStatusPanel10.Controls.Add(Me.IC10Light6)
        Me.ICStatusPanel10.Controls.Add(Me.IC10Light7)
        Me.ICStatusPanel10.Controls.Add(Me.IC10Light8)
        Me.ICStatusPanel10.Controls.Add(Me.TestIC10Button)
        Me.ICStatusPanel10.Controls.Add(Me.IC10StatusLabel)
        Me.ICStatusPanel10.Location = New System.Drawing.Point(402, 116)
        Me.ICStatusPanel10.Name = "ICStatusPanel10"
        Me.ICStatusPanel10.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel10.TabIndex = 211
        Me.ICStatusPanel10.Visible = False
        '
        'IC10ErrorLabel
        '
        Me.IC10ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC10ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC10ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC10ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC10ErrorLabel.Name = "IC10ErrorLabel"
        Me.IC10ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC10ErrorLabel.TabIndex = 206
        Me.IC10ErrorLabel.Text = "ERROR"
        Me.IC10ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC10ErrorLabel.Visible = False
        '
        'Dip10
        '
        Me.Dip10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip10.Location = New System.Drawing.Point(3, 220)
        Me.Dip10.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip10.Name = "Dip10"
        Me.Dip10.Size = New System.Drawing.Size(28, 20)
        Me.Dip10.TabIndex = 205
        Me.Dip10.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip10.Visible = False
        '
        'LabelTempDegIC10
        '
        Me.LabelTempDegIC10.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC10.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC10.Name = "LabelTempDegIC10"
        Me.LabelTempDegIC10.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC10.TabIndex = 50
        Me.LabelTempDegIC10.Text = "F"
        '
        'ICTemperature10
        '
        Me.ICTemperature10.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature10.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature10.Name = "ICTemperature10"
        Me.ICTemperature10.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature10.TabIndex = 49
        Me.ICTemperature10.Text = "123"
        Me.ICTemperature10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC10
        '
        Me.ToggleLEDButtonIC10.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC10.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC10.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC10.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC10.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToggleLEDButtonIC10.Location = New System.Drawing.Point(3, 246)
        Me.ToggleLEDButtonIC10.Name = "ToggleLEDButtonIC10"
        Me.ToggleLEDButtonIC10.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC10.TabIndex = 45
        Me.ToggleLEDButtonIC10.UseVisualStyleBackColor = False
        '
        'IC10Light1
        '
        Me.IC10Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC10Light1.Image = CType(resources.GetObject("IC10Light1.Image"), System.Drawing.Image)
        Me.IC10Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC10Light1.Name = "IC10Light1"
        Me.IC10Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC10Light1.TabIndex = 41
        '
        'IC10Light3
        '
        Me.IC10Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC10Light3.Image = CType(resources.GetObject("IC10Light3.Image"), System.Drawing.Image)
        Me.IC10Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC10Light3.Name = "IC10Light3"
        Me.IC10Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC10Light3.TabIndex = 39
        '
        'IC10Light4
        '
        Me.IC10Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC10Light4.Image = CType(resources.GetObject("IC10Light4.Image"), System.Drawing.Image)
        Me.IC10Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC10Light4.Name = "IC10Light4"
        Me.IC10Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC10Light4.TabIndex = 38
        '
        'IC10Light2
        '
        Me.IC10Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC10Light2.Image = CType(resources.GetObject("IC10Light2.Image"), System.Drawing.Image)
        Me.IC10Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC10Light2.Name = "IC10Light2"
        Me.IC10Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC10Light2.TabIndex = 40
        '
        'IC10Light5
        '
        Me.IC10Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC10Light5.Image = CType(resources.GetObject("IC10Light5.Image"), System.Drawing.Image)
        Me.IC10Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC10Light5.Name = "IC10Light5"
        Me.IC10Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC10Light5.TabIndex = 37
        '
        'IC10Light6
        '
        Me.IC10Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC10Light6.Image = CType(resources.GetObject("IC10Light6.Image"), System.Drawing.Image)
        Me.IC10Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC10Light6.Name = "IC10Light6"
        Me.IC10Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC10Light6.TabIndex = 36
        '
        'IC10Light7
        '
        Me.IC10Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC10Light7.Image = CType(resources.GetObject("IC10Light7.Image"), System.Drawing.Image)
        Me.IC10Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC10Light7.Name = "IC10Light7"
        Me.IC10Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC10Light7.TabIndex = 35
        '
        'IC10Light8
        '
        Me.IC10Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC10Light8.Image = CType(resources.GetObject("IC10Light8.Image"), System.Drawing.Image)
        Me.IC10Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC10Light8.Name = "IC10Light8"
        Me.IC10Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC10Light8.TabIndex = 34
        '
        'TestIC10Button
        '
        Me.TestIC10Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC10Button.BackgroundImage = CType(resources.GetObject("TestIC10Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC10Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC10Button.FlatAppearance.BorderSize = 0
        Me.TestIC10Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC10Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC10Button.ForeColor = System.Drawing.Color.White
        Me.TestIC10Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC10Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC10Button.Name = "TestIC10Button"
        Me.TestIC10Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC10Button.TabIndex = 33
        Me.TestIC10Button.Text = "Test"
        Me.TestIC10Button.UseVisualStyleBackColor = False
        '
        'IC10StatusLabel
        '
        Me.IC10StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC10StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC10StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC10StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC10StatusLabel.Name = "IC10StatusLabel"
        Me.IC10StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC10StatusLabel.TabIndex = 28
        Me.IC10StatusLabel.Text = "Top"
        Me.IC10StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel9
        '
        Me.ICStatusPanel9.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel9.Controls.Add(Me.IC9ErrorLabel)
        Me.ICStatusPanel9.Controls.Add(Me.Dip9)
        Me.ICStatusPanel9.Controls.Add(Me.LabelTempDegIC9)
        Me.ICStatusPanel9.Controls.Add(Me.ICTemperature9)
        Me.ICStatusPanel9.Controls.Add(Me.ToggleLEDButtonIC9)
        Me.ICStatusPanel9.Controls.Add(Me.IC9Light1)
        Me.ICStatusPanel9.Controls.Add(Me.IC9Light3)
        Me.ICStatusPanel9.Controls.Add(Me.IC9Light4)
        Me.ICStatusPanel9.Controls.Add(Me.IC9Light2)
        Me.ICStatusPanel9.Controls.Add(Me.IC9Light5)
        Me.ICStatusPanel9.Controls.Add(Me.IC9Light6)
        Me.ICStatusPanel9.Controls.Add(Me.IC9Light7)
        Me.ICStatusPanel9.Controls.Add(Me.IC9Light8)
        Me.ICStatusPanel9.Controls.Add(Me.TestIC9Button)
        Me.ICStatusPanel9.Controls.Add(Me.IC9StatusLabel)
        Me.ICStatusPanel9.Location = New System.Drawing.Point(273, 116)
        Me.ICStatusPanel9.Name = "ICStatusPanel9"
        Me.ICStatusPanel9.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel9.TabIndex = 210
        Me.ICStatusPanel9.Visible = False
        '
        'IC9ErrorLabel
        '
        Me.IC9ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC9ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC9ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC9ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC9ErrorLabel.Name = "IC9ErrorLabel"
        Me.IC9ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC9ErrorLabel.TabIndex = 206
        Me.IC9ErrorLabel.Text = "ERROR"
        Me.IC9ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC9ErrorLabel.Visible = False
        '
        'Dip9
        '
        Me.Dip9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip9.Location = New System.Drawing.Point(3, 220)
        Me.Dip9.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip9.Name = "Dip9"
        Me.Dip9.Size = New System.Drawing.Size(28, 20)
        Me.Dip9.TabIndex = 205
        Me.Dip9.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.Dip9.Visible = False
        '
        'LabelTempDegIC9
        '
        Me.LabelTempDegIC9.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC9.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC9.Name = "LabelTempDegIC9"
        Me.LabelTempDegIC9.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC9.TabIndex = 49
        Me.LabelTempDegIC9.Text = "F"
        '
        'ICTemperature9
        '
        Me.ICTemperature9.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature9.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature9.Name = "ICTemperature9"
        Me.ICTemperature9.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature9.TabIndex = 48
        Me.ICTemperature9.Text = "123"
        Me.ICTemperature9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC9
        '
        Me.ToggleLEDButtonIC9.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC9.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC9.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC9.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC9.Location = New System.Drawing.Point(3, 246)
        Me.ToggleLEDButtonIC9.Name = "ToggleLEDButtonIC9"
        Me.ToggleLEDButtonIC9.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC9.TabIndex = 44
        Me.ToggleLEDButtonIC9.UseVisualStyleBackColor = False
        '
        'IC9Light1
        '
        Me.IC9Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC9Light1.Image = CType(resources.GetObject("IC9Light1.Image"), System.Drawing.Image)
        Me.IC9Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC9Light1.Name = "IC9Light1"
        Me.IC9Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC9Light1.TabIndex = 41
        '
        'IC9Light3
        '
        Me.IC9Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC9Light3.Image = CType(resources.GetObject("IC9Light3.Image"), System.Drawing.Image)
        Me.IC9Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC9Light3.Name = "IC9Light3"
        Me.IC9Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC9Light3.TabIndex = 39
        '
        'IC9Light4
        '
        Me.IC9Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC9Light4.Image = CType(resources.GetObject("IC9Light4.Image"), System.Drawing.Image)
        Me.IC9Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC9Light4.Name = "IC9Light4"
        Me.IC9Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC9Light4.TabIndex = 38
        '
        'IC9Light2
        '
        Me.IC9Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC9Light2.Image = CType(resources.GetObject("IC9Light2.Image"), System.Drawing.Image)
        Me.IC9Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC9Light2.Name = "IC9Light2"
        Me.IC9Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC9Light2.TabIndex = 40
        '
        'IC9Light5
        '
        Me.IC9Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC9Light5.Image = CType(resources.GetObject("IC9Light5.Image"), System.Drawing.Image)
        Me.IC9Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC9Light5.Name = "IC9Light5"
        Me.IC9Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC9Light5.TabIndex = 37
        '
        'IC9Light6
        '
        Me.IC9Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC9Light6.Image = CType(resources.GetObject("IC9Light6.Image"), System.Drawing.Image)
        Me.IC9Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC9Light6.Name = "IC9Light6"
        Me.IC9Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC9Light6.TabIndex = 36
        '
        'IC9Light7
        '
        Me.IC9Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC9Light7.Image = CType(resources.GetObject("IC9Light7.Image"), System.Drawing.Image)
        Me.IC9Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC9Light7.Name = "IC9Light7"
        Me.IC9Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC9Light7.TabIndex = 35
        '
        'IC9Light8
        '
        Me.IC9Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC9Light8.Image = CType(resources.GetObject("IC9Light8.Image"), System.Drawing.Image)
        Me.IC9Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC9Light8.Name = "IC9Light8"
        Me.IC9Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC9Light8.TabIndex = 34
        '
        'TestIC9Button
        '
        Me.TestIC9Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC9Button.BackgroundImage = CType(resources.GetObject("TestIC9Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC9Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC9Button.FlatAppearance.BorderSize = 0
        Me.TestIC9Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC9Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC9Button.ForeColor = System.Drawing.Color.White
        Me.TestIC9Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC9Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC9Button.Name = "TestIC9Button"
        Me.TestIC9Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC9Button.TabIndex = 33
        Me.TestIC9Button.Text = "Test"
        Me.TestIC9Button.UseVisualStyleBackColor = False
        '
        'IC9StatusLabel
        '
        Me.IC9StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC9StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC9StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC9StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC9StatusLabel.Name = "IC9StatusLabel"
        Me.IC9StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC9StatusLabel.TabIndex = 28
        Me.IC9StatusLabel.Text = "Upper Middle"
        Me.IC9StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel8
        '
        Me.ICStatusPanel8.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel8.Controls.Add(Me.IC8ErrorLabel)
        Me.ICStatusPanel8.Controls.Add(Me.Dip8)
        Me.ICStatusPanel8.Controls.Add(Me.LabelTempDegIC8)
        Me.ICStatusPanel8.Controls.Add(Me.ICTemperature8)
        Me.ICStatusPanel8.Controls.Add(Me.ToggleLEDButtonIC8)
        Me.ICStatusPanel8.Controls.Add(Me.IC8Light1)
        Me.ICStatusPanel8.Controls.Add(Me.IC8Light3)
        Me.ICStatusPanel8.Controls.Add(Me.IC8Light4)
        Me.ICStatusPanel8.Controls.Add(Me.IC8Light2)
        Me.ICStatusPanel8.Controls.Add(Me.IC8Light5)
        Me.ICStatusPanel8.Controls.Add(Me.IC8Light6)
        Me.ICStatusPanel8.Controls.Add(Me.IC8Light7)
        Me.ICStatusPanel8.Controls.Add(Me.IC8Light8)
        Me.ICStatusPanel8.Controls.Add(Me.TestIC8Button)
        Me.ICStatusPanel8.Controls.Add(Me.IC8StatusLabel)
        Me.ICStatusPanel8.Location = New System.Drawing.Point(144, 116)
        Me.ICStatusPanel8.Name = "ICStatusPanel8"
        Me.ICStatusPanel8.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel8.TabIndex = 209
        Me.ICStatusPanel8.Visible = False
        '
        'IC8ErrorLabel
        '
        Me.IC8ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC8ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC8ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC8ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC8ErrorLabel.Name = "IC8ErrorLabel"
        Me.IC8ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC8ErrorLabel.TabIndex = 206
        Me.IC8ErrorLabel.Text = "ERROR"
        Me.IC8ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC8ErrorLabel.Visible = False
        '
        'Dip8
        '
        Me.Dip8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip8.Location = New System.Drawing.Point(3, 220)
        Me.Dip8.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip8.Name = "Dip8"
        Me.Dip8.Size = New System.Drawing.Size(28, 20)
        Me.Dip8.TabIndex = 205
        Me.Dip8.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Dip8.Visible = False
        '
        'LabelTempDegIC8
        '
        Me.LabelTempDegIC8.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC8.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC8.Name = "LabelTempDegIC8"
        Me.LabelTempDegIC8.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC8.TabIndex = 48
        Me.LabelTempDegIC8.Text = "F"
        '
        'ICTemperature8
        '
        Me.ICTemperature8.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature8.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature8.Name = "ICTemperature8"
        Me.ICTemperature8.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature8.TabIndex = 47
        Me.ICTemperature8.Text = "123"
        Me.ICTemperature8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToggleLEDButtonIC8
        '
        Me.ToggleLEDButtonIC8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC8.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC8.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC8.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC8.Location = New System.Drawing.Point(6, 246)
        Me.ToggleLEDButtonIC8.Name = "ToggleLEDButtonIC8"
        Me.ToggleLEDButtonIC8.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC8.TabIndex = 43
        Me.ToggleLEDButtonIC8.UseVisualStyleBackColor = False
        '
        'IC8Light1
        '
        Me.IC8Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC8Light1.Image = CType(resources.GetObject("IC8Light1.Image"), System.Drawing.Image)
        Me.IC8Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC8Light1.Name = "IC8Light1"
        Me.IC8Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC8Light1.TabIndex = 41
        '
        'IC8Light3
        '
        Me.IC8Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC8Light3.Image = CType(resources.GetObject("IC8Light3.Image"), System.Drawing.Image)
        Me.IC8Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC8Light3.Name = "IC8Light3"
        Me.IC8Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC8Light3.TabIndex = 39
        '
        'IC8Light4
        '
        Me.IC8Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC8Light4.Image = CType(resources.GetObject("IC8Light4.Image"), System.Drawing.Image)
        Me.IC8Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC8Light4.Name = "IC8Light4"
        Me.IC8Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC8Light4.TabIndex = 38
        '
        'IC8Light2
        '
        Me.IC8Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC8Light2.Image = CType(resources.GetObject("IC8Light2.Image"), System.Drawing.Image)
        Me.IC8Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC8Light2.Name = "IC8Light2"
        Me.IC8Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC8Light2.TabIndex = 40
        '
        'IC8Light5
        '
        Me.IC8Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC8Light5.Image = CType(resources.GetObject("IC8Light5.Image"), System.Drawing.Image)
        Me.IC8Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC8Light5.Name = "IC8Light5"
        Me.IC8Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC8Light5.TabIndex = 37
        '
        'IC8Light6
        '
        Me.IC8Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC8Light6.Image = CType(resources.GetObject("IC8Light6.Image"), System.Drawing.Image)
        Me.IC8Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC8Light6.Name = "IC8Light6"
        Me.IC8Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC8Light6.TabIndex = 36
        '
        'IC8Light7
        '
        Me.IC8Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC8Light7.Image = CType(resources.GetObject("IC8Light7.Image"), System.Drawing.Image)
        Me.IC8Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC8Light7.Name = "IC8Light7"
        Me.IC8Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC8Light7.TabIndex = 35
        '
        'IC8Light8
        '
        Me.IC8Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC8Light8.Image = CType(resources.GetObject("IC8Light8.Image"), System.Drawing.Image)
        Me.IC8Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC8Light8.Name = "IC8Light8"
        Me.IC8Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC8Light8.TabIndex = 34
        '
        'TestIC8Button
        '
        Me.TestIC8Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC8Button.BackgroundImage = CType(resources.GetObject("TestIC8Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC8Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC8Button.FlatAppearance.BorderSize = 0
        Me.TestIC8Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC8Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC8Button.ForeColor = System.Drawing.Color.White
        Me.TestIC8Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC8Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC8Button.Name = "TestIC8Button"
        Me.TestIC8Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC8Button.TabIndex = 33
        Me.TestIC8Button.Text = "Test"
        Me.TestIC8Button.UseVisualStyleBackColor = False
        '
        'IC8StatusLabel
        '
        Me.IC8StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC8StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC8StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC8StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC8StatusLabel.Name = "IC8StatusLabel"
        Me.IC8StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC8StatusLabel.TabIndex = 28
        Me.IC8StatusLabel.Text = "Lower Middle"
        Me.IC8StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ICStatusPanel7
        '
        Me.ICStatusPanel7.BackgroundImage = My.Resources.Resources.iconyxR
        Me.ICStatusPanel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ICStatusPanel7.Controls.Add(Me.IC7ErrorLabel)
        Me.ICStatusPanel7.Controls.Add(Me.Dip7)
        Me.ICStatusPanel7.Controls.Add(Me.ICTemperature7)
        Me.ICStatusPanel7.Controls.Add(Me.LabelTempDegIC7)
        Me.ICStatusPanel7.Controls.Add(Me.ToggleLEDButtonIC7)
        Me.ICStatusPanel7.Controls.Add(Me.IC7Light1)
        Me.ICStatusPanel7.Controls.Add(Me.IC7Light3)
        Me.ICStatusPanel7.Controls.Add(Me.IC7Light4)
        Me.ICStatusPanel7.Controls.Add(Me.IC7Light2)
        Me.ICStatusPanel7.Controls.Add(Me.IC7Light5)
        Me.ICStatusPanel7.Controls.Add(Me.IC7Light6)
        Me.ICStatusPanel7.Controls.Add(Me.IC7Light7)
        Me.ICStatusPanel7.Controls.Add(Me.IC7Light8)
        Me.ICStatusPanel7.Controls.Add(Me.TestIC7Button)
        Me.ICStatusPanel7.Controls.Add(Me.IC7StatusLabel)
        Me.ICStatusPanel7.Location = New System.Drawing.Point(15, 116)
        Me.ICStatusPanel7.Name = "ICStatusPanel7"
        Me.ICStatusPanel7.Size = New System.Drawing.Size(126, 287)
        Me.ICStatusPanel7.TabIndex = 208
        Me.ICStatusPanel7.Visible = False
        '
        'IC7ErrorLabel
        '
        Me.IC7ErrorLabel.BackColor = System.Drawing.Color.Black
        Me.IC7ErrorLabel.Font = New System.Drawing.Font("Arial Narrow", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC7ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.IC7ErrorLabel.Location = New System.Drawing.Point(3, 100)
        Me.IC7ErrorLabel.Name = "IC7ErrorLabel"
        Me.IC7ErrorLabel.Size = New System.Drawing.Size(120, 52)
        Me.IC7ErrorLabel.TabIndex = 205
        Me.IC7ErrorLabel.Text = "ERROR"
        Me.IC7ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.IC7ErrorLabel.Visible = False
        '
        'Dip7
        '
        Me.Dip7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Dip7.Location = New System.Drawing.Point(3, 220)
        Me.Dip7.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.Dip7.Name = "Dip7"
        Me.Dip7.Size = New System.Drawing.Size(28, 20)
        Me.Dip7.TabIndex = 204
        Me.Dip7.Visible = False
        '
        'ICTemperature7
        '
        Me.ICTemperature7.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ICTemperature7.Location = New System.Drawing.Point(94, 250)
        Me.ICTemperature7.Name = "ICTemperature7"
        Me.ICTemperature7.Size = New System.Drawing.Size(18, 13)
        Me.ICTemperature7.TabIndex = 46
        Me.ICTemperature7.Text = "123"
        Me.ICTemperature7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelTempDegIC7
        '
        Me.LabelTempDegIC7.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTempDegIC7.Location = New System.Drawing.Point(113, 250)
        Me.LabelTempDegIC7.Name = "LabelTempDegIC7"
        Me.LabelTempDegIC7.Size = New System.Drawing.Size(10, 13)
        Me.LabelTempDegIC7.TabIndex = 47
        Me.LabelTempDegIC7.Text = "F"
        '
        'ToggleLEDButtonIC7
        '
        Me.ToggleLEDButtonIC7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ToggleLEDButtonIC7.BackgroundImage = CType(resources.GetObject("ToggleLEDButtonIC7.BackgroundImage"), System.Drawing.Image)
        Me.ToggleLEDButtonIC7.FlatAppearance.BorderSize = 0
        Me.ToggleLEDButtonIC7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToggleLEDButtonIC7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleLEDButtonIC7.Location = New System.Drawing.Point(6, 246)
        Me.ToggleLEDButtonIC7.Name = "ToggleLEDButtonIC7"
        Me.ToggleLEDButtonIC7.Size = New System.Drawing.Size(17, 17)
        Me.ToggleLEDButtonIC7.TabIndex = 42
        Me.ToggleLEDButtonIC7.UseVisualStyleBackColor = False
        '
        'IC7Light1
        '
        Me.IC7Light1.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC7Light1.Image = CType(resources.GetObject("IC7Light1.Image"), System.Drawing.Image)
        Me.IC7Light1.Location = New System.Drawing.Point(78, 222)
        Me.IC7Light1.Name = "IC7Light1"
        Me.IC7Light1.Size = New System.Drawing.Size(13, 13)
        Me.IC7Light1.TabIndex = 41
        '
        'IC7Light3
        '
        Me.IC7Light3.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC7Light3.Image = CType(resources.GetObject("IC7Light3.Image"), System.Drawing.Image)
        Me.IC7Light3.Location = New System.Drawing.Point(78, 169)
        Me.IC7Light3.Name = "IC7Light3"
        Me.IC7Light3.Size = New System.Drawing.Size(13, 13)
        Me.IC7Light3.TabIndex = 39
        '
        'IC7Light4
        '
        Me.IC7Light4.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC7Light4.Image = CType(resources.GetObject("IC7Light4.Image"), System.Drawing.Image)
        Me.IC7Light4.Location = New System.Drawing.Point(78, 142)
        Me.IC7Light4.Name = "IC7Light4"
        Me.IC7Light4.Size = New System.Drawing.Size(13, 13)
        Me.IC7Light4.TabIndex = 38
        '
        'IC7Light2
        '
        Me.IC7Light2.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC7Light2.Image = CType(resources.GetObject("IC7Light2.Image"), System.Drawing.Image)
        Me.IC7Light2.Location = New System.Drawing.Point(78, 195)
        Me.IC7Light2.Name = "IC7Light2"
        Me.IC7Light2.Size = New System.Drawing.Size(13, 13)
        Me.IC7Light2.TabIndex = 40
        '
        'IC7Light5
        '
        Me.IC7Light5.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC7Light5.Image = CType(resources.GetObject("IC7Light5.Image"), System.Drawing.Image)
        Me.IC7Light5.Location = New System.Drawing.Point(78, 116)
        Me.IC7Light5.Name = "IC7Light5"
        Me.IC7Light5.Size = New System.Drawing.Size(13, 13)
        Me.IC7Light5.TabIndex = 37
        '
        'IC7Light6
        '
        Me.IC7Light6.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC7Light6.Image = CType(resources.GetObject("IC7Light6.Image"), System.Drawing.Image)
        Me.IC7Light6.Location = New System.Drawing.Point(78, 90)
        Me.IC7Light6.Name = "IC7Light6"
        Me.IC7Light6.Size = New System.Drawing.Size(13, 13)
        Me.IC7Light6.TabIndex = 36
        '
        'IC7Light7
        '
        Me.IC7Light7.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC7Light7.Image = CType(resources.GetObject("IC7Light7.Image"), System.Drawing.Image)
        Me.IC7Light7.Location = New System.Drawing.Point(78, 63)
        Me.IC7Light7.Name = "IC7Light7"
        Me.IC7Light7.Size = New System.Drawing.Size(13, 13)
        Me.IC7Light7.TabIndex = 35
        '
        'IC7Light8
        '
        Me.IC7Light8.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.IC7Light8.Image = CType(resources.GetObject("IC7Light8.Image"), System.Drawing.Image)
        Me.IC7Light8.Location = New System.Drawing.Point(78, 37)
        Me.IC7Light8.Name = "IC7Light8"
        Me.IC7Light8.Size = New System.Drawing.Size(13, 13)
        Me.IC7Light8.TabIndex = 34
        '
        'TestIC7Button
        '
        Me.TestIC7Button.BackColor = System.Drawing.Color.DarkGray
        Me.TestIC7Button.BackgroundImage = CType(resources.GetObject("TestIC7Button.BackgroundImage"), System.Drawing.Image)
        Me.TestIC7Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestIC7Button.FlatAppearance.BorderSize = 0
        Me.TestIC7Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestIC7Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestIC7Button.ForeColor = System.Drawing.Color.White
        Me.TestIC7Button.Location = New System.Drawing.Point(35, 258)
        Me.TestIC7Button.Margin = New System.Windows.Forms.Padding(0)
        Me.TestIC7Button.Name = "TestIC7Button"
        Me.TestIC7Button.Size = New System.Drawing.Size(56, 20)
        Me.TestIC7Button.TabIndex = 33
        Me.TestIC7Button.Text = "Test"
        Me.TestIC7Button.UseVisualStyleBackColor = False
        '
        'IC7StatusLabel
        '
        Me.IC7StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.IC7StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IC7StatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.IC7StatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.IC7StatusLabel.Name = "IC7StatusLabel"
        Me.IC7StatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.IC7StatusLabel.TabIndex = 28
        Me.IC7StatusLabel.Text = "Bottom"
        Me.IC7StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TestSettingsLabel
        '
        Me.TestSettingsLabel.BackColor = System.Drawing.Color.Transparent
        Me.TestSettingsLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestSettingsLabel.ForeColor = System.Drawing.Color.DimGray
        Me.TestSettingsLabel.Location = New System.Drawing.Point(21, 366)
        Me.TestSettingsLabel.Name = "TestSettingsLabel"
        Me.TestSettingsLabel.Size = New System.Drawing.Size(79, 14)
        Me.TestSettingsLabel.TabIndex = 203
        Me.TestSettingsLabel.Text = "TEST SETTINGS"
        Me.TestSettingsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel18
        '
        Me.AntiAliasLabel18.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel18.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel18.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel18.Location = New System.Drawing.Point(293, 38)
        Me.AntiAliasLabel18.Name = "AntiAliasLabel18"
        Me.AntiAliasLabel18.Size = New System.Drawing.Size(48, 14)
        Me.AntiAliasLabel18.TabIndex = 196
        Me.AntiAliasLabel18.Text = "OK"
        Me.AntiAliasLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel8
        '
        Me.AntiAliasLabel8.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel8.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel8.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel8.Location = New System.Drawing.Point(290, 24)
        Me.AntiAliasLabel8.Name = "AntiAliasLabel8"
        Me.AntiAliasLabel8.Size = New System.Drawing.Size(51, 14)
        Me.AntiAliasLabel8.TabIndex = 195
        Me.AntiAliasLabel8.Text = "Overload"
        Me.AntiAliasLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel5
        '
        Me.AntiAliasLabel5.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel5.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel5.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel5.Location = New System.Drawing.Point(296, 10)
        Me.AntiAliasLabel5.Name = "AntiAliasLabel5"
        Me.AntiAliasLabel5.Size = New System.Drawing.Size(45, 14)
        Me.AntiAliasLabel5.TabIndex = 193
        Me.AntiAliasLabel5.Text = "Open"
        Me.AntiAliasLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChannelStatusLabel
        '
        Me.ChannelStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.ChannelStatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChannelStatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.ChannelStatusLabel.Location = New System.Drawing.Point(173, 24)
        Me.ChannelStatusLabel.Name = "ChannelStatusLabel"
        Me.ChannelStatusLabel.Size = New System.Drawing.Size(124, 14)
        Me.ChannelStatusLabel.TabIndex = 178
        Me.ChannelStatusLabel.Text = "DRIVER STATUS"
        Me.ChannelStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StopLightLabel
        '
        Me.StopLightLabel.Image = My.Resources.Resources.supervise_lights
        Me.StopLightLabel.Location = New System.Drawing.Point(342, 9)
        Me.StopLightLabel.Name = "StopLightLabel"
        Me.StopLightLabel.Size = New System.Drawing.Size(13, 41)
        Me.StopLightLabel.TabIndex = 192
        '
        'Labelfreqtone
        '
        Me.Labelfreqtone.BackColor = System.Drawing.Color.Transparent
        Me.Labelfreqtone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelfreqtone.Location = New System.Drawing.Point(22, 11)
        Me.Labelfreqtone.Name = "Labelfreqtone"
        Me.Labelfreqtone.Size = New System.Drawing.Size(29, 16)
        Me.Labelfreqtone.TabIndex = 197
        Me.Labelfreqtone.Text = "Freq"
        Me.Labelfreqtone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Labelfreqtone.Visible = False
        '
        'PinklLabel
        '
        Me.PinklLabel.BackColor = System.Drawing.Color.Transparent
        Me.PinklLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PinklLabel.Location = New System.Drawing.Point(29, 30)
        Me.PinklLabel.Name = "PinklLabel"
        Me.PinklLabel.Size = New System.Drawing.Size(23, 10)
        Me.PinklLabel.TabIndex = 200
        Me.PinklLabel.Text = "Level"
        Me.PinklLabel.Visible = False
        '
        'PinkdbLabel
        '
        Me.PinkdbLabel.BackColor = System.Drawing.Color.Transparent
        Me.PinkdbLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PinkdbLabel.Location = New System.Drawing.Point(101, 31)
        Me.PinkdbLabel.Name = "PinkdbLabel"
        Me.PinkdbLabel.Size = New System.Drawing.Size(18, 11)
        Me.PinkdbLabel.TabIndex = 201
        Me.PinkdbLabel.Text = "dB"
        Me.PinkdbLabel.Visible = False
        '
        'LabelHztone
        '
        Me.LabelHztone.BackColor = System.Drawing.Color.Transparent
        Me.LabelHztone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHztone.Location = New System.Drawing.Point(100, 14)
        Me.LabelHztone.Name = "LabelHztone"
        Me.LabelHztone.Size = New System.Drawing.Size(18, 10)
        Me.LabelHztone.TabIndex = 198
        Me.LabelHztone.Text = "Hz"
        Me.LabelHztone.Visible = False
        '
        'SupervisePanelIC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.TestWarningPanel)
        Me.Controls.Add(Me.password)
        Me.Controls.Add(Me.ICStatusPanel10)
        Me.Controls.Add(Me.ICStatusPanel11)
        Me.Controls.Add(Me.ICStatusPanel12)
        Me.Controls.Add(Me.ICStatusPanel6)
        Me.Controls.Add(Me.ICStatusPanel9)
        Me.Controls.Add(Me.ICStatusPanel8)
        Me.Controls.Add(Me.ICStatusPanel7)
        Me.Controls.Add(Me.ICStatusPanel5)
        Me.Controls.Add(Me.TestToneLevel)
        Me.Controls.Add(Me.TestToneHigh)
        Me.Controls.Add(Me.TestToneLow)
        Me.Controls.Add(Me.TestSettingsLabel)
        Me.Controls.Add(Me.ICStatusPanel4)
        Me.Controls.Add(Me.ICStatusPanel3)
        Me.Controls.Add(Me.ICStatusPanel2)
        Me.Controls.Add(Me.AntiAliasLabel18)
        Me.Controls.Add(Me.AntiAliasLabel8)
        Me.Controls.Add(Me.AntiAliasLabel5)
        Me.Controls.Add(Me.ChannelStatusLabel)
        Me.Controls.Add(Me.StopLightLabel)
        Me.Controls.Add(Me.SuperviseDataPanel)
        Me.Controls.Add(Me.ICStatusPanel1)
        Me.Controls.Add(Me.FirmwareBox)
        Me.Controls.Add(Me.Labelfreqtone)
        Me.Controls.Add(Me.PinklLabel)
        Me.Controls.Add(Me.TestToneFrequency)
        Me.Controls.Add(Me.PinkdbLabel)
        Me.Controls.Add(Me.LabelHztone)
        Me.Name = "SupervisePanelIC"
        Me.Size = New System.Drawing.Size(575, 483)
        CType(Me.TestToneLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TestToneFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel6.ResumeLayout(False)
        CType(Me.Dip6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel5.ResumeLayout(False)
        CType(Me.Dip5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel4.ResumeLayout(False)
        CType(Me.Dip4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel3.ResumeLayout(False)
        CType(Me.Dip3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel2.ResumeLayout(False)
        CType(Me.Dip2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TestWarningPanel.ResumeLayout(False)
        Me.SuperviseDataPanel.ResumeLayout(False)
        Me.ICStatusPanel1.ResumeLayout(False)
        CType(Me.Dip1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FirmwareBox.ResumeLayout(False)
        Me.ICStatusPanel12.ResumeLayout(False)
        CType(Me.Dip12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel11.ResumeLayout(False)
        CType(Me.Dip11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel10.ResumeLayout(False)
        CType(Me.Dip10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel9.ResumeLayout(False)
        CType(Me.Dip9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel8.ResumeLayout(False)
        CType(Me.Dip8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ICStatusPanel7.ResumeLayout(False)
        CType(Me.Dip7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
