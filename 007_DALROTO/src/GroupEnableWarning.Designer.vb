<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupEnableWarning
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
        Me.YesButton = New System.Windows.Forms.Button
        Me.NoButton = New System.Windows.Forms.Button
        Me.NoShowAgainCheck = New System.Windows.Forms.CheckBox
        Me.mainTextLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'YesButton
        '
        Me.YesButton.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.YesButton.Location = New System.Drawing.Point(84, 92)
        Me.YesButton.Name = "YesButton"
        Me.YesButton.Size = New System.Drawing.Size(75, 23)
        Me.YesButton.TabIndex = 0
        Me.YesButton.Text = "Yes"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'NoButton
        '
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.NoButton.Location = New System.Drawing.Point(165, 92)
        Me.NoButton.Name = "NoButton"
        Me.NoButton.Size = New System.Drawing.Size(75, 23)
        Me.NoButton.TabIndex = 1
        Me.NoButton.Text = "No"
        Me.NoButton.UseVisualStyleBackColor = True
        '
        'NoShowAgainCheck
        '
        Me.NoShowAgainCheck.AutoSize = True
        Me.NoShowAgainCheck.Location = New System.Drawing.Point(15, 121)
        Me.NoShowAgainCheck.Name = "NoShowAgainCheck"
        Me.NoShowAgainCheck.Size = New System.Drawing.Size(182, 17)
        Me.NoShowAgainCheck.TabIndex = 2
        Me.NoShowAgainCheck.Text = "Do not show this message again."
        Me.NoShowAgainCheck.UseVisualStyleBackColor = True
        '
        'mainTextLabel
        '
        Me.mainTextLabel.Location = New System.Drawing.Point(12, 9)
        Me.mainTextLabel.Name = "mainTextLabel"
        Me.mainTextLabel.Size = New System.Drawing.Size(287, 71)
        Me.mainTextLabel.TabIndex = 3
        Me.mainTextLabel.Text = "By enabling this attribute for group use, the setting used" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "here will overwrite any s" & _
            "ettings made in member speakers " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or sub-groups." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Do yo" & _
            "u wish to continue?"
        '
        'GroupEnableWarning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' The title goes before the client size: Mono keeps the window's size, not its client size, when a caption comes later.
        Me.Text = "Warning!"
        Me.ClientSize = New System.Drawing.Size(311, 143)
        Me.ControlBox = False
        Me.Controls.Add(Me.mainTextLabel)
        Me.Controls.Add(Me.NoShowAgainCheck)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.YesButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GroupEnableWarning"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents YesButton As System.Windows.Forms.Button
    Friend WithEvents NoButton As System.Windows.Forms.Button
    Friend WithEvents NoShowAgainCheck As System.Windows.Forms.CheckBox
    Friend WithEvents mainTextLabel As System.Windows.Forms.Label
End Class
