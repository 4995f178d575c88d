<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PassBridgeTester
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
        Me.components = New System.ComponentModel.Container()
        Me.SentDataList = New System.Windows.Forms.ListBox()
        Me.SentBox = New System.Windows.Forms.GroupBox()
        Me.ReceivedBox = New System.Windows.Forms.GroupBox()
        Me.ReceivedDataList = New System.Windows.Forms.ListBox()
        Me.SendBox = New System.Windows.Forms.GroupBox()
        Me.SendButton = New System.Windows.Forms.Button()
        Me.SendData = New System.Windows.Forms.TextBox()
        Me.ChooseDeviceBox = New System.Windows.Forms.GroupBox()
        Me.DevicesDrop = New System.Windows.Forms.ComboBox()
        Me.ScanNetworkButton = New System.Windows.Forms.Button()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ConnectButton = New System.Windows.Forms.Button()
        Me.DisconnecButton = New System.Windows.Forms.Button()
        Me.SentBox.SuspendLayout()
        Me.ReceivedBox.SuspendLayout()
        Me.SendBox.SuspendLayout()
        Me.ChooseDeviceBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'SentDataList
        '
        Me.SentDataList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SentDataList.FormattingEnabled = True
        Me.SentDataList.Location = New System.Drawing.Point(3, 16)
        Me.SentDataList.Name = "SentDataList"
        Me.SentDataList.ScrollAlwaysVisible = True
        Me.SentDataList.Size = New System.Drawing.Size(263, 277)
        Me.SentDataList.TabIndex = 0
        '
        'SentBox
        '
        Me.SentBox.Controls.Add(Me.SentDataList)
        Me.SentBox.Location = New System.Drawing.Point(5, 106)
        Me.SentBox.Name = "SentBox"
        Me.SentBox.Size = New System.Drawing.Size(269, 298)
        Me.SentBox.TabIndex = 1
        Me.SentBox.TabStop = False
        Me.SentBox.Text = "Sent Data"
        '
        'ReceivedBox
        '
        Me.ReceivedBox.Controls.Add(Me.ReceivedDataList)
        Me.ReceivedBox.Location = New System.Drawing.Point(280, 106)
        Me.ReceivedBox.Name = "ReceivedBox"
        Me.ReceivedBox.Size = New System.Drawing.Size(283, 298)
        Me.ReceivedBox.TabIndex = 2
        Me.ReceivedBox.TabStop = False
        Me.ReceivedBox.Text = "Received Data"
        '
        'ReceivedDataList
        '
        Me.ReceivedDataList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReceivedDataList.FormattingEnabled = True
        Me.ReceivedDataList.Location = New System.Drawing.Point(3, 16)
        Me.ReceivedDataList.Name = "ReceivedDataList"
        Me.ReceivedDataList.ScrollAlwaysVisible = True
        Me.ReceivedDataList.Size = New System.Drawing.Size(277, 277)
        Me.ReceivedDataList.TabIndex = 0
        '
        'SendBox
        '
        Me.SendBox.Controls.Add(Me.SendData)
        Me.SendBox.Controls.Add(Me.SendButton)
        Me.SendBox.Location = New System.Drawing.Point(280, 3)
        Me.SendBox.Name = "SendBox"
        Me.SendBox.Size = New System.Drawing.Size(283, 97)
        Me.SendBox.TabIndex = 3
        Me.SendBox.TabStop = False
        Me.SendBox.Text = "Send Data"
        '
        'SendButton
        '
        Me.SendButton.Location = New System.Drawing.Point(248, 16)
        Me.SendButton.Name = "SendButton"
        Me.SendButton.Size = New System.Drawing.Size(33, 75)
        Me.SendButton.TabIndex = 1
        Me.SendButton.Text = ">>"
        Me.SendButton.UseVisualStyleBackColor = True
        '
        'SendData
        '
        Me.SendData.Dock = System.Windows.Forms.DockStyle.Left
        Me.SendData.Location = New System.Drawing.Point(3, 16)
        Me.SendData.Multiline = True
        Me.SendData.Name = "SendData"
        Me.SendData.Size = New System.Drawing.Size(239, 78)
        Me.SendData.TabIndex = 2
        '
        'ChooseDeviceBox
        '
        Me.ChooseDeviceBox.Controls.Add(Me.DisconnecButton)
        Me.ChooseDeviceBox.Controls.Add(Me.ConnectButton)
        Me.ChooseDeviceBox.Controls.Add(Me.ScanNetworkButton)
        Me.ChooseDeviceBox.Controls.Add(Me.DevicesDrop)
        Me.ChooseDeviceBox.Location = New System.Drawing.Point(5, 3)
        Me.ChooseDeviceBox.Name = "ChooseDeviceBox"
        Me.ChooseDeviceBox.Size = New System.Drawing.Size(269, 97)
        Me.ChooseDeviceBox.TabIndex = 4
        Me.ChooseDeviceBox.TabStop = False
        Me.ChooseDeviceBox.Text = "Choose Network Device"
        '
        'DevicesDrop
        '
        Me.DevicesDrop.FormattingEnabled = True
        Me.DevicesDrop.Location = New System.Drawing.Point(7, 19)
        Me.DevicesDrop.Name = "DevicesDrop"
        Me.DevicesDrop.Size = New System.Drawing.Size(255, 21)
        Me.DevicesDrop.TabIndex = 0
        '
        'ScanNetworkButton
        '
        Me.ScanNetworkButton.Location = New System.Drawing.Point(162, 68)
        Me.ScanNetworkButton.Name = "ScanNetworkButton"
        Me.ScanNetworkButton.Size = New System.Drawing.Size(100, 23)
        Me.ScanNetworkButton.TabIndex = 1
        Me.ScanNetworkButton.Text = "Re-Scan Network"
        Me.ScanNetworkButton.UseVisualStyleBackColor = True
        '
        'RefreshTimer
        '
        '
        'ConnectButton
        '
        Me.ConnectButton.Location = New System.Drawing.Point(7, 46)
        Me.ConnectButton.Name = "ConnectButton"
        Me.ConnectButton.Size = New System.Drawing.Size(75, 23)
        Me.ConnectButton.TabIndex = 2
        Me.ConnectButton.Text = "Connect"
        Me.ConnectButton.UseVisualStyleBackColor = True
        '
        'DisconnecButton
        '
        Me.DisconnecButton.Enabled = False
        Me.DisconnecButton.Location = New System.Drawing.Point(88, 46)
        Me.DisconnecButton.Name = "DisconnecButton"
        Me.DisconnecButton.Size = New System.Drawing.Size(75, 23)
        Me.DisconnecButton.TabIndex = 3
        Me.DisconnecButton.Text = "Disconnect"
        Me.DisconnecButton.UseVisualStyleBackColor = True
        '
        'PassBridgeTester
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(566, 416)
        Me.Controls.Add(Me.ChooseDeviceBox)
        Me.Controls.Add(Me.SendBox)
        Me.Controls.Add(Me.ReceivedBox)
        Me.Controls.Add(Me.SentBox)
        Me.Name = "PassBridgeTester"
        Me.ShowIcon = False
        Me.Text = "PassBridge Tester"
        Me.SentBox.ResumeLayout(False)
        Me.ReceivedBox.ResumeLayout(False)
        Me.SendBox.ResumeLayout(False)
        Me.SendBox.PerformLayout()
        Me.ChooseDeviceBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SentDataList As System.Windows.Forms.ListBox
    Friend WithEvents SentBox As System.Windows.Forms.GroupBox
    Friend WithEvents ReceivedBox As System.Windows.Forms.GroupBox
    Friend WithEvents ReceivedDataList As System.Windows.Forms.ListBox
    Friend WithEvents SendBox As System.Windows.Forms.GroupBox
    Friend WithEvents SendData As System.Windows.Forms.TextBox
    Friend WithEvents SendButton As System.Windows.Forms.Button
    Friend WithEvents ChooseDeviceBox As System.Windows.Forms.GroupBox
    Friend WithEvents ScanNetworkButton As System.Windows.Forms.Button
    Friend WithEvents DevicesDrop As System.Windows.Forms.ComboBox
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents DisconnecButton As System.Windows.Forms.Button
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
End Class
