Partial Class SourceConnect
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.CNOut1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNOut1.Location = New System.Drawing.Point(0, 139)
        Me.CNOut1.Name = "CNOut1"
        Me.CNOut1.Size = New System.Drawing.Size(12, 14)
        Me.CNOut1.TabIndex = 114
        Me.CNOut1.Text = "1"
        Me.CNOut1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CNTx4Ch1
        '
        Me.CNTx4Ch1.BackColor = System.Drawing.Color.White
        Me.CNTx4Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx4Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx4Ch1.Location = New System.Drawing.Point(422, 491)
        Me.CNTx4Ch1.Name = "CNTx4Ch1"
        Me.CNTx4Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNTx4Ch1.TabIndex = 105
        '
        'CNDataTx1Ch8
        '
        Me.CNDataTx1Ch8.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch8.Location = New System.Drawing.Point(7, 139)
        Me.CNDataTx1Ch8.Name = "CNDataTx1Ch8"
        Me.CNDataTx1Ch8.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch8.TabIndex = 35
        '
        'Tx1Ch8Label
        '
        Me.Tx1Ch8Label.AutoSize = True
        Me.Tx1Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch8Label.Location = New System.Drawing.Point(-1, 140)
        Me.Tx1Ch8Label.Name = "Tx1Ch8Label"
        Me.Tx1Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch8Label.TabIndex = 34
        Me.Tx1Ch8Label.Text = "8"
        '
        'CNDataTx1Ch7
        '
        Me.CNDataTx1Ch7.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch7.Location = New System.Drawing.Point(7, 122)
        Me.CNDataTx1Ch7.Name = "CNDataTx1Ch7"
        Me.CNDataTx1Ch7.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch7.TabIndex = 33
        '
        'Tx1Ch7Label
        '
        Me.Tx1Ch7Label.AutoSize = True
        Me.Tx1Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch7Label.Location = New System.Drawing.Point(-1, 123)
        Me.Tx1Ch7Label.Name = "Tx1Ch7Label"
        Me.Tx1Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch7Label.TabIndex = 32
        Me.Tx1Ch7Label.Text = "7"
        '
        'CNDataTx1Ch6
        '
        Me.CNDataTx1Ch6.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch6.Location = New System.Drawing.Point(7, 105)
        Me.CNDataTx1Ch6.Name = "CNDataTx1Ch6"
        Me.CNDataTx1Ch6.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch6.TabIndex = 29
        '
        'Tx1Ch6Label
        '
        Me.Tx1Ch6Label.AutoSize = True
        Me.Tx1Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch6Label.Location = New System.Drawing.Point(-1, 106)
        Me.Tx1Ch6Label.Name = "Tx1Ch6Label"
        Me.Tx1Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch6Label.TabIndex = 28
        Me.Tx1Ch6Label.Text = "6"
        '
        'CNDataTx1Ch5
        '
        Me.CNDataTx1Ch5.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch5.Location = New System.Drawing.Point(7, 88)
        Me.CNDataTx1Ch5.Name = "CNDataTx1Ch5"
        Me.CNDataTx1Ch5.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch5.TabIndex = 27
        '
        'Tx1Ch5Label
        '
        Me.Tx1Ch5Label.AutoSize = True
        Me.Tx1Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch5Label.Location = New System.Drawing.Point(-1, 89)
        Me.Tx1Ch5Label.Name = "Tx1Ch5Label"
        Me.Tx1Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch5Label.TabIndex = 26
        Me.Tx1Ch5Label.Text = "5"
        '
        'CNDataTx1Ch4
        '
        Me.CNDataTx1Ch4.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch4.Location = New System.Drawing.Point(7, 71)
        Me.CNDataTx1Ch4.Name = "CNDataTx1Ch4"
        Me.CNDataTx1Ch4.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch4.TabIndex = 23
        '
        'Tx1Ch4Label
        '
        Me.Tx1Ch4Label.AutoSize = True
        Me.Tx1Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch4Label.Location = New System.Drawing.Point(-1, 72)
        Me.Tx1Ch4Label.Name = "Tx1Ch4Label"
        Me.Tx1Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch4Label.TabIndex = 22
        Me.Tx1Ch4Label.Text = "4"
        '
        'CNDataTx1Ch3
        '
        Me.CNDataTx1Ch3.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch3.Location = New System.Drawing.Point(7, 54)
        Me.CNDataTx1Ch3.Name = "CNDataTx1Ch3"
        Me.CNDataTx1Ch3.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch3.TabIndex = 21
        '
        'Tx1Ch3Label
        '
        Me.Tx1Ch3Label.AutoSize = True
        Me.Tx1Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch3Label.Location = New System.Drawing.Point(-1, 55)
        Me.Tx1Ch3Label.Name = "Tx1Ch3Label"
        Me.Tx1Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch3Label.TabIndex = 20
        Me.Tx1Ch3Label.Text = "3"
        '
        'Tx1Label
        '
        Me.Tx1Label.Location = New System.Drawing.Point(115, 40)
        Me.Tx1Label.Name = "Tx1Label"
        Me.Tx1Label.RotationAngle = 90.0R
        Me.Tx1Label.Size = New System.Drawing.Size(25, 74)
        Me.Tx1Label.TabIndex = 17
        Me.Tx1Label.Text = "Transmitter 1"
        Me.Tx1Label.TextDirection = Direction.Clockwise
        Me.Tx1Label.TextOrientation = Orientation.Rotate
        '
        'CNDataTx1Ch2
        '
        Me.CNDataTx1Ch2.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch2.Location = New System.Drawing.Point(7, 37)
        Me.CNDataTx1Ch2.Name = "CNDataTx1Ch2"
        Me.CNDataTx1Ch2.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch2.TabIndex = 4
        '
        'Tx1Ch2Label
        '
        Me.Tx1Ch2Label.AutoSize = True
        Me.Tx1Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch2Label.Location = New System.Drawing.Point(-1, 38)
        Me.Tx1Ch2Label.Name = "Tx1Ch2Label"
        Me.Tx1Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch2Label.TabIndex = 3
        Me.Tx1Ch2Label.Text = "2"
        '
        'CNDataTx1Ch1
        '
        Me.CNDataTx1Ch1.BackColor = System.Drawing.Color.White
        Me.CNDataTx1Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx1Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx1Ch1.Location = New System.Drawing.Point(7, 20)
        Me.CNDataTx1Ch1.Name = "CNDataTx1Ch1"
        Me.CNDataTx1Ch1.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx1Ch1.TabIndex = 2
        '
        'Tx1Ch1Label
        '
        Me.Tx1Ch1Label.AutoSize = True
        Me.Tx1Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx1Ch1Label.Location = New System.Drawing.Point(-1, 21)
        Me.Tx1Ch1Label.Name = "Tx1Ch1Label"
        Me.Tx1Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx1Ch1Label.TabIndex = 1
        Me.Tx1Ch1Label.Text = "1"
        '
        'CNDataTx3Ch8
        '
        Me.CNDataTx3Ch8.BackColor = System.Drawing.Color.White
        Me.CNDataTx3Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx3Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx3Ch8.Location = New System.Drawing.Point(7, 139)
        Me.CNDataTx3Ch8.Name = "CNDataTx3Ch8"
        Me.CNDataTx3Ch8.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx3Ch8.TabIndex = 35
        '
        'Tx3Ch8Label
        '
        Me.Tx3Ch8Label.AutoSize = True
        Me.Tx3Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx3Ch8Label.Location = New System.Drawing.Point(-1, 140)
        Me.Tx3Ch8Label.Name = "Tx3Ch8Label"
        Me.Tx3Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx3Ch8Label.TabIndex = 34
        Me.Tx3Ch8Label.Text = "8"
        '
        'CNDataTx3Ch7
        '
        Me.CNDataTx3Ch7.BackColor = System.Drawing.Color.White
        Me.CNDataTx3Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx3Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx3Ch7.Location = New System.Drawing.Point(7, 122)
        Me.CNDataTx3Ch7.Name = "CNDataTx3Ch7"
        Me.CNDataTx3Ch7.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx3Ch7.TabIndex = 33
        '
        'Tx3Ch7Label
        '
        Me.Tx3Ch7Label.AutoSize = True
        Me.Tx3Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx3Ch7Label.Location = New System.Drawing.Point(-1, 123)
        Me.Tx3Ch7Label.Name = "Tx3Ch7Label"
        Me.Tx3Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx3Ch7Label.TabIndex = 32
        Me.Tx3Ch7Label.Text = "7"
        '
        'CNDataTx3Ch6
        '
        Me.CNDataTx3Ch6.BackColor = System.Drawing.Color.White
        Me.CNDataTx3Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx3Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx3Ch6.Location = New System.Drawing.Point(7, 105)
        Me.CNDataTx3Ch6.Name = "CNDataTx3Ch6"
        Me.CNDataTx3Ch6.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx3Ch6.TabIndex = 29
        '
        'Tx3Ch6Label
        '
        Me.Tx3Ch6Label.AutoSize = True
        Me.Tx3Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx3Ch6Label.Location = New System.Drawing.Point(-1, 106)
        Me.Tx3Ch6Label.Name = "Tx3Ch6Label"
        Me.Tx3Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx3Ch6Label.TabIndex = 28
        Me.Tx3Ch6Label.Text = "6"
        '
        'CNDataTx3Ch5
        '
        Me.CNDataTx3Ch5.BackColor = System.Drawing.Color.White
        Me.CNDataTx3Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx3Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx3Ch5.Location = New System.Drawing.Point(7, 88)
        Me.CNDataTx3Ch5.Name = "CNDataTx3Ch5"
        Me.CNDataTx3Ch5.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx3Ch5.TabIndex = 27
        '
        'Tx3Ch5Label
        '
        Me.Tx3Ch5Label.AutoSize = True
        Me.Tx3Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx3Ch5Label.Location = New System.Drawing.Point(-1, 89)
        Me.Tx3Ch5Label.Name = "Tx3Ch5Label"
        Me.Tx3Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx3Ch5Label.TabIndex = 26
        Me.Tx3Ch5Label.Text = "5"
        '
        'CNDataTx3Ch4
        '
        Me.CNDataTx3Ch4.BackColor = System.Drawing.Color.White
        Me.CNDataTx3Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx3Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx3Ch4.Location = New System.Drawing.Point(7, 71)
        Me.CNDataTx3Ch4.Name = "CNDataTx3Ch4"
        Me.CNDataTx3Ch4.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx3Ch4.TabIndex = 23
        '
        'Tx3Ch4Label
        '
        Me.Tx3Ch4Label.AutoSize = True
        Me.Tx3Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx3Ch4Label.Location = New System.Drawing.Point(-1, 72)
        Me.Tx3Ch4Label.Name = "Tx3Ch4Label"
        Me.Tx3Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx3Ch4Label.TabIndex = 22
        Me.Tx3Ch4Label.Text = "4"
        '
        'CNDataTx3Ch3
        '
        Me.CNDataTx3Ch3.BackColor = System.Drawing.Color.White
        Me.CNDataTx3Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx3Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx3Ch3.Location = New System.Drawing.Point(7, 54)
        Me.CNDataTx3Ch3.Name = "CNDataTx3Ch3"
        Me.CNDataTx3Ch3.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx3Ch3.TabIndex = 21
        '
        'Tx3Ch3Label
        '
        Me.Tx3Ch3Label.AutoSize = True
        Me.Tx3Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx3Ch3Label.Location = New System.Drawing.Point(-1, 55)
        Me.Tx3Ch3Label.Name = "Tx3Ch3Label"
        Me.Tx3Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx3Ch3Label.TabIndex = 20
        Me.Tx3Ch3Label.Text = "3"
        '
        'Tx3Label
        '
        Me.Tx3Label.Location = New System.Drawing.Point(115, 40)
        Me.Tx3Label.Name = "Tx3Label"
        Me.Tx3Label.RotationAngle = 90.0R
        Me.Tx3Label.Size = New System.Drawing.Size(25, 74)
        Me.Tx3Label.TabIndex = 17
        Me.Tx3Label.Text = "Transmitter 3"
        Me.Tx3Label.TextDirection = Direction.Clockwise
        Me.Tx3Label.TextOrientation = Orientation.Rotate
        '
        'CNDataTx3Ch2
        '
        Me.CNDataTx3Ch2.BackColor = System.Drawing.Color.White
        Me.CNDataTx3Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx3Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx3Ch2.Location = New System.Drawing.Point(7, 37)
        Me.CNDataTx3Ch2.Name = "CNDataTx3Ch2"
        Me.CNDataTx3Ch2.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx3Ch2.TabIndex = 4
        '
        'Tx3Ch2Label
        '
        Me.Tx3Ch2Label.AutoSize = True
        Me.Tx3Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx3Ch2Label.Location = New System.Drawing.Point(-1, 38)
        Me.Tx3Ch2Label.Name = "Tx3Ch2Label"
        Me.Tx3Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx3Ch2Label.TabIndex = 3
        Me.Tx3Ch2Label.Text = "2"
        '
        'CNDataTx3Ch1
        '
        Me.CNDataTx3Ch1.BackColor = System.Drawing.Color.White
        Me.CNDataTx3Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx3Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx3Ch1.Location = New System.Drawing.Point(7, 20)
        Me.CNDataTx3Ch1.Name = "CNDataTx3Ch1"
        Me.CNDataTx3Ch1.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx3Ch1.TabIndex = 2
        '
        'Tx3Ch1Label
        '
        Me.Tx3Ch1Label.AutoSize = True
        Me.Tx3Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx3Ch1Label.Location = New System.Drawing.Point(-1, 21)
        Me.Tx3Ch1Label.Name = "Tx3Ch1Label"
        Me.Tx3Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx3Ch1Label.TabIndex = 1
        Me.Tx3Ch1Label.Text = "1"
        '
        'CNTx2Ch2
        '
        Me.CNTx2Ch2.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch2.Location = New System.Drawing.Point(422, 196)
        Me.CNTx2Ch2.Name = "CNTx2Ch2"
        Me.CNTx2Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch2.TabIndex = 88
        '
        'CNTx2Ch5
        '
        Me.CNTx2Ch5.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch5.Location = New System.Drawing.Point(422, 247)
        Me.CNTx2Ch5.Name = "CNTx2Ch5"
        Me.CNTx2Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch5.TabIndex = 91
        '
        'CNTx2Ch1
        '
        Me.CNTx2Ch1.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch1.Location = New System.Drawing.Point(422, 179)
        Me.CNTx2Ch1.Name = "CNTx2Ch1"
        Me.CNTx2Ch1.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch1.TabIndex = 87
        '
        'CNTx3Ch4
        '
        Me.CNTx3Ch4.BackColor = System.Drawing.Color.White
        Me.CNTx3Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Ch4.Location = New System.Drawing.Point(422, 386)
        Me.CNTx3Ch4.Name = "CNTx3Ch4"
        Me.CNTx3Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNTx3Ch4.TabIndex = 99
        '
        'CNTx1Ch7
        '
        Me.CNTx1Ch7.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch7.Location = New System.Drawing.Point(422, 125)
        Me.CNTx1Ch7.Name = "CNTx1Ch7"
        Me.CNTx1Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch7.TabIndex = 84
        '
        'CNTx1Ch4
        '
        Me.CNTx1Ch4.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch4.Location = New System.Drawing.Point(422, 74)
        Me.CNTx1Ch4.Name = "CNTx1Ch4"
        Me.CNTx1Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch4.TabIndex = 81
        '
        'CNDataTx2Ch8
        '
        Me.CNDataTx2Ch8.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch8.Location = New System.Drawing.Point(7, 139)
        Me.CNDataTx2Ch8.Name = "CNDataTx2Ch8"
        Me.CNDataTx2Ch8.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch8.TabIndex = 35
        '
        'Tx2Ch8Label
        '
        Me.Tx2Ch8Label.AutoSize = True
        Me.Tx2Ch8Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch8Label.Location = New System.Drawing.Point(-1, 140)
        Me.Tx2Ch8Label.Name = "Tx2Ch8Label"
        Me.Tx2Ch8Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch8Label.TabIndex = 34
        Me.Tx2Ch8Label.Text = "8"
        '
        'CNDataTx2Ch7
        '
        Me.CNDataTx2Ch7.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch7.Location = New System.Drawing.Point(7, 122)
        Me.CNDataTx2Ch7.Name = "CNDataTx2Ch7"
        Me.CNDataTx2Ch7.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch7.TabIndex = 33
        '
        'Tx2Ch7Label
        '
        Me.Tx2Ch7Label.AutoSize = True
        Me.Tx2Ch7Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch7Label.Location = New System.Drawing.Point(-1, 123)
        Me.Tx2Ch7Label.Name = "Tx2Ch7Label"
        Me.Tx2Ch7Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch7Label.TabIndex = 32
        Me.Tx2Ch7Label.Text = "7"
        '
        'CNDataTx2Ch6
        '
        Me.CNDataTx2Ch6.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch6.Location = New System.Drawing.Point(7, 105)
        Me.CNDataTx2Ch6.Name = "CNDataTx2Ch6"
        Me.CNDataTx2Ch6.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch6.TabIndex = 29
        '
        'Tx2Ch6Label
        '
        Me.Tx2Ch6Label.AutoSize = True
        Me.Tx2Ch6Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch6Label.Location = New System.Drawing.Point(-1, 106)
        Me.Tx2Ch6Label.Name = "Tx2Ch6Label"
        Me.Tx2Ch6Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch6Label.TabIndex = 28
        Me.Tx2Ch6Label.Text = "6"
        '
        'CNDataTx2Ch5
        '
        Me.CNDataTx2Ch5.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch5.Location = New System.Drawing.Point(7, 88)
        Me.CNDataTx2Ch5.Name = "CNDataTx2Ch5"
        Me.CNDataTx2Ch5.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch5.TabIndex = 27
        '
        'Tx2Ch5Label
        '
        Me.Tx2Ch5Label.AutoSize = True
        Me.Tx2Ch5Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch5Label.Location = New System.Drawing.Point(-1, 89)
        Me.Tx2Ch5Label.Name = "Tx2Ch5Label"
        Me.Tx2Ch5Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch5Label.TabIndex = 26
        Me.Tx2Ch5Label.Text = "5"
        '
        'CNDataTx2Ch4
        '
        Me.CNDataTx2Ch4.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch4.Location = New System.Drawing.Point(7, 71)
        Me.CNDataTx2Ch4.Name = "CNDataTx2Ch4"
        Me.CNDataTx2Ch4.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch4.TabIndex = 23
        '
        'Tx2Ch4Label
        '
        Me.Tx2Ch4Label.AutoSize = True
        Me.Tx2Ch4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch4Label.Location = New System.Drawing.Point(-1, 72)
        Me.Tx2Ch4Label.Name = "Tx2Ch4Label"
        Me.Tx2Ch4Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch4Label.TabIndex = 22
        Me.Tx2Ch4Label.Text = "4"
        '
        'CNDataTx2Ch3
        '
        Me.CNDataTx2Ch3.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch3.Location = New System.Drawing.Point(7, 54)
        Me.CNDataTx2Ch3.Name = "CNDataTx2Ch3"
        Me.CNDataTx2Ch3.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch3.TabIndex = 21
        '
        'Tx2Ch3Label
        '
        Me.Tx2Ch3Label.AutoSize = True
        Me.Tx2Ch3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch3Label.Location = New System.Drawing.Point(-1, 55)
        Me.Tx2Ch3Label.Name = "Tx2Ch3Label"
        Me.Tx2Ch3Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch3Label.TabIndex = 20
        Me.Tx2Ch3Label.Text = "3"
        '
        'Tx2Label
        '
        Me.Tx2Label.Location = New System.Drawing.Point(115, 40)
        Me.Tx2Label.Name = "Tx2Label"
        Me.Tx2Label.RotationAngle = 90.0R
        Me.Tx2Label.Size = New System.Drawing.Size(25, 74)
        Me.Tx2Label.TabIndex = 17
        Me.Tx2Label.Text = "Transmitter 2"
        Me.Tx2Label.TextDirection = Direction.Clockwise
        Me.Tx2Label.TextOrientation = Orientation.Rotate
        '
        'CNDataTx2Ch2
        '
        Me.CNDataTx2Ch2.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch2.Location = New System.Drawing.Point(7, 37)
        Me.CNDataTx2Ch2.Name = "CNDataTx2Ch2"
        Me.CNDataTx2Ch2.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch2.TabIndex = 4
        '
        'Tx2Ch2Label
        '
        Me.Tx2Ch2Label.AutoSize = True
        Me.Tx2Ch2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch2Label.Location = New System.Drawing.Point(-1, 38)
        Me.Tx2Ch2Label.Name = "Tx2Ch2Label"
        Me.Tx2Ch2Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch2Label.TabIndex = 3
        Me.Tx2Ch2Label.Text = "2"
        '
        'CNDataTx2Ch1
        '
        Me.CNDataTx2Ch1.BackColor = System.Drawing.Color.White
        Me.CNDataTx2Ch1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNDataTx2Ch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNDataTx2Ch1.Location = New System.Drawing.Point(7, 20)
        Me.CNDataTx2Ch1.Name = "CNDataTx2Ch1"
        Me.CNDataTx2Ch1.Size = New System.Drawing.Size(65, 13)
        Me.CNDataTx2Ch1.TabIndex = 2
        '
        'Tx2Ch1Label
        '
        Me.Tx2Ch1Label.AutoSize = True
        Me.Tx2Ch1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tx2Ch1Label.Location = New System.Drawing.Point(-1, 21)
        Me.Tx2Ch1Label.Name = "Tx2Ch1Label"
        Me.Tx2Ch1Label.Size = New System.Drawing.Size(10, 12)
        Me.Tx2Ch1Label.TabIndex = 1
        Me.Tx2Ch1Label.Text = "1"
        '
        'CNTx3Ch3
        '
        Me.CNTx3Ch3.BackColor = System.Drawing.Color.White
        Me.CNTx3Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Ch3.Location = New System.Drawing.Point(422, 369)
        Me.CNTx3Ch3.Name = "CNTx3Ch3"
        Me.CNTx3Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNTx3Ch3.TabIndex = 98
        '
        'CNTx1Ch8
        '
        Me.CNTx1Ch8.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch8.Location = New System.Drawing.Point(422, 142)
        Me.CNTx1Ch8.Name = "CNTx1Ch8"
        Me.CNTx1Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch8.TabIndex = 85
        '
        'CNTx2Ch6
        '
        Me.CNTx2Ch6.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch6.Location = New System.Drawing.Point(422, 264)
        Me.CNTx2Ch6.Name = "CNTx2Ch6"
        Me.CNTx2Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch6.TabIndex = 92
        '
        'CNTx1Ch5
        '
        Me.CNTx1Ch5.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch5.Location = New System.Drawing.Point(422, 91)
        Me.CNTx1Ch5.Name = "CNTx1Ch5"
        Me.CNTx1Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch5.TabIndex = 82
        '
        'CNTx3Ch6
        '
        Me.CNTx3Ch6.BackColor = System.Drawing.Color.White
        Me.CNTx3Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Ch6.Location = New System.Drawing.Point(422, 420)
        Me.CNTx3Ch6.Name = "CNTx3Ch6"
        Me.CNTx3Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNTx3Ch6.TabIndex = 101
        '
        'CNTx1Ch2
        '
        Me.CNTx1Ch2.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch2.Location = New System.Drawing.Point(422, 40)
        Me.CNTx1Ch2.Name = "CNTx1Ch2"
        Me.CNTx1Ch2.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch2.TabIndex = 70
        '
        'CNTx1Ch3
        '
        Me.CNTx1Ch3.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch3.Location = New System.Drawing.Point(422, 57)
        Me.CNTx1Ch3.Name = "CNTx1Ch3"
        Me.CNTx1Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch3.TabIndex = 80
        '
        'CNTx3Ch7
        '
        Me.CNTx3Ch7.BackColor = System.Drawing.Color.White
        Me.CNTx3Ch7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Ch7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Ch7.Location = New System.Drawing.Point(422, 437)
        Me.CNTx3Ch7.Name = "CNTx3Ch7"
        Me.CNTx3Ch7.Size = New System.Drawing.Size(13, 13)
        Me.CNTx3Ch7.TabIndex = 102
        '
        'CNTx1Ch6
        '
        Me.CNTx1Ch6.BackColor = System.Drawing.Color.White
        Me.CNTx1Ch6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Ch6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Ch6.Location = New System.Drawing.Point(422, 108)
        Me.CNTx1Ch6.Name = "CNTx1Ch6"
        Me.CNTx1Ch6.Size = New System.Drawing.Size(13, 13)
        Me.CNTx1Ch6.TabIndex = 83
        '
        'CNTx2Ch4
        '
        Me.CNTx2Ch4.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch4.Location = New System.Drawing.Point(422, 230)
        Me.CNTx2Ch4.Name = "CNTx2Ch4"
        Me.CNTx2Ch4.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch4.TabIndex = 90
        '
        'CNTx3Ch5
        '
        Me.CNTx3Ch5.BackColor = System.Drawing.Color.White
        Me.CNTx3Ch5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Ch5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Ch5.Location = New System.Drawing.Point(422, 403)
        Me.CNTx3Ch5.Name = "CNTx3Ch5"
        Me.CNTx3Ch5.Size = New System.Drawing.Size(13, 13)
        Me.CNTx3Ch5.TabIndex = 100
        '
        'CNTx3Ch8
        '
        Me.CNTx3Ch8.BackColor = System.Drawing.Color.White
        Me.CNTx3Ch8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx3Ch8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx3Ch8.Location = New System.Drawing.Point(422, 454)
        Me.CNTx3Ch8.Name = "CNTx3Ch8"
        Me.CNTx3Ch8.Size = New System.Drawing.Size(13, 13)
        Me.CNTx3Ch8.TabIndex = 103
        '
        'CNTx2Ch3
        '
        Me.CNTx2Ch3.BackColor = System.Drawing.Color.White
        Me.CNTx2Ch3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2Ch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2Ch3.Location = New System.Drawing.Point(422, 213)
        Me.CNTx2Ch3.Name = "CNTx2Ch3"
        Me.CNTx2Ch3.Size = New System.Drawing.Size(13, 13)
        Me.CNTx2Ch3.TabIndex = 89
        '
        'AnalogInputLabel
        '
        Me.AnalogInputLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnalogInputLabel.Location = New System.Drawing.Point(46, 198)
        Me.AnalogInputLabel.Name = "AnalogInputLabel"
        Me.AnalogInputLabel.RotationAngle = -90.0R
        Me.AnalogInputLabel.Size = New System.Drawing.Size(21, 240)
        Me.AnalogInputLabel.TabIndex = 123
        Me.AnalogInputLabel.Text = "Analog Inputs"
        Me.AnalogInputLabel.TextDirection = Direction.Clockwise
        Me.AnalogInputLabel.TextOrientation = Orientation.Rotate
        '
        'CalrilixLabel2
        '
        Me.CalrilixLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalrilixLabel2.Location = New System.Drawing.Point(661, 198)
        Me.CalrilixLabel2.Name = "CalrilixLabel2"
        Me.CalrilixLabel2.RotationAngle = 90.0R
        Me.CalrilixLabel2.Size = New System.Drawing.Size(21, 240)
        Me.CalrilixLabel2.TabIndex = 184
        Me.CalrilixLabel2.Text = "Calrilix"
        Me.CalrilixLabel2.TextDirection = Direction.Clockwise
        Me.CalrilixLabel2.TextOrientation = Orientation.Rotate
        '
        'CalrilixLabel1
        '
        Me.CalrilixLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalrilixLabel1.Location = New System.Drawing.Point(56, 198)
        Me.CalrilixLabel1.Name = "CalrilixLabel1"
        Me.CalrilixLabel1.RotationAngle = -90.0R
        Me.CalrilixLabel1.Size = New System.Drawing.Size(21, 240)
        Me.CalrilixLabel1.TabIndex = 186
        Me.CalrilixLabel1.Text = "Calrilix"
        Me.CalrilixLabel1.TextDirection = Direction.Clockwise
        Me.CalrilixLabel1.TextOrientation = Orientation.Rotate
        '
        'AnalogOutputLabel
        '
        Me.AnalogOutputLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnalogOutputLabel.Location = New System.Drawing.Point(651, 198)
        Me.AnalogOutputLabel.Name = "AnalogOutputLabel"
        Me.AnalogOutputLabel.RotationAngle = 90.0R
        Me.AnalogOutputLabel.Size = New System.Drawing.Size(21, 240)
        Me.AnalogOutputLabel.TabIndex = 185
        Me.AnalogOutputLabel.Text = "Analog Outputs"
        Me.AnalogOutputLabel.TextDirection = Direction.Clockwise
        Me.AnalogOutputLabel.TextOrientation = Orientation.Rotate
        '
        'SourceConnect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.SizeButton)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.IOTabs)
        Me.Name = "SourceConnect"
        Me.Size = New System.Drawing.Size(734, 700)
        Me.IOTabs.ResumeLayout(False)
        Me.TabInput.ResumeLayout(False)
        Me.RxRoutingPanel.ResumeLayout(False)
        Me.TabOutput.ResumeLayout(False)
        Me.TxRoutingPanel.ResumeLayout(False)
        Me.CNRx1.ResumeLayout(False)
        Me.CNRx1.PerformLayout()
        CType(Me.CNRx1Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNRx3.ResumeLayout(False)
        Me.CNRx3.PerformLayout()
        CType(Me.CNRx3Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNRx4.ResumeLayout(False)
        Me.CNRx4.PerformLayout()
        CType(Me.CNRx4Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNRx2.ResumeLayout(False)
        Me.CNRx2.PerformLayout()
        CType(Me.CNRx2Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNTx1.ResumeLayout(False)
        Me.CNTx1.PerformLayout()
        CType(Me.CNTx1Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNTx2.ResumeLayout(False)
        Me.CNTx2.PerformLayout()
        CType(Me.CNTx2Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNTx3.ResumeLayout(False)
        Me.CNTx3.PerformLayout()
        CType(Me.CNTx3Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CNTx4.ResumeLayout(False)
        Me.CNTx4.PerformLayout()
        CType(Me.CNTx4Bundle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
