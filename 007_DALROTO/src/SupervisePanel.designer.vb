<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupervisePanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SupervisePanel))
        Me.SpeakerPic = New System.Windows.Forms.Panel()
        Me.ListenerCheck = New System.Windows.Forms.CheckBox()
        Me.ListenerGainUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ListenerGainSlider = New System.Windows.Forms.TrackBar()
        Me.ListenToMeButton = New System.Windows.Forms.Button()
        Me.TestWarningPanel = New System.Windows.Forms.Panel()
        Me.TestWarningLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.HFStatusPanel = New System.Windows.Forms.Panel()
        Me.HFGreenLight = New System.Windows.Forms.Label()
        Me.HFYellowLight = New System.Windows.Forms.Label()
        Me.HFRedLight = New System.Windows.Forms.Label()
        Me.TestHFButton = New System.Windows.Forms.Button()
        Me.HFStatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.MFStatusPanel = New System.Windows.Forms.Panel()
        Me.MFGreenLight = New System.Windows.Forms.Label()
        Me.TestMFButton = New System.Windows.Forms.Button()
        Me.MFYellowLight = New System.Windows.Forms.Label()
        Me.MFRedLight = New System.Windows.Forms.Label()
        Me.MFStatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.SuperviseDataPanel = New System.Windows.Forms.Panel()
        Me.AntiAliasLabel1 = New DALROTO.AntiAliasLabel(Me.components)
        Me.TempLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.ErrorsDetected = New DALROTO.AntiAliasLabel(Me.components)
        Me.ErrorsDetectedTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.ViewLogButton = New System.Windows.Forms.Button()
        Me.DuckerStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.NICStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.RelayStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.VoltageStatus = New DALROTO.AntiAliasLabel(Me.components)
        Me.DuckerStatusTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.NICStatusTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.RelayStatusTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.VoltageStatusTitle = New DALROTO.AntiAliasLabel(Me.components)
        Me.LFStatusPanel = New System.Windows.Forms.Panel()
        Me.LFGreenLight = New System.Windows.Forms.Label()
        Me.LFYellowLight = New System.Windows.Forms.Label()
        Me.LFRedLight = New System.Windows.Forms.Label()
        Me.TestLFButton = New System.Windows.Forms.Button()
        Me.LFStatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.FirmwareBox = New System.Windows.Forms.Panel()
        Me.PasswordLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.password = New DALROTO.AntiAliasLabel(Me.components)
        Me.FirmwareRevLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel13 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel16 = New DALROTO.AntiAliasLabel(Me.components)
        Me.versionDSP = New DALROTO.AntiAliasLabel(Me.components)
        Me.versionMicro = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel18 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel8 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel49 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel5 = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel47 = New DALROTO.AntiAliasLabel(Me.components)
        Me.ChannelStatusLabel = New DALROTO.AntiAliasLabel(Me.components)
        Me.AntiAliasLabel37 = New DALROTO.AntiAliasLabel(Me.components)
        Me.StopLightLabel = New DALROTO.AntiAliasLabel(Me.components)
        CType(Me.ListenerGainUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListenerGainSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TestWarningPanel.SuspendLayout()
        Me.HFStatusPanel.SuspendLayout()
        Me.MFStatusPanel.SuspendLayout()
        Me.SuperviseDataPanel.SuspendLayout()
        Me.LFStatusPanel.SuspendLayout()
        Me.FirmwareBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'SpeakerPic
        '
        Me.SpeakerPic.BackgroundImage = My.Resources.supervise_speaker_image
        Me.SpeakerPic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SpeakerPic.Location = New System.Drawing.Point(21, 100)
        Me.SpeakerPic.Name = "SpeakerPic"
        Me.SpeakerPic.Size = New System.Drawing.Size(74, 115)
        Me.SpeakerPic.TabIndex = 175
        '
        'ListenerCheck
        '
        Me.ListenerCheck.BackColor = System.Drawing.Color.Transparent
        Me.ListenerCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ListenerCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListenerCheck.ForeColor = System.Drawing.Color.DimGray
        Me.ListenerCheck.Location = New System.Drawing.Point(33, 309)
        Me.ListenerCheck.Name = "ListenerCheck"
        Me.ListenerCheck.Size = New System.Drawing.Size(115, 17)
        Me.ListenerCheck.TabIndex = 172
        Me.ListenerCheck.Text = "Set Me as Listener"
        Me.ListenerCheck.UseVisualStyleBackColor = False
        '
        'ListenerGainUpDown
        '
        Me.ListenerGainUpDown.BackColor = System.Drawing.Color.White
        Me.ListenerGainUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListenerGainUpDown.DecimalPlaces = 1
        Me.ListenerGainUpDown.Enabled = False
        Me.ListenerGainUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListenerGainUpDown.Location = New System.Drawing.Point(92, 288)
        Me.ListenerGainUpDown.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ListenerGainUpDown.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.ListenerGainUpDown.Name = "ListenerGainUpDown"
        Me.ListenerGainUpDown.Size = New System.Drawing.Size(43, 18)
        Me.ListenerGainUpDown.TabIndex = 161
        Me.ListenerGainUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ListenerGainUpDown.Value = New Decimal(New Integer() {50, 0, 0, -2147483648})
        '
        'ListenerGainSlider
        '
        Me.ListenerGainSlider.AutoSize = False
        Me.ListenerGainSlider.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ListenerGainSlider.Enabled = False
        Me.ListenerGainSlider.Location = New System.Drawing.Point(95, 82)
        Me.ListenerGainSlider.Maximum = 0
        Me.ListenerGainSlider.Minimum = -51
        Me.ListenerGainSlider.Name = "ListenerGainSlider"
        Me.ListenerGainSlider.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.ListenerGainSlider.Size = New System.Drawing.Size(30, 209)
        Me.ListenerGainSlider.TabIndex = 163
        Me.ListenerGainSlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.ListenerGainSlider.Value = -50
        '
        'ListenToMeButton
        '
        Me.ListenToMeButton.BackgroundImage = CType(resources.GetObject("ListenToMeButton.BackgroundImage"), System.Drawing.Image)
        Me.ListenToMeButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ListenToMeButton.FlatAppearance.BorderSize = 0
        Me.ListenToMeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ListenToMeButton.Location = New System.Drawing.Point(29, 220)
        Me.ListenToMeButton.Name = "ListenToMeButton"
        Me.ListenToMeButton.Size = New System.Drawing.Size(60, 45)
        Me.ListenToMeButton.TabIndex = 164
        Me.ListenToMeButton.UseVisualStyleBackColor = True
        '
        'TestWarningPanel
        '
        Me.TestWarningPanel.BackgroundImage = My.Resources.supervise_warningtext_space
        Me.TestWarningPanel.Controls.Add(Me.TestWarningLabel)
        Me.TestWarningPanel.Location = New System.Drawing.Point(180, 347)
        Me.TestWarningPanel.Name = "TestWarningPanel"
        Me.TestWarningPanel.Size = New System.Drawing.Size(392, 31)
        Me.TestWarningPanel.TabIndex = 170
        '
        'TestWarningLabel
        '
        Me.TestWarningLabel.BackColor = System.Drawing.Color.Transparent
        Me.TestWarningLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TestWarningLabel.Location = New System.Drawing.Point(0, 0)
        Me.TestWarningLabel.Name = "TestWarningLabel"
        Me.TestWarningLabel.Size = New System.Drawing.Size(392, 31)
        Me.TestWarningLabel.TabIndex = 0
        Me.TestWarningLabel.Text = "Warning: Testing a driver will temporarily interrupt your current program."
        Me.TestWarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HFStatusPanel
        '
        Me.HFStatusPanel.BackgroundImage = My.Resources.supervise_high
        Me.HFStatusPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.HFStatusPanel.Controls.Add(Me.HFGreenLight)
        Me.HFStatusPanel.Controls.Add(Me.HFYellowLight)
        Me.HFStatusPanel.Controls.Add(Me.HFRedLight)
        Me.HFStatusPanel.Controls.Add(Me.TestHFButton)
        Me.HFStatusPanel.Controls.Add(Me.HFStatusLabel)
        Me.HFStatusPanel.Location = New System.Drawing.Point(446, 60)
        Me.HFStatusPanel.Name = "HFStatusPanel"
        Me.HFStatusPanel.Size = New System.Drawing.Size(126, 287)
        Me.HFStatusPanel.TabIndex = 166
        '
        'HFGreenLight
        '
        Me.HFGreenLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.HFGreenLight.Image = CType(resources.GetObject("HFGreenLight.Image"), System.Drawing.Image)
        Me.HFGreenLight.Location = New System.Drawing.Point(68, 124)
        Me.HFGreenLight.Name = "HFGreenLight"
        Me.HFGreenLight.Size = New System.Drawing.Size(13, 13)
        Me.HFGreenLight.TabIndex = 39
        '
        'HFYellowLight
        '
        Me.HFYellowLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.HFYellowLight.Image = CType(resources.GetObject("HFYellowLight.Image"), System.Drawing.Image)
        Me.HFYellowLight.Location = New System.Drawing.Point(68, 110)
        Me.HFYellowLight.Name = "HFYellowLight"
        Me.HFYellowLight.Size = New System.Drawing.Size(13, 13)
        Me.HFYellowLight.TabIndex = 38
        '
        'HFRedLight
        '
        Me.HFRedLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.HFRedLight.Image = CType(resources.GetObject("HFRedLight.Image"), System.Drawing.Image)
        Me.HFRedLight.Location = New System.Drawing.Point(68, 96)
        Me.HFRedLight.Name = "HFRedLight"
        Me.HFRedLight.Size = New System.Drawing.Size(13, 13)
        Me.HFRedLight.TabIndex = 37
        '
        'TestHFButton
        '
        Me.TestHFButton.BackColor = System.Drawing.Color.DarkGray
        Me.TestHFButton.BackgroundImage = CType(resources.GetObject("TestHFButton.BackgroundImage"), System.Drawing.Image)
        Me.TestHFButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestHFButton.FlatAppearance.BorderSize = 0
        Me.TestHFButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestHFButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestHFButton.ForeColor = System.Drawing.Color.White
        Me.TestHFButton.Location = New System.Drawing.Point(35, 258)
        Me.TestHFButton.Margin = New System.Windows.Forms.Padding(0)
        Me.TestHFButton.Name = "TestHFButton"
        Me.TestHFButton.Size = New System.Drawing.Size(56, 20)
        Me.TestHFButton.TabIndex = 34
        Me.TestHFButton.Text = "Test"
        Me.TestHFButton.UseVisualStyleBackColor = False
        '
        'HFStatusLabel
        '
        Me.HFStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.HFStatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HFStatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.HFStatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.HFStatusLabel.Name = "HFStatusLabel"
        Me.HFStatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.HFStatusLabel.TabIndex = 28
        Me.HFStatusLabel.Text = "High"
        Me.HFStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MFStatusPanel
        '
        Me.MFStatusPanel.BackgroundImage = My.Resources.supervise_mid
        Me.MFStatusPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MFStatusPanel.Controls.Add(Me.MFGreenLight)
        Me.MFStatusPanel.Controls.Add(Me.TestMFButton)
        Me.MFStatusPanel.Controls.Add(Me.MFYellowLight)
        Me.MFStatusPanel.Controls.Add(Me.MFRedLight)
        Me.MFStatusPanel.Controls.Add(Me.MFStatusLabel)
        Me.MFStatusPanel.Location = New System.Drawing.Point(313, 60)
        Me.MFStatusPanel.Name = "MFStatusPanel"
        Me.MFStatusPanel.Size = New System.Drawing.Size(126, 287)
        Me.MFStatusPanel.TabIndex = 167
        '
        'MFGreenLight
        '
        Me.MFGreenLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.MFGreenLight.Image = CType(resources.GetObject("MFGreenLight.Image"), System.Drawing.Image)
        Me.MFGreenLight.Location = New System.Drawing.Point(55, 124)
        Me.MFGreenLight.Name = "MFGreenLight"
        Me.MFGreenLight.Size = New System.Drawing.Size(13, 13)
        Me.MFGreenLight.TabIndex = 39
        '
        'TestMFButton
        '
        Me.TestMFButton.BackColor = System.Drawing.Color.DarkGray
        Me.TestMFButton.BackgroundImage = CType(resources.GetObject("TestMFButton.BackgroundImage"), System.Drawing.Image)
        Me.TestMFButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestMFButton.FlatAppearance.BorderSize = 0
        Me.TestMFButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestMFButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestMFButton.ForeColor = System.Drawing.Color.White
        Me.TestMFButton.Location = New System.Drawing.Point(35, 258)
        Me.TestMFButton.Margin = New System.Windows.Forms.Padding(0)
        Me.TestMFButton.Name = "TestMFButton"
        Me.TestMFButton.Size = New System.Drawing.Size(56, 20)
        Me.TestMFButton.TabIndex = 34
        Me.TestMFButton.Text = "Test"
        Me.TestMFButton.UseVisualStyleBackColor = False
        '
        'MFYellowLight
        '
        Me.MFYellowLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.MFYellowLight.Image = CType(resources.GetObject("MFYellowLight.Image"), System.Drawing.Image)
        Me.MFYellowLight.Location = New System.Drawing.Point(55, 110)
        Me.MFYellowLight.Name = "MFYellowLight"
        Me.MFYellowLight.Size = New System.Drawing.Size(13, 13)
        Me.MFYellowLight.TabIndex = 38
        '
        'MFRedLight
        '
        Me.MFRedLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.MFRedLight.Image = CType(resources.GetObject("MFRedLight.Image"), System.Drawing.Image)
        Me.MFRedLight.Location = New System.Drawing.Point(55, 96)
        Me.MFRedLight.Name = "MFRedLight"
        Me.MFRedLight.Size = New System.Drawing.Size(13, 13)
        Me.MFRedLight.TabIndex = 37
        '
        'MFStatusLabel
        '
        Me.MFStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.MFStatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MFStatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.MFStatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.MFStatusLabel.Name = "MFStatusLabel"
        Me.MFStatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.MFStatusLabel.TabIndex = 28
        Me.MFStatusLabel.Text = "Mid"
        Me.MFStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SuperviseDataPanel
        '
        Me.SuperviseDataPanel.BackgroundImage = CType(resources.GetObject("SuperviseDataPanel.BackgroundImage"), System.Drawing.Image)
        Me.SuperviseDataPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SuperviseDataPanel.Controls.Add(Me.AntiAliasLabel1)
        Me.SuperviseDataPanel.Controls.Add(Me.TempLabel)
        Me.SuperviseDataPanel.Controls.Add(Me.ErrorsDetected)
        Me.SuperviseDataPanel.Controls.Add(Me.ErrorsDetectedTitle)
        Me.SuperviseDataPanel.Controls.Add(Me.ViewLogButton)
        Me.SuperviseDataPanel.Controls.Add(Me.DuckerStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.NICStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.RelayStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.VoltageStatus)
        Me.SuperviseDataPanel.Controls.Add(Me.DuckerStatusTitle)
        Me.SuperviseDataPanel.Controls.Add(Me.NICStatusTitle)
        Me.SuperviseDataPanel.Controls.Add(Me.RelayStatusTitle)
        Me.SuperviseDataPanel.Controls.Add(Me.VoltageStatusTitle)
        Me.SuperviseDataPanel.Location = New System.Drawing.Point(1, 393)
        Me.SuperviseDataPanel.Name = "SuperviseDataPanel"
        Me.SuperviseDataPanel.Size = New System.Drawing.Size(406, 80)
        Me.SuperviseDataPanel.TabIndex = 168
        '
        'AntiAliasLabel1
        '
        Me.AntiAliasLabel1.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel1.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel1.Location = New System.Drawing.Point(191, 57)
        Me.AntiAliasLabel1.Name = "AntiAliasLabel1"
        Me.AntiAliasLabel1.Size = New System.Drawing.Size(85, 14)
        Me.AntiAliasLabel1.TabIndex = 166
        Me.AntiAliasLabel1.Text = "TEMPERATURE"
        Me.AntiAliasLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TempLabel
        '
        Me.TempLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.TempLabel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TempLabel.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TempLabel.ForeColor = System.Drawing.Color.Black
        Me.TempLabel.Location = New System.Drawing.Point(256, 50)
        Me.TempLabel.Name = "TempLabel"
        Me.TempLabel.Size = New System.Drawing.Size(75, 26)
        Me.TempLabel.TabIndex = 165
        Me.TempLabel.Text = "123 F"
        Me.TempLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ErrorsDetected
        '
        Me.ErrorsDetected.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ErrorsDetected.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ErrorsDetected.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ErrorsDetected.Font = New System.Drawing.Font("Arial Narrow", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorsDetected.ForeColor = System.Drawing.Color.DodgerBlue
        Me.ErrorsDetected.Location = New System.Drawing.Point(105, 49)
        Me.ErrorsDetected.Name = "ErrorsDetected"
        Me.ErrorsDetected.Size = New System.Drawing.Size(90, 26)
        Me.ErrorsDetected.TabIndex = 164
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
        Me.ErrorsDetectedTitle.TabIndex = 163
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
        Me.ViewLogButton.Location = New System.Drawing.Point(332, 54)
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
        'NICStatusTitle
        '
        Me.NICStatusTitle.BackColor = System.Drawing.Color.Transparent
        Me.NICStatusTitle.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NICStatusTitle.ForeColor = System.Drawing.Color.DimGray
        Me.NICStatusTitle.Location = New System.Drawing.Point(176, 12)
        Me.NICStatusTitle.Name = "NICStatusTitle"
        Me.NICStatusTitle.Size = New System.Drawing.Size(96, 14)
        Me.NICStatusTitle.TabIndex = 156
        Me.NICStatusTitle.Text = "ETHERNET STATUS"
        Me.NICStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RelayStatusTitle
        '
        Me.RelayStatusTitle.BackColor = System.Drawing.Color.Transparent
        Me.RelayStatusTitle.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RelayStatusTitle.ForeColor = System.Drawing.Color.DimGray
        Me.RelayStatusTitle.Location = New System.Drawing.Point(102, 12)
        Me.RelayStatusTitle.Name = "RelayStatusTitle"
        Me.RelayStatusTitle.Size = New System.Drawing.Size(66, 14)
        Me.RelayStatusTitle.TabIndex = 155
        Me.RelayStatusTitle.Text = "FAULT RELAY"
        Me.RelayStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VoltageStatusTitle
        '
        Me.VoltageStatusTitle.BackColor = System.Drawing.Color.Transparent
        Me.VoltageStatusTitle.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VoltageStatusTitle.ForeColor = System.Drawing.Color.DimGray
        Me.VoltageStatusTitle.Location = New System.Drawing.Point(2, 12)
        Me.VoltageStatusTitle.Name = "VoltageStatusTitle"
        Me.VoltageStatusTitle.Size = New System.Drawing.Size(96, 14)
        Me.VoltageStatusTitle.TabIndex = 154
        Me.VoltageStatusTitle.Text = "VOLTAGE DETECT"
        Me.VoltageStatusTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LFStatusPanel
        '
        Me.LFStatusPanel.BackgroundImage = My.Resources.supervise_low
        Me.LFStatusPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LFStatusPanel.Controls.Add(Me.LFGreenLight)
        Me.LFStatusPanel.Controls.Add(Me.LFYellowLight)
        Me.LFStatusPanel.Controls.Add(Me.LFRedLight)
        Me.LFStatusPanel.Controls.Add(Me.TestLFButton)
        Me.LFStatusPanel.Controls.Add(Me.LFStatusLabel)
        Me.LFStatusPanel.Location = New System.Drawing.Point(180, 60)
        Me.LFStatusPanel.Name = "LFStatusPanel"
        Me.LFStatusPanel.Size = New System.Drawing.Size(126, 287)
        Me.LFStatusPanel.TabIndex = 165
        '
        'LFGreenLight
        '
        Me.LFGreenLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.LFGreenLight.Image = CType(resources.GetObject("LFGreenLight.Image"), System.Drawing.Image)
        Me.LFGreenLight.Location = New System.Drawing.Point(57, 124)
        Me.LFGreenLight.Name = "LFGreenLight"
        Me.LFGreenLight.Size = New System.Drawing.Size(13, 13)
        Me.LFGreenLight.TabIndex = 36
        '
        'LFYellowLight
        '
        Me.LFYellowLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.LFYellowLight.Image = CType(resources.GetObject("LFYellowLight.Image"), System.Drawing.Image)
        Me.LFYellowLight.Location = New System.Drawing.Point(57, 110)
        Me.LFYellowLight.Name = "LFYellowLight"
        Me.LFYellowLight.Size = New System.Drawing.Size(13, 13)
        Me.LFYellowLight.TabIndex = 35
        '
        'LFRedLight
        '
        Me.LFRedLight.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.LFRedLight.Image = CType(resources.GetObject("LFRedLight.Image"), System.Drawing.Image)
        Me.LFRedLight.Location = New System.Drawing.Point(57, 96)
        Me.LFRedLight.Name = "LFRedLight"
        Me.LFRedLight.Size = New System.Drawing.Size(13, 13)
        Me.LFRedLight.TabIndex = 34
        '
        'TestLFButton
        '
        Me.TestLFButton.BackColor = System.Drawing.Color.DarkGray
        Me.TestLFButton.BackgroundImage = CType(resources.GetObject("TestLFButton.BackgroundImage"), System.Drawing.Image)
        Me.TestLFButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TestLFButton.FlatAppearance.BorderSize = 0
        Me.TestLFButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TestLFButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestLFButton.ForeColor = System.Drawing.Color.White
        Me.TestLFButton.Location = New System.Drawing.Point(35, 258)
        Me.TestLFButton.Margin = New System.Windows.Forms.Padding(0)
        Me.TestLFButton.Name = "TestLFButton"
        Me.TestLFButton.Size = New System.Drawing.Size(56, 20)
        Me.TestLFButton.TabIndex = 33
        Me.TestLFButton.Text = "Test"
        Me.TestLFButton.UseVisualStyleBackColor = False
        '
        'LFStatusLabel
        '
        Me.LFStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.LFStatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LFStatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.LFStatusLabel.Location = New System.Drawing.Point(3, 3)
        Me.LFStatusLabel.Name = "LFStatusLabel"
        Me.LFStatusLabel.Size = New System.Drawing.Size(120, 23)
        Me.LFStatusLabel.TabIndex = 28
        Me.LFStatusLabel.Text = "Low"
        Me.LFStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FirmwareBox
        '
        Me.FirmwareBox.BackgroundImage = CType(resources.GetObject("FirmwareBox.BackgroundImage"), System.Drawing.Image)
        Me.FirmwareBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FirmwareBox.Controls.Add(Me.PasswordLabel)
        Me.FirmwareBox.Controls.Add(Me.password)
        Me.FirmwareBox.Controls.Add(Me.FirmwareRevLabel)
        Me.FirmwareBox.Controls.Add(Me.AntiAliasLabel13)
        Me.FirmwareBox.Controls.Add(Me.AntiAliasLabel16)
        Me.FirmwareBox.Controls.Add(Me.versionDSP)
        Me.FirmwareBox.Controls.Add(Me.versionMicro)
        Me.FirmwareBox.Location = New System.Drawing.Point(411, 393)
        Me.FirmwareBox.Name = "FirmwareBox"
        Me.FirmwareBox.Size = New System.Drawing.Size(163, 80)
        Me.FirmwareBox.TabIndex = 160
        '
        'PasswordLabel
        '
        Me.PasswordLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.PasswordLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PasswordLabel.Location = New System.Drawing.Point(4, 58)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(80, 13)
        Me.PasswordLabel.TabIndex = 44
        Me.PasswordLabel.Text = "Password:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PasswordLabel.Visible = False
        '
        'password
        '
        Me.password.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.password.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.password.Location = New System.Drawing.Point(93, 58)
        Me.password.Name = "password"
        Me.password.Size = New System.Drawing.Size(65, 13)
        Me.password.TabIndex = 43
        Me.password.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.password.Visible = False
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
        'AntiAliasLabel13
        '
        Me.AntiAliasLabel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AntiAliasLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel13.Location = New System.Drawing.Point(3, 31)
        Me.AntiAliasLabel13.Name = "AntiAliasLabel13"
        Me.AntiAliasLabel13.Size = New System.Drawing.Size(82, 13)
        Me.AntiAliasLabel13.TabIndex = 36
        Me.AntiAliasLabel13.Text = "DSP:"
        Me.AntiAliasLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel16
        '
        Me.AntiAliasLabel16.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.AntiAliasLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel16.Location = New System.Drawing.Point(3, 44)
        Me.AntiAliasLabel16.Name = "AntiAliasLabel16"
        Me.AntiAliasLabel16.Size = New System.Drawing.Size(82, 13)
        Me.AntiAliasLabel16.TabIndex = 39
        Me.AntiAliasLabel16.Text = "Microcontroller:"
        Me.AntiAliasLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'versionDSP
        '
        Me.versionDSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.versionDSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.versionDSP.Location = New System.Drawing.Point(94, 31)
        Me.versionDSP.Name = "versionDSP"
        Me.versionDSP.Size = New System.Drawing.Size(65, 13)
        Me.versionDSP.TabIndex = 37
        Me.versionDSP.Text = "v"
        '
        'versionMicro
        '
        Me.versionMicro.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.versionMicro.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.versionMicro.Location = New System.Drawing.Point(94, 44)
        Me.versionMicro.Name = "versionMicro"
        Me.versionMicro.Size = New System.Drawing.Size(65, 13)
        Me.versionMicro.TabIndex = 38
        Me.versionMicro.Text = "v"
        Me.versionMicro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AntiAliasLabel18
        '
        Me.AntiAliasLabel18.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel18.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel18.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel18.Location = New System.Drawing.Point(386, 38)
        Me.AntiAliasLabel18.Name = "AntiAliasLabel18"
        Me.AntiAliasLabel18.Size = New System.Drawing.Size(48, 14)
        Me.AntiAliasLabel18.TabIndex = 177
        Me.AntiAliasLabel18.Text = "OK"
        Me.AntiAliasLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel8
        '
        Me.AntiAliasLabel8.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel8.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel8.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel8.Location = New System.Drawing.Point(383, 24)
        Me.AntiAliasLabel8.Name = "AntiAliasLabel8"
        Me.AntiAliasLabel8.Size = New System.Drawing.Size(51, 14)
        Me.AntiAliasLabel8.TabIndex = 176
        Me.AntiAliasLabel8.Text = "Overload"
        Me.AntiAliasLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel49
        '
        Me.AntiAliasLabel49.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel49.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel49.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel49.Location = New System.Drawing.Point(92, 67)
        Me.AntiAliasLabel49.Name = "AntiAliasLabel49"
        Me.AntiAliasLabel49.Size = New System.Drawing.Size(46, 14)
        Me.AntiAliasLabel49.TabIndex = 171
        Me.AntiAliasLabel49.Text = "GAIN"
        Me.AntiAliasLabel49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AntiAliasLabel5
        '
        Me.AntiAliasLabel5.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel5.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel5.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel5.Location = New System.Drawing.Point(389, 10)
        Me.AntiAliasLabel5.Name = "AntiAliasLabel5"
        Me.AntiAliasLabel5.Size = New System.Drawing.Size(45, 14)
        Me.AntiAliasLabel5.TabIndex = 174
        Me.AntiAliasLabel5.Text = "Open"
        Me.AntiAliasLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntiAliasLabel47
        '
        Me.AntiAliasLabel47.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel47.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel47.ForeColor = System.Drawing.Color.DimGray
        Me.AntiAliasLabel47.Location = New System.Drawing.Point(6, 32)
        Me.AntiAliasLabel47.Name = "AntiAliasLabel47"
        Me.AntiAliasLabel47.Size = New System.Drawing.Size(155, 14)
        Me.AntiAliasLabel47.TabIndex = 169
        Me.AntiAliasLabel47.Text = "MONITOR / LISTEN"
        Me.AntiAliasLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChannelStatusLabel
        '
        Me.ChannelStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.ChannelStatusLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChannelStatusLabel.ForeColor = System.Drawing.Color.DimGray
        Me.ChannelStatusLabel.Location = New System.Drawing.Point(266, 24)
        Me.ChannelStatusLabel.Name = "ChannelStatusLabel"
        Me.ChannelStatusLabel.Size = New System.Drawing.Size(124, 14)
        Me.ChannelStatusLabel.TabIndex = 159
        Me.ChannelStatusLabel.Text = "DRIVER STATUS"
        Me.ChannelStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AntiAliasLabel37
        '
        Me.AntiAliasLabel37.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel37.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel37.Location = New System.Drawing.Point(137, 293)
        Me.AntiAliasLabel37.Name = "AntiAliasLabel37"
        Me.AntiAliasLabel37.Size = New System.Drawing.Size(24, 11)
        Me.AntiAliasLabel37.TabIndex = 162
        Me.AntiAliasLabel37.Text = "dB"
        '
        'StopLightLabel
        '
        Me.StopLightLabel.Image = My.Resources.supervise_lights
        Me.StopLightLabel.Location = New System.Drawing.Point(435, 9)
        Me.StopLightLabel.Name = "StopLightLabel"
        Me.StopLightLabel.Size = New System.Drawing.Size(13, 41)
        Me.StopLightLabel.TabIndex = 173
        '
        'SupervisePanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Controls.Add(Me.SpeakerPic)
        Me.Controls.Add(Me.AntiAliasLabel18)
        Me.Controls.Add(Me.ListenerCheck)
        Me.Controls.Add(Me.AntiAliasLabel8)
        Me.Controls.Add(Me.AntiAliasLabel49)
        Me.Controls.Add(Me.AntiAliasLabel5)
        Me.Controls.Add(Me.ListenerGainUpDown)
        Me.Controls.Add(Me.AntiAliasLabel47)
        Me.Controls.Add(Me.ListenerGainSlider)
        Me.Controls.Add(Me.ChannelStatusLabel)
        Me.Controls.Add(Me.AntiAliasLabel37)
        Me.Controls.Add(Me.ListenToMeButton)
        Me.Controls.Add(Me.StopLightLabel)
        Me.Controls.Add(Me.TestWarningPanel)
        Me.Controls.Add(Me.HFStatusPanel)
        Me.Controls.Add(Me.MFStatusPanel)
        Me.Controls.Add(Me.SuperviseDataPanel)
        Me.Controls.Add(Me.LFStatusPanel)
        Me.Controls.Add(Me.FirmwareBox)
        Me.Name = "SupervisePanel"
        Me.Size = New System.Drawing.Size(575, 483)
        CType(Me.ListenerGainUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListenerGainSlider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TestWarningPanel.ResumeLayout(False)
        Me.HFStatusPanel.ResumeLayout(False)
        Me.MFStatusPanel.ResumeLayout(False)
        Me.SuperviseDataPanel.ResumeLayout(False)
        Me.LFStatusPanel.ResumeLayout(False)
        Me.FirmwareBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SpeakerPic As System.Windows.Forms.Panel
    Friend WithEvents AntiAliasLabel18 As DALROTO.AntiAliasLabel
    Friend WithEvents ListenerCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AntiAliasLabel8 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel49 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel5 As DALROTO.AntiAliasLabel
    Friend WithEvents ListenerGainUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents AntiAliasLabel47 As DALROTO.AntiAliasLabel
    Friend WithEvents ListenerGainSlider As System.Windows.Forms.TrackBar
    Friend WithEvents ChannelStatusLabel As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel37 As DALROTO.AntiAliasLabel
    Friend WithEvents ListenToMeButton As System.Windows.Forms.Button
    Friend WithEvents StopLightLabel As DALROTO.AntiAliasLabel
    Friend WithEvents TestWarningPanel As System.Windows.Forms.Panel
    Friend WithEvents TestWarningLabel As DALROTO.AntiAliasLabel
    Friend WithEvents HFStatusPanel As System.Windows.Forms.Panel
    Friend WithEvents HFGreenLight As System.Windows.Forms.Label
    Friend WithEvents HFYellowLight As System.Windows.Forms.Label
    Friend WithEvents HFRedLight As System.Windows.Forms.Label
    Friend WithEvents TestHFButton As System.Windows.Forms.Button
    Friend WithEvents HFStatusLabel As DALROTO.AntiAliasLabel
    Friend WithEvents MFStatusPanel As System.Windows.Forms.Panel
    Friend WithEvents MFGreenLight As System.Windows.Forms.Label
    Friend WithEvents TestMFButton As System.Windows.Forms.Button
    Friend WithEvents MFYellowLight As System.Windows.Forms.Label
    Friend WithEvents MFRedLight As System.Windows.Forms.Label
    Friend WithEvents MFStatusLabel As DALROTO.AntiAliasLabel
    Friend WithEvents SuperviseDataPanel As System.Windows.Forms.Panel
    Friend WithEvents ViewLogButton As System.Windows.Forms.Button
    Friend WithEvents DuckerStatus As DALROTO.AntiAliasLabel
    Friend WithEvents NICStatus As DALROTO.AntiAliasLabel
    Friend WithEvents RelayStatus As DALROTO.AntiAliasLabel
    Friend WithEvents VoltageStatus As DALROTO.AntiAliasLabel
    Friend WithEvents DuckerStatusTitle As DALROTO.AntiAliasLabel
    Friend WithEvents NICStatusTitle As DALROTO.AntiAliasLabel
    Friend WithEvents RelayStatusTitle As DALROTO.AntiAliasLabel
    Friend WithEvents VoltageStatusTitle As DALROTO.AntiAliasLabel
    Friend WithEvents LFStatusPanel As System.Windows.Forms.Panel
    Friend WithEvents LFGreenLight As System.Windows.Forms.Label
    Friend WithEvents LFYellowLight As System.Windows.Forms.Label
    Friend WithEvents LFRedLight As System.Windows.Forms.Label
    Friend WithEvents TestLFButton As System.Windows.Forms.Button
    Friend WithEvents LFStatusLabel As DALROTO.AntiAliasLabel
    Friend WithEvents FirmwareBox As System.Windows.Forms.Panel
    Friend WithEvents FirmwareRevLabel As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel13 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel16 As DALROTO.AntiAliasLabel
    Friend WithEvents versionDSP As DALROTO.AntiAliasLabel
    Friend WithEvents versionMicro As DALROTO.AntiAliasLabel
    Friend WithEvents ErrorsDetected As DALROTO.AntiAliasLabel
    Friend WithEvents ErrorsDetectedTitle As DALROTO.AntiAliasLabel
    Friend WithEvents PasswordLabel As AntiAliasLabel
    Friend WithEvents password As AntiAliasLabel
    Friend WithEvents TempLabel As AntiAliasLabel
    Friend WithEvents AntiAliasLabel1 As AntiAliasLabel

End Class
