<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageRS485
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
        Me.DeviceSelectBox = New System.Windows.Forms.GroupBox
        Me.ScanButton = New System.Windows.Forms.Button
        Me.NetworkDevicesDrop = New System.Windows.Forms.ComboBox
        Me.NetworkBox = New System.Windows.Forms.GroupBox
        Me.ChangeFromNetworkStatus = New System.Windows.Forms.Label
        Me.ChangeFromNetworkButton = New System.Windows.Forms.Button
        Me.RS485Box = New System.Windows.Forms.GroupBox
        Me.ChangeFromRS485Status = New System.Windows.Forms.Label
        Me.MACBox = New System.Windows.Forms.GroupBox
        Me.MACoct4 = New System.Windows.Forms.TextBox
        Me.MACoct1 = New System.Windows.Forms.TextBox
        Me.MACoct6 = New System.Windows.Forms.TextBox
        Me.MACoct2 = New System.Windows.Forms.TextBox
        Me.MACoct5 = New System.Windows.Forms.TextBox
        Me.MACoct3 = New System.Windows.Forms.TextBox
        Me.ChangeFromRS485Button = New System.Windows.Forms.Button
        Me.ComPortBox = New System.Windows.Forms.GroupBox
        Me.COMPortList = New System.Windows.Forms.ComboBox
        Me.DeviceSelectBox.SuspendLayout()
        Me.NetworkBox.SuspendLayout()
        Me.RS485Box.SuspendLayout()
        Me.MACBox.SuspendLayout()
        Me.ComPortBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'DeviceSelectBox
        '
        Me.DeviceSelectBox.Controls.Add(Me.ScanButton)
        Me.DeviceSelectBox.Controls.Add(Me.NetworkDevicesDrop)
        Me.DeviceSelectBox.Location = New System.Drawing.Point(12, 12)
        Me.DeviceSelectBox.Name = "DeviceSelectBox"
        Me.DeviceSelectBox.Size = New System.Drawing.Size(356, 55)
        Me.DeviceSelectBox.TabIndex = 0
        Me.DeviceSelectBox.TabStop = False
        Me.DeviceSelectBox.Text = "Select Device on Network (Optional for RS485 -> CalriLix)"
        '
        'ScanButton
        '
        Me.ScanButton.Location = New System.Drawing.Point(254, 19)
        Me.ScanButton.Name = "ScanButton"
        Me.ScanButton.Size = New System.Drawing.Size(75, 21)
        Me.ScanButton.TabIndex = 2
        Me.ScanButton.Text = "Scan"
        Me.ScanButton.UseVisualStyleBackColor = True
        '
        'NetworkDevicesDrop
        '
        Me.NetworkDevicesDrop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NetworkDevicesDrop.FormattingEnabled = True
        Me.NetworkDevicesDrop.Location = New System.Drawing.Point(6, 19)
        Me.NetworkDevicesDrop.Name = "NetworkDevicesDrop"
        Me.NetworkDevicesDrop.Size = New System.Drawing.Size(242, 21)
        Me.NetworkDevicesDrop.TabIndex = 1
        '
        'NetworkBox
        '
        Me.NetworkBox.Controls.Add(Me.ChangeFromNetworkStatus)
        Me.NetworkBox.Controls.Add(Me.ChangeFromNetworkButton)
        Me.NetworkBox.Location = New System.Drawing.Point(86, 73)
        Me.NetworkBox.Name = "NetworkBox"
        Me.NetworkBox.Size = New System.Drawing.Size(209, 118)
        Me.NetworkBox.TabIndex = 1
        Me.NetworkBox.TabStop = False
        Me.NetworkBox.Text = "CalriLix -> RS485"
        '
        'ChangeFromNetworkStatus
        '
        Me.ChangeFromNetworkStatus.Location = New System.Drawing.Point(6, 83)
        Me.ChangeFromNetworkStatus.Name = "ChangeFromNetworkStatus"
        Me.ChangeFromNetworkStatus.Size = New System.Drawing.Size(197, 23)
        Me.ChangeFromNetworkStatus.TabIndex = 2
        Me.ChangeFromNetworkStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChangeFromNetworkButton
        '
        Me.ChangeFromNetworkButton.Location = New System.Drawing.Point(6, 18)
        Me.ChangeFromNetworkButton.Name = "ChangeFromNetworkButton"
        Me.ChangeFromNetworkButton.Size = New System.Drawing.Size(197, 61)
        Me.ChangeFromNetworkButton.TabIndex = 1
        Me.ChangeFromNetworkButton.Text = "Switch Device to RS485 Mode"
        Me.ChangeFromNetworkButton.UseVisualStyleBackColor = True
        '
        'RS485Box
        '
        Me.RS485Box.Controls.Add(Me.ChangeFromRS485Status)
        Me.RS485Box.Controls.Add(Me.MACBox)
        Me.RS485Box.Controls.Add(Me.ChangeFromRS485Button)
        Me.RS485Box.Controls.Add(Me.ComPortBox)
        Me.RS485Box.Location = New System.Drawing.Point(12, 197)
        Me.RS485Box.Name = "RS485Box"
        Me.RS485Box.Size = New System.Drawing.Size(356, 156)
        Me.RS485Box.TabIndex = 2
        Me.RS485Box.TabStop = False
        Me.RS485Box.Text = "RS485 -> CalriLix"
        '
        'ChangeFromRS485Status
        '
        Me.ChangeFromRS485Status.Location = New System.Drawing.Point(80, 126)
        Me.ChangeFromRS485Status.Name = "ChangeFromRS485Status"
        Me.ChangeFromRS485Status.Size = New System.Drawing.Size(197, 23)
        Me.ChangeFromRS485Status.TabIndex = 0
        Me.ChangeFromRS485Status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MACBox
        '
        Me.MACBox.Controls.Add(Me.MACoct4)
        Me.MACBox.Controls.Add(Me.MACoct1)
        Me.MACBox.Controls.Add(Me.MACoct6)
        Me.MACBox.Controls.Add(Me.MACoct2)
        Me.MACBox.Controls.Add(Me.MACoct5)
        Me.MACBox.Controls.Add(Me.MACoct3)
        Me.MACBox.Location = New System.Drawing.Point(140, 19)
        Me.MACBox.Name = "MACBox"
        Me.MACBox.Size = New System.Drawing.Size(210, 61)
        Me.MACBox.TabIndex = 7
        Me.MACBox.TabStop = False
        Me.MACBox.Text = "Enter / Confirm MAC"
        '
        'MACoct4
        '
        Me.MACoct4.Location = New System.Drawing.Point(109, 19)
        Me.MACoct4.MaxLength = 2
        Me.MACoct4.Name = "MACoct4"
        Me.MACoct4.Size = New System.Drawing.Size(26, 20)
        Me.MACoct4.TabIndex = 3
        Me.MACoct4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MACoct1
        '
        Me.MACoct1.Enabled = False
        Me.MACoct1.Location = New System.Drawing.Point(13, 19)
        Me.MACoct1.MaxLength = 2
        Me.MACoct1.Name = "MACoct1"
        Me.MACoct1.Size = New System.Drawing.Size(26, 20)
        Me.MACoct1.TabIndex = 0
        Me.MACoct1.Text = "00"
        Me.MACoct1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MACoct6
        '
        Me.MACoct6.Location = New System.Drawing.Point(173, 19)
        Me.MACoct6.MaxLength = 2
        Me.MACoct6.Name = "MACoct6"
        Me.MACoct6.Size = New System.Drawing.Size(26, 20)
        Me.MACoct6.TabIndex = 5
        Me.MACoct6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MACoct2
        '
        Me.MACoct2.Enabled = False
        Me.MACoct2.Location = New System.Drawing.Point(45, 19)
        Me.MACoct2.MaxLength = 2
        Me.MACoct2.Name = "MACoct2"
        Me.MACoct2.Size = New System.Drawing.Size(26, 20)
        Me.MACoct2.TabIndex = 1
        Me.MACoct2.Text = "1B"
        Me.MACoct2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MACoct5
        '
        Me.MACoct5.Location = New System.Drawing.Point(141, 19)
        Me.MACoct5.MaxLength = 2
        Me.MACoct5.Name = "MACoct5"
        Me.MACoct5.Size = New System.Drawing.Size(26, 20)
        Me.MACoct5.TabIndex = 4
        Me.MACoct5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MACoct3
        '
        Me.MACoct3.Enabled = False
        Me.MACoct3.Location = New System.Drawing.Point(77, 19)
        Me.MACoct3.MaxLength = 2
        Me.MACoct3.Name = "MACoct3"
        Me.MACoct3.Size = New System.Drawing.Size(26, 20)
        Me.MACoct3.TabIndex = 2
        Me.MACoct3.Text = "DE"
        Me.MACoct3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ChangeFromRS485Button
        '
        Me.ChangeFromRS485Button.Location = New System.Drawing.Point(80, 86)
        Me.ChangeFromRS485Button.Name = "ChangeFromRS485Button"
        Me.ChangeFromRS485Button.Size = New System.Drawing.Size(197, 37)
        Me.ChangeFromRS485Button.TabIndex = 6
        Me.ChangeFromRS485Button.Text = "Switch Device to CalriLix Mode"
        Me.ChangeFromRS485Button.UseVisualStyleBackColor = True
        '
        'ComPortBox
        '
        Me.ComPortBox.Controls.Add(Me.COMPortList)
        Me.ComPortBox.Location = New System.Drawing.Point(6, 19)
        Me.ComPortBox.Name = "ComPortBox"
        Me.ComPortBox.Size = New System.Drawing.Size(128, 61)
        Me.ComPortBox.TabIndex = 6
        Me.ComPortBox.TabStop = False
        Me.ComPortBox.Text = "RS485 COM Port"
        '
        'COMPortList
        '
        Me.COMPortList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMPortList.FormattingEnabled = True
        Me.COMPortList.Location = New System.Drawing.Point(16, 21)
        Me.COMPortList.Name = "COMPortList"
        Me.COMPortList.Size = New System.Drawing.Size(85, 21)
        Me.COMPortList.TabIndex = 2
        '
        'ManageRS485
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(381, 363)
        Me.Controls.Add(Me.RS485Box)
        Me.Controls.Add(Me.NetworkBox)
        Me.Controls.Add(Me.DeviceSelectBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "ManageRS485"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "RS485 Manager"
        Me.DeviceSelectBox.ResumeLayout(False)
        Me.NetworkBox.ResumeLayout(False)
        Me.RS485Box.ResumeLayout(False)
        Me.MACBox.ResumeLayout(False)
        Me.MACBox.PerformLayout()
        Me.ComPortBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DeviceSelectBox As System.Windows.Forms.GroupBox
    Friend WithEvents NetworkBox As System.Windows.Forms.GroupBox
    Friend WithEvents NetworkDevicesDrop As System.Windows.Forms.ComboBox
    Friend WithEvents ScanButton As System.Windows.Forms.Button
    Friend WithEvents ChangeFromRS485Status As System.Windows.Forms.Label
    Friend WithEvents ChangeFromRS485Button As System.Windows.Forms.Button
    Friend WithEvents RS485Box As System.Windows.Forms.GroupBox
    Friend WithEvents MACoct6 As System.Windows.Forms.TextBox
    Friend WithEvents MACoct5 As System.Windows.Forms.TextBox
    Friend WithEvents MACoct4 As System.Windows.Forms.TextBox
    Friend WithEvents MACoct3 As System.Windows.Forms.TextBox
    Friend WithEvents MACoct2 As System.Windows.Forms.TextBox
    Friend WithEvents MACoct1 As System.Windows.Forms.TextBox
    Friend WithEvents ComPortBox As System.Windows.Forms.GroupBox
    Friend WithEvents COMPortList As System.Windows.Forms.ComboBox
    Friend WithEvents MACBox As System.Windows.Forms.GroupBox
    Friend WithEvents ChangeFromNetworkStatus As System.Windows.Forms.Label
    Friend WithEvents ChangeFromNetworkButton As System.Windows.Forms.Button
End Class
