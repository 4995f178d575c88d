<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PasswordProtect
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.DefaultProjectFilename = New System.Windows.Forms.Label
        Me.BrowseDefaultButton = New System.Windows.Forms.Button
        Me.EnterPassword = New System.Windows.Forms.Label
        Me.PasswordText = New System.Windows.Forms.TextBox
        Me.NewDesignerPassword = New System.Windows.Forms.TextBox
        Me.NewDesignerPassword2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.NewDesignerPasswordBox = New System.Windows.Forms.GroupBox
        Me.SetNewDesignerButton = New System.Windows.Forms.Button
        Me.NewDesignerPassStatusLabel = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.PassStatusLabel = New System.Windows.Forms.Label
        Me.DefaultProjectBox = New System.Windows.Forms.GroupBox
        Me.ResetDefaultProjectButton = New System.Windows.Forms.Button
        Me.SetDefaultButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.DefSupervisorRadio = New System.Windows.Forms.RadioButton
        Me.DefOperatorRadio = New System.Windows.Forms.RadioButton
        Me.DefDesignerRadio = New System.Windows.Forms.RadioButton
        Me.LockSpeakerBox = New System.Windows.Forms.GroupBox
        Me.WinkLocked = New System.Windows.Forms.Button
        Me.WinkUnlocked = New System.Windows.Forms.Button
        Me.LockedBoxes = New System.Windows.Forms.ListBox
        Me.UnlockedBoxes = New System.Windows.Forms.ListBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.BoxPassword = New System.Windows.Forms.TextBox
        Me.LockAllButton = New System.Windows.Forms.Button
        Me.UnlockSpeakerButton = New System.Windows.Forms.Button
        Me.UnlockAllButton = New System.Windows.Forms.Button
        Me.LockSpeakerButton = New System.Windows.Forms.Button
        Me.AuthenticateButton = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.TabPassControls = New System.Windows.Forms.TabControl
        Me.TabAccess = New System.Windows.Forms.TabPage
        Me.NewSupervisorPasswordBox = New System.Windows.Forms.GroupBox
        Me.SetNewSupervisorButton = New System.Windows.Forms.Button
        Me.NewSupervisorPassStatusLabel = New System.Windows.Forms.Label
        Me.NewSupervisorPassword = New System.Windows.Forms.TextBox
        Me.NewSupervisorPassword2 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.CurrentAccessBox = New System.Windows.Forms.GroupBox
        Me.ApplyAccessButton = New System.Windows.Forms.Button
        Me.CurSupervisorRadio = New System.Windows.Forms.RadioButton
        Me.CurOperatorRadio = New System.Windows.Forms.RadioButton
        Me.CurDesignerRadio = New System.Windows.Forms.RadioButton
        Me.NewOperatorPasswordBox = New System.Windows.Forms.GroupBox
        Me.SetNewOperatorButton = New System.Windows.Forms.Button
        Me.NewOperatorPassStatusLabel = New System.Windows.Forms.Label
        Me.NewOperatorPassword = New System.Windows.Forms.TextBox
        Me.NewOperatorPassword2 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabDetail = New System.Windows.Forms.TabPage
        Me.SupervisorAccessBox = New System.Windows.Forms.GroupBox
        Me.SupCheckICUI = New System.Windows.Forms.CheckBox
        Me.SupCheckLoadPreset = New System.Windows.Forms.CheckBox
        Me.SupCheckSavePreset = New System.Windows.Forms.CheckBox
        Me.SupCheckBeamSteering = New System.Windows.Forms.CheckBox
        Me.SupCheckAutoSave = New System.Windows.Forms.CheckBox
        Me.ApplySupervisorAccess = New System.Windows.Forms.Button
        Me.SupCheckMonitor = New System.Windows.Forms.CheckBox
        Me.SupCheckShelf = New System.Windows.Forms.CheckBox
        Me.SupCheckEQ = New System.Windows.Forms.CheckBox
        Me.SupCheckPass = New System.Windows.Forms.CheckBox
        Me.SupCheckPrioritySettings = New System.Windows.Forms.CheckBox
        Me.SupCheckCNRouting = New System.Windows.Forms.CheckBox
        Me.SupCheckDelay = New System.Windows.Forms.CheckBox
        Me.SupCheckCNOut = New System.Windows.Forms.CheckBox
        Me.SupCheckMain = New System.Windows.Forms.CheckBox
        Me.SupCheckPriority = New System.Windows.Forms.CheckBox
        Me.SupCheckCompressor = New System.Windows.Forms.CheckBox
        Me.SupCheckPower = New System.Windows.Forms.CheckBox
        Me.SupCheckMutes = New System.Windows.Forms.CheckBox
        Me.SupCheckInputGain = New System.Windows.Forms.CheckBox
        Me.OperatorAccessBox = New System.Windows.Forms.GroupBox
        Me.OpCheckICUI = New System.Windows.Forms.CheckBox
        Me.OpCheckLoadPreset = New System.Windows.Forms.CheckBox
        Me.OpCheckSavePreset = New System.Windows.Forms.CheckBox
        Me.OpCheckBeamSteering = New System.Windows.Forms.CheckBox
        Me.OpCheckAutoSave = New System.Windows.Forms.CheckBox
        Me.ApplyOperatorAccess = New System.Windows.Forms.Button
        Me.OpCheckMonitor = New System.Windows.Forms.CheckBox
        Me.OpCheckShelf = New System.Windows.Forms.CheckBox
        Me.OpCheckEQ = New System.Windows.Forms.CheckBox
        Me.OpCheckPass = New System.Windows.Forms.CheckBox
        Me.OpCheckPrioritySettings = New System.Windows.Forms.CheckBox
        Me.OpCheckCNRouting = New System.Windows.Forms.CheckBox
        Me.OpCheckDelay = New System.Windows.Forms.CheckBox
        Me.OpCheckCNOut = New System.Windows.Forms.CheckBox
        Me.OpCheckMain = New System.Windows.Forms.CheckBox
        Me.OpCheckPriority = New System.Windows.Forms.CheckBox
        Me.OpCheckCompressor = New System.Windows.Forms.CheckBox
        Me.OpCheckPower = New System.Windows.Forms.CheckBox
        Me.OpCheckMutes = New System.Windows.Forms.CheckBox
        Me.OpCheckInputGain = New System.Windows.Forms.CheckBox
        Me.TabSpeakerLock = New System.Windows.Forms.TabPage
        Me.NewDesignerPasswordBox.SuspendLayout()
        Me.DefaultProjectBox.SuspendLayout()
        Me.LockSpeakerBox.SuspendLayout()
        Me.TabPassControls.SuspendLayout()
        Me.TabAccess.SuspendLayout()
        Me.NewSupervisorPasswordBox.SuspendLayout()
        Me.CurrentAccessBox.SuspendLayout()
        Me.NewOperatorPasswordBox.SuspendLayout()
        Me.TabDetail.SuspendLayout()
        Me.SupervisorAccessBox.SuspendLayout()
        Me.OperatorAccessBox.SuspendLayout()
        Me.TabSpeakerLock.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Input File:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DefaultProjectFilename
        '
        Me.DefaultProjectFilename.Location = New System.Drawing.Point(80, 15)
        Me.DefaultProjectFilename.Name = "DefaultProjectFilename"
        Me.DefaultProjectFilename.Size = New System.Drawing.Size(474, 30)
        Me.DefaultProjectFilename.TabIndex = 1
        Me.DefaultProjectFilename.Text = "C:\sample\project.rhx"
        '
        'BrowseDefaultButton
        '
        Me.BrowseDefaultButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseDefaultButton.Location = New System.Drawing.Point(29, 31)
        Me.BrowseDefaultButton.Name = "BrowseDefaultButton"
        Me.BrowseDefaultButton.Size = New System.Drawing.Size(45, 18)
        Me.BrowseDefaultButton.TabIndex = 2
        Me.BrowseDefaultButton.Text = "Browse"
        Me.BrowseDefaultButton.UseVisualStyleBackColor = True
        '
        'EnterPassword
        '
        Me.EnterPassword.AutoSize = True
        Me.EnterPassword.Location = New System.Drawing.Point(151, 15)
        Me.EnterPassword.Name = "EnterPassword"
        Me.EnterPassword.Size = New System.Drawing.Size(84, 13)
        Me.EnterPassword.TabIndex = 3
        Me.EnterPassword.Text = "Enter Password:"
        '
        'PasswordText
        '
        Me.PasswordText.Location = New System.Drawing.Point(240, 12)
        Me.PasswordText.Name = "PasswordText"
        Me.PasswordText.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordText.Size = New System.Drawing.Size(100, 20)
        Me.PasswordText.TabIndex = 4
        Me.PasswordText.UseSystemPasswordChar = True
        '
        'NewDesignerPassword
        '
        Me.NewDesignerPassword.Location = New System.Drawing.Point(78, 15)
        Me.NewDesignerPassword.Name = "NewDesignerPassword"
        Me.NewDesignerPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewDesignerPassword.Size = New System.Drawing.Size(100, 20)
        Me.NewDesignerPassword.TabIndex = 5
        Me.NewDesignerPassword.UseSystemPasswordChar = True
        '
        'NewDesignerPassword2
        '
        Me.NewDesignerPassword2.Location = New System.Drawing.Point(78, 41)
        Me.NewDesignerPassword2.Name = "NewDesignerPassword2"
        Me.NewDesignerPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewDesignerPassword2.Size = New System.Drawing.Size(100, 20)
        Me.NewDesignerPassword2.TabIndex = 6
        Me.NewDesignerPassword2.UseSystemPasswordChar = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(0, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "New Password:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NewDesignerPasswordBox
        '
        Me.NewDesignerPasswordBox.Controls.Add(Me.SetNewDesignerButton)
        Me.NewDesignerPasswordBox.Controls.Add(Me.NewDesignerPassStatusLabel)
        Me.NewDesignerPasswordBox.Controls.Add(Me.NewDesignerPassword)
        Me.NewDesignerPasswordBox.Controls.Add(Me.NewDesignerPassword2)
        Me.NewDesignerPasswordBox.Controls.Add(Me.Label5)
        Me.NewDesignerPasswordBox.Controls.Add(Me.Label4)
        Me.NewDesignerPasswordBox.Enabled = False
        Me.NewDesignerPasswordBox.Location = New System.Drawing.Point(6, 44)
        Me.NewDesignerPasswordBox.Name = "NewDesignerPasswordBox"
        Me.NewDesignerPasswordBox.Size = New System.Drawing.Size(183, 90)
        Me.NewDesignerPasswordBox.TabIndex = 8
        Me.NewDesignerPasswordBox.TabStop = False
        Me.NewDesignerPasswordBox.Text = "New Designer Password"
        '
        'SetNewDesignerButton
        '
        Me.SetNewDesignerButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetNewDesignerButton.Location = New System.Drawing.Point(131, 67)
        Me.SetNewDesignerButton.Name = "SetNewDesignerButton"
        Me.SetNewDesignerButton.Size = New System.Drawing.Size(45, 18)
        Me.SetNewDesignerButton.TabIndex = 10
        Me.SetNewDesignerButton.Text = "Set"
        Me.SetNewDesignerButton.UseVisualStyleBackColor = True
        '
        'NewDesignerPassStatusLabel
        '
        Me.NewDesignerPassStatusLabel.Location = New System.Drawing.Point(4, 72)
        Me.NewDesignerPassStatusLabel.Name = "NewDesignerPassStatusLabel"
        Me.NewDesignerPassStatusLabel.Size = New System.Drawing.Size(116, 13)
        Me.NewDesignerPassStatusLabel.TabIndex = 9
        Me.NewDesignerPassStatusLabel.Text = "Entries Match"
        Me.NewDesignerPassStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(27, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Re-Type:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PassStatusLabel
        '
        Me.PassStatusLabel.Location = New System.Drawing.Point(1, 37)
        Me.PassStatusLabel.Name = "PassStatusLabel"
        Me.PassStatusLabel.Size = New System.Drawing.Size(580, 17)
        Me.PassStatusLabel.TabIndex = 9
        Me.PassStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DefaultProjectBox
        '
        Me.DefaultProjectBox.Controls.Add(Me.ResetDefaultProjectButton)
        Me.DefaultProjectBox.Controls.Add(Me.SetDefaultButton)
        Me.DefaultProjectBox.Controls.Add(Me.Label2)
        Me.DefaultProjectBox.Controls.Add(Me.DefSupervisorRadio)
        Me.DefaultProjectBox.Controls.Add(Me.DefOperatorRadio)
        Me.DefaultProjectBox.Controls.Add(Me.DefDesignerRadio)
        Me.DefaultProjectBox.Controls.Add(Me.Label1)
        Me.DefaultProjectBox.Controls.Add(Me.DefaultProjectFilename)
        Me.DefaultProjectBox.Controls.Add(Me.BrowseDefaultButton)
        Me.DefaultProjectBox.Enabled = False
        Me.DefaultProjectBox.Location = New System.Drawing.Point(6, 140)
        Me.DefaultProjectBox.Name = "DefaultProjectBox"
        Me.DefaultProjectBox.Size = New System.Drawing.Size(561, 102)
        Me.DefaultProjectBox.TabIndex = 10
        Me.DefaultProjectBox.TabStop = False
        Me.DefaultProjectBox.Text = "Set Default Project Settings"
        '
        'ResetDefaultProjectButton
        '
        Me.ResetDefaultProjectButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetDefaultProjectButton.Location = New System.Drawing.Point(316, 79)
        Me.ResetDefaultProjectButton.Name = "ResetDefaultProjectButton"
        Me.ResetDefaultProjectButton.Size = New System.Drawing.Size(137, 20)
        Me.ResetDefaultProjectButton.TabIndex = 8
        Me.ResetDefaultProjectButton.Text = "Reset to no default project"
        Me.ResetDefaultProjectButton.UseVisualStyleBackColor = True
        '
        'SetDefaultButton
        '
        Me.SetDefaultButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetDefaultButton.Location = New System.Drawing.Point(180, 81)
        Me.SetDefaultButton.Name = "SetDefaultButton"
        Me.SetDefaultButton.Size = New System.Drawing.Size(45, 18)
        Me.SetDefaultButton.TabIndex = 7
        Me.SetDefaultButton.Text = "Set"
        Me.SetDefaultButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(158, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(268, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Default Access Level"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DefSupervisorRadio
        '
        Me.DefSupervisorRadio.AutoSize = True
        Me.DefSupervisorRadio.Checked = True
        Me.DefSupervisorRadio.Location = New System.Drawing.Point(351, 60)
        Me.DefSupervisorRadio.Name = "DefSupervisorRadio"
        Me.DefSupervisorRadio.Size = New System.Drawing.Size(75, 17)
        Me.DefSupervisorRadio.TabIndex = 5
        Me.DefSupervisorRadio.TabStop = True
        Me.DefSupervisorRadio.Text = "Supervisor"
        Me.DefSupervisorRadio.UseVisualStyleBackColor = True
        '
        'DefOperatorRadio
        '
        Me.DefOperatorRadio.AutoSize = True
        Me.DefOperatorRadio.Location = New System.Drawing.Point(256, 60)
        Me.DefOperatorRadio.Name = "DefOperatorRadio"
        Me.DefOperatorRadio.Size = New System.Drawing.Size(66, 17)
        Me.DefOperatorRadio.TabIndex = 4
        Me.DefOperatorRadio.Text = "Operator"
        Me.DefOperatorRadio.UseVisualStyleBackColor = True
        '
        'DefDesignerRadio
        '
        Me.DefDesignerRadio.AutoSize = True
        Me.DefDesignerRadio.Location = New System.Drawing.Point(158, 60)
        Me.DefDesignerRadio.Name = "DefDesignerRadio"
        Me.DefDesignerRadio.Size = New System.Drawing.Size(67, 17)
        Me.DefDesignerRadio.TabIndex = 3
        Me.DefDesignerRadio.Text = "Designer"
        Me.DefDesignerRadio.UseVisualStyleBackColor = True
        '
        'LockSpeakerBox
        '
        Me.LockSpeakerBox.BackColor = System.Drawing.SystemColors.Control
        Me.LockSpeakerBox.Controls.Add(Me.WinkLocked)
        Me.LockSpeakerBox.Controls.Add(Me.WinkUnlocked)
        Me.LockSpeakerBox.Controls.Add(Me.LockedBoxes)
        Me.LockSpeakerBox.Controls.Add(Me.UnlockedBoxes)
        Me.LockSpeakerBox.Controls.Add(Me.Label6)
        Me.LockSpeakerBox.Controls.Add(Me.BoxPassword)
        Me.LockSpeakerBox.Controls.Add(Me.LockAllButton)
        Me.LockSpeakerBox.Controls.Add(Me.UnlockSpeakerButton)
        Me.LockSpeakerBox.Controls.Add(Me.UnlockAllButton)
        Me.LockSpeakerBox.Controls.Add(Me.LockSpeakerButton)
        Me.LockSpeakerBox.Enabled = False
        Me.LockSpeakerBox.Location = New System.Drawing.Point(3, 11)
        Me.LockSpeakerBox.Name = "LockSpeakerBox"
        Me.LockSpeakerBox.Size = New System.Drawing.Size(563, 220)
        Me.LockSpeakerBox.TabIndex = 11
        Me.LockSpeakerBox.TabStop = False
        Me.LockSpeakerBox.Text = "Lock / Unlock Speakers"
        '
        'WinkLocked
        '
        Me.WinkLocked.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WinkLocked.Location = New System.Drawing.Point(340, 195)
        Me.WinkLocked.Name = "WinkLocked"
        Me.WinkLocked.Size = New System.Drawing.Size(45, 18)
        Me.WinkLocked.TabIndex = 11
        Me.WinkLocked.Text = "Wink"
        Me.WinkLocked.UseVisualStyleBackColor = True
        '
        'WinkUnlocked
        '
        Me.WinkUnlocked.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WinkUnlocked.Location = New System.Drawing.Point(32, 195)
        Me.WinkUnlocked.Name = "WinkUnlocked"
        Me.WinkUnlocked.Size = New System.Drawing.Size(45, 18)
        Me.WinkUnlocked.TabIndex = 10
        Me.WinkUnlocked.Text = "Wink"
        Me.WinkUnlocked.UseVisualStyleBackColor = True
        '
        'LockedBoxes
        '
        Me.LockedBoxes.FormattingEnabled = True
        Me.LockedBoxes.Location = New System.Drawing.Point(340, 19)
        Me.LockedBoxes.Name = "LockedBoxes"
        Me.LockedBoxes.Size = New System.Drawing.Size(178, 173)
        Me.LockedBoxes.TabIndex = 9
        '
        'UnlockedBoxes
        '
        Me.UnlockedBoxes.FormattingEnabled = True
        Me.UnlockedBoxes.Location = New System.Drawing.Point(32, 19)
        Me.UnlockedBoxes.Name = "UnlockedBoxes"
        Me.UnlockedBoxes.Size = New System.Drawing.Size(178, 173)
        Me.UnlockedBoxes.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(224, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Password:"
        '
        'BoxPassword
        '
        Me.BoxPassword.Location = New System.Drawing.Point(226, 152)
        Me.BoxPassword.MaxLength = 14
        Me.BoxPassword.Name = "BoxPassword"
        Me.BoxPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.BoxPassword.Size = New System.Drawing.Size(100, 20)
        Me.BoxPassword.TabIndex = 6
        '
        'LockAllButton
        '
        Me.LockAllButton.BackColor = System.Drawing.SystemColors.Control
        Me.LockAllButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LockAllButton.Location = New System.Drawing.Point(226, 40)
        Me.LockAllButton.Name = "LockAllButton"
        Me.LockAllButton.Size = New System.Drawing.Size(100, 18)
        Me.LockAllButton.TabIndex = 5
        Me.LockAllButton.Text = ">> Lock All >>"
        Me.LockAllButton.UseVisualStyleBackColor = False
        '
        'UnlockSpeakerButton
        '
        Me.UnlockSpeakerButton.BackColor = System.Drawing.SystemColors.Control
        Me.UnlockSpeakerButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnlockSpeakerButton.Location = New System.Drawing.Point(226, 84)
        Me.UnlockSpeakerButton.Name = "UnlockSpeakerButton"
        Me.UnlockSpeakerButton.Size = New System.Drawing.Size(100, 18)
        Me.UnlockSpeakerButton.TabIndex = 4
        Me.UnlockSpeakerButton.Text = "<< Unlock <<"
        Me.UnlockSpeakerButton.UseVisualStyleBackColor = False
        '
        'UnlockAllButton
        '
        Me.UnlockAllButton.BackColor = System.Drawing.SystemColors.Control
        Me.UnlockAllButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnlockAllButton.Location = New System.Drawing.Point(226, 102)
        Me.UnlockAllButton.Name = "UnlockAllButton"
        Me.UnlockAllButton.Size = New System.Drawing.Size(100, 18)
        Me.UnlockAllButton.TabIndex = 3
        Me.UnlockAllButton.Text = "<< Unlock All <<"
        Me.UnlockAllButton.UseVisualStyleBackColor = False
        '
        'LockSpeakerButton
        '
        Me.LockSpeakerButton.BackColor = System.Drawing.SystemColors.Control
        Me.LockSpeakerButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LockSpeakerButton.Location = New System.Drawing.Point(226, 58)
        Me.LockSpeakerButton.Name = "LockSpeakerButton"
        Me.LockSpeakerButton.Size = New System.Drawing.Size(100, 18)
        Me.LockSpeakerButton.TabIndex = 2
        Me.LockSpeakerButton.Text = ">> Lock >>"
        Me.LockSpeakerButton.UseVisualStyleBackColor = False
        '
        'AuthenticateButton
        '
        Me.AuthenticateButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AuthenticateButton.Location = New System.Drawing.Point(348, 13)
        Me.AuthenticateButton.Name = "AuthenticateButton"
        Me.AuthenticateButton.Size = New System.Drawing.Size(66, 21)
        Me.AuthenticateButton.TabIndex = 12
        Me.AuthenticateButton.Text = "Authenticate"
        Me.AuthenticateButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Location = New System.Drawing.Point(254, 370)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 23)
        Me.OKButton.TabIndex = 13
        Me.OKButton.Text = "Done"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'TabPassControls
        '
        Me.TabPassControls.Controls.Add(Me.TabAccess)
        Me.TabPassControls.Controls.Add(Me.TabDetail)
        Me.TabPassControls.Controls.Add(Me.TabSpeakerLock)
        Me.TabPassControls.ItemSize = New System.Drawing.Size(125, 18)
        Me.TabPassControls.Location = New System.Drawing.Point(1, 64)
        Me.TabPassControls.Name = "TabPassControls"
        Me.TabPassControls.SelectedIndex = 0
        Me.TabPassControls.Size = New System.Drawing.Size(580, 300)
        Me.TabPassControls.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabPassControls.TabIndex = 14
        '
        'TabAccess
        '
        Me.TabAccess.Controls.Add(Me.NewSupervisorPasswordBox)
        Me.TabAccess.Controls.Add(Me.DefaultProjectBox)
        Me.TabAccess.Controls.Add(Me.CurrentAccessBox)
        Me.TabAccess.Controls.Add(Me.NewOperatorPasswordBox)
        Me.TabAccess.Controls.Add(Me.NewDesignerPasswordBox)
        Me.TabAccess.Location = New System.Drawing.Point(4, 22)
        Me.TabAccess.Name = "TabAccess"
        Me.TabAccess.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAccess.Size = New System.Drawing.Size(572, 274)
        Me.TabAccess.TabIndex = 0
        Me.TabAccess.Text = "Access"
        Me.TabAccess.UseVisualStyleBackColor = True
        '
        'NewSupervisorPasswordBox
        '
        Me.NewSupervisorPasswordBox.Controls.Add(Me.SetNewSupervisorButton)
        Me.NewSupervisorPasswordBox.Controls.Add(Me.NewSupervisorPassStatusLabel)
        Me.NewSupervisorPasswordBox.Controls.Add(Me.NewSupervisorPassword)
        Me.NewSupervisorPasswordBox.Controls.Add(Me.NewSupervisorPassword2)
        Me.NewSupervisorPasswordBox.Controls.Add(Me.Label7)
        Me.NewSupervisorPasswordBox.Controls.Add(Me.Label10)
        Me.NewSupervisorPasswordBox.Enabled = False
        Me.NewSupervisorPasswordBox.Location = New System.Drawing.Point(384, 44)
        Me.NewSupervisorPasswordBox.Name = "NewSupervisorPasswordBox"
        Me.NewSupervisorPasswordBox.Size = New System.Drawing.Size(183, 90)
        Me.NewSupervisorPasswordBox.TabIndex = 12
        Me.NewSupervisorPasswordBox.TabStop = False
        Me.NewSupervisorPasswordBox.Text = "New Supervisor Password"
        '
        'SetNewSupervisorButton
        '
        Me.SetNewSupervisorButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetNewSupervisorButton.Location = New System.Drawing.Point(131, 67)
        Me.SetNewSupervisorButton.Name = "SetNewSupervisorButton"
        Me.SetNewSupervisorButton.Size = New System.Drawing.Size(45, 18)
        Me.SetNewSupervisorButton.TabIndex = 10
        Me.SetNewSupervisorButton.Text = "Set"
        Me.SetNewSupervisorButton.UseVisualStyleBackColor = True
        '
        'NewSupervisorPassStatusLabel
        '
        Me.NewSupervisorPassStatusLabel.Location = New System.Drawing.Point(6, 72)
        Me.NewSupervisorPassStatusLabel.Name = "NewSupervisorPassStatusLabel"
        Me.NewSupervisorPassStatusLabel.Size = New System.Drawing.Size(116, 13)
        Me.NewSupervisorPassStatusLabel.TabIndex = 9
        Me.NewSupervisorPassStatusLabel.Text = "Entries Match"
        Me.NewSupervisorPassStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NewSupervisorPassword
        '
        Me.NewSupervisorPassword.Location = New System.Drawing.Point(78, 15)
        Me.NewSupervisorPassword.Name = "NewSupervisorPassword"
        Me.NewSupervisorPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewSupervisorPassword.Size = New System.Drawing.Size(100, 20)
        Me.NewSupervisorPassword.TabIndex = 5
        Me.NewSupervisorPassword.UseSystemPasswordChar = True
        '
        'NewSupervisorPassword2
        '
        Me.NewSupervisorPassword2.Location = New System.Drawing.Point(78, 41)
        Me.NewSupervisorPassword2.Name = "NewSupervisorPassword2"
        Me.NewSupervisorPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewSupervisorPassword2.Size = New System.Drawing.Size(100, 20)
        Me.NewSupervisorPassword2.TabIndex = 6
        Me.NewSupervisorPassword2.UseSystemPasswordChar = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(29, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Re-Type:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(0, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "New Password:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CurrentAccessBox
        '
        Me.CurrentAccessBox.Controls.Add(Me.ApplyAccessButton)
        Me.CurrentAccessBox.Controls.Add(Me.CurSupervisorRadio)
        Me.CurrentAccessBox.Controls.Add(Me.CurOperatorRadio)
        Me.CurrentAccessBox.Controls.Add(Me.CurDesignerRadio)
        Me.CurrentAccessBox.Enabled = False
        Me.CurrentAccessBox.Location = New System.Drawing.Point(6, 3)
        Me.CurrentAccessBox.Name = "CurrentAccessBox"
        Me.CurrentAccessBox.Size = New System.Drawing.Size(561, 35)
        Me.CurrentAccessBox.TabIndex = 12
        Me.CurrentAccessBox.TabStop = False
        Me.CurrentAccessBox.Text = "Current Access Level"
        '
        'ApplyAccessButton
        '
        Me.ApplyAccessButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyAccessButton.Location = New System.Drawing.Point(444, 11)
        Me.ApplyAccessButton.Name = "ApplyAccessButton"
        Me.ApplyAccessButton.Size = New System.Drawing.Size(45, 20)
        Me.ApplyAccessButton.TabIndex = 11
        Me.ApplyAccessButton.Text = "Apply"
        Me.ApplyAccessButton.UseVisualStyleBackColor = True
        '
        'CurSupervisorRadio
        '
        Me.CurSupervisorRadio.AutoSize = True
        Me.CurSupervisorRadio.Location = New System.Drawing.Point(331, 12)
        Me.CurSupervisorRadio.Name = "CurSupervisorRadio"
        Me.CurSupervisorRadio.Size = New System.Drawing.Size(75, 17)
        Me.CurSupervisorRadio.TabIndex = 2
        Me.CurSupervisorRadio.TabStop = True
        Me.CurSupervisorRadio.Text = "Supervisor"
        Me.CurSupervisorRadio.UseVisualStyleBackColor = True
        '
        'CurOperatorRadio
        '
        Me.CurOperatorRadio.AutoSize = True
        Me.CurOperatorRadio.Location = New System.Drawing.Point(236, 12)
        Me.CurOperatorRadio.Name = "CurOperatorRadio"
        Me.CurOperatorRadio.Size = New System.Drawing.Size(66, 17)
        Me.CurOperatorRadio.TabIndex = 1
        Me.CurOperatorRadio.TabStop = True
        Me.CurOperatorRadio.Text = "Operator"
        Me.CurOperatorRadio.UseVisualStyleBackColor = True
        '
        'CurDesignerRadio
        '
        Me.CurDesignerRadio.AutoSize = True
        Me.CurDesignerRadio.Location = New System.Drawing.Point(138, 12)
        Me.CurDesignerRadio.Name = "CurDesignerRadio"
        Me.CurDesignerRadio.Size = New System.Drawing.Size(67, 17)
        Me.CurDesignerRadio.TabIndex = 0
        Me.CurDesignerRadio.TabStop = True
        Me.CurDesignerRadio.Text = "Designer"
        Me.CurDesignerRadio.UseVisualStyleBackColor = True
        '
        'NewOperatorPasswordBox
        '
        Me.NewOperatorPasswordBox.Controls.Add(Me.SetNewOperatorButton)
        Me.NewOperatorPasswordBox.Controls.Add(Me.NewOperatorPassStatusLabel)
        Me.NewOperatorPasswordBox.Controls.Add(Me.NewOperatorPassword)
        Me.NewOperatorPasswordBox.Controls.Add(Me.NewOperatorPassword2)
        Me.NewOperatorPasswordBox.Controls.Add(Me.Label8)
        Me.NewOperatorPasswordBox.Controls.Add(Me.Label9)
        Me.NewOperatorPasswordBox.Enabled = False
        Me.NewOperatorPasswordBox.Location = New System.Drawing.Point(195, 44)
        Me.NewOperatorPasswordBox.Name = "NewOperatorPasswordBox"
        Me.NewOperatorPasswordBox.Size = New System.Drawing.Size(183, 90)
        Me.NewOperatorPasswordBox.TabIndex = 11
        Me.NewOperatorPasswordBox.TabStop = False
        Me.NewOperatorPasswordBox.Text = "New Operator Password"
        '
        'SetNewOperatorButton
        '
        Me.SetNewOperatorButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetNewOperatorButton.Location = New System.Drawing.Point(131, 67)
        Me.SetNewOperatorButton.Name = "SetNewOperatorButton"
        Me.SetNewOperatorButton.Size = New System.Drawing.Size(45, 18)
        Me.SetNewOperatorButton.TabIndex = 10
        Me.SetNewOperatorButton.Text = "Set"
        Me.SetNewOperatorButton.UseVisualStyleBackColor = True
        '
        'NewOperatorPassStatusLabel
        '
        Me.NewOperatorPassStatusLabel.Location = New System.Drawing.Point(6, 72)
        Me.NewOperatorPassStatusLabel.Name = "NewOperatorPassStatusLabel"
        Me.NewOperatorPassStatusLabel.Size = New System.Drawing.Size(116, 13)
        Me.NewOperatorPassStatusLabel.TabIndex = 9
        Me.NewOperatorPassStatusLabel.Text = "Entries Match"
        Me.NewOperatorPassStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NewOperatorPassword
        '
        Me.NewOperatorPassword.Location = New System.Drawing.Point(78, 15)
        Me.NewOperatorPassword.Name = "NewOperatorPassword"
        Me.NewOperatorPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewOperatorPassword.Size = New System.Drawing.Size(100, 20)
        Me.NewOperatorPassword.TabIndex = 5
        Me.NewOperatorPassword.UseSystemPasswordChar = True
        '
        'NewOperatorPassword2
        '
        Me.NewOperatorPassword2.Location = New System.Drawing.Point(78, 41)
        Me.NewOperatorPassword2.Name = "NewOperatorPassword2"
        Me.NewOperatorPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewOperatorPassword2.Size = New System.Drawing.Size(100, 20)
        Me.NewOperatorPassword2.TabIndex = 6
        Me.NewOperatorPassword2.UseSystemPasswordChar = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(29, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Re-Type:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(0, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "New Password:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabDetail
        '
        Me.TabDetail.Controls.Add(Me.SupervisorAccessBox)
        Me.TabDetail.Controls.Add(Me.OperatorAccessBox)
        Me.TabDetail.Location = New System.Drawing.Point(4, 22)
        Me.TabDetail.Name = "TabDetail"
        Me.TabDetail.Size = New System.Drawing.Size(572, 274)
        Me.TabDetail.TabIndex = 2
        Me.TabDetail.Text = "Access Detail"
        Me.TabDetail.UseVisualStyleBackColor = True
        '
        'SupervisorAccessBox
        '
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckICUI)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckLoadPreset)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckSavePreset)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckBeamSteering)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckAutoSave)
        Me.SupervisorAccessBox.Controls.Add(Me.ApplySupervisorAccess)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckMonitor)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckShelf)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckEQ)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckPass)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckPrioritySettings)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckCNRouting)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckDelay)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckCNOut)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckMain)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckPriority)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckCompressor)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckPower)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckMutes)
        Me.SupervisorAccessBox.Controls.Add(Me.SupCheckInputGain)
        Me.SupervisorAccessBox.Location = New System.Drawing.Point(3, 138)
        Me.SupervisorAccessBox.Name = "SupervisorAccessBox"
        Me.SupervisorAccessBox.Size = New System.Drawing.Size(566, 131)
        Me.SupervisorAccessBox.TabIndex = 14
        Me.SupervisorAccessBox.TabStop = False
        Me.SupervisorAccessBox.Text = "Supervisor Accessible Controls"
        '
        'SupCheckICUI
        '
        Me.SupCheckICUI.AutoSize = True
        Me.SupCheckICUI.Location = New System.Drawing.Point(414, 88)
        Me.SupCheckICUI.Name = "SupCheckICUI"
        Me.SupCheckICUI.Size = New System.Drawing.Size(119, 17)
        Me.SupCheckICUI.TabIndex = 22
        Me.SupCheckICUI.Text = "Iconyx On Board UI"
        Me.SupCheckICUI.UseVisualStyleBackColor = True
        '
        'SupCheckLoadPreset
        '
        Me.SupCheckLoadPreset.AutoSize = True
        Me.SupCheckLoadPreset.Location = New System.Drawing.Point(414, 65)
        Me.SupCheckLoadPreset.Name = "SupCheckLoadPreset"
        Me.SupCheckLoadPreset.Size = New System.Drawing.Size(117, 17)
        Me.SupCheckLoadPreset.TabIndex = 21
        Me.SupCheckLoadPreset.Text = "Load Iconyx Preset"
        Me.SupCheckLoadPreset.UseVisualStyleBackColor = True
        '
        'SupCheckSavePreset
        '
        Me.SupCheckSavePreset.AutoSize = True
        Me.SupCheckSavePreset.Location = New System.Drawing.Point(414, 42)
        Me.SupCheckSavePreset.Name = "SupCheckSavePreset"
        Me.SupCheckSavePreset.Size = New System.Drawing.Size(118, 17)
        Me.SupCheckSavePreset.TabIndex = 20
        Me.SupCheckSavePreset.Text = "Save Iconyx Preset"
        Me.SupCheckSavePreset.UseVisualStyleBackColor = True
        '
        'SupCheckBeamSteering
        '
        Me.SupCheckBeamSteering.AutoSize = True
        Me.SupCheckBeamSteering.Location = New System.Drawing.Point(414, 19)
        Me.SupCheckBeamSteering.Name = "SupCheckBeamSteering"
        Me.SupCheckBeamSteering.Size = New System.Drawing.Size(95, 17)
        Me.SupCheckBeamSteering.TabIndex = 19
        Me.SupCheckBeamSteering.Text = "Beam Steering"
        Me.SupCheckBeamSteering.UseVisualStyleBackColor = True
        '
        'SupCheckAutoSave
        '
        Me.SupCheckAutoSave.AutoSize = True
        Me.SupCheckAutoSave.Location = New System.Drawing.Point(281, 111)
        Me.SupCheckAutoSave.Name = "SupCheckAutoSave"
        Me.SupCheckAutoSave.Size = New System.Drawing.Size(101, 17)
        Me.SupCheckAutoSave.TabIndex = 15
        Me.SupCheckAutoSave.Text = "Auto-Save DSP"
        Me.SupCheckAutoSave.UseVisualStyleBackColor = True
        '
        'ApplySupervisorAccess
        '
        Me.ApplySupervisorAccess.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplySupervisorAccess.Location = New System.Drawing.Point(515, 105)
        Me.ApplySupervisorAccess.Name = "ApplySupervisorAccess"
        Me.ApplySupervisorAccess.Size = New System.Drawing.Size(45, 20)
        Me.ApplySupervisorAccess.TabIndex = 12
        Me.ApplySupervisorAccess.Text = "Apply"
        Me.ApplySupervisorAccess.UseVisualStyleBackColor = True
        '
        'SupCheckMonitor
        '
        Me.SupCheckMonitor.AutoSize = True
        Me.SupCheckMonitor.Location = New System.Drawing.Point(281, 88)
        Me.SupCheckMonitor.Name = "SupCheckMonitor"
        Me.SupCheckMonitor.Size = New System.Drawing.Size(100, 17)
        Me.SupCheckMonitor.TabIndex = 13
        Me.SupCheckMonitor.Text = "Monitor / Listen"
        Me.SupCheckMonitor.UseVisualStyleBackColor = True
        '
        'SupCheckShelf
        '
        Me.SupCheckShelf.AutoSize = True
        Me.SupCheckShelf.Location = New System.Drawing.Point(281, 65)
        Me.SupCheckShelf.Name = "SupCheckShelf"
        Me.SupCheckShelf.Size = New System.Drawing.Size(80, 17)
        Me.SupCheckShelf.TabIndex = 12
        Me.SupCheckShelf.Text = "Shelf Filters"
        Me.SupCheckShelf.UseVisualStyleBackColor = True
        '
        'SupCheckEQ
        '
        Me.SupCheckEQ.AutoSize = True
        Me.SupCheckEQ.Location = New System.Drawing.Point(281, 19)
        Me.SupCheckEQ.Name = "SupCheckEQ"
        Me.SupCheckEQ.Size = New System.Drawing.Size(127, 17)
        Me.SupCheckEQ.TabIndex = 11
        Me.SupCheckEQ.Text = "Parametric Equalizers"
        Me.SupCheckEQ.UseVisualStyleBackColor = True
        '
        'SupCheckPass
        '
        Me.SupCheckPass.AutoSize = True
        Me.SupCheckPass.Location = New System.Drawing.Point(281, 42)
        Me.SupCheckPass.Name = "SupCheckPass"
        Me.SupCheckPass.Size = New System.Drawing.Size(79, 17)
        Me.SupCheckPass.TabIndex = 10
        Me.SupCheckPass.Text = "Pass Filters"
        Me.SupCheckPass.UseVisualStyleBackColor = True
        '
        'SupCheckPrioritySettings
        '
        Me.SupCheckPrioritySettings.AutoSize = True
        Me.SupCheckPrioritySettings.Location = New System.Drawing.Point(134, 65)
        Me.SupCheckPrioritySettings.Name = "SupCheckPrioritySettings"
        Me.SupCheckPrioritySettings.Size = New System.Drawing.Size(141, 17)
        Me.SupCheckPrioritySettings.TabIndex = 9
        Me.SupCheckPrioritySettings.Text = "Priority Override Settings"
        Me.SupCheckPrioritySettings.UseVisualStyleBackColor = True
        '
        'SupCheckCNRouting
        '
        Me.SupCheckCNRouting.AutoSize = True
        Me.SupCheckCNRouting.Location = New System.Drawing.Point(134, 111)
        Me.SupCheckCNRouting.Name = "SupCheckCNRouting"
        Me.SupCheckCNRouting.Size = New System.Drawing.Size(109, 17)
        Me.SupCheckCNRouting.TabIndex = 8
        Me.SupCheckCNRouting.Text = "Calrilix Routing"
        Me.SupCheckCNRouting.UseVisualStyleBackColor = True
        '
        'SupCheckDelay
        '
        Me.SupCheckDelay.AutoSize = True
        Me.SupCheckDelay.Location = New System.Drawing.Point(6, 111)
        Me.SupCheckDelay.Name = "SupCheckDelay"
        Me.SupCheckDelay.Size = New System.Drawing.Size(53, 17)
        Me.SupCheckDelay.TabIndex = 7
        Me.SupCheckDelay.Text = "Delay"
        Me.SupCheckDelay.UseVisualStyleBackColor = True
        '
        'SupCheckCNOut
        '
        Me.SupCheckCNOut.AutoSize = True
        Me.SupCheckCNOut.Location = New System.Drawing.Point(134, 88)
        Me.SupCheckCNOut.Name = "SupCheckCNOut"
        Me.SupCheckCNOut.Size = New System.Drawing.Size(104, 17)
        Me.SupCheckCNOut.TabIndex = 6
        Me.SupCheckCNOut.Text = "Calrilix Output"
        Me.SupCheckCNOut.UseVisualStyleBackColor = True
        '
        'SupCheckMain
        '
        Me.SupCheckMain.AutoSize = True
        Me.SupCheckMain.Location = New System.Drawing.Point(134, 19)
        Me.SupCheckMain.Name = "SupCheckMain"
        Me.SupCheckMain.Size = New System.Drawing.Size(76, 17)
        Me.SupCheckMain.TabIndex = 5
        Me.SupCheckMain.Text = "Main Input"
        Me.SupCheckMain.UseVisualStyleBackColor = True
        '
        'SupCheckPriority
        '
        Me.SupCheckPriority.AutoSize = True
        Me.SupCheckPriority.Location = New System.Drawing.Point(134, 42)
        Me.SupCheckPriority.Name = "SupCheckPriority"
        Me.SupCheckPriority.Size = New System.Drawing.Size(84, 17)
        Me.SupCheckPriority.TabIndex = 4
        Me.SupCheckPriority.Text = "Priority Input"
        Me.SupCheckPriority.UseVisualStyleBackColor = True
        '
        'SupCheckCompressor
        '
        Me.SupCheckCompressor.AutoSize = True
        Me.SupCheckCompressor.Location = New System.Drawing.Point(6, 88)
        Me.SupCheckCompressor.Name = "SupCheckCompressor"
        Me.SupCheckCompressor.Size = New System.Drawing.Size(122, 17)
        Me.SupCheckCompressor.TabIndex = 3
        Me.SupCheckCompressor.Text = "Compressor Settings"
        Me.SupCheckCompressor.UseVisualStyleBackColor = True
        '
        'SupCheckPower
        '
        Me.SupCheckPower.AutoSize = True
        Me.SupCheckPower.Location = New System.Drawing.Point(6, 65)
        Me.SupCheckPower.Name = "SupCheckPower"
        Me.SupCheckPower.Size = New System.Drawing.Size(56, 17)
        Me.SupCheckPower.TabIndex = 2
        Me.SupCheckPower.Text = "Power"
        Me.SupCheckPower.UseVisualStyleBackColor = True
        '
        'SupCheckMutes
        '
        Me.SupCheckMutes.AutoSize = True
        Me.SupCheckMutes.Location = New System.Drawing.Point(6, 42)
        Me.SupCheckMutes.Name = "SupCheckMutes"
        Me.SupCheckMutes.Size = New System.Drawing.Size(55, 17)
        Me.SupCheckMutes.TabIndex = 1
        Me.SupCheckMutes.Text = "Mutes"
        Me.SupCheckMutes.UseVisualStyleBackColor = True
        '
        'SupCheckInputGain
        '
        Me.SupCheckInputGain.AutoSize = True
        Me.SupCheckInputGain.Location = New System.Drawing.Point(6, 19)
        Me.SupCheckInputGain.Name = "SupCheckInputGain"
        Me.SupCheckInputGain.Size = New System.Drawing.Size(75, 17)
        Me.SupCheckInputGain.TabIndex = 0
        Me.SupCheckInputGain.Text = "Input Gain"
        Me.SupCheckInputGain.UseVisualStyleBackColor = True
        '
        'OperatorAccessBox
        '
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckICUI)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckLoadPreset)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckSavePreset)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckBeamSteering)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckAutoSave)
        Me.OperatorAccessBox.Controls.Add(Me.ApplyOperatorAccess)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckMonitor)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckShelf)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckEQ)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckPass)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckPrioritySettings)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckCNRouting)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckDelay)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckCNOut)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckMain)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckPriority)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckCompressor)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckPower)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckMutes)
        Me.OperatorAccessBox.Controls.Add(Me.OpCheckInputGain)
        Me.OperatorAccessBox.Location = New System.Drawing.Point(3, 3)
        Me.OperatorAccessBox.Name = "OperatorAccessBox"
        Me.OperatorAccessBox.Size = New System.Drawing.Size(566, 131)
        Me.OperatorAccessBox.TabIndex = 13
        Me.OperatorAccessBox.TabStop = False
        Me.OperatorAccessBox.Text = "Operator Accessible Controls"
        '
        'OpCheckICUI
        '
        Me.OpCheckICUI.AutoSize = True
        Me.OpCheckICUI.Location = New System.Drawing.Point(414, 88)
        Me.OpCheckICUI.Name = "OpCheckICUI"
        Me.OpCheckICUI.Size = New System.Drawing.Size(119, 17)
        Me.OpCheckICUI.TabIndex = 18
        Me.OpCheckICUI.Text = "Iconyx On Board UI"
        Me.OpCheckICUI.UseVisualStyleBackColor = True
        '
        'OpCheckLoadPreset
        '
        Me.OpCheckLoadPreset.AutoSize = True
        Me.OpCheckLoadPreset.Location = New System.Drawing.Point(414, 65)
        Me.OpCheckLoadPreset.Name = "OpCheckLoadPreset"
        Me.OpCheckLoadPreset.Size = New System.Drawing.Size(117, 17)
        Me.OpCheckLoadPreset.TabIndex = 17
        Me.OpCheckLoadPreset.Text = "Load Iconyx Preset"
        Me.OpCheckLoadPreset.UseVisualStyleBackColor = True
        '
        'OpCheckSavePreset
        '
        Me.OpCheckSavePreset.AutoSize = True
        Me.OpCheckSavePreset.Location = New System.Drawing.Point(414, 42)
        Me.OpCheckSavePreset.Name = "OpCheckSavePreset"
        Me.OpCheckSavePreset.Size = New System.Drawing.Size(118, 17)
        Me.OpCheckSavePreset.TabIndex = 16
        Me.OpCheckSavePreset.Text = "Save Iconyx Preset"
        Me.OpCheckSavePreset.UseVisualStyleBackColor = True
        '
        'OpCheckBeamSteering
        '
        Me.OpCheckBeamSteering.AutoSize = True
        Me.OpCheckBeamSteering.Location = New System.Drawing.Point(414, 19)
        Me.OpCheckBeamSteering.Name = "OpCheckBeamSteering"
        Me.OpCheckBeamSteering.Size = New System.Drawing.Size(95, 17)
        Me.OpCheckBeamSteering.TabIndex = 15
        Me.OpCheckBeamSteering.Text = "Beam Steering"
        Me.OpCheckBeamSteering.UseVisualStyleBackColor = True
        '
        'OpCheckAutoSave
        '
        Me.OpCheckAutoSave.AutoSize = True
        Me.OpCheckAutoSave.Location = New System.Drawing.Point(281, 111)
        Me.OpCheckAutoSave.Name = "OpCheckAutoSave"
        Me.OpCheckAutoSave.Size = New System.Drawing.Size(101, 17)
        Me.OpCheckAutoSave.TabIndex = 14
        Me.OpCheckAutoSave.Text = "Auto-Save DSP"
        Me.OpCheckAutoSave.UseVisualStyleBackColor = True
        '
        'ApplyOperatorAccess
        '
        Me.ApplyOperatorAccess.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyOperatorAccess.Location = New System.Drawing.Point(515, 105)
        Me.ApplyOperatorAccess.Name = "ApplyOperatorAccess"
        Me.ApplyOperatorAccess.Size = New System.Drawing.Size(45, 20)
        Me.ApplyOperatorAccess.TabIndex = 12
        Me.ApplyOperatorAccess.Text = "Apply"
        Me.ApplyOperatorAccess.UseVisualStyleBackColor = True
        '
        'OpCheckMonitor
        '
        Me.OpCheckMonitor.AutoSize = True
        Me.OpCheckMonitor.Location = New System.Drawing.Point(281, 88)
        Me.OpCheckMonitor.Name = "OpCheckMonitor"
        Me.OpCheckMonitor.Size = New System.Drawing.Size(100, 17)
        Me.OpCheckMonitor.TabIndex = 13
        Me.OpCheckMonitor.Text = "Monitor / Listen"
        Me.OpCheckMonitor.UseVisualStyleBackColor = True
        '
        'OpCheckShelf
        '
        Me.OpCheckShelf.AutoSize = True
        Me.OpCheckShelf.Location = New System.Drawing.Point(281, 65)
        Me.OpCheckShelf.Name = "OpCheckShelf"
        Me.OpCheckShelf.Size = New System.Drawing.Size(80, 17)
        Me.OpCheckShelf.TabIndex = 12
        Me.OpCheckShelf.Text = "Shelf Filters"
        Me.OpCheckShelf.UseVisualStyleBackColor = True
        '
        'OpCheckEQ
        '
        Me.OpCheckEQ.AutoSize = True
        Me.OpCheckEQ.Location = New System.Drawing.Point(281, 19)
        Me.OpCheckEQ.Name = "OpCheckEQ"
        Me.OpCheckEQ.Size = New System.Drawing.Size(127, 17)
        Me.OpCheckEQ.TabIndex = 11
        Me.OpCheckEQ.Text = "Parametric Equalizers"
        Me.OpCheckEQ.UseVisualStyleBackColor = True
        '
        'OpCheckPass
        '
        Me.OpCheckPass.AutoSize = True
        Me.OpCheckPass.Location = New System.Drawing.Point(281, 42)
        Me.OpCheckPass.Name = "OpCheckPass"
        Me.OpCheckPass.Size = New System.Drawing.Size(79, 17)
        Me.OpCheckPass.TabIndex = 10
        Me.OpCheckPass.Text = "Pass Filters"
        Me.OpCheckPass.UseVisualStyleBackColor = True
        '
        'OpCheckPrioritySettings
        '
        Me.OpCheckPrioritySettings.AutoSize = True
        Me.OpCheckPrioritySettings.Location = New System.Drawing.Point(134, 65)
        Me.OpCheckPrioritySettings.Name = "OpCheckPrioritySettings"
        Me.OpCheckPrioritySettings.Size = New System.Drawing.Size(141, 17)
        Me.OpCheckPrioritySettings.TabIndex = 9
        Me.OpCheckPrioritySettings.Text = "Priority Override Settings"
        Me.OpCheckPrioritySettings.UseVisualStyleBackColor = True
        '
        'OpCheckCNRouting
        '
        Me.OpCheckCNRouting.AutoSize = True
        Me.OpCheckCNRouting.Location = New System.Drawing.Point(134, 111)
        Me.OpCheckCNRouting.Name = "OpCheckCNRouting"
        Me.OpCheckCNRouting.Size = New System.Drawing.Size(109, 17)
        Me.OpCheckCNRouting.TabIndex = 8
        Me.OpCheckCNRouting.Text = "Calrilix Routing"
        Me.OpCheckCNRouting.UseVisualStyleBackColor = True
        '
        'OpCheckDelay
        '
        Me.OpCheckDelay.AutoSize = True
        Me.OpCheckDelay.Location = New System.Drawing.Point(6, 111)
        Me.OpCheckDelay.Name = "OpCheckDelay"
        Me.OpCheckDelay.Size = New System.Drawing.Size(53, 17)
        Me.OpCheckDelay.TabIndex = 7
        Me.OpCheckDelay.Text = "Delay"
        Me.OpCheckDelay.UseVisualStyleBackColor = True
        '
        'OpCheckCNOut
        '
        Me.OpCheckCNOut.AutoSize = True
        Me.OpCheckCNOut.Location = New System.Drawing.Point(134, 88)
        Me.OpCheckCNOut.Name = "OpCheckCNOut"
        Me.OpCheckCNOut.Size = New System.Drawing.Size(104, 17)
        Me.OpCheckCNOut.TabIndex = 6
        Me.OpCheckCNOut.Text = "Calrilix Output"
        Me.OpCheckCNOut.UseVisualStyleBackColor = True
        '
        'OpCheckMain
        '
        Me.OpCheckMain.AutoSize = True
        Me.OpCheckMain.Location = New System.Drawing.Point(134, 19)
        Me.OpCheckMain.Name = "OpCheckMain"
        Me.OpCheckMain.Size = New System.Drawing.Size(76, 17)
        Me.OpCheckMain.TabIndex = 5
        Me.OpCheckMain.Text = "Main Input"
        Me.OpCheckMain.UseVisualStyleBackColor = True
        '
        'OpCheckPriority
        '
        Me.OpCheckPriority.AutoSize = True
        Me.OpCheckPriority.Location = New System.Drawing.Point(134, 42)
        Me.OpCheckPriority.Name = "OpCheckPriority"
        Me.OpCheckPriority.Size = New System.Drawing.Size(84, 17)
        Me.OpCheckPriority.TabIndex = 4
        Me.OpCheckPriority.Text = "Priority Input"
        Me.OpCheckPriority.UseVisualStyleBackColor = True
        '
        'OpCheckCompressor
        '
        Me.OpCheckCompressor.AutoSize = True
        Me.OpCheckCompressor.Location = New System.Drawing.Point(6, 88)
        Me.OpCheckCompressor.Name = "OpCheckCompressor"
        Me.OpCheckCompressor.Size = New System.Drawing.Size(122, 17)
        Me.OpCheckCompressor.TabIndex = 3
        Me.OpCheckCompressor.Text = "Compressor Settings"
        Me.OpCheckCompressor.UseVisualStyleBackColor = True
        '
        'OpCheckPower
        '
        Me.OpCheckPower.AutoSize = True
        Me.OpCheckPower.Location = New System.Drawing.Point(6, 65)
        Me.OpCheckPower.Name = "OpCheckPower"
        Me.OpCheckPower.Size = New System.Drawing.Size(56, 17)
        Me.OpCheckPower.TabIndex = 2
        Me.OpCheckPower.Text = "Power"
        Me.OpCheckPower.UseVisualStyleBackColor = True
        '
        'OpCheckMutes
        '
        Me.OpCheckMutes.AutoSize = True
        Me.OpCheckMutes.Location = New System.Drawing.Point(6, 42)
        Me.OpCheckMutes.Name = "OpCheckMutes"
        Me.OpCheckMutes.Size = New System.Drawing.Size(55, 17)
        Me.OpCheckMutes.TabIndex = 1
        Me.OpCheckMutes.Text = "Mutes"
        Me.OpCheckMutes.UseVisualStyleBackColor = True
        '
        'OpCheckInputGain
        '
        Me.OpCheckInputGain.AutoSize = True
        Me.OpCheckInputGain.Location = New System.Drawing.Point(6, 19)
        Me.OpCheckInputGain.Name = "OpCheckInputGain"
        Me.OpCheckInputGain.Size = New System.Drawing.Size(75, 17)
        Me.OpCheckInputGain.TabIndex = 0
        Me.OpCheckInputGain.Text = "Input Gain"
        Me.OpCheckInputGain.UseVisualStyleBackColor = True
        '
        'TabSpeakerLock
        '
        Me.TabSpeakerLock.Controls.Add(Me.LockSpeakerBox)
        Me.TabSpeakerLock.Location = New System.Drawing.Point(4, 22)
        Me.TabSpeakerLock.Name = "TabSpeakerLock"
        Me.TabSpeakerLock.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSpeakerLock.Size = New System.Drawing.Size(572, 274)
        Me.TabSpeakerLock.TabIndex = 1
        Me.TabSpeakerLock.Text = "Speaker Passwords"
        Me.TabSpeakerLock.UseVisualStyleBackColor = True
        '
        'PasswordProtect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 405)
        Me.Controls.Add(Me.TabPassControls)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.AuthenticateButton)
        Me.Controls.Add(Me.PassStatusLabel)
        Me.Controls.Add(Me.PasswordText)
        Me.Controls.Add(Me.EnterPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PasswordProtect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Password Protection"
        Me.NewDesignerPasswordBox.ResumeLayout(False)
        Me.NewDesignerPasswordBox.PerformLayout()
        Me.DefaultProjectBox.ResumeLayout(False)
        Me.DefaultProjectBox.PerformLayout()
        Me.LockSpeakerBox.ResumeLayout(False)
        Me.LockSpeakerBox.PerformLayout()
        Me.TabPassControls.ResumeLayout(False)
        Me.TabAccess.ResumeLayout(False)
        Me.NewSupervisorPasswordBox.ResumeLayout(False)
        Me.NewSupervisorPasswordBox.PerformLayout()
        Me.CurrentAccessBox.ResumeLayout(False)
        Me.CurrentAccessBox.PerformLayout()
        Me.NewOperatorPasswordBox.ResumeLayout(False)
        Me.NewOperatorPasswordBox.PerformLayout()
        Me.TabDetail.ResumeLayout(False)
        Me.SupervisorAccessBox.ResumeLayout(False)
        Me.SupervisorAccessBox.PerformLayout()
        Me.OperatorAccessBox.ResumeLayout(False)
        Me.OperatorAccessBox.PerformLayout()
        Me.TabSpeakerLock.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DefaultProjectFilename As System.Windows.Forms.Label
    Friend WithEvents BrowseDefaultButton As System.Windows.Forms.Button
    Friend WithEvents EnterPassword As System.Windows.Forms.Label
    Friend WithEvents PasswordText As System.Windows.Forms.TextBox
    Friend WithEvents NewDesignerPassword As System.Windows.Forms.TextBox
    Friend WithEvents NewDesignerPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NewDesignerPasswordBox As System.Windows.Forms.GroupBox
    Friend WithEvents NewDesignerPassStatusLabel As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PassStatusLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultProjectBox As System.Windows.Forms.GroupBox
    Friend WithEvents LockSpeakerBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents LockAllButton As System.Windows.Forms.Button
    Friend WithEvents UnlockSpeakerButton As System.Windows.Forms.Button
    Friend WithEvents UnlockAllButton As System.Windows.Forms.Button
    Friend WithEvents LockSpeakerButton As System.Windows.Forms.Button
    Friend WithEvents LockedBoxes As System.Windows.Forms.ListBox
    Friend WithEvents UnlockedBoxes As System.Windows.Forms.ListBox
    Friend WithEvents WinkLocked As System.Windows.Forms.Button
    Friend WithEvents WinkUnlocked As System.Windows.Forms.Button
    Friend WithEvents AuthenticateButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents SetNewDesignerButton As System.Windows.Forms.Button
    Friend WithEvents TabPassControls As System.Windows.Forms.TabControl
    Friend WithEvents TabAccess As System.Windows.Forms.TabPage
    Friend WithEvents TabSpeakerLock As System.Windows.Forms.TabPage
    Friend WithEvents DefSupervisorRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DefOperatorRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DefDesignerRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NewOperatorPasswordBox As System.Windows.Forms.GroupBox
    Friend WithEvents SetNewOperatorButton As System.Windows.Forms.Button
    Friend WithEvents NewOperatorPassStatusLabel As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NewOperatorPassword As System.Windows.Forms.TextBox
    Friend WithEvents NewOperatorPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents CurrentAccessBox As System.Windows.Forms.GroupBox
    Friend WithEvents CurSupervisorRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CurOperatorRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CurDesignerRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ApplyAccessButton As System.Windows.Forms.Button
    Friend WithEvents SetDefaultButton As System.Windows.Forms.Button
    Friend WithEvents ResetDefaultProjectButton As System.Windows.Forms.Button
    Friend WithEvents OperatorAccessBox As System.Windows.Forms.GroupBox
    Friend WithEvents OpCheckCompressor As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckPower As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckMutes As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckInputGain As System.Windows.Forms.CheckBox
    Friend WithEvents TabDetail As System.Windows.Forms.TabPage
    Friend WithEvents OpCheckCNOut As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckMain As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckPriority As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckPrioritySettings As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckCNRouting As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckDelay As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckEQ As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckPass As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckShelf As System.Windows.Forms.CheckBox
    Friend WithEvents ApplyOperatorAccess As System.Windows.Forms.Button
    Friend WithEvents SupervisorAccessBox As System.Windows.Forms.GroupBox
    Friend WithEvents ApplySupervisorAccess As System.Windows.Forms.Button
    Friend WithEvents SupCheckMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckShelf As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckEQ As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckPass As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckPrioritySettings As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckCNRouting As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckDelay As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckCNOut As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckMain As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckPriority As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckCompressor As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckPower As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckMutes As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckInputGain As System.Windows.Forms.CheckBox
    Friend WithEvents NewSupervisorPasswordBox As System.Windows.Forms.GroupBox
    Friend WithEvents SetNewSupervisorButton As System.Windows.Forms.Button
    Friend WithEvents NewSupervisorPassStatusLabel As System.Windows.Forms.Label
    Friend WithEvents NewSupervisorPassword As System.Windows.Forms.TextBox
    Friend WithEvents NewSupervisorPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SupCheckAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckICUI As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckLoadPreset As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckSavePreset As System.Windows.Forms.CheckBox
    Friend WithEvents SupCheckBeamSteering As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckICUI As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckLoadPreset As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckSavePreset As System.Windows.Forms.CheckBox
    Friend WithEvents OpCheckBeamSteering As System.Windows.Forms.CheckBox
End Class
