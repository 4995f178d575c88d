<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PasteSelectMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.CheckMainInput = New System.Windows.Forms.CheckBox
        Me.CheckPriorityInput = New System.Windows.Forms.CheckBox
        Me.CheckCNOut1 = New System.Windows.Forms.CheckBox
        Me.CheckCNOut2 = New System.Windows.Forms.CheckBox
        Me.CheckCNRouting = New System.Windows.Forms.CheckBox
        Me.CheckHighPass = New System.Windows.Forms.CheckBox
        Me.Input = New System.Windows.Forms.GroupBox
        Me.Filtering = New System.Windows.Forms.GroupBox
        Me.CheckLowShelf = New System.Windows.Forms.CheckBox
        Me.CheckEQ8 = New System.Windows.Forms.CheckBox
        Me.CheckEQ7 = New System.Windows.Forms.CheckBox
        Me.CheckHighShelf = New System.Windows.Forms.CheckBox
        Me.CheckEQ5 = New System.Windows.Forms.CheckBox
        Me.CheckEQ6 = New System.Windows.Forms.CheckBox
        Me.CheckLowPass = New System.Windows.Forms.CheckBox
        Me.CheckEQ4 = New System.Windows.Forms.CheckBox
        Me.CheckEQ3 = New System.Windows.Forms.CheckBox
        Me.CheckEQ1 = New System.Windows.Forms.CheckBox
        Me.CheckEQ2 = New System.Windows.Forms.CheckBox
        Me.SignalControl = New System.Windows.Forms.GroupBox
        Me.CheckEQ = New System.Windows.Forms.CheckBox
        Me.CheckDelay = New System.Windows.Forms.CheckBox
        Me.CheckGain = New System.Windows.Forms.CheckBox
        Me.CheckCompressor = New System.Windows.Forms.CheckBox
        Me.Misc = New System.Windows.Forms.GroupBox
        Me.CheckLocation = New System.Windows.Forms.CheckBox
        Me.CheckTestTone = New System.Windows.Forms.CheckBox
        Me.Iconyx = New System.Windows.Forms.GroupBox
        Me.CheckPreset0 = New System.Windows.Forms.CheckBox
        Me.CheckPreset36 = New System.Windows.Forms.CheckBox
        Me.CheckPreset38 = New System.Windows.Forms.CheckBox
        Me.CheckPreset37 = New System.Windows.Forms.CheckBox
        Me.CheckPreset39 = New System.Windows.Forms.CheckBox
        Me.CheckPreset31 = New System.Windows.Forms.CheckBox
        Me.CheckPreset33 = New System.Windows.Forms.CheckBox
        Me.CheckPreset32 = New System.Windows.Forms.CheckBox
        Me.CheckPreset34 = New System.Windows.Forms.CheckBox
        Me.CheckPreset35 = New System.Windows.Forms.CheckBox
        Me.CheckPreset11 = New System.Windows.Forms.CheckBox
        Me.CheckPreset19 = New System.Windows.Forms.CheckBox
        Me.CheckPreset13 = New System.Windows.Forms.CheckBox
        Me.CheckPreset12 = New System.Windows.Forms.CheckBox
        Me.CheckPreset18 = New System.Windows.Forms.CheckBox
        Me.CheckPreset14 = New System.Windows.Forms.CheckBox
        Me.CheckPreset17 = New System.Windows.Forms.CheckBox
        Me.CheckPreset16 = New System.Windows.Forms.CheckBox
        Me.CheckPreset15 = New System.Windows.Forms.CheckBox
        Me.CheckPreset9 = New System.Windows.Forms.CheckBox
        Me.CheckPreset5 = New System.Windows.Forms.CheckBox
        Me.CheckPreset8 = New System.Windows.Forms.CheckBox
        Me.CheckPreset7 = New System.Windows.Forms.CheckBox
        Me.CheckPreset6 = New System.Windows.Forms.CheckBox
        Me.CheckCurrentSteering = New System.Windows.Forms.CheckBox
        Me.CheckPreset1 = New System.Windows.Forms.CheckBox
        Me.CheckPreset4 = New System.Windows.Forms.CheckBox
        Me.CheckPreset3 = New System.Windows.Forms.CheckBox
        Me.CheckPreset2 = New System.Windows.Forms.CheckBox
        Me.ButtonDeselectAll = New System.Windows.Forms.Button
        Me.ButtonSelectAll = New System.Windows.Forms.Button
        Me.Input.SuspendLayout()
        Me.Filtering.SuspendLayout()
        Me.SignalControl.SuspendLayout()
        Me.Misc.SuspendLayout()
        Me.Iconyx.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(107, 156)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(107, 185)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'CheckMainInput
        '
        Me.CheckMainInput.AutoSize = True
        Me.CheckMainInput.Location = New System.Drawing.Point(6, 19)
        Me.CheckMainInput.Name = "CheckMainInput"
        Me.CheckMainInput.Size = New System.Drawing.Size(76, 17)
        Me.CheckMainInput.TabIndex = 2
        Me.CheckMainInput.Text = "Main Input"
        Me.CheckMainInput.UseVisualStyleBackColor = True
        '
        'CheckPriorityInput
        '
        Me.CheckPriorityInput.AutoSize = True
        Me.CheckPriorityInput.Location = New System.Drawing.Point(6, 42)
        Me.CheckPriorityInput.Name = "CheckPriorityInput"
        Me.CheckPriorityInput.Size = New System.Drawing.Size(84, 17)
        Me.CheckPriorityInput.TabIndex = 3
        Me.CheckPriorityInput.Text = "Priority Input"
        Me.CheckPriorityInput.UseVisualStyleBackColor = True
        '
        'CheckCNOut1
        '
        Me.CheckCNOut1.AutoSize = True
        Me.CheckCNOut1.Location = New System.Drawing.Point(6, 65)
        Me.CheckCNOut1.Name = "CheckCNOut1"
        Me.CheckCNOut1.Size = New System.Drawing.Size(98, 17)
        Me.CheckCNOut1.TabIndex = 4
        Me.CheckCNOut1.Text = "Calrilix Out 1"
        Me.CheckCNOut1.UseVisualStyleBackColor = True
        '
        'CheckCNOut2
        '
        Me.CheckCNOut2.AutoSize = True
        Me.CheckCNOut2.Location = New System.Drawing.Point(6, 88)
        Me.CheckCNOut2.Name = "CheckCNOut2"
        Me.CheckCNOut2.Size = New System.Drawing.Size(98, 17)
        Me.CheckCNOut2.TabIndex = 5
        Me.CheckCNOut2.Text = "Calrilix Out 2"
        Me.CheckCNOut2.UseVisualStyleBackColor = True
        '
        'CheckCNRouting
        '
        Me.CheckCNRouting.AutoSize = True
        Me.CheckCNRouting.Location = New System.Drawing.Point(6, 111)
        Me.CheckCNRouting.Name = "CheckCNRouting"
        Me.CheckCNRouting.Size = New System.Drawing.Size(109, 17)
        Me.CheckCNRouting.TabIndex = 6
        Me.CheckCNRouting.Text = "Calrilix Routing"
        Me.CheckCNRouting.UseVisualStyleBackColor = True
        '
        'CheckHighPass
        '
        Me.CheckHighPass.AutoSize = True
        Me.CheckHighPass.Location = New System.Drawing.Point(142, 19)
        Me.CheckHighPass.Name = "CheckHighPass"
        Me.CheckHighPass.Size = New System.Drawing.Size(99, 17)
        Me.CheckHighPass.TabIndex = 7
        Me.CheckHighPass.Text = "High Pass Filter"
        Me.CheckHighPass.UseVisualStyleBackColor = True
        '
        'Input
        '
        Me.Input.Controls.Add(Me.CheckMainInput)
        Me.Input.Controls.Add(Me.CheckPriorityInput)
        Me.Input.Controls.Add(Me.CheckCNRouting)
        Me.Input.Controls.Add(Me.CheckCNOut2)
        Me.Input.Controls.Add(Me.CheckCNOut1)
        Me.Input.Location = New System.Drawing.Point(12, 12)
        Me.Input.Name = "Input"
        Me.Input.Size = New System.Drawing.Size(131, 138)
        Me.Input.TabIndex = 8
        Me.Input.TabStop = False
        Me.Input.Text = "I / O"
        '
        'Filtering
        '
        Me.Filtering.Controls.Add(Me.CheckLowShelf)
        Me.Filtering.Controls.Add(Me.CheckEQ8)
        Me.Filtering.Controls.Add(Me.CheckEQ7)
        Me.Filtering.Controls.Add(Me.CheckHighShelf)
        Me.Filtering.Controls.Add(Me.CheckEQ5)
        Me.Filtering.Controls.Add(Me.CheckEQ6)
        Me.Filtering.Controls.Add(Me.CheckLowPass)
        Me.Filtering.Controls.Add(Me.CheckEQ4)
        Me.Filtering.Controls.Add(Me.CheckEQ3)
        Me.Filtering.Controls.Add(Me.CheckHighPass)
        Me.Filtering.Controls.Add(Me.CheckEQ1)
        Me.Filtering.Controls.Add(Me.CheckEQ2)
        Me.Filtering.Location = New System.Drawing.Point(149, 258)
        Me.Filtering.Name = "Filtering"
        Me.Filtering.Size = New System.Drawing.Size(260, 138)
        Me.Filtering.TabIndex = 9
        Me.Filtering.TabStop = False
        Me.Filtering.Text = "Signal Filtering"
        Me.Filtering.Visible = False
        '
        'CheckLowShelf
        '
        Me.CheckLowShelf.AutoSize = True
        Me.CheckLowShelf.Location = New System.Drawing.Point(142, 88)
        Me.CheckLowShelf.Name = "CheckLowShelf"
        Me.CheckLowShelf.Size = New System.Drawing.Size(98, 17)
        Me.CheckLowShelf.TabIndex = 21
        Me.CheckLowShelf.Text = "Low Shelf Filter"
        Me.CheckLowShelf.UseVisualStyleBackColor = True
        '
        'CheckEQ8
        '
        Me.CheckEQ8.AutoSize = True
        Me.CheckEQ8.Location = New System.Drawing.Point(72, 88)
        Me.CheckEQ8.Name = "CheckEQ8"
        Me.CheckEQ8.Size = New System.Drawing.Size(47, 17)
        Me.CheckEQ8.TabIndex = 17
        Me.CheckEQ8.Text = "EQ8"
        Me.CheckEQ8.UseVisualStyleBackColor = True
        '
        'CheckEQ7
        '
        Me.CheckEQ7.AutoSize = True
        Me.CheckEQ7.Location = New System.Drawing.Point(72, 65)
        Me.CheckEQ7.Name = "CheckEQ7"
        Me.CheckEQ7.Size = New System.Drawing.Size(47, 17)
        Me.CheckEQ7.TabIndex = 19
        Me.CheckEQ7.Text = "EQ7"
        Me.CheckEQ7.UseVisualStyleBackColor = True
        '
        'CheckHighShelf
        '
        Me.CheckHighShelf.AutoSize = True
        Me.CheckHighShelf.Location = New System.Drawing.Point(142, 65)
        Me.CheckHighShelf.Name = "CheckHighShelf"
        Me.CheckHighShelf.Size = New System.Drawing.Size(100, 17)
        Me.CheckHighShelf.TabIndex = 16
        Me.CheckHighShelf.Text = "High Shelf Filter"
        Me.CheckHighShelf.UseVisualStyleBackColor = True
        '
        'CheckEQ5
        '
        Me.CheckEQ5.AutoSize = True
        Me.CheckEQ5.Location = New System.Drawing.Point(72, 19)
        Me.CheckEQ5.Name = "CheckEQ5"
        Me.CheckEQ5.Size = New System.Drawing.Size(47, 17)
        Me.CheckEQ5.TabIndex = 20
        Me.CheckEQ5.Text = "EQ5"
        Me.CheckEQ5.UseVisualStyleBackColor = True
        '
        'CheckEQ6
        '
        Me.CheckEQ6.AutoSize = True
        Me.CheckEQ6.Location = New System.Drawing.Point(72, 42)
        Me.CheckEQ6.Name = "CheckEQ6"
        Me.CheckEQ6.Size = New System.Drawing.Size(47, 17)
        Me.CheckEQ6.TabIndex = 18
        Me.CheckEQ6.Text = "EQ6"
        Me.CheckEQ6.UseVisualStyleBackColor = True
        '
        'CheckLowPass
        '
        Me.CheckLowPass.AutoSize = True
        Me.CheckLowPass.Location = New System.Drawing.Point(142, 42)
        Me.CheckLowPass.Name = "CheckLowPass"
        Me.CheckLowPass.Size = New System.Drawing.Size(97, 17)
        Me.CheckLowPass.TabIndex = 15
        Me.CheckLowPass.Text = "Low Pass Filter"
        Me.CheckLowPass.UseVisualStyleBackColor = True
        '
        'CheckEQ4
        '
        Me.CheckEQ4.AutoSize = True
        Me.CheckEQ4.Location = New System.Drawing.Point(6, 88)
        Me.CheckEQ4.Name = "CheckEQ4"
        Me.CheckEQ4.Size = New System.Drawing.Size(47, 17)
        Me.CheckEQ4.TabIndex = 10
        Me.CheckEQ4.Text = "EQ4"
        Me.CheckEQ4.UseVisualStyleBackColor = True
        '
        'CheckEQ3
        '
        Me.CheckEQ3.AutoSize = True
        Me.CheckEQ3.Location = New System.Drawing.Point(6, 65)
        Me.CheckEQ3.Name = "CheckEQ3"
        Me.CheckEQ3.Size = New System.Drawing.Size(47, 17)
        Me.CheckEQ3.TabIndex = 12
        Me.CheckEQ3.Text = "EQ3"
        Me.CheckEQ3.UseVisualStyleBackColor = True
        '
        'CheckEQ1
        '
        Me.CheckEQ1.AutoSize = True
        Me.CheckEQ1.Location = New System.Drawing.Point(6, 19)
        Me.CheckEQ1.Name = "CheckEQ1"
        Me.CheckEQ1.Size = New System.Drawing.Size(47, 17)
        Me.CheckEQ1.TabIndex = 14
        Me.CheckEQ1.Text = "EQ1"
        Me.CheckEQ1.UseVisualStyleBackColor = True
        '
        'CheckEQ2
        '
        Me.CheckEQ2.AutoSize = True
        Me.CheckEQ2.Location = New System.Drawing.Point(6, 42)
        Me.CheckEQ2.Name = "CheckEQ2"
        Me.CheckEQ2.Size = New System.Drawing.Size(47, 17)
        Me.CheckEQ2.TabIndex = 11
        Me.CheckEQ2.Text = "EQ2"
        Me.CheckEQ2.UseVisualStyleBackColor = True
        '
        'SignalControl
        '
        Me.SignalControl.Controls.Add(Me.CheckEQ)
        Me.SignalControl.Controls.Add(Me.CheckDelay)
        Me.SignalControl.Controls.Add(Me.CheckGain)
        Me.SignalControl.Controls.Add(Me.CheckCompressor)
        Me.SignalControl.Location = New System.Drawing.Point(149, 12)
        Me.SignalControl.Name = "SignalControl"
        Me.SignalControl.Size = New System.Drawing.Size(131, 138)
        Me.SignalControl.TabIndex = 10
        Me.SignalControl.TabStop = False
        Me.SignalControl.Text = "Signal Control"
        '
        'CheckEQ
        '
        Me.CheckEQ.AutoSize = True
        Me.CheckEQ.Location = New System.Drawing.Point(6, 88)
        Me.CheckEQ.Name = "CheckEQ"
        Me.CheckEQ.Size = New System.Drawing.Size(41, 17)
        Me.CheckEQ.TabIndex = 12
        Me.CheckEQ.Text = "EQ"
        Me.CheckEQ.UseVisualStyleBackColor = True
        '
        'CheckDelay
        '
        Me.CheckDelay.AutoSize = True
        Me.CheckDelay.Location = New System.Drawing.Point(6, 65)
        Me.CheckDelay.Name = "CheckDelay"
        Me.CheckDelay.Size = New System.Drawing.Size(53, 17)
        Me.CheckDelay.TabIndex = 2
        Me.CheckDelay.Text = "Delay"
        Me.CheckDelay.UseVisualStyleBackColor = True
        '
        'CheckGain
        '
        Me.CheckGain.AutoSize = True
        Me.CheckGain.Location = New System.Drawing.Point(6, 42)
        Me.CheckGain.Name = "CheckGain"
        Me.CheckGain.Size = New System.Drawing.Size(48, 17)
        Me.CheckGain.TabIndex = 1
        Me.CheckGain.Text = "Gain"
        Me.CheckGain.UseVisualStyleBackColor = True
        '
        'CheckCompressor
        '
        Me.CheckCompressor.AutoSize = True
        Me.CheckCompressor.Location = New System.Drawing.Point(6, 19)
        Me.CheckCompressor.Name = "CheckCompressor"
        Me.CheckCompressor.Size = New System.Drawing.Size(81, 17)
        Me.CheckCompressor.TabIndex = 0
        Me.CheckCompressor.Text = "Compressor"
        Me.CheckCompressor.UseVisualStyleBackColor = True
        '
        'Misc
        '
        Me.Misc.Controls.Add(Me.CheckLocation)
        Me.Misc.Controls.Add(Me.CheckTestTone)
        Me.Misc.Location = New System.Drawing.Point(8, 258)
        Me.Misc.Name = "Misc"
        Me.Misc.Size = New System.Drawing.Size(119, 96)
        Me.Misc.TabIndex = 11
        Me.Misc.TabStop = False
        Me.Misc.Text = "Misc"
        Me.Misc.Visible = False
        '
        'CheckLocation
        '
        Me.CheckLocation.AutoSize = True
        Me.CheckLocation.Location = New System.Drawing.Point(6, 42)
        Me.CheckLocation.Name = "CheckLocation"
        Me.CheckLocation.Size = New System.Drawing.Size(67, 17)
        Me.CheckLocation.TabIndex = 1
        Me.CheckLocation.Text = "Location"
        Me.CheckLocation.UseVisualStyleBackColor = True
        '
        'CheckTestTone
        '
        Me.CheckTestTone.AutoSize = True
        Me.CheckTestTone.Location = New System.Drawing.Point(6, 19)
        Me.CheckTestTone.Name = "CheckTestTone"
        Me.CheckTestTone.Size = New System.Drawing.Size(101, 17)
        Me.CheckTestTone.TabIndex = 0
        Me.CheckTestTone.Text = "Test Tone Data"
        Me.CheckTestTone.UseVisualStyleBackColor = True
        '
        'Iconyx
        '
        Me.Iconyx.Controls.Add(Me.CheckPreset0)
        Me.Iconyx.Controls.Add(Me.CheckPreset36)
        Me.Iconyx.Controls.Add(Me.CheckPreset38)
        Me.Iconyx.Controls.Add(Me.CheckPreset37)
        Me.Iconyx.Controls.Add(Me.CheckPreset39)
        Me.Iconyx.Controls.Add(Me.CheckPreset31)
        Me.Iconyx.Controls.Add(Me.CheckPreset33)
        Me.Iconyx.Controls.Add(Me.CheckPreset32)
        Me.Iconyx.Controls.Add(Me.CheckPreset34)
        Me.Iconyx.Controls.Add(Me.CheckPreset35)
        Me.Iconyx.Controls.Add(Me.CheckPreset11)
        Me.Iconyx.Controls.Add(Me.CheckPreset19)
        Me.Iconyx.Controls.Add(Me.CheckPreset13)
        Me.Iconyx.Controls.Add(Me.CheckPreset12)
        Me.Iconyx.Controls.Add(Me.CheckPreset18)
        Me.Iconyx.Controls.Add(Me.CheckPreset14)
        Me.Iconyx.Controls.Add(Me.CheckPreset17)
        Me.Iconyx.Controls.Add(Me.CheckPreset16)
        Me.Iconyx.Controls.Add(Me.CheckPreset15)
        Me.Iconyx.Controls.Add(Me.CheckPreset9)
        Me.Iconyx.Controls.Add(Me.CheckPreset5)
        Me.Iconyx.Controls.Add(Me.CheckPreset8)
        Me.Iconyx.Controls.Add(Me.CheckPreset7)
        Me.Iconyx.Controls.Add(Me.CheckPreset6)
        Me.Iconyx.Controls.Add(Me.CheckCurrentSteering)
        Me.Iconyx.Controls.Add(Me.CheckPreset1)
        Me.Iconyx.Controls.Add(Me.CheckPreset4)
        Me.Iconyx.Controls.Add(Me.CheckPreset3)
        Me.Iconyx.Controls.Add(Me.CheckPreset2)
        Me.Iconyx.Location = New System.Drawing.Point(286, 12)
        Me.Iconyx.Name = "Iconyx"
        Me.Iconyx.Size = New System.Drawing.Size(184, 138)
        Me.Iconyx.TabIndex = 12
        Me.Iconyx.TabStop = False
        Me.Iconyx.Text = "Beam Steering"
        Me.Iconyx.Visible = False
        '
        'CheckPreset0
        '
        Me.CheckPreset0.AutoSize = True
        Me.CheckPreset0.Enabled = False
        Me.CheckPreset0.Location = New System.Drawing.Point(262, 111)
        Me.CheckPreset0.Name = "CheckPreset0"
        Me.CheckPreset0.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset0.TabIndex = 29
        Me.CheckPreset0.Text = "Preset 0"
        Me.CheckPreset0.UseVisualStyleBackColor = True
        Me.CheckPreset0.Visible = False
        '
        'CheckPreset36
        '
        Me.CheckPreset36.AutoSize = True
        Me.CheckPreset36.Location = New System.Drawing.Point(416, 19)
        Me.CheckPreset36.Name = "CheckPreset36"
        Me.CheckPreset36.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset36.TabIndex = 25
        Me.CheckPreset36.Text = "Preset 36"
        Me.CheckPreset36.UseVisualStyleBackColor = True
        '
        'CheckPreset38
        '
        Me.CheckPreset38.AutoSize = True
        Me.CheckPreset38.Location = New System.Drawing.Point(416, 65)
        Me.CheckPreset38.Name = "CheckPreset38"
        Me.CheckPreset38.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset38.TabIndex = 27
        Me.CheckPreset38.Text = "Preset 38"
        Me.CheckPreset38.UseVisualStyleBackColor = True
        '
        'CheckPreset37
        '
        Me.CheckPreset37.AutoSize = True
        Me.CheckPreset37.Location = New System.Drawing.Point(416, 42)
        Me.CheckPreset37.Name = "CheckPreset37"
        Me.CheckPreset37.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset37.TabIndex = 26
        Me.CheckPreset37.Text = "Preset 37"
        Me.CheckPreset37.UseVisualStyleBackColor = True
        '
        'CheckPreset39
        '
        Me.CheckPreset39.AutoSize = True
        Me.CheckPreset39.Location = New System.Drawing.Point(416, 88)
        Me.CheckPreset39.Name = "CheckPreset39"
        Me.CheckPreset39.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset39.TabIndex = 28
        Me.CheckPreset39.Text = "Preset 39"
        Me.CheckPreset39.UseVisualStyleBackColor = True
        '
        'CheckPreset31
        '
        Me.CheckPreset31.AutoSize = True
        Me.CheckPreset31.Location = New System.Drawing.Point(339, 19)
        Me.CheckPreset31.Name = "CheckPreset31"
        Me.CheckPreset31.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset31.TabIndex = 20
        Me.CheckPreset31.Text = "Preset 31"
        Me.CheckPreset31.UseVisualStyleBackColor = True
        '
        'CheckPreset33
        '
        Me.CheckPreset33.AutoSize = True
        Me.CheckPreset33.Location = New System.Drawing.Point(339, 65)
        Me.CheckPreset33.Name = "CheckPreset33"
        Me.CheckPreset33.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset33.TabIndex = 22
        Me.CheckPreset33.Text = "Preset 33"
        Me.CheckPreset33.UseVisualStyleBackColor = True
        '
        'CheckPreset32
        '
        Me.CheckPreset32.AutoSize = True
        Me.CheckPreset32.Location = New System.Drawing.Point(339, 42)
        Me.CheckPreset32.Name = "CheckPreset32"
        Me.CheckPreset32.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset32.TabIndex = 21
        Me.CheckPreset32.Text = "Preset 32"
        Me.CheckPreset32.UseVisualStyleBackColor = True
        '
        'CheckPreset34
        '
        Me.CheckPreset34.AutoSize = True
        Me.CheckPreset34.Location = New System.Drawing.Point(339, 88)
        Me.CheckPreset34.Name = "CheckPreset34"
        Me.CheckPreset34.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset34.TabIndex = 23
        Me.CheckPreset34.Text = "Preset 34"
        Me.CheckPreset34.UseVisualStyleBackColor = True
        '
        'CheckPreset35
        '
        Me.CheckPreset35.AutoSize = True
        Me.CheckPreset35.Location = New System.Drawing.Point(339, 111)
        Me.CheckPreset35.Name = "CheckPreset35"
        Me.CheckPreset35.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset35.TabIndex = 24
        Me.CheckPreset35.Text = "Preset 35"
        Me.CheckPreset35.UseVisualStyleBackColor = True
        '
        'CheckPreset11
        '
        Me.CheckPreset11.AutoSize = True
        Me.CheckPreset11.Location = New System.Drawing.Point(185, 19)
        Me.CheckPreset11.Name = "CheckPreset11"
        Me.CheckPreset11.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset11.TabIndex = 11
        Me.CheckPreset11.Text = "Preset 21"
        Me.CheckPreset11.UseVisualStyleBackColor = True
        '
        'CheckPreset19
        '
        Me.CheckPreset19.AutoSize = True
        Me.CheckPreset19.Location = New System.Drawing.Point(262, 88)
        Me.CheckPreset19.Name = "CheckPreset19"
        Me.CheckPreset19.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset19.TabIndex = 19
        Me.CheckPreset19.Text = "Preset 29"
        Me.CheckPreset19.UseVisualStyleBackColor = True
        '
        'CheckPreset13
        '
        Me.CheckPreset13.AutoSize = True
        Me.CheckPreset13.Location = New System.Drawing.Point(185, 65)
        Me.CheckPreset13.Name = "CheckPreset13"
        Me.CheckPreset13.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset13.TabIndex = 13
        Me.CheckPreset13.Text = "Preset 23"
        Me.CheckPreset13.UseVisualStyleBackColor = True
        '
        'CheckPreset12
        '
        Me.CheckPreset12.AutoSize = True
        Me.CheckPreset12.Location = New System.Drawing.Point(185, 42)
        Me.CheckPreset12.Name = "CheckPreset12"
        Me.CheckPreset12.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset12.TabIndex = 12
        Me.CheckPreset12.Text = "Preset 22"
        Me.CheckPreset12.UseVisualStyleBackColor = True
        '
        'CheckPreset18
        '
        Me.CheckPreset18.AutoSize = True
        Me.CheckPreset18.Location = New System.Drawing.Point(262, 65)
        Me.CheckPreset18.Name = "CheckPreset18"
        Me.CheckPreset18.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset18.TabIndex = 18
        Me.CheckPreset18.Text = "Preset 28"
        Me.CheckPreset18.UseVisualStyleBackColor = True
        '
        'CheckPreset14
        '
        Me.CheckPreset14.AutoSize = True
        Me.CheckPreset14.Location = New System.Drawing.Point(185, 88)
        Me.CheckPreset14.Name = "CheckPreset14"
        Me.CheckPreset14.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset14.TabIndex = 14
        Me.CheckPreset14.Text = "Preset 24"
        Me.CheckPreset14.UseVisualStyleBackColor = True
        '
        'CheckPreset17
        '
        Me.CheckPreset17.AutoSize = True
        Me.CheckPreset17.Location = New System.Drawing.Point(262, 42)
        Me.CheckPreset17.Name = "CheckPreset17"
        Me.CheckPreset17.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset17.TabIndex = 17
        Me.CheckPreset17.Text = "Preset 27"
        Me.CheckPreset17.UseVisualStyleBackColor = True
        '
        'CheckPreset16
        '
        Me.CheckPreset16.AutoSize = True
        Me.CheckPreset16.Location = New System.Drawing.Point(262, 19)
        Me.CheckPreset16.Name = "CheckPreset16"
        Me.CheckPreset16.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset16.TabIndex = 16
        Me.CheckPreset16.Text = "Preset 26"
        Me.CheckPreset16.UseVisualStyleBackColor = True
        '
        'CheckPreset15
        '
        Me.CheckPreset15.AutoSize = True
        Me.CheckPreset15.Location = New System.Drawing.Point(185, 111)
        Me.CheckPreset15.Name = "CheckPreset15"
        Me.CheckPreset15.Size = New System.Drawing.Size(71, 17)
        Me.CheckPreset15.TabIndex = 15
        Me.CheckPreset15.Text = "Preset 25"
        Me.CheckPreset15.UseVisualStyleBackColor = True
        '
        'CheckPreset9
        '
        Me.CheckPreset9.AutoSize = True
        Me.CheckPreset9.Location = New System.Drawing.Point(114, 111)
        Me.CheckPreset9.Name = "CheckPreset9"
        Me.CheckPreset9.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset9.TabIndex = 9
        Me.CheckPreset9.Text = "Preset 9"
        Me.CheckPreset9.UseVisualStyleBackColor = True
        '
        'CheckPreset5
        '
        Me.CheckPreset5.AutoSize = True
        Me.CheckPreset5.Location = New System.Drawing.Point(114, 19)
        Me.CheckPreset5.Name = "CheckPreset5"
        Me.CheckPreset5.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset5.TabIndex = 5
        Me.CheckPreset5.Text = "Preset 5"
        Me.CheckPreset5.UseVisualStyleBackColor = True
        '
        'CheckPreset8
        '
        Me.CheckPreset8.AutoSize = True
        Me.CheckPreset8.Location = New System.Drawing.Point(114, 88)
        Me.CheckPreset8.Name = "CheckPreset8"
        Me.CheckPreset8.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset8.TabIndex = 8
        Me.CheckPreset8.Text = "Preset 8"
        Me.CheckPreset8.UseVisualStyleBackColor = True
        '
        'CheckPreset7
        '
        Me.CheckPreset7.AutoSize = True
        Me.CheckPreset7.Location = New System.Drawing.Point(114, 65)
        Me.CheckPreset7.Name = "CheckPreset7"
        Me.CheckPreset7.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset7.TabIndex = 7
        Me.CheckPreset7.Text = "Preset 7"
        Me.CheckPreset7.UseVisualStyleBackColor = True
        '
        'CheckPreset6
        '
        Me.CheckPreset6.AutoSize = True
        Me.CheckPreset6.Location = New System.Drawing.Point(114, 42)
        Me.CheckPreset6.Name = "CheckPreset6"
        Me.CheckPreset6.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset6.TabIndex = 6
        Me.CheckPreset6.Text = "Preset 6"
        Me.CheckPreset6.UseVisualStyleBackColor = True
        '
        'CheckCurrentSteering
        '
        Me.CheckCurrentSteering.AutoSize = True
        Me.CheckCurrentSteering.Location = New System.Drawing.Point(6, 19)
        Me.CheckCurrentSteering.Name = "CheckCurrentSteering"
        Me.CheckCurrentSteering.Size = New System.Drawing.Size(102, 17)
        Me.CheckCurrentSteering.TabIndex = 7
        Me.CheckCurrentSteering.Text = "Current Steering"
        Me.CheckCurrentSteering.UseVisualStyleBackColor = True
        '
        'CheckPreset1
        '
        Me.CheckPreset1.AutoSize = True
        Me.CheckPreset1.Location = New System.Drawing.Point(6, 42)
        Me.CheckPreset1.Name = "CheckPreset1"
        Me.CheckPreset1.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset1.TabIndex = 1
        Me.CheckPreset1.Text = "Preset 1"
        Me.CheckPreset1.UseVisualStyleBackColor = True
        '
        'CheckPreset4
        '
        Me.CheckPreset4.AutoSize = True
        Me.CheckPreset4.Location = New System.Drawing.Point(6, 111)
        Me.CheckPreset4.Name = "CheckPreset4"
        Me.CheckPreset4.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset4.TabIndex = 4
        Me.CheckPreset4.Text = "Preset 4"
        Me.CheckPreset4.UseVisualStyleBackColor = True
        '
        'CheckPreset3
        '
        Me.CheckPreset3.AutoSize = True
        Me.CheckPreset3.Location = New System.Drawing.Point(6, 88)
        Me.CheckPreset3.Name = "CheckPreset3"
        Me.CheckPreset3.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset3.TabIndex = 3
        Me.CheckPreset3.Text = "Preset 3"
        Me.CheckPreset3.UseVisualStyleBackColor = True
        '
        'CheckPreset2
        '
        Me.CheckPreset2.AutoSize = True
        Me.CheckPreset2.Location = New System.Drawing.Point(6, 65)
        Me.CheckPreset2.Name = "CheckPreset2"
        Me.CheckPreset2.Size = New System.Drawing.Size(65, 17)
        Me.CheckPreset2.TabIndex = 2
        Me.CheckPreset2.Text = "Preset 2"
        Me.CheckPreset2.UseVisualStyleBackColor = True
        '
        'ButtonDeselectAll
        '
        Me.ButtonDeselectAll.Location = New System.Drawing.Point(12, 185)
        Me.ButtonDeselectAll.Name = "ButtonDeselectAll"
        Me.ButtonDeselectAll.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDeselectAll.TabIndex = 14
        Me.ButtonDeselectAll.Text = "Deselect All"
        Me.ButtonDeselectAll.UseVisualStyleBackColor = True
        '
        'ButtonSelectAll
        '
        Me.ButtonSelectAll.Location = New System.Drawing.Point(12, 156)
        Me.ButtonSelectAll.Name = "ButtonSelectAll"
        Me.ButtonSelectAll.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSelectAll.TabIndex = 13
        Me.ButtonSelectAll.Text = "Select All"
        Me.ButtonSelectAll.UseVisualStyleBackColor = True
        '
        'PasteSelectMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(288, 213)
        Me.Controls.Add(Me.ButtonDeselectAll)
        Me.Controls.Add(Me.ButtonSelectAll)
        Me.Controls.Add(Me.Iconyx)
        Me.Controls.Add(Me.Misc)
        Me.Controls.Add(Me.SignalControl)
        Me.Controls.Add(Me.Filtering)
        Me.Controls.Add(Me.Input)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PasteSelectMenu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Items to Paste..."
        Me.Input.ResumeLayout(False)
        Me.Input.PerformLayout()
        Me.Filtering.ResumeLayout(False)
        Me.Filtering.PerformLayout()
        Me.SignalControl.ResumeLayout(False)
        Me.SignalControl.PerformLayout()
        Me.Misc.ResumeLayout(False)
        Me.Misc.PerformLayout()
        Me.Iconyx.ResumeLayout(False)
        Me.Iconyx.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckMainInput As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPriorityInput As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCNOut1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCNOut2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCNRouting As System.Windows.Forms.CheckBox
    Friend WithEvents CheckHighPass As System.Windows.Forms.CheckBox
    Friend WithEvents Input As System.Windows.Forms.GroupBox
    Friend WithEvents Filtering As System.Windows.Forms.GroupBox
    Friend WithEvents CheckEQ4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEQ2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEQ3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEQ1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckLowPass As System.Windows.Forms.CheckBox
    Friend WithEvents CheckLowShelf As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEQ8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEQ7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckHighShelf As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEQ5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEQ6 As System.Windows.Forms.CheckBox
    Friend WithEvents SignalControl As System.Windows.Forms.GroupBox
    Friend WithEvents CheckGain As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCompressor As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDelay As System.Windows.Forms.CheckBox
    Friend WithEvents Misc As System.Windows.Forms.GroupBox
    Friend WithEvents CheckLocation As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTestTone As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEQ As System.Windows.Forms.CheckBox
    Friend WithEvents Iconyx As System.Windows.Forms.GroupBox
    Friend WithEvents CheckPreset9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCurrentSteering As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset19 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset18 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset17 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset36 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset38 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset37 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset39 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset31 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset33 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset32 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset34 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPreset35 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonDeselectAll As System.Windows.Forms.Button
    Friend WithEvents ButtonSelectAll As System.Windows.Forms.Button
    Friend WithEvents CheckPreset0 As System.Windows.Forms.CheckBox
End Class
