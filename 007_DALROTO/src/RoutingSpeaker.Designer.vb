<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoutingSpeaker
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RoutingContextMenuStrip = New DALROTO.RoutingContextMenuStrip()
        Me.Rx1 = New System.Windows.Forms.Button()
        Me.RxContextMenuStrip1 = New DALROTO.RxContextMenuStrip()
        Me.Rx2 = New System.Windows.Forms.Button()
        Me.RxContextMenuStrip2 = New DALROTO.RxContextMenuStrip()
        Me.Tx1 = New System.Windows.Forms.Button()
        Me.TxContextMenuStrip1 = New DALROTO.TxContextMenuStrip()
        Me.Tx2 = New System.Windows.Forms.Button()
        Me.TxContextMenuStrip2 = New DALROTO.TxContextMenuStrip()
        Me.MuteButton = New System.Windows.Forms.Button()
        Me.WinkButton = New System.Windows.Forms.Button()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.StatLabel = New System.Windows.Forms.Label()
        Me.ToolTipRouting = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'RoutingContextMenuStrip
        '
        Me.RoutingContextMenuStrip.Name = "RoutingContextMenuStrip"
        Me.RoutingContextMenuStrip.Size = New System.Drawing.Size(219, 220)
        '
        'Rx1
        '
        Me.Rx1.BackColor = System.Drawing.Color.Black
        Me.Rx1.BackgroundImage = My.Resources.Resources.in_off
        Me.Rx1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Rx1.ContextMenuStrip = Me.RxContextMenuStrip1
        Me.Rx1.FlatAppearance.BorderSize = 0
        Me.Rx1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Rx1.Location = New System.Drawing.Point(4, 4)
        Me.Rx1.Name = "Rx1"
        Me.Rx1.Size = New System.Drawing.Size(17, 17)
        Me.Rx1.TabIndex = 0
        Me.Rx1.UseVisualStyleBackColor = False
        '
        'RxContextMenuStrip1
        '
        Me.RxContextMenuStrip1.Name = "RxContextMenuStrip1"
        Me.RxContextMenuStrip1.Size = New System.Drawing.Size(161, 261)
        '
        'Rx2
        '
        Me.Rx2.BackColor = System.Drawing.Color.Black
        Me.Rx2.BackgroundImage = My.Resources.Resources.in_off
        Me.Rx2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Rx2.ContextMenuStrip = Me.RxContextMenuStrip2
        Me.Rx2.FlatAppearance.BorderSize = 0
        Me.Rx2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Rx2.Location = New System.Drawing.Point(4, 23)
        Me.Rx2.Name = "Rx2"
        Me.Rx2.Size = New System.Drawing.Size(17, 17)
        Me.Rx2.TabIndex = 1
        Me.Rx2.UseVisualStyleBackColor = False
        '
        'RxContextMenuStrip2
        '
        Me.RxContextMenuStrip2.Name = "RxContextMenuStrip2"
        Me.RxContextMenuStrip2.Size = New System.Drawing.Size(161, 261)
        '
        'Tx1
        '
        Me.Tx1.BackColor = System.Drawing.Color.Black
        Me.Tx1.BackgroundImage = My.Resources.Resources.out_off
        Me.Tx1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Tx1.ContextMenuStrip = Me.TxContextMenuStrip1
        Me.Tx1.FlatAppearance.BorderSize = 0
        Me.Tx1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tx1.Location = New System.Drawing.Point(149, 4)
        Me.Tx1.Name = "Tx1"
        Me.Tx1.Size = New System.Drawing.Size(17, 17)
        Me.Tx1.TabIndex = 2
        Me.Tx1.UseVisualStyleBackColor = False
        '
        'TxContextMenuStrip1
        '
        Me.TxContextMenuStrip1.Name = "TxContextMenuStrip1"
        Me.TxContextMenuStrip1.Size = New System.Drawing.Size(182, 206)
        '
        'Tx2
        '
        Me.Tx2.BackColor = System.Drawing.Color.Black
        Me.Tx2.BackgroundImage = My.Resources.Resources.out_off
        Me.Tx2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Tx2.ContextMenuStrip = Me.TxContextMenuStrip2
        Me.Tx2.FlatAppearance.BorderSize = 0
        Me.Tx2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tx2.Location = New System.Drawing.Point(149, 23)
        Me.Tx2.Name = "Tx2"
        Me.Tx2.Size = New System.Drawing.Size(17, 17)
        Me.Tx2.TabIndex = 3
        Me.Tx2.UseVisualStyleBackColor = False
        '
        'TxContextMenuStrip2
        '
        Me.TxContextMenuStrip2.Name = "TxContextMenuStrip2"
        Me.TxContextMenuStrip2.Size = New System.Drawing.Size(182, 206)
        '
        'MuteButton
        '
        Me.MuteButton.BackgroundImage = My.Resources.Resources.connect_mute_off
        Me.MuteButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MuteButton.FlatAppearance.BorderSize = 0
        Me.MuteButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MuteButton.Location = New System.Drawing.Point(128, 23)
        Me.MuteButton.Name = "MuteButton"
        Me.MuteButton.Size = New System.Drawing.Size(17, 17)
        Me.MuteButton.TabIndex = 4
        Me.MuteButton.UseVisualStyleBackColor = False
        '
        'WinkButton
        '
        Me.WinkButton.BackgroundImage = My.Resources.Resources.connect_wink_off
        Me.WinkButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.WinkButton.FlatAppearance.BorderSize = 0
        Me.WinkButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.WinkButton.Location = New System.Drawing.Point(25, 23)
        Me.WinkButton.Name = "WinkButton"
        Me.WinkButton.Size = New System.Drawing.Size(17, 17)
        Me.WinkButton.TabIndex = 5
        Me.WinkButton.UseVisualStyleBackColor = False
        '
        'NameLabel
        '
        Me.NameLabel.AutoEllipsis = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.Location = New System.Drawing.Point(23, 4)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(124, 17)
        Me.NameLabel.TabIndex = 6
        Me.NameLabel.Text = "NameLabel"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.StatLabel.TabIndex = 7
        Me.StatLabel.Text = "Offline"
        Me.StatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoutingSpeaker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.BackgroundImage = My.Resources.Resources.single_speaker_connect_off
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ContextMenuStrip = Me.RoutingContextMenuStrip
        Me.Controls.Add(Me.StatLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.WinkButton)
        Me.Controls.Add(Me.MuteButton)
        Me.Controls.Add(Me.Tx1)
        Me.Controls.Add(Me.Tx2)
        Me.Controls.Add(Me.Rx1)
        Me.Controls.Add(Me.Rx2)
        Me.Name = "RoutingSpeaker"
        Me.Size = New System.Drawing.Size(170, 44)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RoutingContextMenuStrip As DALROTO.RoutingContextMenuStrip
    Friend WithEvents Rx1 As System.Windows.Forms.Button
    Friend WithEvents Rx2 As System.Windows.Forms.Button
    Friend WithEvents Tx1 As System.Windows.Forms.Button
    Friend WithEvents Tx2 As System.Windows.Forms.Button
    Friend WithEvents RxContextMenuStrip1 As DALROTO.RxContextMenuStrip
    Friend WithEvents RxContextMenuStrip2 As DALROTO.RxContextMenuStrip
    Friend WithEvents TxContextMenuStrip1 As DALROTO.TxContextMenuStrip
    Friend WithEvents TxContextMenuStrip2 As DALROTO.TxContextMenuStrip
    Friend WithEvents MuteButton As System.Windows.Forms.Button
    Friend WithEvents WinkButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents StatLabel As System.Windows.Forms.Label
    Friend WithEvents ToolTipRouting As System.Windows.Forms.ToolTip

End Class
