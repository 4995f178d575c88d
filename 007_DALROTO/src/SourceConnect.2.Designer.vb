Partial Class SourceConnect
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'CNRx3Ch8
        '
        Me.CNRx3Ch8.Name = "CNRx3Ch8"
        Me.CNRx3Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNRx3Ch8.TabIndex = 85
        '
        'CNRx3Ch5
        '
        Me.CNRx3Ch5.BackColor = System.Drawing.Color.White
        Me.CNRx3Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Ch5.Location = New System.Drawing.Point(167, 260)
        Me.CNRx3Ch5.Name = "CNRx3Ch5"
        Me.CNRx3Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNRx3Ch5.TabIndex = 82
        '
        'Rx4Label
        '
        Me.Rx4Label.Location = New System.Drawing.Point(6, 24)
        Me.Rx4Label.Name = "Rx4Label"
        Me.Rx4Label.RotationAngle = -90.0R
        Me.Rx4Label.Size = New System.Drawing.Size(25, 74)
        Me.Rx4Label.TabIndex = 18
        Me.Rx4Label.Text = "Receiver 4"
        Me.Rx4Label.TextDirection = Direction.Clockwise
        Me.Rx4Label.TextOrientation = Orientation.Rotate
        '
        'CNDataRx4Ch8
        '
        Me.CNDataRx4Ch8.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx4Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx4Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx4Ch8.Location = New System.Drawing.Point(66, 86)
        Me.CNDataRx4Ch8.Name = "CNDataRx4Ch8"
        Me.CNDataRx4Ch8.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx4Ch8.TabIndex = 16
        '
        'Rx4Ch8Label
        '
        Me.Rx4Ch8Label.AutoSize = True
        Me.Rx4Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx4Ch8Label.Location = New System.Drawing.Point(54, 87)
        Me.Rx4Ch8Label.Name = "Rx4Ch8Label"
        Me.Rx4Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx4Ch8Label.TabIndex = 15
        Me.Rx4Ch8Label.Text = "8"
        '
        'CNDataRx4Ch7
        '
        Me.CNDataRx4Ch7.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx4Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx4Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx4Ch7.Location = New System.Drawing.Point(66, 74)
        Me.CNDataRx4Ch7.Name = "CNDataRx4Ch7"
        Me.CNDataRx4Ch7.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx4Ch7.TabIndex = 14
        '
        'Rx4Ch7Label
        '
        Me.Rx4Ch7Label.AutoSize = True
        Me.Rx4Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx4Ch7Label.Location = New System.Drawing.Point(54, 75)
        Me.Rx4Ch7Label.Name = "Rx4Ch7Label"
        Me.Rx4Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx4Ch7Label.TabIndex = 13
        Me.Rx4Ch7Label.Text = "7"
        '
        'CNDataRx4Ch6
        '
        Me.CNDataRx4Ch6.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx4Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx4Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx4Ch6.Location = New System.Drawing.Point(66, 62)
        Me.CNDataRx4Ch6.Name = "CNDataRx4Ch6"
        Me.CNDataRx4Ch6.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx4Ch6.TabIndex = 12
        '
        'Rx4Ch6Label
        '
        Me.Rx4Ch6Label.AutoSize = True
        Me.Rx4Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx4Ch6Label.Location = New System.Drawing.Point(54, 63)
        Me.Rx4Ch6Label.Name = "Rx4Ch6Label"
        Me.Rx4Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx4Ch6Label.TabIndex = 11
        Me.Rx4Ch6Label.Text = "6"
        '
        'CNDataRx4Ch5
        '
        Me.CNDataRx4Ch5.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx4Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx4Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx4Ch5.Location = New System.Drawing.Point(66, 50)
        Me.CNDataRx4Ch5.Name = "CNDataRx4Ch5"
        Me.CNDataRx4Ch5.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx4Ch5.TabIndex = 10
        '
        'Rx4Ch5Label
        '
        Me.Rx4Ch5Label.AutoSize = True
        Me.Rx4Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx4Ch5Label.Location = New System.Drawing.Point(54, 51)
        Me.Rx4Ch5Label.Name = "Rx4Ch5Label"
        Me.Rx4Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx4Ch5Label.TabIndex = 9
        Me.Rx4Ch5Label.Text = "5"
        '
        'CNDataRx4Ch4
        '
        Me.CNDataRx4Ch4.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx4Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx4Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx4Ch4.Location = New System.Drawing.Point(66, 38)
        Me.CNDataRx4Ch4.Name = "CNDataRx4Ch4"
        Me.CNDataRx4Ch4.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx4Ch4.TabIndex = 8
        '
        'Rx4Ch4Label
        '
        Me.Rx4Ch4Label.AutoSize = True
        Me.Rx4Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx4Ch4Label.Location = New System.Drawing.Point(54, 39)
        Me.Rx4Ch4Label.Name = "Rx4Ch4Label"
        Me.Rx4Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx4Ch4Label.TabIndex = 7
        Me.Rx4Ch4Label.Text = "4"
        '
        'CNDataRx4Ch3
        '
        Me.CNDataRx4Ch3.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx4Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx4Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx4Ch3.Location = New System.Drawing.Point(66, 26)
        Me.CNDataRx4Ch3.Name = "CNDataRx4Ch3"
        Me.CNDataRx4Ch3.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx4Ch3.TabIndex = 6
        '
        'Rx4Ch3Label
        '
        Me.Rx4Ch3Label.AutoSize = True
        Me.Rx4Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx4Ch3Label.Location = New System.Drawing.Point(54, 27)
        Me.Rx4Ch3Label.Name = "Rx4Ch3Label"
        Me.Rx4Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx4Ch3Label.TabIndex = 5
        Me.Rx4Ch3Label.Text = "3"
        '
        'CNDataRx4Ch2
        '
        Me.CNDataRx4Ch2.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx4Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx4Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx4Ch2.Location = New System.Drawing.Point(66, 14)
        Me.CNDataRx4Ch2.Name = "CNDataRx4Ch2"
        Me.CNDataRx4Ch2.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx4Ch2.TabIndex = 4
        '
        'Rx4Ch2Label
        '
        Me.Rx4Ch2Label.AutoSize = True
        Me.Rx4Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx4Ch2Label.Location = New System.Drawing.Point(54, 15)
        Me.Rx4Ch2Label.Name = "Rx4Ch2Label"
        Me.Rx4Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx4Ch2Label.TabIndex = 3
        Me.Rx4Ch2Label.Text = "2"
        '
        'CNDataRx4Ch1
        '
        Me.CNDataRx4Ch1.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx4Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx4Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx4Ch1.Location = New System.Drawing.Point(66, 2)
        Me.CNDataRx4Ch1.Name = "CNDataRx4Ch1"
        Me.CNDataRx4Ch1.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx4Ch1.TabIndex = 2
        '
        'Rx4Ch1Label
        '
        Me.Rx4Ch1Label.AutoSize = True
        Me.Rx4Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx4Ch1Label.Location = New System.Drawing.Point(54, 3)
        Me.Rx4Ch1Label.Name = "Rx4Ch1Label"
        Me.Rx4Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx4Ch1Label.TabIndex = 1
        Me.Rx4Ch1Label.Text = "1"
        '
        'CNRx3Ch3
        '
        Me.CNRx3Ch3.BackColor = System.Drawing.Color.White
        Me.CNRx3Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Ch3.Location = New System.Drawing.Point(167, 236)
        Me.CNRx3Ch3.Name = "CNRx3Ch3"
        Me.CNRx3Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNRx3Ch3.TabIndex = 80
        '
        'CNRx2Ch3
        '
        Me.CNRx2Ch3.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch3.Location = New System.Drawing.Point(167, 133)
        Me.CNRx2Ch3.Name = "CNRx2Ch3"
        Me.CNRx2Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch3.TabIndex = 59
        '
        'CNRx4Ch3
        '
        Me.CNRx4Ch3.BackColor = System.Drawing.Color.White
        Me.CNRx4Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Ch3.Location = New System.Drawing.Point(167, 339)
        Me.CNRx4Ch3.Name = "CNRx4Ch3"
        Me.CNRx4Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNRx4Ch3.TabIndex = 90
        '
        'CNIn3
        '
        Me.CNIn3.BackColor = System.Drawing.Color.Tomato
        Me.CNIn3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn3.Location = New System.Drawing.Point(549, 126)
        Me.CNIn3.Name = "CNIn3"
        Me.CNIn3.Size = New System.Drawing.Size(12, 14)
        Me.CNIn3.TabIndex = 96
        Me.CNIn3.Text = "3"
        Me.CNIn3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNRx1Ch3
        '
        Me.CNRx1Ch3.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch3.Location = New System.Drawing.Point(167, 30)
        Me.CNRx1Ch3.Name = "CNRx1Ch3"
        Me.CNRx1Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch3.TabIndex = 49
        '
        'CNRx4Ch1
        '
        Me.CNRx4Ch1.BackColor = System.Drawing.Color.White
        Me.CNRx4Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Ch1.Location = New System.Drawing.Point(167, 315)
        Me.CNRx4Ch1.Name = "CNRx4Ch1"
        Me.CNRx4Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNRx4Ch1.TabIndex = 88
        '
        'CNRx1Ch8
        '
        Me.CNRx1Ch8.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch8.Location = New System.Drawing.Point(167, 90)
        Me.CNRx1Ch8.Name = "CNRx1Ch8"
        Me.CNRx1Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch8.TabIndex = 54
        '
        'CNIn6
        '
        Me.CNIn6.BackColor = System.Drawing.Color.Tomato
        Me.CNIn6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn6.Location = New System.Drawing.Point(549, 276)
        Me.CNIn6.Name = "CNIn6"
        Me.CNIn6.Size = New System.Drawing.Size(12, 14)
        Me.CNIn6.TabIndex = 99
        Me.CNIn6.Text = "6"
        Me.CNIn6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNIn7
        '
        Me.CNIn7.BackColor = System.Drawing.Color.Tomato
        Me.CNIn7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn7.Location = New System.Drawing.Point(549, 326)
        Me.CNIn7.Name = "CNIn7"
        Me.CNIn7.Size = New System.Drawing.Size(12, 14)
        Me.CNIn7.TabIndex = 100
        Me.CNIn7.Text = "7"
        Me.CNIn7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNRx2Ch2
        '
        Me.CNRx2Ch2.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch2.Location = New System.Drawing.Point(167, 121)
        Me.CNRx2Ch2.Name = "CNRx2Ch2"
        Me.CNRx2Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch2.TabIndex = 58
        '
        'CNRx2Ch8
        '
        Me.CNRx2Ch8.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch8.Location = New System.Drawing.Point(167, 193)
        Me.CNRx2Ch8.Name = "CNRx2Ch8"
        Me.CNRx2Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch8.TabIndex = 64
        '
        'Rx2Label
        '
        Me.Rx2Label.Location = New System.Drawing.Point(6, 24)
        Me.Rx2Label.Name = "Rx2Label"
        Me.Rx2Label.RotationAngle = -90.0R
        Me.Rx2Label.Size = New System.Drawing.Size(25, 74)
        Me.Rx2Label.TabIndex = 18
        Me.Rx2Label.Text = "Receiver 2"
        Me.Rx2Label.TextDirection = Direction.Clockwise
        Me.Rx2Label.TextOrientation = Orientation.Rotate
        '
        'CNDataRx2Ch8
        '
        Me.CNDataRx2Ch8.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch8.Location = New System.Drawing.Point(66, 86)
        Me.CNDataRx2Ch8.Name = "CNDataRx2Ch8"
        Me.CNDataRx2Ch8.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch8.TabIndex = 16
        '
        'Rx2Ch8Label
        '
        Me.Rx2Ch8Label.AutoSize = True
        Me.Rx2Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch8Label.Location = New System.Drawing.Point(54, 87)
        Me.Rx2Ch8Label.Name = "Rx2Ch8Label"
        Me.Rx2Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch8Label.TabIndex = 15
        Me.Rx2Ch8Label.Text = "8"
        '
        'CNDataRx2Ch7
        '
        Me.CNDataRx2Ch7.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch7.Location = New System.Drawing.Point(66, 74)
        Me.CNDataRx2Ch7.Name = "CNDataRx2Ch7"
        Me.CNDataRx2Ch7.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch7.TabIndex = 14
        '
        'Rx2Ch7Label
        '
        Me.Rx2Ch7Label.AutoSize = True
        Me.Rx2Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch7Label.Location = New System.Drawing.Point(54, 75)
        Me.Rx2Ch7Label.Name = "Rx2Ch7Label"
        Me.Rx2Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch7Label.TabIndex = 13
        Me.Rx2Ch7Label.Text = "7"
        '
        'CNDataRx2Ch6
        '
        Me.CNDataRx2Ch6.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch6.Location = New System.Drawing.Point(66, 62)
        Me.CNDataRx2Ch6.Name = "CNDataRx2Ch6"
        Me.CNDataRx2Ch6.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch6.TabIndex = 12
        '
        'Rx2Ch6Label
        '
        Me.Rx2Ch6Label.AutoSize = True
        Me.Rx2Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch6Label.Location = New System.Drawing.Point(54, 63)
        Me.Rx2Ch6Label.Name = "Rx2Ch6Label"
        Me.Rx2Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch6Label.TabIndex = 11
        Me.Rx2Ch6Label.Text = "6"
        '
        'CNDataRx2Ch5
        '
        Me.CNDataRx2Ch5.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch5.Location = New System.Drawing.Point(66, 50)
        Me.CNDataRx2Ch5.Name = "CNDataRx2Ch5"
        Me.CNDataRx2Ch5.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch5.TabIndex = 10
        '
        'Rx2Ch5Label
        '
        Me.Rx2Ch5Label.AutoSize = True
        Me.Rx2Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch5Label.Location = New System.Drawing.Point(54, 51)
        Me.Rx2Ch5Label.Name = "Rx2Ch5Label"
        Me.Rx2Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch5Label.TabIndex = 9
        Me.Rx2Ch5Label.Text = "5"
        '
        'CNDataRx2Ch4
        '
        Me.CNDataRx2Ch4.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch4.Location = New System.Drawing.Point(66, 38)
        Me.CNDataRx2Ch4.Name = "CNDataRx2Ch4"
        Me.CNDataRx2Ch4.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch4.TabIndex = 8
        '
        'Rx2Ch4Label
        '
        Me.Rx2Ch4Label.AutoSize = True
        Me.Rx2Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch4Label.Location = New System.Drawing.Point(54, 39)
        Me.Rx2Ch4Label.Name = "Rx2Ch4Label"
        Me.Rx2Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch4Label.TabIndex = 7
        Me.Rx2Ch4Label.Text = "4"
        '
        'CNDataRx2Ch3
        '
        Me.CNDataRx2Ch3.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch3.Location = New System.Drawing.Point(66, 26)
        Me.CNDataRx2Ch3.Name = "CNDataRx2Ch3"
        Me.CNDataRx2Ch3.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch3.TabIndex = 6
        '
        'Rx2Ch3Label
        '
        Me.Rx2Ch3Label.AutoSize = True
        Me.Rx2Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch3Label.Location = New System.Drawing.Point(54, 27)
        Me.Rx2Ch3Label.Name = "Rx2Ch3Label"
        Me.Rx2Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch3Label.TabIndex = 5
        Me.Rx2Ch3Label.Text = "3"
        '
        'CNDataRx2Ch2
        '
        Me.CNDataRx2Ch2.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch2.Location = New System.Drawing.Point(66, 14)
        Me.CNDataRx2Ch2.Name = "CNDataRx2Ch2"
        Me.CNDataRx2Ch2.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch2.TabIndex = 4
        '
        'Rx2Ch2Label
        '
        Me.Rx2Ch2Label.AutoSize = True
        Me.Rx2Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch2Label.Location = New System.Drawing.Point(54, 15)
        Me.Rx2Ch2Label.Name = "Rx2Ch2Label"
        Me.Rx2Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch2Label.TabIndex = 3
        Me.Rx2Ch2Label.Text = "2"
        '
        'CNDataRx2Ch1
        '
        Me.CNDataRx2Ch1.BackColor = System.Drawing.Color.Lime
        Me.CNDataRx2Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataRx2Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataRx2Ch1.Location = New System.Drawing.Point(66, 2)
        Me.CNDataRx2Ch1.Name = "CNDataRx2Ch1"
        Me.CNDataRx2Ch1.Size = New System.Drawing.Size(94, 13)
        Me.CNDataRx2Ch1.TabIndex = 2
        '
        'Rx2Ch1Label
        '
        Me.Rx2Ch1Label.AutoSize = True
        Me.Rx2Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rx2Ch1Label.Location = New System.Drawing.Point(54, 3)
        Me.Rx2Ch1Label.Name = "Rx2Ch1Label"
        Me.Rx2Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Rx2Ch1Label.TabIndex = 1
        Me.Rx2Ch1Label.Text = "1"
        '
        'CNRx1Ch2
        '
        Me.CNRx1Ch2.BackColor = System.Drawing.Color.White
        Me.CNRx1Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Ch2.Location = New System.Drawing.Point(167, 18)
        Me.CNRx1Ch2.Name = "CNRx1Ch2"
        Me.CNRx1Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNRx1Ch2.TabIndex = 48
        '
        'CNRx4Ch2
        '
        Me.CNRx4Ch2.BackColor = System.Drawing.Color.White
        Me.CNRx4Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Ch2.Location = New System.Drawing.Point(167, 327)
        Me.CNRx4Ch2.Name = "CNRx4Ch2"
        Me.CNRx4Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNRx4Ch2.TabIndex = 89
        '
        'CNRx2Ch1
        '
        Me.CNRx2Ch1.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch1.Location = New System.Drawing.Point(167, 109)
        Me.CNRx2Ch1.Name = "CNRx2Ch1"
        Me.CNRx2Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch1.TabIndex = 57
        '
        'CNIn5
        '
        Me.CNIn5.BackColor = System.Drawing.Color.Tomato
        Me.CNIn5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn5.Location = New System.Drawing.Point(549, 226)
        Me.CNIn5.Name = "CNIn5"
        Me.CNIn5.Size = New System.Drawing.Size(12, 14)
        Me.CNIn5.TabIndex = 98
        Me.CNIn5.Text = "5"
        Me.CNIn5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNIn8
        '
        Me.CNIn8.BackColor = System.Drawing.Color.Tomato
        Me.CNIn8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNIn8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNIn8.Location = New System.Drawing.Point(549, 376)
        Me.CNIn8.Name = "CNIn8"
        Me.CNIn8.Size = New System.Drawing.Size(12, 14)
        Me.CNIn8.TabIndex = 101
        Me.CNIn8.Text = "8"
        Me.CNIn8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNRx3Ch6
        '
        Me.CNRx3Ch6.BackColor = System.Drawing.Color.White
        Me.CNRx3Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Ch6.Location = New System.Drawing.Point(167, 272)
        Me.CNRx3Ch6.Name = "CNRx3Ch6"
        Me.CNRx3Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNRx3Ch6.TabIndex = 83
        '
        'CNRx2Ch7
        '
        Me.CNRx2Ch7.BackColor = System.Drawing.Color.White
        Me.CNRx2Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Ch7.Location = New System.Drawing.Point(167, 181)
        Me.CNRx2Ch7.Name = "CNRx2Ch7"
        Me.CNRx2Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNRx2Ch7.TabIndex = 63
        '
        'CNRx3Ch2
        '
        Me.CNRx3Ch2.BackColor = System.Drawing.Color.White
        Me.CNRx3Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Ch2.Location = New System.Drawing.Point(167, 224)
        Me.CNRx3Ch2.Name = "CNRx3Ch2"
        Me.CNRx3Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNRx3Ch2.TabIndex = 79
        '
        'CNTx4Ch5
        '
        Me.CNTx4Ch5.BackColor = System.Drawing.Color.White
        Me.CNTx4Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Ch5.Location = New System.Drawing.Point(422, 561)
        Me.CNTx4Ch5.Name = "CNTx4Ch5"
        Me.CNTx4Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNTx4Ch5.TabIndex = 109
        '
        'CNTx1Ch1
        '
        Me.CNTx1Ch1.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch1.Location = New System.Drawing.Point(422, 23)
        Me.CNTx1Ch1.Name = "CNTx1Ch1"
        Me.CNTx1Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch1.TabIndex = 69
        '
        'CNOut8
        '
        Me.CNOut8.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut8.Location = New System.Drawing.Point(0, 489)
        Me.CNOut8.Name = "CNOut8"
        Me.CNOut8.Size = New System.Drawing.Size(12, 14)
        Me.CNOut8.TabIndex = 121
        Me.CNOut8.Text = "8"
        Me.CNOut8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNTx2Ch7
        '
        Me.CNTx2Ch7.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch7.Location = New System.Drawing.Point(422, 281)
        Me.CNTx2Ch7.Name = "CNTx2Ch7"
        Me.CNTx2Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch7.TabIndex = 93
        '
        'CNOutCanvas
        '
        Me.CNOutCanvas.BackColor = System.Drawing.Color.Silver
        Me.CNOutCanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CNOutCanvas.Location = New System.Drawing.Point(0, 0)
        Me.CNOutCanvas.Name = "CNOutCanvas"
        Me.CNOutCanvas.Size = New System.Drawing.Size(582, 629)
        Me.CNOutCanvas.TabIndex = 122
        '
        'CNTx4Ch6
        '
        Me.CNTx4Ch6.BackColor = System.Drawing.Color.White
        Me.CNTx4Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Ch6.Location = New System.Drawing.Point(422, 578)
        Me.CNTx4Ch6.Name = "CNTx4Ch6"
        Me.CNTx4Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNTx4Ch6.TabIndex = 110
        '
        'CNOut7
        '
        Me.CNOut7.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut7.Location = New System.Drawing.Point(0, 439)
        Me.CNOut7.Name = "CNOut7"
        Me.CNOut7.Size = New System.Drawing.Size(12, 14)
        Me.CNOut7.TabIndex = 120
        Me.CNOut7.Text = "7"
        Me.CNOut7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNTx4Ch7
        '
        Me.CNTx4Ch7.BackColor = System.Drawing.Color.White
        Me.CNTx4Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Ch7.Location = New System.Drawing.Point(422, 593)
        Me.CNTx4Ch7.Name = "CNTx4Ch7"
        Me.CNTx4Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNTx4Ch7.TabIndex = 111
        '
        'CNTx4Ch3
        '
        Me.CNTx4Ch3.BackColor = System.Drawing.Color.White
        Me.CNTx4Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Ch3.Location = New System.Drawing.Point(422, 527)
        Me.CNTx4Ch3.Name = "CNTx4Ch3"
        Me.CNTx4Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNTx4Ch3.TabIndex = 107
        '
        'CNTx4Ch8
        '
        Me.CNTx4Ch8.BackColor = System.Drawing.Color.White
        Me.CNTx4Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Ch8.Location = New System.Drawing.Point(422, 610)
        Me.CNTx4Ch8.Name = "CNTx4Ch8"
        Me.CNTx4Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNTx4Ch8.TabIndex = 112
        '
        'CNTx3Ch1
        '
        Me.CNTx3Ch1.BackColor = System.Drawing.Color.White
        Me.CNTx3Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Ch1.Location = New System.Drawing.Point(422, 335)
        Me.CNTx3Ch1.Name = "CNTx3Ch1"
        Me.CNTx3Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNTx3Ch1.TabIndex = 96
        '
        'CNOut2
        '
        Me.CNOut2.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut2.Location = New System.Drawing.Point(0, 189)
        Me.CNOut2.Name = "CNOut2"
        Me.CNOut2.Size = New System.Drawing.Size(12, 14)
        Me.CNOut2.TabIndex = 115
        Me.CNOut2.Text = "2"
        Me.CNOut2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNTx4Ch4
        '
        Me.CNTx4Ch4.BackColor = System.Drawing.Color.White
        Me.CNTx4Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Ch4.Location = New System.Drawing.Point(422, 544)
        Me.CNTx4Ch4.Name = "CNTx4Ch4"
        Me.CNTx4Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNTx4Ch4.TabIndex = 108
        '
        'CNOut3
        '
        Me.CNOut3.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut3.Location = New System.Drawing.Point(0, 239)
        Me.CNOut3.Name = "CNOut3"
        Me.CNOut3.Size = New System.Drawing.Size(12, 14)
        Me.CNOut3.TabIndex = 116
        Me.CNOut3.Text = "3"
        Me.CNOut3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNTx2Ch8
        '
        Me.CNTx2Ch8.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch8.Location = New System.Drawing.Point(422, 298)
        Me.CNTx2Ch8.Name = "CNTx2Ch8"
        Me.CNTx2Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch8.TabIndex = 94
        '
        'CNOut5
        '
        Me.CNOut5.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut5.Location = New System.Drawing.Point(0, 339)
        Me.CNOut5.Name = "CNOut5"
        Me.CNOut5.Size = New System.Drawing.Size(12, 14)
        Me.CNOut5.TabIndex = 118
        Me.CNOut5.Text = "5"
        Me.CNOut5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNDataTx4Ch8
        '
        Me.CNDataTx4Ch8.BackColor = System.Drawing.Color.White
        Me.CNDataTx4Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx4Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx4Ch8.Location = New System.Drawing.Point(7, 139)
        Me.CNDataTx4Ch8.Name = "CNDataTx4Ch8"
        Me.CNDataTx4Ch8.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx4Ch8.TabIndex = 35
        '
        'Tx4Ch8Label
        '
        Me.Tx4Ch8Label.AutoSize = True
        Me.Tx4Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx4Ch8Label.Location = New System.Drawing.Point(-1, 140)
        Me.Tx4Ch8Label.Name = "Tx4Ch8Label"
        Me.Tx4Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx4Ch8Label.TabIndex = 34
        Me.Tx4Ch8Label.Text = "8"
        '
        'CNDataTx4Ch7
        '
        Me.CNDataTx4Ch7.BackColor = System.Drawing.Color.White
        Me.CNDataTx4Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx4Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx4Ch7.Location = New System.Drawing.Point(7, 122)
        Me.CNDataTx4Ch7.Name = "CNDataTx4Ch7"
        Me.CNDataTx4Ch7.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx4Ch7.TabIndex = 33
        '
        'Tx4Ch7Label
        '
        Me.Tx4Ch7Label.AutoSize = True
        Me.Tx4Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx4Ch7Label.Location = New System.Drawing.Point(-1, 123)
        Me.Tx4Ch7Label.Name = "Tx4Ch7Label"
        Me.Tx4Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx4Ch7Label.TabIndex = 32
        Me.Tx4Ch7Label.Text = "7"
        '
        'CNDataTx4Ch6
        '
        Me.CNDataTx4Ch6.BackColor = System.Drawing.Color.White
        Me.CNDataTx4Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx4Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx4Ch6.Location = New System.Drawing.Point(7, 105)
        Me.CNDataTx4Ch6.Name = "CNDataTx4Ch6"
        Me.CNDataTx4Ch6.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx4Ch6.TabIndex = 29
        '
        'Tx4Ch6Label
        '
        Me.Tx4Ch6Label.AutoSize = True
        Me.Tx4Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx4Ch6Label.Location = New System.Drawing.Point(-1, 106)
        Me.Tx4Ch6Label.Name = "Tx4Ch6Label"
        Me.Tx4Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx4Ch6Label.TabIndex = 28
        Me.Tx4Ch6Label.Text = "6"
        '
        'CNDataTx4Ch5
        '
        Me.CNDataTx4Ch5.BackColor = System.Drawing.Color.White
        Me.CNDataTx4Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx4Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx4Ch5.Location = New System.Drawing.Point(7, 88)
        Me.CNDataTx4Ch5.Name = "CNDataTx4Ch5"
        Me.CNDataTx4Ch5.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx4Ch5.TabIndex = 27
        '
        'Tx4Ch5Label
        '
        Me.Tx4Ch5Label.AutoSize = True
        Me.Tx4Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx4Ch5Label.Location = New System.Drawing.Point(-1, 89)
        Me.Tx4Ch5Label.Name = "Tx4Ch5Label"
        Me.Tx4Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx4Ch5Label.TabIndex = 26
        Me.Tx4Ch5Label.Text = "5"
        '
        'CNDataTx4Ch4
        '
        Me.CNDataTx4Ch4.BackColor = System.Drawing.Color.White
        Me.CNDataTx4Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx4Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx4Ch4.Location = New System.Drawing.Point(7, 71)
        Me.CNDataTx4Ch4.Name = "CNDataTx4Ch4"
        Me.CNDataTx4Ch4.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx4Ch4.TabIndex = 23
        '
        'Tx4Ch4Label
        '
        Me.Tx4Ch4Label.AutoSize = True
        Me.Tx4Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx4Ch4Label.Location = New System.Drawing.Point(-1, 72)
        Me.Tx4Ch4Label.Name = "Tx4Ch4Label"
        Me.Tx4Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx4Ch4Label.TabIndex = 22
        Me.Tx4Ch4Label.Text = "4"
        '
        'CNDataTx4Ch3
        '
        Me.CNDataTx4Ch3.BackColor = System.Drawing.Color.White
        Me.CNDataTx4Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx4Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx4Ch3.Location = New System.Drawing.Point(7, 54)
        Me.CNDataTx4Ch3.Name = "CNDataTx4Ch3"
        Me.CNDataTx4Ch3.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx4Ch3.TabIndex = 21
        '
        'Tx4Ch3Label
        '
        Me.Tx4Ch3Label.AutoSize = True
        Me.Tx4Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx4Ch3Label.Location = New System.Drawing.Point(-1, 55)
        Me.Tx4Ch3Label.Name = "Tx4Ch3Label"
        Me.Tx4Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx4Ch3Label.TabIndex = 20
        Me.Tx4Ch3Label.Text = "3"
        '
        'Tx4Label
        '
        Me.Tx4Label.Location = New System.Drawing.Point(115, 40)
        Me.Tx4Label.Name = "Tx4Label"
        Me.Tx4Label.RotationAngle = 90.0R
        Me.Tx4Label.Size = New System.Drawing.Size(25, 74)
        Me.Tx4Label.TabIndex = 17
        Me.Tx4Label.Text = "Transmitter 4"
        Me.Tx4Label.TextDirection = Direction.Clockwise
        Me.Tx4Label.TextOrientation = Orientation.Rotate
        '
        'CNDataTx4Ch2
        '
        Me.CNDataTx4Ch2.BackColor = System.Drawing.Color.White
        Me.CNDataTx4Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx4Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx4Ch2.Location = New System.Drawing.Point(7, 37)
        Me.CNDataTx4Ch2.Name = "CNDataTx4Ch2"
        Me.CNDataTx4Ch2.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx4Ch2.TabIndex = 4
        '
        'Tx4Ch2Label
        '
        Me.Tx4Ch2Label.AutoSize = True
        Me.Tx4Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx4Ch2Label.Location = New System.Drawing.Point(-1, 38)
        Me.Tx4Ch2Label.Name = "Tx4Ch2Label"
        Me.Tx4Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx4Ch2Label.TabIndex = 3
        Me.Tx4Ch2Label.Text = "2"
        '
        'CNDataTx4Ch1
        '
        Me.CNDataTx4Ch1.BackColor = System.Drawing.Color.White
        Me.CNDataTx4Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx4Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx4Ch1.Location = New System.Drawing.Point(7, 20)
        Me.CNDataTx4Ch1.Name = "CNDataTx4Ch1"
        Me.CNDataTx4Ch1.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx4Ch1.TabIndex = 2
        '
        'Tx4Ch1Label
        '
        Me.Tx4Ch1Label.AutoSize = True
        Me.Tx4Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx4Ch1Label.Location = New System.Drawing.Point(-1, 21)
        Me.Tx4Ch1Label.Name = "Tx4Ch1Label"
        Me.Tx4Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx4Ch1Label.TabIndex = 1
        Me.Tx4Ch1Label.Text = "1"
        '
        'CNOut4
        '
        Me.CNOut4.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut4.Location = New System.Drawing.Point(0, 289)
        Me.CNOut4.Name = "CNOut4"
        Me.CNOut4.Size = New System.Drawing.Size(12, 14)
        Me.CNOut4.TabIndex = 117
        Me.CNOut4.Text = "4"
        Me.CNOut4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNTx4Ch2
        '
        Me.CNTx4Ch2.BackColor = System.Drawing.Color.White
        Me.CNTx4Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Ch2.Location = New System.Drawing.Point(422, 508)
        Me.CNTx4Ch2.Name = "CNTx4Ch2"
        Me.CNTx4Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNTx4Ch2.TabIndex = 106
        '
        'CNOut6
        '
        Me.CNOut6.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNOut6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut6.Location = New System.Drawing.Point(0, 389)
        Me.CNOut6.Name = "CNOut6"
        Me.CNOut6.Size = New System.Drawing.Size(12, 14)
        Me.CNOut6.TabIndex = 119
        Me.CNOut6.Text = "6"
        Me.CNOut6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNTx3Ch2
        '
        Me.CNTx3Ch2.BackColor = System.Drawing.Color.White
        Me.CNTx3Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Ch2.Location = New System.Drawing.Point(422, 352)
        Me.CNTx3Ch2.Name = "CNTx3Ch2"
        Me.CNTx3Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNTx3Ch2.TabIndex = 97
        '
        'CNOut1
        '
        Me.CNOut1.BackColor = System.Drawing.Color.PaleGreen
        Me.CNOut1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    End Sub

End Class
