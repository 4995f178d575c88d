<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TinyHorizPanel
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
        Me.components = New System.ComponentModel.Container
        Me.ToolTipTiny = New System.Windows.Forms.ToolTip(Me.components)
        Me.WinkButton = New System.Windows.Forms.Button
        Me.MuteButton = New System.Windows.Forms.Button
        Me.SignalPresentButton = New System.Windows.Forms.Button
        Me.PowerButton = New System.Windows.Forms.Button
        Me.StatLabel = New System.Windows.Forms.Label
        Me.NameLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'WinkButton
        '
        Me.WinkButton.BackColor = System.Drawing.Color.Black
        Me.WinkButton.BackgroundImage = My.Resources.Resources.small_wink_off
        Me.WinkButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.WinkButton.FlatAppearance.BorderSize = 0
        Me.WinkButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WinkButton.Location = New System.Drawing.Point(4, 24)
        Me.WinkButton.Margin = New System.Windows.Forms.Padding(0)
        Me.WinkButton.Name = "WinkButton"
        Me.WinkButton.Size = New System.Drawing.Size(17, 17)
        Me.WinkButton.TabIndex = 5
        Me.ToolTipTiny.SetToolTip(Me.WinkButton, "Wink Light")
        Me.WinkButton.UseVisualStyleBackColor = False
        '
        'MuteButton
        '
        Me.MuteButton.BackColor = System.Drawing.Color.Black
        Me.MuteButton.BackgroundImage = My.Resources.Resources.small_mute_off
        Me.MuteButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MuteButton.FlatAppearance.BorderSize = 0
        Me.MuteButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MuteButton.Location = New System.Drawing.Point(149, 4)
        Me.MuteButton.Margin = New System.Windows.Forms.Padding(0)
        Me.MuteButton.Name = "MuteButton"
        Me.MuteButton.Size = New System.Drawing.Size(17, 17)
        Me.MuteButton.TabIndex = 3
        Me.ToolTipTiny.SetToolTip(Me.MuteButton, "Toggle Mute")
        Me.MuteButton.UseVisualStyleBackColor = False
        '
        'SignalPresentButton
        '
        Me.SignalPresentButton.BackColor = System.Drawing.Color.Black
        Me.SignalPresentButton.BackgroundImage = My.Resources.Resources.small_signal_off
        Me.SignalPresentButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SignalPresentButton.FlatAppearance.BorderSize = 0
        Me.SignalPresentButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SignalPresentButton.Location = New System.Drawing.Point(149, 24)
        Me.SignalPresentButton.Margin = New System.Windows.Forms.Padding(0)
        Me.SignalPresentButton.Name = "SignalPresentButton"
        Me.SignalPresentButton.Size = New System.Drawing.Size(17, 17)
        Me.SignalPresentButton.TabIndex = 2
        Me.ToolTipTiny.SetToolTip(Me.SignalPresentButton, "Signal Presence")
        Me.SignalPresentButton.UseVisualStyleBackColor = False
        '
        'PowerButton
        '
        Me.PowerButton.BackColor = System.Drawing.Color.Black
        Me.PowerButton.BackgroundImage = My.Resources.Resources.small_power_off
        Me.PowerButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PowerButton.FlatAppearance.BorderSize = 0
        Me.PowerButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PowerButton.Location = New System.Drawing.Point(4, 4)
        Me.PowerButton.Margin = New System.Windows.Forms.Padding(0)
        Me.PowerButton.Name = "PowerButton"
        Me.PowerButton.Size = New System.Drawing.Size(16, 17)
        Me.PowerButton.TabIndex = 0
        Me.ToolTipTiny.SetToolTip(Me.PowerButton, "Toggle Power")
        Me.PowerButton.UseVisualStyleBackColor = False
        '
        'StatLabel
        '
        Me.StatLabel.BackColor = System.Drawing.Color.Red
        Me.StatLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatLabel.ForeColor = System.Drawing.Color.Black
        Me.StatLabel.Location = New System.Drawing.Point(45, 23)
        Me.StatLabel.Name = "StatLabel"
        Me.StatLabel.Size = New System.Drawing.Size(80, 17)
        Me.StatLabel.TabIndex = 4
        Me.StatLabel.Text = "Unassigned"
        Me.StatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NameLabel
        '
        Me.NameLabel.AutoEllipsis = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.Location = New System.Drawing.Point(24, 5)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(122, 15)
        Me.NameLabel.TabIndex = 1
        Me.NameLabel.Text = "Speaker Name"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TinyHorizPanel
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.BackgroundImage = My.Resources.Resources.single_speaker_supervision_off
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.WinkButton)
        Me.Controls.Add(Me.StatLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.MuteButton)
        Me.Controls.Add(Me.PowerButton)
        Me.Controls.Add(Me.SignalPresentButton)
        Me.Name = "TinyHorizPanel"
        Me.Size = New System.Drawing.Size(170, 44)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MuteButton As System.Windows.Forms.Button
    Friend WithEvents SignalPresentButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents PowerButton As System.Windows.Forms.Button
    Friend WithEvents StatLabel As System.Windows.Forms.Label
    Friend WithEvents ToolTipTiny As System.Windows.Forms.ToolTip
    Friend WithEvents WinkButton As System.Windows.Forms.Button

End Class
