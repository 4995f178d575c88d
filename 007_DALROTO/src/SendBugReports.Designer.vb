<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendBugReports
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
        Me.mainLabel = New System.Windows.Forms.Label
        Me.sendProgress = New System.Windows.Forms.ProgressBar
        Me.sendButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mainLabel
        '
        Me.mainLabel.Location = New System.Drawing.Point(12, 9)
        Me.mainLabel.Name = "mainLabel"
        Me.mainLabel.Size = New System.Drawing.Size(432, 57)
        Me.mainLabel.TabIndex = 0
        Me.mainLabel.Text = "DALROTO has found xx Error Report(s)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Would you like to send them in now?"
        Me.mainLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sendProgress
        '
        Me.sendProgress.Location = New System.Drawing.Point(12, 126)
        Me.sendProgress.Name = "sendProgress"
        Me.sendProgress.Size = New System.Drawing.Size(432, 31)
        Me.sendProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.sendProgress.TabIndex = 1
        '
        'sendButton
        '
        Me.sendButton.Location = New System.Drawing.Point(178, 88)
        Me.sendButton.Name = "sendButton"
        Me.sendButton.Size = New System.Drawing.Size(100, 23)
        Me.sendButton.TabIndex = 2
        Me.sendButton.Text = "Send Reports"
        Me.sendButton.UseVisualStyleBackColor = True
        '
        'SendBugReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 172)
        Me.Controls.Add(Me.sendButton)
        Me.Controls.Add(Me.sendProgress)
        Me.Controls.Add(Me.mainLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SendBugReports"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send Saved Error Reports"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mainLabel As System.Windows.Forms.Label
    Friend WithEvents sendProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents sendButton As System.Windows.Forms.Button
End Class
