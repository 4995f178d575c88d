Imports bw.Audio
Imports bw.Common
Imports bw.Common.Controls
Imports System.ComponentModel


Partial Public Class SysTuneEQ
    Inherits System.Windows.Forms.Form

#Region " Methods "
#Region " Designer Interface "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SysTuneEQ))

        Me.EQPanel = New System.Windows.Forms.Panel()
        Me.AntiAliasLabel35 = New AntiAliasLabel(components)
        Me.LowPassBypass = New System.Windows.Forms.Button
        Me.HighShelfBypass = New System.Windows.Forms.Button
        Me.EQBypass7 = New System.Windows.Forms.Button
        Me.EQBypass6 = New System.Windows.Forms.Button
        Me.EQBypass5 = New System.Windows.Forms.Button
        Me.EQBypass4 = New System.Windows.Forms.Button
        Me.EQBypass3 = New System.Windows.Forms.Button
        Me.EQBypass2 = New System.Windows.Forms.Button
        Me.EQBypass1 = New System.Windows.Forms.Button
        Me.LowShelfBypass = New System.Windows.Forms.Button
        Me.HighPassBypass = New System.Windows.Forms.Button
        Me.BypassAllFiltersButton = New System.Windows.Forms.Button
        Me.EQBypass8 = New System.Windows.Forms.Button
        Me.FilterGraph = New DALROTO.FilterGraph
        Me.LowShelfFreq = New System.Windows.Forms.NumericUpDown
        Me.LowShelfGain = New System.Windows.Forms.NumericUpDown
        Me.LowPassFreq = New System.Windows.Forms.NumericUpDown
        Me.LowPassType = New System.Windows.Forms.DomainUpDown
        Me.HighPassSlope = New System.Windows.Forms.DomainUpDown
        Me.HighPassType = New System.Windows.Forms.DomainUpDown
        Me.HighPassFreq = New System.Windows.Forms.NumericUpDown
        Me.LowPassSlope = New System.Windows.Forms.DomainUpDown
        Me.FreqPEQ1 = New System.Windows.Forms.NumericUpDown
        Me.HighShelfFreq = New System.Windows.Forms.NumericUpDown
        Me.HighShelfGain = New System.Windows.Forms.NumericUpDown
        Me.BndwPEQ1 = New System.Windows.Forms.NumericUpDown
        Me.GainPEQ1 = New System.Windows.Forms.NumericUpDown
        Me.FreqPEQ2 = New System.Windows.Forms.NumericUpDown
        Me.BndwPEQ2 = New System.Windows.Forms.NumericUpDown
        Me.GainPEQ2 = New System.Windows.Forms.NumericUpDown
        Me.FreqPEQ3 = New System.Windows.Forms.NumericUpDown
        Me.BndwPEQ3 = New System.Windows.Forms.NumericUpDown
        Me.LowShelfCheck = New System.Windows.Forms.CheckBox
        Me.GainPEQ3 = New System.Windows.Forms.NumericUpDown
        Me.LowPassCheck = New System.Windows.Forms.CheckBox
        Me.FreqPEQ4 = New System.Windows.Forms.NumericUpDown
        Me.HighShelfCheck = New System.Windows.Forms.CheckBox
        Me.EQ8Check = New System.Windows.Forms.CheckBox
        Me.BndwPEQ4 = New System.Windows.Forms.NumericUpDown
        Me.HighPassCheck = New System.Windows.Forms.CheckBox
        Me.GainPEQ4 = New System.Windows.Forms.NumericUpDown
        Me.AntiAliasLabel25 = New AntiAliasLabel(components)
        Me.FreqPEQ5 = New System.Windows.Forms.NumericUpDown
        Me.EQ7Check = New System.Windows.Forms.CheckBox
        Me.BndwPEQ5 = New System.Windows.Forms.NumericUpDown
        Me.GainPEQ5 = New System.Windows.Forms.NumericUpDown
        Me.FreqPEQ6 = New System.Windows.Forms.NumericUpDown
        Me.AntiAliasLabel24 = New AntiAliasLabel(components)
        Me.BndwPEQ6 = New System.Windows.Forms.NumericUpDown
        Me.GainPEQ6 = New System.Windows.Forms.NumericUpDown
        Me.EQ6Check = New System.Windows.Forms.CheckBox
        Me.FreqPEQ7 = New System.Windows.Forms.NumericUpDown
        Me.AntiAliasLabel23 = New AntiAliasLabel(components)
        Me.BndwPEQ7 = New System.Windows.Forms.NumericUpDown
        Me.EQ5Check = New System.Windows.Forms.CheckBox
        Me.GainPEQ7 = New System.Windows.Forms.NumericUpDown
        Me.EQ1Check = New System.Windows.Forms.CheckBox
        Me.GainPEQ8 = New System.Windows.Forms.NumericUpDown
        Me.FreqPEQ8 = New System.Windows.Forms.NumericUpDown
        Me.EQ2Check = New System.Windows.Forms.CheckBox
        Me.EQ4Check = New System.Windows.Forms.CheckBox
        Me.BndwPEQ8 = New System.Windows.Forms.NumericUpDown
        Me.EQ3Check = New System.Windows.Forms.CheckBox
        Me.EQPanel.SuspendLayout()
        CType(Me.LowShelfFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LowShelfGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LowPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HighPassFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqPEQ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HighShelfFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HighShelfGain, System.ComponentModel.ISupportInitialize).BeginInit()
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
        SuspendLayout()
        '
        'EQPanel
        '
        Me.EQPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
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
        Me.EQPanel.Controls.Add(Me.LowShelfFreq)
        Me.EQPanel.Controls.Add(Me.LowShelfGain)
        Me.EQPanel.Controls.Add(Me.LowPassFreq)
        Me.EQPanel.Controls.Add(Me.LowPassType)
        Me.EQPanel.Controls.Add(Me.HighPassSlope)
        Me.EQPanel.Controls.Add(Me.HighPassType)
        Me.EQPanel.Controls.Add(Me.HighPassFreq)
        Me.EQPanel.Controls.Add(Me.LowPassSlope)
        Me.EQPanel.Controls.Add(Me.FreqPEQ1)
        Me.EQPanel.Controls.Add(Me.HighShelfFreq)
        Me.EQPanel.Controls.Add(Me.HighShelfGain)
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
        Me.EQPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EQPanel.Location = New System.Drawing.Point(0, 0)
        Me.EQPanel.Name = "EQPanel"
        Me.EQPanel.Size = New System.Drawing.Size(575, 340)
        Me.EQPanel.TabIndex = 14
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
        Me.LowPassBypass.Enabled = False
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
        Me.HighShelfBypass.Enabled = False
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
        Me.EQBypass7.Enabled = False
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
        Me.EQBypass6.Enabled = False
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
        Me.EQBypass5.Enabled = False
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
        Me.EQBypass4.Enabled = False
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
        Me.EQBypass3.Enabled = False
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
        Me.EQBypass2.Enabled = False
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
        Me.EQBypass1.Enabled = False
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
        Me.LowShelfBypass.Enabled = False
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
        Me.HighPassBypass.Enabled = False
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
        Me.BypassAllFiltersButton.BackgroundImage = CType(resources.GetObject("BypassAllFiltersButton.BackgroundImage"), System.Drawing.Image)
        Me.BypassAllFiltersButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BypassAllFiltersButton.Enabled = False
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
        Me.EQBypass8.Enabled = False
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
        Me.FilterGraph.ForeColor = System.Drawing.Color.Black
        Me.FilterGraph.Location = New System.Drawing.Point(0, 0)
        Me.FilterGraph.Name = "FilterGraph"
        Me.FilterGraph.Size = New System.Drawing.Size(575, 221)
        Me.FilterGraph.TabIndex = 11
        '
        'LowShelfFreq
        '
        Me.LowShelfFreq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LowShelfFreq.Enabled = False
        Me.LowShelfFreq.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowShelfFreq.Location = New System.Drawing.Point(96, 249)
        Me.LowShelfFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LowShelfFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LowShelfFreq.Name = "LowShelfFreq"
        Me.LowShelfFreq.Size = New System.Drawing.Size(43, 18)
        Me.LowShelfFreq.TabIndex = 28
        Me.LowShelfFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LowShelfFreq.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'LowShelfGain
        '
        Me.LowShelfGain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LowShelfGain.DecimalPlaces = 1
        Me.LowShelfGain.Enabled = False
        Me.LowShelfGain.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowShelfGain.Location = New System.Drawing.Point(96, 266)
        Me.LowShelfGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.LowShelfGain.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.LowShelfGain.Name = "LowShelfGain"
        Me.LowShelfGain.Size = New System.Drawing.Size(43, 18)
        Me.LowShelfGain.TabIndex = 29
        Me.LowShelfGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LowPassFreq
        '
        Me.LowPassFreq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LowPassFreq.Enabled = False
        Me.LowPassFreq.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowPassFreq.Location = New System.Drawing.Point(517, 249)
        Me.LowPassFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.LowPassFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.LowPassFreq.Name = "LowPassFreq"
        Me.LowPassFreq.Size = New System.Drawing.Size(56, 18)
        Me.LowPassFreq.TabIndex = 11
        Me.LowPassFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LowPassFreq.Value = New Decimal(New Integer() {8000, 0, 0, 0})
        '
        'LowPassType
        '
        Me.LowPassType.BackColor = System.Drawing.Color.White
        Me.LowPassType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LowPassType.Enabled = False
        Me.LowPassType.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowPassType.Items.Add("Bessel")
        Me.LowPassType.Items.Add("Butterworth")
        Me.LowPassType.Items.Add("Linkwitz-Riley")
        Me.LowPassType.Location = New System.Drawing.Point(517, 266)
        Me.LowPassType.Name = "LowPassType"
        Me.LowPassType.ReadOnly = True
        Me.LowPassType.Size = New System.Drawing.Size(56, 18)
        Me.LowPassType.TabIndex = 8
        Me.LowPassType.Text = "Type"
        '
        'HighPassSlope
        '
        Me.HighPassSlope.BackColor = System.Drawing.Color.White
        Me.HighPassSlope.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HighPassSlope.Enabled = False
        Me.HighPassSlope.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HighPassSlope.Items.Add("6 dB/Oct")
        Me.HighPassSlope.Items.Add("12 dB/Oct")
        Me.HighPassSlope.Items.Add("18 dB/Oct")
        Me.HighPassSlope.Items.Add("24 dB/Oct")
        Me.HighPassSlope.Location = New System.Drawing.Point(40, 283)
        Me.HighPassSlope.Name = "HighPassSlope"
        Me.HighPassSlope.ReadOnly = True
        Me.HighPassSlope.Size = New System.Drawing.Size(56, 18)
        Me.HighPassSlope.TabIndex = 3
        Me.HighPassSlope.Text = "Slope"
        '
        'HighPassType
        '
        Me.HighPassType.BackColor = System.Drawing.Color.White
        Me.HighPassType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HighPassType.Enabled = False
        Me.HighPassType.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HighPassType.Items.Add("Bessel")
        Me.HighPassType.Items.Add("Butterworth")
        Me.HighPassType.Items.Add("Linkwitz-Riley")
        Me.HighPassType.Location = New System.Drawing.Point(40, 266)
        Me.HighPassType.Name = "HighPassType"
        Me.HighPassType.ReadOnly = True
        Me.HighPassType.Size = New System.Drawing.Size(56, 18)
        Me.HighPassType.TabIndex = 2
        Me.HighPassType.Text = "Type"
        '
        'HighPassFreq
        '
        Me.HighPassFreq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HighPassFreq.Enabled = False
        Me.HighPassFreq.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HighPassFreq.Location = New System.Drawing.Point(40, 249)
        Me.HighPassFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HighPassFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HighPassFreq.Name = "HighPassFreq"
        Me.HighPassFreq.Size = New System.Drawing.Size(56, 18)
        Me.HighPassFreq.TabIndex = 5
        Me.HighPassFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HighPassFreq.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'LowPassSlope
        '
        Me.LowPassSlope.BackColor = System.Drawing.Color.White
        Me.LowPassSlope.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LowPassSlope.Enabled = False
        Me.LowPassSlope.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LowPassSlope.Items.Add("6 dB/Oct")
        Me.LowPassSlope.Items.Add("12 dB/Oct")
        Me.LowPassSlope.Items.Add("18 dB/Oct")
        Me.LowPassSlope.Items.Add("24 dB/Oct")
        Me.LowPassSlope.Location = New System.Drawing.Point(517, 283)
        Me.LowPassSlope.Name = "LowPassSlope"
        Me.LowPassSlope.ReadOnly = True
        Me.LowPassSlope.Size = New System.Drawing.Size(56, 18)
        Me.LowPassSlope.TabIndex = 9
        Me.LowPassSlope.Text = "Slope"
        '
        'FreqPEQ1
        '
        Me.FreqPEQ1.BackColor = System.Drawing.Color.White
        Me.FreqPEQ1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreqPEQ1.Enabled = False
        Me.FreqPEQ1.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ1.Location = New System.Drawing.Point(138, 249)
        Me.FreqPEQ1.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ1.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ1.Name = "FreqPEQ1"
        Me.FreqPEQ1.Size = New System.Drawing.Size(43, 18)
        Me.FreqPEQ1.TabIndex = 1
        Me.FreqPEQ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ1.Value = New Decimal(New Integer() {63, 0, 0, 0})
        '
        'HighShelfFreq
        '
        Me.HighShelfFreq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HighShelfFreq.Enabled = False
        Me.HighShelfFreq.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HighShelfFreq.Location = New System.Drawing.Point(474, 249)
        Me.HighShelfFreq.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.HighShelfFreq.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.HighShelfFreq.Name = "HighShelfFreq"
        Me.HighShelfFreq.Size = New System.Drawing.Size(43, 18)
        Me.HighShelfFreq.TabIndex = 24
        Me.HighShelfFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HighShelfFreq.Value = New Decimal(New Integer() {8000, 0, 0, 0})
        '
        'HighShelfGain
        '
        Me.HighShelfGain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HighShelfGain.DecimalPlaces = 1
        Me.HighShelfGain.Enabled = False
        Me.HighShelfGain.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HighShelfGain.Location = New System.Drawing.Point(474, 266)
        Me.HighShelfGain.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.HighShelfGain.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.HighShelfGain.Name = "HighShelfGain"
        Me.HighShelfGain.Size = New System.Drawing.Size(43, 18)
        Me.HighShelfGain.TabIndex = 25
        Me.HighShelfGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BndwPEQ1
        '
        Me.BndwPEQ1.BackColor = System.Drawing.Color.White
        Me.BndwPEQ1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BndwPEQ1.DecimalPlaces = 1
        Me.BndwPEQ1.Enabled = False
        Me.BndwPEQ1.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ1.Location = New System.Drawing.Point(138, 283)
        Me.BndwPEQ1.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ1.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ1.Name = "BndwPEQ1"
        Me.BndwPEQ1.Size = New System.Drawing.Size(43, 18)
        Me.BndwPEQ1.TabIndex = 0
        Me.BndwPEQ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ1.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'GainPEQ1
        '
        Me.GainPEQ1.BackColor = System.Drawing.Color.White
        Me.GainPEQ1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainPEQ1.DecimalPlaces = 1
        Me.GainPEQ1.Enabled = False
        Me.GainPEQ1.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ1.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ1.Location = New System.Drawing.Point(138, 266)
        Me.GainPEQ1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ1.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ1.Name = "GainPEQ1"
        Me.GainPEQ1.Size = New System.Drawing.Size(43, 18)
        Me.GainPEQ1.TabIndex = 2
        Me.GainPEQ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqPEQ2
        '
        Me.FreqPEQ2.BackColor = System.Drawing.Color.White
        Me.FreqPEQ2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreqPEQ2.Enabled = False
        Me.FreqPEQ2.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ2.Location = New System.Drawing.Point(180, 249)
        Me.FreqPEQ2.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ2.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ2.Name = "FreqPEQ2"
        Me.FreqPEQ2.Size = New System.Drawing.Size(43, 18)
        Me.FreqPEQ2.TabIndex = 66
        Me.FreqPEQ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ2.Value = New Decimal(New Integer() {125, 0, 0, 0})
        '
        'BndwPEQ2
        '
        Me.BndwPEQ2.BackColor = System.Drawing.Color.White
        Me.BndwPEQ2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BndwPEQ2.DecimalPlaces = 1
        Me.BndwPEQ2.Enabled = False
        Me.BndwPEQ2.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ2.Location = New System.Drawing.Point(180, 283)
        Me.BndwPEQ2.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ2.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ2.Name = "BndwPEQ2"
        Me.BndwPEQ2.Size = New System.Drawing.Size(43, 18)
        Me.BndwPEQ2.TabIndex = 65
        Me.BndwPEQ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ2.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'GainPEQ2
        '
        Me.GainPEQ2.BackColor = System.Drawing.Color.White
        Me.GainPEQ2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainPEQ2.DecimalPlaces = 1
        Me.GainPEQ2.Enabled = False
        Me.GainPEQ2.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ2.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ2.Location = New System.Drawing.Point(180, 266)
        Me.GainPEQ2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ2.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ2.Name = "GainPEQ2"
        Me.GainPEQ2.Size = New System.Drawing.Size(43, 18)
        Me.GainPEQ2.TabIndex = 67
        Me.GainPEQ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqPEQ3
        '
        Me.FreqPEQ3.BackColor = System.Drawing.Color.White
        Me.FreqPEQ3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreqPEQ3.Enabled = False
        Me.FreqPEQ3.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ3.Location = New System.Drawing.Point(222, 249)
        Me.FreqPEQ3.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ3.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ3.Name = "FreqPEQ3"
        Me.FreqPEQ3.Size = New System.Drawing.Size(43, 18)
        Me.FreqPEQ3.TabIndex = 69
        Me.FreqPEQ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ3.Value = New Decimal(New Integer() {315, 0, 0, 0})
        '
        'BndwPEQ3
        '
        Me.BndwPEQ3.BackColor = System.Drawing.Color.White
        Me.BndwPEQ3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BndwPEQ3.DecimalPlaces = 1
        Me.BndwPEQ3.Enabled = False
        Me.BndwPEQ3.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ3.Location = New System.Drawing.Point(222, 283)
        Me.BndwPEQ3.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ3.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ3.Name = "BndwPEQ3"
        Me.BndwPEQ3.Size = New System.Drawing.Size(43, 18)
        Me.BndwPEQ3.TabIndex = 68
        Me.BndwPEQ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ3.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'LowShelfCheck
        '
        Me.LowShelfCheck.BackColor = System.Drawing.Color.Transparent
        Me.LowShelfCheck.Enabled = False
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
        Me.GainPEQ3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainPEQ3.DecimalPlaces = 1
        Me.GainPEQ3.Enabled = False
        Me.GainPEQ3.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ3.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ3.Location = New System.Drawing.Point(222, 266)
        Me.GainPEQ3.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ3.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ3.Name = "GainPEQ3"
        Me.GainPEQ3.Size = New System.Drawing.Size(43, 18)
        Me.GainPEQ3.TabIndex = 70
        Me.GainPEQ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LowPassCheck
        '
        Me.LowPassCheck.BackColor = System.Drawing.Color.Transparent
        Me.LowPassCheck.Enabled = False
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
        Me.FreqPEQ4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreqPEQ4.Enabled = False
        Me.FreqPEQ4.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ4.Location = New System.Drawing.Point(264, 249)
        Me.FreqPEQ4.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ4.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ4.Name = "FreqPEQ4"
        Me.FreqPEQ4.Size = New System.Drawing.Size(43, 18)
        Me.FreqPEQ4.TabIndex = 72
        Me.FreqPEQ4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ4.Value = New Decimal(New Integer() {630, 0, 0, 0})
        '
        'HighShelfCheck
        '
        Me.HighShelfCheck.BackColor = System.Drawing.Color.Transparent
        Me.HighShelfCheck.Enabled = False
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
        Me.EQ8Check.Enabled = False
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
        Me.BndwPEQ4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BndwPEQ4.DecimalPlaces = 1
        Me.BndwPEQ4.Enabled = False
        Me.BndwPEQ4.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ4.Location = New System.Drawing.Point(264, 283)
        Me.BndwPEQ4.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ4.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ4.Name = "BndwPEQ4"
        Me.BndwPEQ4.Size = New System.Drawing.Size(43, 18)
        Me.BndwPEQ4.TabIndex = 71
        Me.BndwPEQ4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ4.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'HighPassCheck
        '
        Me.HighPassCheck.BackColor = System.Drawing.Color.Transparent
        Me.HighPassCheck.Enabled = False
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
        Me.GainPEQ4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainPEQ4.DecimalPlaces = 1
        Me.GainPEQ4.Enabled = False
        Me.GainPEQ4.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ4.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ4.Location = New System.Drawing.Point(264, 266)
        Me.GainPEQ4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ4.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ4.Name = "GainPEQ4"
        Me.GainPEQ4.Size = New System.Drawing.Size(43, 18)
        Me.GainPEQ4.TabIndex = 73
        Me.GainPEQ4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AntiAliasLabel25
        '
        Me.AntiAliasLabel25.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel25.Location = New System.Drawing.Point(2, 289)
        Me.AntiAliasLabel25.Name = "AntiAliasLabel25"
        Me.AntiAliasLabel25.Size = New System.Drawing.Size(38, 10)
        Me.AntiAliasLabel25.TabIndex = 88
        Me.AntiAliasLabel25.Text = "Slope/BW"
        Me.AntiAliasLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FreqPEQ5
        '
        Me.FreqPEQ5.BackColor = System.Drawing.Color.White
        Me.FreqPEQ5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreqPEQ5.Enabled = False
        Me.FreqPEQ5.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ5.Location = New System.Drawing.Point(306, 249)
        Me.FreqPEQ5.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ5.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ5.Name = "FreqPEQ5"
        Me.FreqPEQ5.Size = New System.Drawing.Size(43, 18)
        Me.FreqPEQ5.TabIndex = 75
        Me.FreqPEQ5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ5.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'EQ7Check
        '
        Me.EQ7Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ7Check.Enabled = False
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
        Me.BndwPEQ5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BndwPEQ5.DecimalPlaces = 1
        Me.BndwPEQ5.Enabled = False
        Me.BndwPEQ5.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ5.Location = New System.Drawing.Point(306, 283)
        Me.BndwPEQ5.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ5.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ5.Name = "BndwPEQ5"
        Me.BndwPEQ5.Size = New System.Drawing.Size(43, 18)
        Me.BndwPEQ5.TabIndex = 74
        Me.BndwPEQ5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ5.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'GainPEQ5
        '
        Me.GainPEQ5.BackColor = System.Drawing.Color.White
        Me.GainPEQ5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainPEQ5.DecimalPlaces = 1
        Me.GainPEQ5.Enabled = False
        Me.GainPEQ5.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ5.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ5.Location = New System.Drawing.Point(306, 266)
        Me.GainPEQ5.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ5.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ5.Name = "GainPEQ5"
        Me.GainPEQ5.Size = New System.Drawing.Size(43, 18)
        Me.GainPEQ5.TabIndex = 76
        Me.GainPEQ5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqPEQ6
        '
        Me.FreqPEQ6.BackColor = System.Drawing.Color.White
        Me.FreqPEQ6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreqPEQ6.Enabled = False
        Me.FreqPEQ6.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ6.Location = New System.Drawing.Point(348, 249)
        Me.FreqPEQ6.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ6.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ6.Name = "FreqPEQ6"
        Me.FreqPEQ6.Size = New System.Drawing.Size(43, 18)
        Me.FreqPEQ6.TabIndex = 78
        Me.FreqPEQ6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ6.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'AntiAliasLabel24
        '
        Me.AntiAliasLabel24.BackColor = System.Drawing.Color.Transparent
        Me.AntiAliasLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AntiAliasLabel24.Location = New System.Drawing.Point(5, 270)
        Me.AntiAliasLabel24.Name = "AntiAliasLabel24"
        Me.AntiAliasLabel24.Size = New System.Drawing.Size(34, 16)
        Me.AntiAliasLabel24.TabIndex = 87
        Me.AntiAliasLabel24.Text = "Type/dB"
        Me.AntiAliasLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BndwPEQ6
        '
        Me.BndwPEQ6.BackColor = System.Drawing.Color.White
        Me.BndwPEQ6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BndwPEQ6.DecimalPlaces = 1
        Me.BndwPEQ6.Enabled = False
        Me.BndwPEQ6.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ6.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ6.Location = New System.Drawing.Point(348, 283)
        Me.BndwPEQ6.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ6.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ6.Name = "BndwPEQ6"
        Me.BndwPEQ6.Size = New System.Drawing.Size(43, 18)
        Me.BndwPEQ6.TabIndex = 77
        Me.BndwPEQ6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ6.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'GainPEQ6
        '
        Me.GainPEQ6.BackColor = System.Drawing.Color.White
        Me.GainPEQ6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainPEQ6.DecimalPlaces = 1
        Me.GainPEQ6.Enabled = False
        Me.GainPEQ6.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ6.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ6.Location = New System.Drawing.Point(348, 266)
        Me.GainPEQ6.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ6.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ6.Name = "GainPEQ6"
        Me.GainPEQ6.Size = New System.Drawing.Size(43, 18)
        Me.GainPEQ6.TabIndex = 79
        Me.GainPEQ6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'EQ6Check
        '
        Me.EQ6Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ6Check.Enabled = False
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
        Me.FreqPEQ7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreqPEQ7.Enabled = False
        Me.FreqPEQ7.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ7.Location = New System.Drawing.Point(390, 249)
        Me.FreqPEQ7.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ7.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ7.Name = "FreqPEQ7"
        Me.FreqPEQ7.Size = New System.Drawing.Size(43, 18)
        Me.FreqPEQ7.TabIndex = 81
        Me.FreqPEQ7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ7.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'AntiAliasLabel23
        '
        Me.AntiAliasLabel23.BackColor = System.Drawing.Color.Transparent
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
        Me.BndwPEQ7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BndwPEQ7.DecimalPlaces = 1
        Me.BndwPEQ7.Enabled = False
        Me.BndwPEQ7.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ7.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ7.Location = New System.Drawing.Point(390, 283)
        Me.BndwPEQ7.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ7.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ7.Name = "BndwPEQ7"
        Me.BndwPEQ7.Size = New System.Drawing.Size(43, 18)
        Me.BndwPEQ7.TabIndex = 80
        Me.BndwPEQ7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ7.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'EQ5Check
        '
        Me.EQ5Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ5Check.Enabled = False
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
        Me.GainPEQ7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainPEQ7.DecimalPlaces = 1
        Me.GainPEQ7.Enabled = False
        Me.GainPEQ7.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ7.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ7.Location = New System.Drawing.Point(390, 266)
        Me.GainPEQ7.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ7.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ7.Name = "GainPEQ7"
        Me.GainPEQ7.Size = New System.Drawing.Size(43, 18)
        Me.GainPEQ7.TabIndex = 82
        Me.GainPEQ7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'EQ1Check
        '
        Me.EQ1Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ1Check.Enabled = False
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
        Me.GainPEQ8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GainPEQ8.DecimalPlaces = 1
        Me.GainPEQ8.Enabled = False
        Me.GainPEQ8.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GainPEQ8.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.GainPEQ8.Location = New System.Drawing.Point(432, 266)
        Me.GainPEQ8.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.GainPEQ8.Minimum = New Decimal(New Integer() {18, 0, 0, -2147483648})
        Me.GainPEQ8.Name = "GainPEQ8"
        Me.GainPEQ8.Size = New System.Drawing.Size(43, 18)
        Me.GainPEQ8.TabIndex = 85
        Me.GainPEQ8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FreqPEQ8
        '
        Me.FreqPEQ8.BackColor = System.Drawing.Color.White
        Me.FreqPEQ8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreqPEQ8.Enabled = False
        Me.FreqPEQ8.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqPEQ8.Location = New System.Drawing.Point(432, 249)
        Me.FreqPEQ8.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqPEQ8.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.FreqPEQ8.Name = "FreqPEQ8"
        Me.FreqPEQ8.Size = New System.Drawing.Size(43, 18)
        Me.FreqPEQ8.TabIndex = 84
        Me.FreqPEQ8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FreqPEQ8.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'EQ2Check
        '
        Me.EQ2Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ2Check.Enabled = False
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
        Me.EQ4Check.Enabled = False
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
        Me.BndwPEQ8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BndwPEQ8.DecimalPlaces = 1
        Me.BndwPEQ8.Enabled = False
        Me.BndwPEQ8.Font = New System.Drawing.Font("Arial Narrow", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BndwPEQ8.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BndwPEQ8.Location = New System.Drawing.Point(432, 283)
        Me.BndwPEQ8.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.BndwPEQ8.Minimum = New Decimal(New Integer() {9, 0, 0, 131072})
        Me.BndwPEQ8.Name = "BndwPEQ8"
        Me.BndwPEQ8.Size = New System.Drawing.Size(43, 18)
        Me.BndwPEQ8.TabIndex = 83
        Me.BndwPEQ8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BndwPEQ8.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'EQ3Check
        '
        Me.EQ3Check.BackColor = System.Drawing.Color.Transparent
        Me.EQ3Check.Enabled = False
        Me.EQ3Check.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EQ3Check.Location = New System.Drawing.Point(238, 304)
        Me.EQ3Check.Name = "EQ3Check"
        Me.EQ3Check.Size = New System.Drawing.Size(11, 11)
        Me.EQ3Check.TabIndex = 3
        Me.EQ3Check.Text = "EQ3"
        Me.EQ3Check.UseVisualStyleBackColor = False
        '
        'SysTuneEQ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(575, 340)
        Me.Controls.Add(Me.EQPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "SysTuneEQ"
        Me.Text = "SysTuneEQ"
        Me.EQPanel.ResumeLayout(False)
        CType(Me.LowShelfFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LowShelfGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LowPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HighPassFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqPEQ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HighShelfFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HighShelfGain, System.ComponentModel.ISupportInitialize).EndInit()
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

    End Sub

#End Region
#End Region

End Class 'SysTuneEQ
