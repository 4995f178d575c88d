<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageIPDialog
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.CurrentIPBox = New System.Windows.Forms.GroupBox()
        Me.NewCurrentIP = New DALROTO.IPTextBox()
        Me.SetCurrentIPButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CurrentIP = New System.Windows.Forms.Label()
        Me.CurrentIPLabel = New System.Windows.Forms.Label()
        Me.StartupIPBox = New System.Windows.Forms.GroupBox()
        Me.UseCurrentIPButton = New System.Windows.Forms.Button()
        Me.NewStartupIP = New DALROTO.IPTextBox()
        Me.ResetStartupIPButton = New System.Windows.Forms.Button()
        Me.SetStartupIPButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.StartupIP = New System.Windows.Forms.Label()
        Me.StartupIPLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CurrentIPBox.SuspendLayout()
        Me.StartupIPBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(131, 207)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'CurrentIPBox
        '
        Me.CurrentIPBox.Controls.Add(Me.NewCurrentIP)
        Me.CurrentIPBox.Controls.Add(Me.SetCurrentIPButton)
        Me.CurrentIPBox.Controls.Add(Me.Label3)
        Me.CurrentIPBox.Controls.Add(Me.CurrentIP)
        Me.CurrentIPBox.Controls.Add(Me.CurrentIPLabel)
        Me.CurrentIPBox.Location = New System.Drawing.Point(12, 12)
        Me.CurrentIPBox.Name = "CurrentIPBox"
        Me.CurrentIPBox.Size = New System.Drawing.Size(305, 70)
        Me.CurrentIPBox.TabIndex = 1
        Me.CurrentIPBox.TabStop = False
        Me.CurrentIPBox.Text = "Current IP"
        '
        'NewCurrentIP
        '
        Me.NewCurrentIP.Location = New System.Drawing.Point(60, 35)
        Me.NewCurrentIP.Name = "NewCurrentIP"
        Me.NewCurrentIP.Size = New System.Drawing.Size(136, 20)
        Me.NewCurrentIP.TabIndex = 4
        '
        'SetCurrentIPButton
        '
        Me.SetCurrentIPButton.Location = New System.Drawing.Point(204, 33)
        Me.SetCurrentIPButton.Name = "SetCurrentIPButton"
        Me.SetCurrentIPButton.Size = New System.Drawing.Size(38, 23)
        Me.SetCurrentIPButton.TabIndex = 7
        Me.SetCurrentIPButton.Text = "Set"
        Me.SetCurrentIPButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "New IP:"
        '
        'CurrentIP
        '
        Me.CurrentIP.Location = New System.Drawing.Point(57, 16)
        Me.CurrentIP.Name = "CurrentIP"
        Me.CurrentIP.Size = New System.Drawing.Size(100, 13)
        Me.CurrentIP.TabIndex = 1
        Me.CurrentIP.Text = "...."
        '
        'CurrentIPLabel
        '
        Me.CurrentIPLabel.AutoSize = True
        Me.CurrentIPLabel.Location = New System.Drawing.Point(31, 16)
        Me.CurrentIPLabel.Name = "CurrentIPLabel"
        Me.CurrentIPLabel.Size = New System.Drawing.Size(20, 13)
        Me.CurrentIPLabel.TabIndex = 0
        Me.CurrentIPLabel.Text = "IP:"
        '
        'StartupIPBox
        '
        Me.StartupIPBox.Controls.Add(Me.UseCurrentIPButton)
        Me.StartupIPBox.Controls.Add(Me.NewStartupIP)
        Me.StartupIPBox.Controls.Add(Me.ResetStartupIPButton)
        Me.StartupIPBox.Controls.Add(Me.SetStartupIPButton)
        Me.StartupIPBox.Controls.Add(Me.Label5)
        Me.StartupIPBox.Controls.Add(Me.StartupIP)
        Me.StartupIPBox.Controls.Add(Me.StartupIPLabel)
        Me.StartupIPBox.Location = New System.Drawing.Point(12, 88)
        Me.StartupIPBox.Name = "StartupIPBox"
        Me.StartupIPBox.Size = New System.Drawing.Size(305, 88)
        Me.StartupIPBox.TabIndex = 2
        Me.StartupIPBox.TabStop = False
        Me.StartupIPBox.Text = "Startup IP"
        '
        'UseCurrentIPButton
        '
        Me.UseCurrentIPButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseCurrentIPButton.Location = New System.Drawing.Point(60, 58)
        Me.UseCurrentIPButton.Name = "UseCurrentIPButton"
        Me.UseCurrentIPButton.Size = New System.Drawing.Size(64, 20)
        Me.UseCurrentIPButton.TabIndex = 9
        Me.UseCurrentIPButton.Text = "Current IP"
        Me.UseCurrentIPButton.UseVisualStyleBackColor = True
        '
        'NewStartupIP
        '
        Me.NewStartupIP.Location = New System.Drawing.Point(60, 35)
        Me.NewStartupIP.Name = "NewStartupIP"
        Me.NewStartupIP.Size = New System.Drawing.Size(136, 20)
        Me.NewStartupIP.TabIndex = 9
        '
        'ResetStartupIPButton
        '
        Me.ResetStartupIPButton.Location = New System.Drawing.Point(248, 33)
        Me.ResetStartupIPButton.Name = "ResetStartupIPButton"
        Me.ResetStartupIPButton.Size = New System.Drawing.Size(51, 23)
        Me.ResetStartupIPButton.TabIndex = 17
        Me.ResetStartupIPButton.Text = "Reset"
        Me.ResetStartupIPButton.UseVisualStyleBackColor = True
        '
        'SetStartupIPButton
        '
        Me.SetStartupIPButton.Location = New System.Drawing.Point(204, 33)
        Me.SetStartupIPButton.Name = "SetStartupIPButton"
        Me.SetStartupIPButton.Size = New System.Drawing.Size(38, 23)
        Me.SetStartupIPButton.TabIndex = 16
        Me.SetStartupIPButton.Text = "Set"
        Me.SetStartupIPButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "New IP:"
        '
        'StartupIP
        '
        Me.StartupIP.Location = New System.Drawing.Point(57, 16)
        Me.StartupIP.Name = "StartupIP"
        Me.StartupIP.Size = New System.Drawing.Size(100, 13)
        Me.StartupIP.TabIndex = 10
        Me.StartupIP.Text = "...."
        '
        'StartupIPLabel
        '
        Me.StartupIPLabel.AutoSize = True
        Me.StartupIPLabel.Location = New System.Drawing.Point(31, 16)
        Me.StartupIPLabel.Name = "StartupIPLabel"
        Me.StartupIPLabel.Size = New System.Drawing.Size(20, 13)
        Me.StartupIPLabel.TabIndex = 9
        Me.StartupIPLabel.Text = "IP:"
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(13, 179)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(303, 23)
        Me.StatusLabel.TabIndex = 3
        Me.StatusLabel.Text = "--"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ManageIPDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(329, 242)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.StartupIPBox)
        Me.Controls.Add(Me.CurrentIPBox)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManageIPDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage IP for MAC: "
        Me.CurrentIPBox.ResumeLayout(False)
        Me.CurrentIPBox.PerformLayout()
        Me.StartupIPBox.ResumeLayout(False)
        Me.StartupIPBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents CurrentIPBox As System.Windows.Forms.GroupBox
    Friend WithEvents StartupIPBox As System.Windows.Forms.GroupBox
    Friend WithEvents CurrentIP As System.Windows.Forms.Label
    Friend WithEvents CurrentIPLabel As System.Windows.Forms.Label
    Friend WithEvents SetCurrentIPButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ResetStartupIPButton As System.Windows.Forms.Button
    Friend WithEvents SetStartupIPButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents StartupIP As System.Windows.Forms.Label
    Friend WithEvents StartupIPLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents NewCurrentIP As DALROTO.IPTextBox
    Friend WithEvents NewStartupIP As DALROTO.IPTextBox
    Friend WithEvents UseCurrentIPButton As System.Windows.Forms.Button
End Class
