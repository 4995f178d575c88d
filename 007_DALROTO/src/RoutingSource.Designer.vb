<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoutingSource
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RoutingSource))
        Me.RoutingContextMenuStrip = New DALROTO.RoutingContextMenuStrip()
        Me.Rx4 = New System.Windows.Forms.Button()
        Me.RxContextMenuStrip4 = New DALROTO.RxContextMenuStrip()
        Me.MACLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.Rx2 = New System.Windows.Forms.Button()
        Me.RxContextMenuStrip2 = New DALROTO.RxContextMenuStrip()
        Me.Tx4 = New System.Windows.Forms.Button()
        Me.TxContextMenuStrip4 = New DALROTO.TxContextMenuStrip()
        Me.Tx3 = New System.Windows.Forms.Button()
        Me.TxContextMenuStrip3 = New DALROTO.TxContextMenuStrip()
        Me.Rx3 = New System.Windows.Forms.Button()
        Me.RxContextMenuStrip3 = New DALROTO.RxContextMenuStrip()
        Me.Tx2 = New System.Windows.Forms.Button()
        Me.TxContextMenuStrip2 = New DALROTO.TxContextMenuStrip()
        Me.Tx1 = New System.Windows.Forms.Button()
        Me.TxContextMenuStrip1 = New DALROTO.TxContextMenuStrip()
        Me.Rx1 = New System.Windows.Forms.Button()
        Me.RxContextMenuStrip1 = New DALROTO.RxContextMenuStrip()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RoutingContextMenuStrip
        '
        Me.RoutingContextMenuStrip.Name = "RoutingContextMenuStrip"
        Me.RoutingContextMenuStrip.Size = New System.Drawing.Size(219, 220)
        '
        'Rx4
        '
        Me.Rx4.BackColor = System.Drawing.Color.Black
        Me.Rx4.BackgroundImage = CType(resources.GetObject("Rx4.BackgroundImage"), System.Drawing.Image)
        Me.Rx4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Rx4.ContextMenuStrip = Me.RxContextMenuStrip4
        Me.Rx4.FlatAppearance.BorderSize = 0
        Me.Rx4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Rx4.Location = New System.Drawing.Point(4, 61)
        Me.Rx4.Name = "Rx4"
        Me.Rx4.Size = New System.Drawing.Size(17, 17)
        Me.Rx4.TabIndex = 14
        Me.Rx4.UseVisualStyleBackColor = False
        '
        'RxContextMenuStrip4
        '
        Me.RxContextMenuStrip4.Name = "RxContextMenuStrip4"
        Me.RxContextMenuStrip4.Size = New System.Drawing.Size(161, 261)
        '
        'MACLabel
        '
        Me.MACLabel.Location = New System.Drawing.Point(109, 188)
        Me.MACLabel.Name = "MACLabel"
        Me.MACLabel.Size = New System.Drawing.Size(73, 11)
        Me.MACLabel.TabIndex = 15
        Me.MACLabel.Text = "Label4"
        '
        'NameLabel
        '
        Me.NameLabel.AutoEllipsis = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.Location = New System.Drawing.Point(23, 6)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(125, 53)
        Me.NameLabel.TabIndex = 14
        Me.NameLabel.Text = "NameLabel"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Rx2
        '
        Me.Rx2.BackColor = System.Drawing.Color.Black
        Me.Rx2.BackgroundImage = CType(resources.GetObject("Rx2.BackgroundImage"), System.Drawing.Image)
        Me.Rx2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Rx2.ContextMenuStrip = Me.RxContextMenuStrip2
        Me.Rx2.FlatAppearance.BorderSize = 0
        Me.Rx2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Rx2.Location = New System.Drawing.Point(4, 23)
        Me.Rx2.Name = "Rx2"
        Me.Rx2.Size = New System.Drawing.Size(17, 17)
        Me.Rx2.TabIndex = 9
        Me.Rx2.UseVisualStyleBackColor = False
        '
        'RxContextMenuStrip2
        '
        Me.RxContextMenuStrip2.Name = "RxContextMenuStrip2"
        Me.RxContextMenuStrip2.Size = New System.Drawing.Size(161, 261)
        '
        'Tx4
        '
        Me.Tx4.BackColor = System.Drawing.Color.Black
        Me.Tx4.BackgroundImage = CType(resources.GetObject("Tx4.BackgroundImage"), System.Drawing.Image)
        Me.Tx4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Tx4.ContextMenuStrip = Me.TxContextMenuStrip4
        Me.Tx4.FlatAppearance.BorderSize = 0
        Me.Tx4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tx4.Location = New System.Drawing.Point(150, 61)
        Me.Tx4.Name = "Tx4"
        Me.Tx4.Size = New System.Drawing.Size(17, 17)
        Me.Tx4.TabIndex = 10
        Me.Tx4.UseVisualStyleBackColor = False
        '
        'TxContextMenuStrip4
        '
        Me.TxContextMenuStrip4.Name = "TxContextMenuStrip4"
        Me.TxContextMenuStrip4.Size = New System.Drawing.Size(182, 206)
        '
        'Tx3
        '
        Me.Tx3.BackColor = System.Drawing.Color.Black
        Me.Tx3.BackgroundImage = CType(resources.GetObject("Tx3.BackgroundImage"), System.Drawing.Image)
        Me.Tx3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Tx3.ContextMenuStrip = Me.TxContextMenuStrip3
        Me.Tx3.FlatAppearance.BorderSize = 0
        Me.Tx3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tx3.Location = New System.Drawing.Point(150, 42)
        Me.Tx3.Name = "Tx3"
        Me.Tx3.Size = New System.Drawing.Size(17, 17)
        Me.Tx3.TabIndex = 12
        Me.Tx3.UseVisualStyleBackColor = False
        '
        'TxContextMenuStrip3
        '
        Me.TxContextMenuStrip3.Name = "TxContextMenuStrip3"
        Me.TxContextMenuStrip3.Size = New System.Drawing.Size(182, 206)
        '
        'Rx3
        '
        Me.Rx3.BackColor = System.Drawing.Color.Black
        Me.Rx3.BackgroundImage = CType(resources.GetObject("Rx3.BackgroundImage"), System.Drawing.Image)
        Me.Rx3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Rx3.ContextMenuStrip = Me.RxContextMenuStrip3
        Me.Rx3.FlatAppearance.BorderSize = 0
        Me.Rx3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Rx3.Location = New System.Drawing.Point(4, 42)
        Me.Rx3.Name = "Rx3"
        Me.Rx3.Size = New System.Drawing.Size(17, 17)
        Me.Rx3.TabIndex = 13
        Me.Rx3.UseVisualStyleBackColor = False
        '
        'RxContextMenuStrip3
        '
        Me.RxContextMenuStrip3.Name = "RxContextMenuStrip3"
        Me.RxContextMenuStrip3.Size = New System.Drawing.Size(161, 261)
        '
        'Tx2
        '
        Me.Tx2.BackColor = System.Drawing.Color.Black
        Me.Tx2.BackgroundImage = CType(resources.GetObject("Tx2.BackgroundImage"), System.Drawing.Image)
        Me.Tx2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Tx2.ContextMenuStrip = Me.TxContextMenuStrip2
        Me.Tx2.FlatAppearance.BorderSize = 0
        Me.Tx2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tx2.Location = New System.Drawing.Point(150, 23)
        Me.Tx2.Name = "Tx2"
        Me.Tx2.Size = New System.Drawing.Size(17, 17)
        Me.Tx2.TabIndex = 8
        Me.Tx2.UseVisualStyleBackColor = False
        '
        'TxContextMenuStrip2
        '
        Me.TxContextMenuStrip2.Name = "TxContextMenuStrip2"
        Me.TxContextMenuStrip2.Size = New System.Drawing.Size(182, 206)
        '
        'Tx1
        '
        Me.Tx1.BackColor = System.Drawing.Color.Black
        Me.Tx1.BackgroundImage = CType(resources.GetObject("Tx1.BackgroundImage"), System.Drawing.Image)
        Me.Tx1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Tx1.ContextMenuStrip = Me.TxContextMenuStrip1
        Me.Tx1.FlatAppearance.BorderSize = 0
        Me.Tx1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Tx1.Location = New System.Drawing.Point(150, 4)
        Me.Tx1.Name = "Tx1"
        Me.Tx1.Size = New System.Drawing.Size(17, 17)
        Me.Tx1.TabIndex = 6
        Me.Tx1.UseVisualStyleBackColor = False
        '
        'TxContextMenuStrip1
        '
        Me.TxContextMenuStrip1.Name = "TxContextMenuStrip1"
        Me.TxContextMenuStrip1.Size = New System.Drawing.Size(182, 206)
        '
        'Rx1
        '
        Me.Rx1.BackColor = System.Drawing.Color.Black
        Me.Rx1.BackgroundImage = CType(resources.GetObject("Rx1.BackgroundImage"), System.Drawing.Image)
        Me.Rx1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Rx1.ContextMenuStrip = Me.RxContextMenuStrip1
        Me.Rx1.FlatAppearance.BorderSize = 0
        Me.Rx1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Rx1.Location = New System.Drawing.Point(4, 4)
        Me.Rx1.Name = "Rx1"
        Me.Rx1.Size = New System.Drawing.Size(17, 17)
        Me.Rx1.TabIndex = 7
        Me.Rx1.UseVisualStyleBackColor = False
        '
        'RxContextMenuStrip1
        '
        Me.RxContextMenuStrip1.Name = "RxContextMenuStrip1"
        Me.RxContextMenuStrip1.Size = New System.Drawing.Size(161, 261)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(49, 188)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 11)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "MAC:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatLabel
        '
        Me.StatLabel.BackColor = System.Drawing.Color.Red
        Me.StatLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatLabel.ForeColor = System.Drawing.Color.Black
        Me.StatLabel.Location = New System.Drawing.Point(45, 61)
        Me.StatLabel.Name = "StatLabel"
        Me.StatLabel.Size = New System.Drawing.Size(80, 17)
        Me.StatLabel.TabIndex = 16
        Me.StatLabel.Text = "Offline"
        Me.StatLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RoutingSource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.BackgroundImage = My.Resources.Resources.single_source_connect_off
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ContextMenuStrip = Me.RoutingContextMenuStrip
        Me.Controls.Add(Me.StatLabel)
        Me.Controls.Add(Me.MACLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.Tx1)
        Me.Controls.Add(Me.Tx4)
        Me.Controls.Add(Me.Tx2)
        Me.Controls.Add(Me.Tx3)
        Me.Controls.Add(Me.Rx1)
        Me.Controls.Add(Me.Rx4)
        Me.Controls.Add(Me.Rx2)
        Me.Controls.Add(Me.Rx3)
        Me.Name = "RoutingSource"
        Me.Size = New System.Drawing.Size(170, 82)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Tx2 As System.Windows.Forms.Button
    Friend WithEvents Tx1 As System.Windows.Forms.Button
    Friend WithEvents Rx1 As System.Windows.Forms.Button
    Friend WithEvents Rx2 As System.Windows.Forms.Button
    Friend WithEvents Tx4 As System.Windows.Forms.Button
    Friend WithEvents Tx3 As System.Windows.Forms.Button
    Friend WithEvents Rx3 As System.Windows.Forms.Button
    Friend WithEvents MACLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents Rx4 As System.Windows.Forms.Button
    Friend WithEvents RxContextMenuStrip4 As DALROTO.RxContextMenuStrip
    Friend WithEvents RxContextMenuStrip2 As DALROTO.RxContextMenuStrip
    Friend WithEvents RxContextMenuStrip3 As DALROTO.RxContextMenuStrip
    Friend WithEvents RxContextMenuStrip1 As DALROTO.RxContextMenuStrip
    Friend WithEvents RoutingContextMenuStrip As DALROTO.RoutingContextMenuStrip
    Friend WithEvents TxContextMenuStrip4 As DALROTO.TxContextMenuStrip
    Friend WithEvents TxContextMenuStrip3 As DALROTO.TxContextMenuStrip
    Friend WithEvents TxContextMenuStrip2 As DALROTO.TxContextMenuStrip
    Friend WithEvents TxContextMenuStrip1 As DALROTO.TxContextMenuStrip
    Friend WithEvents StatLabel As System.Windows.Forms.Label

End Class
