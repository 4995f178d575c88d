<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataMismatchDialog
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
        Me.MainTextLabel = New System.Windows.Forms.Label
        Me.OverwriteDSPButton = New System.Windows.Forms.Button
        Me.ReadSettingsButton = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'MainTextLabel
        '
        Me.MainTextLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTextLabel.Location = New System.Drawing.Point(12, 3)
        Me.MainTextLabel.Name = "MainTextLabel"
        Me.MainTextLabel.Size = New System.Drawing.Size(343, 95)
        Me.MainTextLabel.TabIndex = 2
        Me.MainTextLabel.Text = "There is a mismatch between the data on the DSP and the data in your project." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "How would you like to proceed?"
        Me.MainTextLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OverwriteDSPButton
        '
        Me.OverwriteDSPButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OverwriteDSPButton.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.OverwriteDSPButton.Location = New System.Drawing.Point(51, 101)
        Me.OverwriteDSPButton.Name = "OverwriteDSPButton"
        Me.OverwriteDSPButton.Size = New System.Drawing.Size(266, 23)
        Me.OverwriteDSPButton.TabIndex = 3
        Me.OverwriteDSPButton.Text = "Overwrite Settings on DSP"
        Me.OverwriteDSPButton.UseVisualStyleBackColor = True
        '
        'ReadSettingsButton
        '
        Me.ReadSettingsButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReadSettingsButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.ReadSettingsButton.Location = New System.Drawing.Point(51, 130)
        Me.ReadSettingsButton.Name = "ReadSettingsButton"
        Me.ReadSettingsButton.Size = New System.Drawing.Size(266, 23)
        Me.ReadSettingsButton.TabIndex = 4
        Me.ReadSettingsButton.Text = "Read Settings from DSP"
        Me.ReadSettingsButton.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(146, 159)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataMismatchDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        ' The title goes before the client size: Mono keeps the window's size, not its client size, when a caption comes later.
        Me.Text = "DSP Data Mismatch"
        Me.ClientSize = New System.Drawing.Size(367, 188)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ReadSettingsButton)
        Me.Controls.Add(Me.OverwriteDSPButton)
        Me.Controls.Add(Me.MainTextLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataMismatchDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainTextLabel As System.Windows.Forms.Label
    Friend WithEvents OverwriteDSPButton As System.Windows.Forms.Button
    Friend WithEvents ReadSettingsButton As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
