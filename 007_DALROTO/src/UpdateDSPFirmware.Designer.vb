<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateDSPFirmware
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
        Me.DoneButton = New System.Windows.Forms.Button
        Me.AboutBox = New System.Windows.Forms.GroupBox
        Me.Firmware = New System.Windows.Forms.Label
        Me.MAC = New System.Windows.Forms.Label
        Me.IP = New System.Windows.Forms.Label
        Me.MACLabel = New System.Windows.Forms.Label
        Me.FWLabel = New System.Windows.Forms.Label
        Me.IPLabel = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListAllCheckBox = New System.Windows.Forms.CheckBox
        Me.DownloadButton = New System.Windows.Forms.Button
        Me.FirmwareBox = New System.Windows.Forms.ListBox
        Me.AboutBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DoneButton
        '
        Me.DoneButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.DoneButton.Location = New System.Drawing.Point(158, 356)
        Me.DoneButton.Name = "DoneButton"
        Me.DoneButton.Size = New System.Drawing.Size(75, 23)
        Me.DoneButton.TabIndex = 0
        Me.DoneButton.Text = "Done"
        Me.DoneButton.UseVisualStyleBackColor = True
        '
        'AboutBox
        '
        Me.AboutBox.Controls.Add(Me.Firmware)
        Me.AboutBox.Controls.Add(Me.MAC)
        Me.AboutBox.Controls.Add(Me.IP)
        Me.AboutBox.Controls.Add(Me.MACLabel)
        Me.AboutBox.Controls.Add(Me.FWLabel)
        Me.AboutBox.Controls.Add(Me.IPLabel)
        Me.AboutBox.Location = New System.Drawing.Point(12, 12)
        Me.AboutBox.Name = "AboutBox"
        Me.AboutBox.Size = New System.Drawing.Size(367, 75)
        Me.AboutBox.TabIndex = 1
        Me.AboutBox.TabStop = False
        Me.AboutBox.Text = "Current Amp Data"
        '
        'Firmware
        '
        Me.Firmware.Location = New System.Drawing.Point(94, 50)
        Me.Firmware.Name = "Firmware"
        Me.Firmware.Size = New System.Drawing.Size(267, 17)
        Me.Firmware.TabIndex = 3
        Me.Firmware.Text = "Label6"
        Me.Firmware.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MAC
        '
        Me.MAC.Location = New System.Drawing.Point(94, 33)
        Me.MAC.Name = "MAC"
        Me.MAC.Size = New System.Drawing.Size(267, 17)
        Me.MAC.TabIndex = 3
        Me.MAC.Text = "Label4"
        Me.MAC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IP
        '
        Me.IP.Location = New System.Drawing.Point(94, 16)
        Me.IP.Name = "IP"
        Me.IP.Size = New System.Drawing.Size(267, 17)
        Me.IP.TabIndex = 2
        Me.IP.Text = "Label3"
        Me.IP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MACLabel
        '
        Me.MACLabel.Location = New System.Drawing.Point(6, 33)
        Me.MACLabel.Name = "MACLabel"
        Me.MACLabel.Size = New System.Drawing.Size(82, 17)
        Me.MACLabel.TabIndex = 1
        Me.MACLabel.Text = "MAC Address:"
        Me.MACLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FWLabel
        '
        Me.FWLabel.Location = New System.Drawing.Point(6, 50)
        Me.FWLabel.Name = "FWLabel"
        Me.FWLabel.Size = New System.Drawing.Size(82, 17)
        Me.FWLabel.TabIndex = 0
        Me.FWLabel.Text = "Firmware:"
        Me.FWLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IPLabel
        '
        Me.IPLabel.Location = New System.Drawing.Point(6, 16)
        Me.IPLabel.Name = "IPLabel"
        Me.IPLabel.Size = New System.Drawing.Size(82, 17)
        Me.IPLabel.TabIndex = 0
        Me.IPLabel.Text = "IP Address:"
        Me.IPLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListAllCheckBox)
        Me.GroupBox2.Controls.Add(Me.DownloadButton)
        Me.GroupBox2.Controls.Add(Me.FirmwareBox)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 93)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(367, 257)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Download Compatible Firmware"
        '
        'ListAllCheckBox
        '
        Me.ListAllCheckBox.AutoSize = True
        Me.ListAllCheckBox.Location = New System.Drawing.Point(6, 234)
        Me.ListAllCheckBox.Name = "ListAllCheckBox"
        Me.ListAllCheckBox.Size = New System.Drawing.Size(146, 17)
        Me.ListAllCheckBox.TabIndex = 3
        Me.ListAllCheckBox.Text = "List All Firmwares in folder"
        Me.ListAllCheckBox.UseVisualStyleBackColor = True
        '
        'DownloadButton
        '
        Me.DownloadButton.Location = New System.Drawing.Point(146, 211)
        Me.DownloadButton.Name = "DownloadButton"
        Me.DownloadButton.Size = New System.Drawing.Size(75, 23)
        Me.DownloadButton.TabIndex = 2
        Me.DownloadButton.Text = "Download"
        Me.DownloadButton.UseVisualStyleBackColor = True
        '
        'FirmwareBox
        '
        Me.FirmwareBox.FormattingEnabled = True
        Me.FirmwareBox.Location = New System.Drawing.Point(6, 19)
        Me.FirmwareBox.Name = "FirmwareBox"
        Me.FirmwareBox.Size = New System.Drawing.Size(355, 186)
        Me.FirmwareBox.TabIndex = 1
        '
        'UpdateDSPFirmware
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(391, 391)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.AboutBox)
        Me.Controls.Add(Me.DoneButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "UpdateDSPFirmware"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Update DSP Firmware"
        Me.AboutBox.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DoneButton As System.Windows.Forms.Button
    Friend WithEvents AboutBox As System.Windows.Forms.GroupBox
    Friend WithEvents MAC As System.Windows.Forms.Label
    Friend WithEvents IP As System.Windows.Forms.Label
    Friend WithEvents MACLabel As System.Windows.Forms.Label
    Friend WithEvents IPLabel As System.Windows.Forms.Label
    Friend WithEvents Firmware As System.Windows.Forms.Label
    Friend WithEvents FWLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DownloadButton As System.Windows.Forms.Button
    Friend WithEvents FirmwareBox As System.Windows.Forms.ListBox
    Friend WithEvents ListAllCheckBox As System.Windows.Forms.CheckBox
End Class
