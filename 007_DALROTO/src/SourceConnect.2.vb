Partial Public Class SourceConnect
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'CNTx2BR3
        '
        Me.CNTx2BR3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR3.Items.Add("24")
        Me.CNTx2BR3.Items.Add("20")
        Me.CNTx2BR3.Items.Add("16")
        Me.CNTx2BR3.Location = New System.Drawing.Point(77, 51)
        Me.CNTx2BR3.Name = "CNTx2BR3"
        Me.CNTx2BR3.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR3.TabIndex = 24
        Me.CNTx2BR3.Text = "24"
        '
        'CNTx2BR2
        '
        Me.CNTx2BR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR2.Items.Add("24")
        Me.CNTx2BR2.Items.Add("20")
        Me.CNTx2BR2.Items.Add("16")
        Me.CNTx2BR2.Location = New System.Drawing.Point(77, 34)
        Me.CNTx2BR2.Name = "CNTx2BR2"
        Me.CNTx2BR2.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR2.TabIndex = 19
        Me.CNTx2BR2.Text = "24"
        '
        'CNTx2BR1
        '
        Me.CNTx2BR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR1.Items.Add("24")
        Me.CNTx2BR1.Items.Add("20")
        Me.CNTx2BR1.Items.Add("16")
        Me.CNTx2BR1.Location = New System.Drawing.Point(77, 17)
        Me.CNTx2BR1.Name = "CNTx2BR1"
        Me.CNTx2BR1.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR1.TabIndex = 18
        Me.CNTx2BR1.Text = "24"
        '
        'CNTx2Bundle
        '
        Me.CNTx2Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Bundle.Location = New System.Drawing.Point(7, 1)
        Me.CNTx2Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNTx2Bundle.Name = "CNTx2Bundle"
        Me.CNTx2Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNTx2Bundle.TabIndex = 0
        Me.CNTx2Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNTx3
        '
        Me.CNTx3.BackColor = System.Drawing.Color.Gainsboro
        Me.CNTx3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3.Controls.Add(Me.CNTx3BR8)
        Me.CNTx3.Controls.Add(Me.CNTx3BR7)
        Me.CNTx3.Controls.Add(Me.CNDataTx3Ch8)
        Me.CNTx3.Controls.Add(Me.Tx3Ch8Label)
        Me.CNTx3.Controls.Add(Me.CNDataTx3Ch7)
        Me.CNTx3.Controls.Add(Me.Tx3Ch7Label)
        Me.CNTx3.Controls.Add(Me.CNTx3BR6)
        Me.CNTx3.Controls.Add(Me.CNTx3BR5)
        Me.CNTx3.Controls.Add(Me.CNDataTx3Ch6)
        Me.CNTx3.Controls.Add(Me.Tx3Ch6Label)
        Me.CNTx3.Controls.Add(Me.CNDataTx3Ch5)
        Me.CNTx3.Controls.Add(Me.Tx3Ch5Label)
        Me.CNTx3.Controls.Add(Me.CNTx3BR4)
        Me.CNTx3.Controls.Add(Me.CNTx3BR3)
        Me.CNTx3.Controls.Add(Me.CNDataTx3Ch4)
        Me.CNTx3.Controls.Add(Me.Tx3Ch4Label)
        Me.CNTx3.Controls.Add(Me.CNDataTx3Ch3)
        Me.CNTx3.Controls.Add(Me.Tx3Ch3Label)
        Me.CNTx3.Controls.Add(Me.CNTx3BR2)
        Me.CNTx3.Controls.Add(Me.CNTx3BR1)
        Me.CNTx3.Controls.Add(Me.Tx3Label)
        Me.CNTx3.Controls.Add(Me.CNDataTx3Ch2)
        Me.CNTx3.Controls.Add(Me.Tx3Ch2Label)
        Me.CNTx3.Controls.Add(Me.CNDataTx3Ch1)
        Me.CNTx3.Controls.Add(Me.Tx3Ch1Label)
        Me.CNTx3.Controls.Add(Me.CNTx3Bundle)
        Me.CNTx3.Location = New System.Drawing.Point(435, 314)
        Me.CNTx3.Name = "CNTx3"
        Me.CNTx3.Size = New System.Drawing.Size(145, 157)
        Me.CNTx3.TabIndex = 95
        '
        'CNTx3BR8
        '
        Me.CNTx3BR8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3BR8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3BR8.Items.Add("24")
        Me.CNTx3BR8.Items.Add("20")
        Me.CNTx3BR8.Items.Add("16")
        Me.CNTx3BR8.Location = New System.Drawing.Point(77, 136)
        Me.CNTx3BR8.Name = "CNTx3BR8"
        Me.CNTx3BR8.Size = New System.Drawing.Size(34, 18)
        Me.CNTx3BR8.TabIndex = 37
        Me.CNTx3BR8.Text = "24"
        '
        'CNTx3BR7
        '
        Me.CNTx3BR7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3BR7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3BR7.Items.Add("24")
        Me.CNTx3BR7.Items.Add("20")
        Me.CNTx3BR7.Items.Add("16")
        Me.CNTx3BR7.Location = New System.Drawing.Point(77, 119)
        Me.CNTx3BR7.Name = "CNTx3BR7"
        Me.CNTx3BR7.Size = New System.Drawing.Size(34, 18)
        Me.CNTx3BR7.TabIndex = 36
        Me.CNTx3BR7.Text = "24"
        '
        'CNTx3BR6
        '
        Me.CNTx3BR6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3BR6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3BR6.Items.Add("24")
        Me.CNTx3BR6.Items.Add("20")
        Me.CNTx3BR6.Items.Add("16")
        Me.CNTx3BR6.Location = New System.Drawing.Point(77, 102)
        Me.CNTx3BR6.Name = "CNTx3BR6"
        Me.CNTx3BR6.Size = New System.Drawing.Size(34, 18)
        Me.CNTx3BR6.TabIndex = 31
        Me.CNTx3BR6.Text = "24"
        '
        'CNTx3BR5
        '
        Me.CNTx3BR5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3BR5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3BR5.Items.Add("24")
        Me.CNTx3BR5.Items.Add("20")
        Me.CNTx3BR5.Items.Add("16")
        Me.CNTx3BR5.Location = New System.Drawing.Point(77, 85)
        Me.CNTx3BR5.Name = "CNTx3BR5"
        Me.CNTx3BR5.Size = New System.Drawing.Size(34, 18)
        Me.CNTx3BR5.TabIndex = 30
        Me.CNTx3BR5.Text = "24"
        '
        'CNTx3BR4
        '
        Me.CNTx3BR4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3BR4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3BR4.Items.Add("24")
        Me.CNTx3BR4.Items.Add("20")
        Me.CNTx3BR4.Items.Add("16")
        Me.CNTx3BR4.Location = New System.Drawing.Point(77, 68)
        Me.CNTx3BR4.Name = "CNTx3BR4"
        Me.CNTx3BR4.Size = New System.Drawing.Size(34, 18)
        Me.CNTx3BR4.TabIndex = 25
        Me.CNTx3BR4.Text = "24"
        '
        'CNTx3BR3
        '
        Me.CNTx3BR3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3BR3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3BR3.Items.Add("24")
        Me.CNTx3BR3.Items.Add("20")
        Me.CNTx3BR3.Items.Add("16")
        Me.CNTx3BR3.Location = New System.Drawing.Point(77, 51)
        Me.CNTx3BR3.Name = "CNTx3BR3"
        Me.CNTx3BR3.Size = New System.Drawing.Size(34, 18)
        Me.CNTx3BR3.TabIndex = 24
        Me.CNTx3BR3.Text = "24"
        '
        'CNTx3BR2
        '
        Me.CNTx3BR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3BR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3BR2.Items.Add("24")
        Me.CNTx3BR2.Items.Add("20")
        Me.CNTx3BR2.Items.Add("16")
        Me.CNTx3BR2.Location = New System.Drawing.Point(77, 34)
        Me.CNTx3BR2.Name = "CNTx3BR2"
        Me.CNTx3BR2.Size = New System.Drawing.Size(34, 18)
        Me.CNTx3BR2.TabIndex = 19
        Me.CNTx3BR2.Text = "24"
        '
        'CNTx3BR1
        '
        Me.CNTx3BR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3BR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3BR1.Items.Add("24")
        Me.CNTx3BR1.Items.Add("20")
        Me.CNTx3BR1.Items.Add("16")
        Me.CNTx3BR1.Location = New System.Drawing.Point(77, 17)
        Me.CNTx3BR1.Name = "CNTx3BR1"
        Me.CNTx3BR1.Size = New System.Drawing.Size(34, 18)
        Me.CNTx3BR1.TabIndex = 18
        Me.CNTx3BR1.Text = "24"
        '
        'CNTx3Bundle
        '
        Me.CNTx3Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Bundle.Location = New System.Drawing.Point(7, 1)
        Me.CNTx3Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNTx3Bundle.Name = "CNTx3Bundle"
        Me.CNTx3Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNTx3Bundle.TabIndex = 0
        Me.CNTx3Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNTx4
        '
        Me.CNTx4.BackColor = System.Drawing.Color.Gainsboro
        Me.CNTx4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4.Controls.Add(Me.CNTx4BR8)
        Me.CNTx4.Controls.Add(Me.CNTx4BR7)
        Me.CNTx4.Controls.Add(Me.CNDataTx4Ch8)
        Me.CNTx4.Controls.Add(Me.Tx4Ch8Label)
        Me.CNTx4.Controls.Add(Me.CNDataTx4Ch7)
        Me.CNTx4.Controls.Add(Me.Tx4Ch7Label)
        Me.CNTx4.Controls.Add(Me.CNTx4BR6)
        Me.CNTx4.Controls.Add(Me.CNTx4BR5)
        Me.CNTx4.Controls.Add(Me.CNDataTx4Ch6)
        Me.CNTx4.Controls.Add(Me.Tx4Ch6Label)
        Me.CNTx4.Controls.Add(Me.CNDataTx4Ch5)
        Me.CNTx4.Controls.Add(Me.Tx4Ch5Label)
        Me.CNTx4.Controls.Add(Me.CNTx4BR4)
        Me.CNTx4.Controls.Add(Me.CNTx4BR3)
        Me.CNTx4.Controls.Add(Me.CNDataTx4Ch4)
        Me.CNTx4.Controls.Add(Me.Tx4Ch4Label)
        Me.CNTx4.Controls.Add(Me.CNDataTx4Ch3)
        Me.CNTx4.Controls.Add(Me.Tx4Ch3Label)
        Me.CNTx4.Controls.Add(Me.CNTx4BR2)
        Me.CNTx4.Controls.Add(Me.CNTx4BR1)
        Me.CNTx4.Controls.Add(Me.Tx4Label)
        Me.CNTx4.Controls.Add(Me.CNDataTx4Ch2)
        Me.CNTx4.Controls.Add(Me.Tx4Ch2Label)
        Me.CNTx4.Controls.Add(Me.CNDataTx4Ch1)
        Me.CNTx4.Controls.Add(Me.Tx4Ch1Label)
        Me.CNTx4.Controls.Add(Me.CNTx4Bundle)
        Me.CNTx4.Location = New System.Drawing.Point(435, 470)
        Me.CNTx4.Name = "CNTx4"
        Me.CNTx4.Size = New System.Drawing.Size(145, 157)
        Me.CNTx4.TabIndex = 104
        '
        'CNTx4BR8
        '
        Me.CNTx4BR8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4BR8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4BR8.Items.Add("24")
        Me.CNTx4BR8.Items.Add("20")
        Me.CNTx4BR8.Items.Add("16")
        Me.CNTx4BR8.Location = New System.Drawing.Point(77, 136)
        Me.CNTx4BR8.Name = "CNTx4BR8"
        Me.CNTx4BR8.Size = New System.Drawing.Size(34, 18)
        Me.CNTx4BR8.TabIndex = 37
        Me.CNTx4BR8.Text = "24"
        '
        'CNTx4BR7
        '
        Me.CNTx4BR7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4BR7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4BR7.Items.Add("24")
        Me.CNTx4BR7.Items.Add("20")
        Me.CNTx4BR7.Items.Add("16")
        Me.CNTx4BR7.Location = New System.Drawing.Point(77, 119)
        Me.CNTx4BR7.Name = "CNTx4BR7"
        Me.CNTx4BR7.Size = New System.Drawing.Size(34, 18)
        Me.CNTx4BR7.TabIndex = 36
        Me.CNTx4BR7.Text = "24"
        '
        'CNTx4BR6
        '
        Me.CNTx4BR6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4BR6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4BR6.Items.Add("24")
        Me.CNTx4BR6.Items.Add("20")
        Me.CNTx4BR6.Items.Add("16")
        Me.CNTx4BR6.Location = New System.Drawing.Point(77, 102)
        Me.CNTx4BR6.Name = "CNTx4BR6"
        Me.CNTx4BR6.Size = New System.Drawing.Size(34, 18)
        Me.CNTx4BR6.TabIndex = 31
        Me.CNTx4BR6.Text = "24"
        '
        'CNTx4BR5
        '
        Me.CNTx4BR5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4BR5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4BR5.Items.Add("24")
        Me.CNTx4BR5.Items.Add("20")
        Me.CNTx4BR5.Items.Add("16")
        Me.CNTx4BR5.Location = New System.Drawing.Point(77, 85)
        Me.CNTx4BR5.Name = "CNTx4BR5"
        Me.CNTx4BR5.Size = New System.Drawing.Size(34, 18)
        Me.CNTx4BR5.TabIndex = 30
        Me.CNTx4BR5.Text = "24"
        '
        'CNTx4BR4
        '
        Me.CNTx4BR4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4BR4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4BR4.Items.Add("24")
        Me.CNTx4BR4.Items.Add("20")
        Me.CNTx4BR4.Items.Add("16")
        Me.CNTx4BR4.Location = New System.Drawing.Point(77, 68)
        Me.CNTx4BR4.Name = "CNTx4BR4"
        Me.CNTx4BR4.Size = New System.Drawing.Size(34, 18)
        Me.CNTx4BR4.TabIndex = 25
        Me.CNTx4BR4.Text = "24"
        '
        'CNTx4BR3
        '
        Me.CNTx4BR3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4BR3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4BR3.Items.Add("24")
        Me.CNTx4BR3.Items.Add("20")
        Me.CNTx4BR3.Items.Add("16")
        Me.CNTx4BR3.Location = New System.Drawing.Point(77, 51)
        Me.CNTx4BR3.Name = "CNTx4BR3"
        Me.CNTx4BR3.Size = New System.Drawing.Size(34, 18)
        Me.CNTx4BR3.TabIndex = 24
        Me.CNTx4BR3.Text = "24"
        '
        'CNTx4BR2
        '
        Me.CNTx4BR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4BR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4BR2.Items.Add("24")
        Me.CNTx4BR2.Items.Add("20")
        Me.CNTx4BR2.Items.Add("16")
        Me.CNTx4BR2.Location = New System.Drawing.Point(77, 34)
        Me.CNTx4BR2.Name = "CNTx4BR2"
        Me.CNTx4BR2.Size = New System.Drawing.Size(34, 18)
        Me.CNTx4BR2.TabIndex = 19
        Me.CNTx4BR2.Text = "24"
        '
        'CNTx4BR1
        '
        Me.CNTx4BR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4BR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4BR1.Items.Add("24")
        Me.CNTx4BR1.Items.Add("20")
        Me.CNTx4BR1.Items.Add("16")
        Me.CNTx4BR1.Location = New System.Drawing.Point(77, 17)
        Me.CNTx4BR1.Name = "CNTx4BR1"
        Me.CNTx4BR1.Size = New System.Drawing.Size(34, 18)
        Me.CNTx4BR1.TabIndex = 18
        Me.CNTx4BR1.Text = "24"
        '
        'CNTx4Bundle
        '
        Me.CNTx4Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Bundle.Location = New System.Drawing.Point(7, 1)
        Me.CNTx4Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNTx4Bundle.Name = "CNTx4Bundle"
        Me.CNTx4Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNTx4Bundle.TabIndex = 0
        Me.CNTx4Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'NameLabel
        '
        Me.NameLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.NameLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.ForeColor = System.Drawing.Color.White
        Me.NameLabel.Location = New System.Drawing.Point(-1, -1)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(736, 25)
        Me.NameLabel.TabIndex = 13
        Me.NameLabel.Text = "Jane's Amp"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CNInCanvas
        '
        Me.CNInCanvas.BackColor = System.Drawing.Color.Silver
        Me.CNInCanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CNInCanvas.Location = New System.Drawing.Point(0, 0)
        Me.CNInCanvas.Name = "CNInCanvas"
        Me.CNInCanvas.Size = New System.Drawing.Size(561, 417)
        Me.CNInCanvas.TabIndex = 111
        '
        'CNRx3Ch1
        '
        Me.CNRx3Ch1.BackColor = System.Drawing.Color.White
        Me.CNRx3Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Ch1.Location = New System.Drawing.Point(167, 212)
        Me.CNRx3Ch1.Name = "CNRx3Ch1"
        Me.CNRx3Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNRx3Ch1.TabIndex = 78
        '
        'Rx1Label
        '
        Me.Rx1Label.Location = New System.Drawing.Point(6, 24)
        Me.Rx1Label.Name = "Rx1Label"
        Me.Rx1Label.RotationAngle = -90
        Me.Rx1Label.Size = New System.Drawing.Size(25, 74)
        Me.Rx1Label.TabIndex = 17
        Me.Rx1Label.Text = "Receiver 1"
        Me.Rx1Label.TextDirection = Direction.Clockwise
        Me.Rx1Label.TextOrientation = Orientation.Rotate
        '
        'CNDataRx1Ch8
        '
        Me.CNDataRx1Ch8.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch8.Location = New System.Drawing.Point(66, 86)
        Me.CNDataRx1Ch8.Name = "CNDataRx1Ch8"
        Me.CNDataRx1Ch8.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch8.TabIndex = 16
        '
        'Rx1Ch8Label
        '
        Me.Rx1Ch8Label.AutoSize = True
        Me.Rx1Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch8Label.Location = New System.Drawing.Point(54, 87)
        Me.Rx1Ch8Label.Name = "Rx1Ch8Label"
        Me.Rx1Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch8Label.TabIndex = 15
        Me.Rx1Ch8Label.Text = "8"
        '
        'CNDataRx1Ch7
        '
        Me.CNDataRx1Ch7.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch7.Location = New System.Drawing.Point(66, 74)
        Me.CNDataRx1Ch7.Name = "CNDataRx1Ch7"
        Me.CNDataRx1Ch7.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch7.TabIndex = 14
        '
        'Rx1Ch7Label
        '
        Me.Rx1Ch7Label.AutoSize = True
        Me.Rx1Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch7Label.Location = New System.Drawing.Point(54, 75)
        Me.Rx1Ch7Label.Name = "Rx1Ch7Label"
        Me.Rx1Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch7Label.TabIndex = 13
        Me.Rx1Ch7Label.Text = "7"
        '
        'CNDataRx1Ch6
        '
        Me.CNDataRx1Ch6.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch6.Location = New System.Drawing.Point(66, 62)
        Me.CNDataRx1Ch6.Name = "CNDataRx1Ch6"
        Me.CNDataRx1Ch6.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch6.TabIndex = 12
        '
        'Rx1Ch6Label
        '
        Me.Rx1Ch6Label.AutoSize = True
        Me.Rx1Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch6Label.Location = New System.Drawing.Point(54, 63)
        Me.Rx1Ch6Label.Name = "Rx1Ch6Label"
        Me.Rx1Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch6Label.TabIndex = 11
        Me.Rx1Ch6Label.Text = "6"
        '
        'CNDataRx1Ch5
        '
        Me.CNDataRx1Ch5.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch5.Location = New System.Drawing.Point(66, 50)
        Me.CNDataRx1Ch5.Name = "CNDataRx1Ch5"
        Me.CNDataRx1Ch5.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch5.TabIndex = 10
        '
        'Rx1Ch5Label
        '
        Me.Rx1Ch5Label.AutoSize = True
        Me.Rx1Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch5Label.Location = New System.Drawing.Point(54, 51)
        Me.Rx1Ch5Label.Name = "Rx1Ch5Label"
        Me.Rx1Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch5Label.TabIndex = 9
        Me.Rx1Ch5Label.Text = "5"
        '
        'CNDataRx1Ch4
        '
        Me.CNDataRx1Ch4.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch4.Location = New System.Drawing.Point(66, 38)
        Me.CNDataRx1Ch4.Name = "CNDataRx1Ch4"
        Me.CNDataRx1Ch4.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch4.TabIndex = 8
        '
        'Rx1Ch4Label
        '
        Me.Rx1Ch4Label.AutoSize = True
        Me.Rx1Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch4Label.Location = New System.Drawing.Point(54, 39)
        Me.Rx1Ch4Label.Name = "Rx1Ch4Label"
        Me.Rx1Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch4Label.TabIndex = 7
        Me.Rx1Ch4Label.Text = "4"
        '
        'CNDataRx1Ch3
        '
        Me.CNDataRx1Ch3.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch3.Location = New System.Drawing.Point(66, 26)
        Me.CNDataRx1Ch3.Name = "CNDataRx1Ch3"
        Me.CNDataRx1Ch3.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch3.TabIndex = 6
        '
        'Rx1Ch3Label
        '
        Me.Rx1Ch3Label.AutoSize = True
        Me.Rx1Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch3Label.Location = New System.Drawing.Point(54, 27)
        Me.Rx1Ch3Label.Name = "Rx1Ch3Label"
        Me.Rx1Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch3Label.TabIndex = 5
        Me.Rx1Ch3Label.Text = "3"
        '
        'CNDataRx1Ch2
        '
        Me.CNDataRx1Ch2.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch2.Location = New System.Drawing.Point(66, 14)
        Me.CNDataRx1Ch2.Name = "CNDataRx1Ch2"
        Me.CNDataRx1Ch2.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch2.TabIndex = 4
        '
        'Rx1Ch2Label
        '
        Me.Rx1Ch2Label.AutoSize = True
        Me.Rx1Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch2Label.Location = New System.Drawing.Point(54, 15)
        Me.Rx1Ch2Label.Name = "Rx1Ch2Label"
        Me.Rx1Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch2Label.TabIndex = 3
        Me.Rx1Ch2Label.Text = "2"
        '
        'CNDataRx1Ch1
        '
        Me.CNDataRx1Ch1.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx1Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx1Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx1Ch1.Location = New System.Drawing.Point(66, 2)
        Me.CNDataRx1Ch1.Name = "CNDataRx1Ch1"
        Me.CNDataRx1Ch1.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx1Ch1.TabIndex = 2
        '
        'Rx1Ch1Label
        '
        Me.Rx1Ch1Label.AutoSize = True
        Me.Rx1Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx1Ch1Label.Location = New System.Drawing.Point(54, 3)
        Me.Rx1Ch1Label.Name = "Rx1Ch1Label"
        Me.Rx1Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx1Ch1Label.TabIndex = 1
        Me.Rx1Ch1Label.Text = "1"
        '
        'CNRx3Ch4
        '
        Me.CNRx3Ch4.BackColor = System.Drawing.Color.White
        Me.CNRx3Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Ch4.Location = New System.Drawing.Point(167, 248)
        Me.CNRx3Ch4.Name = "CNRx3Ch4"
        Me.CNRx3Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNRx3Ch4.TabIndex = 81
        '
        'CNRx4Ch4
        '
        Me.CNRx4Ch4.BackColor = System.Drawing.Color.White
        Me.CNRx4Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Ch4.Location = New System.Drawing.Point(167, 351)
        Me.CNRx4Ch4.Name = "CNRx4Ch4"
        Me.CNRx4Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNRx4Ch4.TabIndex = 91
        '
        'CNIn2
        '
        Me.CNIn2.BackColor = System.Drawing.Color.Tomato
        Me.CNIn2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn2.Location = New System.Drawing.Point(549, 76)
        Me.CNIn2.Name = "CNIn2"
        Me.CNIn2.Size = New System.Drawing.Size(12, 14)
        Me.CNIn2.TabIndex = 75
        Me.CNIn2.Text = "2"
        Me.CNIn2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNRx4Ch8
        '
        Me.CNRx4Ch8.BackColor = System.Drawing.Color.White
        Me.CNRx4Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Ch8.Location = New System.Drawing.Point(167, 399)
        Me.CNRx4Ch8.Name = "CNRx4Ch8"
        Me.CNRx4Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNRx4Ch8.TabIndex = 95
        '
        'CNRx1Ch6
        '
        Me.CNRx1Ch6.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch6.Location = New System.Drawing.Point(167, 66)
        Me.CNRx1Ch6.Name = "CNRx1Ch6"
        Me.CNRx1Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch6.TabIndex = 52
        '
        'CNRx1Ch1
        '
        Me.CNRx1Ch1.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch1.Location = New System.Drawing.Point(167, 6)
        Me.CNRx1Ch1.Name = "CNRx1Ch1"
        Me.CNRx1Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch1.TabIndex = 47
        '
        'CNRx1Ch5
        '
        Me.CNRx1Ch5.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch5.Location = New System.Drawing.Point(167, 54)
        Me.CNRx1Ch5.Name = "CNRx1Ch5"
        Me.CNRx1Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch5.TabIndex = 51
        '
        'CNRx2Ch4
        '
        Me.CNRx2Ch4.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch4.Location = New System.Drawing.Point(167, 145)
        Me.CNRx2Ch4.Name = "CNRx2Ch4"
        Me.CNRx2Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch4.TabIndex = 60
        '
        'CNRx4Ch6
        '
        Me.CNRx4Ch6.BackColor = System.Drawing.Color.White
        Me.CNRx4Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Ch6.Location = New System.Drawing.Point(167, 375)
        Me.CNRx4Ch6.Name = "CNRx4Ch6"
        Me.CNRx4Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNRx4Ch6.TabIndex = 93
        '
        'CNIn1
        '
        Me.CNIn1.BackColor = System.Drawing.Color.Tomato
        Me.CNIn1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn1.Location = New System.Drawing.Point(549, 26)
        Me.CNIn1.Name = "CNIn1"
        Me.CNIn1.Size = New System.Drawing.Size(12, 14)
        Me.CNIn1.TabIndex = 74
        Me.CNIn1.Text = "1"
        Me.CNIn1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNRx4Ch7
        '
        Me.CNRx4Ch7.BackColor = System.Drawing.Color.White
        Me.CNRx4Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Ch7.Location = New System.Drawing.Point(167, 387)
        Me.CNRx4Ch7.Name = "CNRx4Ch7"
        Me.CNRx4Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNRx4Ch7.TabIndex = 94
        '
        'CNRx2Ch5
        '
        Me.CNRx2Ch5.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch5.Location = New System.Drawing.Point(167, 157)
        Me.CNRx2Ch5.Name = "CNRx2Ch5"
        Me.CNRx2Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch5.TabIndex = 61
        '
        'CNRx1Ch7
        '
        Me.CNRx1Ch7.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch7.Location = New System.Drawing.Point(167, 78)
        Me.CNRx1Ch7.Name = "CNRx1Ch7"
        Me.CNRx1Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch7.TabIndex = 53
        '
        'Rx3Label
        '
        Me.Rx3Label.Location = New System.Drawing.Point(6, 24)
        Me.Rx3Label.Name = "Rx3Label"
        Me.Rx3Label.RotationAngle = -90
        Me.Rx3Label.Size = New System.Drawing.Size(25, 74)
        Me.Rx3Label.TabIndex = 17
        Me.Rx3Label.Text = "Receiver 3"
        Me.Rx3Label.TextDirection = Direction.Clockwise
        Me.Rx3Label.TextOrientation = Orientation.Rotate
        '
        'CNDataRx3Ch8
        '
        Me.CNDataRx3Ch8.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx3Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx3Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx3Ch8.Location = New System.Drawing.Point(66, 86)
        Me.CNDataRx3Ch8.Name = "CNDataRx3Ch8"
        Me.CNDataRx3Ch8.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx3Ch8.TabIndex = 16
        '
        'Rx3Ch8Label
        '
        Me.Rx3Ch8Label.AutoSize = True
        Me.Rx3Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx3Ch8Label.Location = New System.Drawing.Point(54, 87)
        Me.Rx3Ch8Label.Name = "Rx3Ch8Label"
        Me.Rx3Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx3Ch8Label.TabIndex = 15
        Me.Rx3Ch8Label.Text = "8"
        '
        'CNDataRx3Ch7
        '
        Me.CNDataRx3Ch7.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx3Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx3Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx3Ch7.Location = New System.Drawing.Point(66, 74)
        Me.CNDataRx3Ch7.Name = "CNDataRx3Ch7"
        Me.CNDataRx3Ch7.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx3Ch7.TabIndex = 14
        '
        'Rx3Ch7Label
        '
        Me.Rx3Ch7Label.AutoSize = True
        Me.Rx3Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx3Ch7Label.Location = New System.Drawing.Point(54, 75)
        Me.Rx3Ch7Label.Name = "Rx3Ch7Label"
        Me.Rx3Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx3Ch7Label.TabIndex = 13
        Me.Rx3Ch7Label.Text = "7"
        '
        'CNDataRx3Ch6
        '
        Me.CNDataRx3Ch6.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx3Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx3Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx3Ch6.Location = New System.Drawing.Point(66, 62)
        Me.CNDataRx3Ch6.Name = "CNDataRx3Ch6"
        Me.CNDataRx3Ch6.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx3Ch6.TabIndex = 12
        '
        'Rx3Ch6Label
        '
        Me.Rx3Ch6Label.AutoSize = True
        Me.Rx3Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx3Ch6Label.Location = New System.Drawing.Point(54, 63)
        Me.Rx3Ch6Label.Name = "Rx3Ch6Label"
        Me.Rx3Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx3Ch6Label.TabIndex = 11
        Me.Rx3Ch6Label.Text = "6"
        '
        'CNDataRx3Ch5
        '
        Me.CNDataRx3Ch5.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx3Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx3Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx3Ch5.Location = New System.Drawing.Point(66, 50)
        Me.CNDataRx3Ch5.Name = "CNDataRx3Ch5"
        Me.CNDataRx3Ch5.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx3Ch5.TabIndex = 10
        '
        'Rx3Ch5Label
        '
        Me.Rx3Ch5Label.AutoSize = True
        Me.Rx3Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx3Ch5Label.Location = New System.Drawing.Point(54, 51)
        Me.Rx3Ch5Label.Name = "Rx3Ch5Label"
        Me.Rx3Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx3Ch5Label.TabIndex = 9
        Me.Rx3Ch5Label.Text = "5"
        '
        'CNDataRx3Ch4
        '
        Me.CNDataRx3Ch4.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx3Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx3Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx3Ch4.Location = New System.Drawing.Point(66, 38)
        Me.CNDataRx3Ch4.Name = "CNDataRx3Ch4"
        Me.CNDataRx3Ch4.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx3Ch4.TabIndex = 8
        '
        'Rx3Ch4Label
        '
        Me.Rx3Ch4Label.AutoSize = True
        Me.Rx3Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx3Ch4Label.Location = New System.Drawing.Point(54, 39)
        Me.Rx3Ch4Label.Name = "Rx3Ch4Label"
        Me.Rx3Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx3Ch4Label.TabIndex = 7
        Me.Rx3Ch4Label.Text = "4"
        '
        'CNDataRx3Ch3
        '
        Me.CNDataRx3Ch3.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx3Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx3Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx3Ch3.Location = New System.Drawing.Point(66, 26)
        Me.CNDataRx3Ch3.Name = "CNDataRx3Ch3"
        Me.CNDataRx3Ch3.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx3Ch3.TabIndex = 6
        '
        'Rx3Ch3Label
        '
        Me.Rx3Ch3Label.AutoSize = True
        Me.Rx3Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx3Ch3Label.Location = New System.Drawing.Point(54, 27)
        Me.Rx3Ch3Label.Name = "Rx3Ch3Label"
        Me.Rx3Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx3Ch3Label.TabIndex = 5
        Me.Rx3Ch3Label.Text = "3"
        '
        'CNDataRx3Ch2
        '
        Me.CNDataRx3Ch2.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx3Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx3Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx3Ch2.Location = New System.Drawing.Point(66, 14)
        Me.CNDataRx3Ch2.Name = "CNDataRx3Ch2"
        Me.CNDataRx3Ch2.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx3Ch2.TabIndex = 4
        '
        'Rx3Ch2Label
        '
        Me.Rx3Ch2Label.AutoSize = True
        Me.Rx3Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx3Ch2Label.Location = New System.Drawing.Point(54, 15)
        Me.Rx3Ch2Label.Name = "Rx3Ch2Label"
        Me.Rx3Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx3Ch2Label.TabIndex = 3
        Me.Rx3Ch2Label.Text = "2"
        '
        'CNDataRx3Ch1
        '
        Me.CNDataRx3Ch1.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx3Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx3Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx3Ch1.Location = New System.Drawing.Point(66, 2)
        Me.CNDataRx3Ch1.Name = "CNDataRx3Ch1"
        Me.CNDataRx3Ch1.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx3Ch1.TabIndex = 2
        '
        'Rx3Ch1Label
        '
        Me.Rx3Ch1Label.AutoSize = True
        Me.Rx3Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx3Ch1Label.Location = New System.Drawing.Point(54, 3)
        Me.Rx3Ch1Label.Name = "Rx3Ch1Label"
        Me.Rx3Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx3Ch1Label.TabIndex = 1
        Me.Rx3Ch1Label.Text = "1"
        '
        'CNRx1Ch4
        '
        Me.CNRx1Ch4.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch4.Location = New System.Drawing.Point(167, 42)
        Me.CNRx1Ch4.Name = "CNRx1Ch4"
        Me.CNRx1Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch4.TabIndex = 50
        '
        'CNRx3Ch7
        '
        Me.CNRx3Ch7.BackColor = System.Drawing.Color.White
        Me.CNRx3Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Ch7.Location = New System.Drawing.Point(167, 284)
        Me.CNRx3Ch7.Name = "CNRx3Ch7"
        Me.CNRx3Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNRx3Ch7.TabIndex = 84
        '
        'CNRx2Ch6
        '
        Me.CNRx2Ch6.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch6.Location = New System.Drawing.Point(167, 169)
        Me.CNRx2Ch6.Name = "CNRx2Ch6"
        Me.CNRx2Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch6.TabIndex = 62
        '
        'CNIn4
        '
        Me.CNIn4.BackColor = System.Drawing.Color.Tomato
        Me.CNIn4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn4.Location = New System.Drawing.Point(549, 176)
        Me.CNIn4.Name = "CNIn4"
        Me.CNIn4.Size = New System.Drawing.Size(12, 14)
        Me.CNIn4.TabIndex = 97
        Me.CNIn4.Text = "4"
        Me.CNIn4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNRx4Ch5
        '
        Me.CNRx4Ch5.BackColor = System.Drawing.Color.White
        Me.CNRx4Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Ch5.Location = New System.Drawing.Point(167, 363)
        Me.CNRx4Ch5.Name = "CNRx4Ch5"
        Me.CNRx4Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNRx4Ch5.TabIndex = 92
        '
        'CNRx3Ch8
        '
        Me.CNRx3Ch8.BackColor = System.Drawing.Color.White
        Me.CNRx3Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Ch8.Location = New System.Drawing.Point(167, 296)
    End Sub

End Class
