<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupScan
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
        Me.Cancel = New System.Windows.Forms.Button
        Me.ScannedLabel = New System.Windows.Forms.Label
        Me.ProcessedLabel = New System.Windows.Forms.Label
        Me.Processed = New System.Windows.Forms.Label
        Me.Scanned = New System.Windows.Forms.Label
        Me.GoButton = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(93, 47)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 0
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'ScannedLabel
        '
        Me.ScannedLabel.Location = New System.Drawing.Point(18, 11)
        Me.ScannedLabel.Name = "ScannedLabel"
        Me.ScannedLabel.Size = New System.Drawing.Size(110, 17)
        Me.ScannedLabel.TabIndex = 1
        Me.ScannedLabel.Text = "Columns Found:"
        Me.ScannedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProcessedLabel
        '
        Me.ProcessedLabel.Location = New System.Drawing.Point(15, 28)
        Me.ProcessedLabel.Name = "ProcessedLabel"
        Me.ProcessedLabel.Size = New System.Drawing.Size(113, 17)
        Me.ProcessedLabel.TabIndex = 2
        Me.ProcessedLabel.Text = "Columns Processed:"
        Me.ProcessedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Processed
        '
        Me.Processed.Location = New System.Drawing.Point(134, 29)
        Me.Processed.Name = "Processed"
        Me.Processed.Size = New System.Drawing.Size(34, 15)
        Me.Processed.TabIndex = 3
        Me.Processed.Text = "0"
        Me.Processed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Scanned
        '
        Me.Scanned.Location = New System.Drawing.Point(134, 12)
        Me.Scanned.Name = "Scanned"
        Me.Scanned.Size = New System.Drawing.Size(34, 15)
        Me.Scanned.TabIndex = 4
        Me.Scanned.Text = "0"
        Me.Scanned.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GoButton
        '
        Me.GoButton.Location = New System.Drawing.Point(12, 47)
        Me.GoButton.Name = "GoButton"
        Me.GoButton.Size = New System.Drawing.Size(75, 23)
        Me.GoButton.TabIndex = 5
        Me.GoButton.Text = "Scan"
        Me.GoButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.Enabled = False
        Me.OKButton.Location = New System.Drawing.Point(12, 76)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(156, 23)
        Me.OKButton.TabIndex = 6
        Me.OKButton.Text = "Finished, Build Project"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'GroupScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' The title goes before the client size: Mono keeps the window's size, not its client size, when a caption comes later.
        Me.Text = "Array Builder"
        Me.ClientSize = New System.Drawing.Size(180, 105)
        Me.ControlBox = False
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.GoButton)
        Me.Controls.Add(Me.Scanned)
        Me.Controls.Add(Me.Processed)
        Me.Controls.Add(Me.ProcessedLabel)
        Me.Controls.Add(Me.ScannedLabel)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GroupScan"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel As System.Windows.Forms.Button

    Friend WithEvents ScannedLabel As System.Windows.Forms.Label
    Friend WithEvents ProcessedLabel As System.Windows.Forms.Label
    Friend WithEvents Processed As System.Windows.Forms.Label
    Friend WithEvents Scanned As System.Windows.Forms.Label
    Friend WithEvents GoButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
End Class
