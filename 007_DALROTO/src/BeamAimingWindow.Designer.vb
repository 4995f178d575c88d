<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BeamAimingWindow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BeamAimingWindow))
        Me.WriteFIRButton = New System.Windows.Forms.Button()
        Me.WritePresetButton = New System.Windows.Forms.Button()
        Me.PresetToWrite = New System.Windows.Forms.NumericUpDown()
        Me.LineArrayApplication = New BeamWare1.LineArrayApplication()
        Me.ExportSetupButton = New System.Windows.Forms.Button()
        Me.ImportSetupButton = New System.Windows.Forms.Button()
        CType(Me.PresetToWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WriteFIRButton
        '
        Me.WriteFIRButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.WriteFIRButton.Location = New System.Drawing.Point(838, 503)
        Me.WriteFIRButton.Name = "WriteFIRButton"
        Me.WriteFIRButton.Size = New System.Drawing.Size(155, 23)
        Me.WriteFIRButton.TabIndex = 1
        Me.WriteFIRButton.Text = "Send to Working Memory"
        Me.WriteFIRButton.UseVisualStyleBackColor = True
        '
        'WritePresetButton
        '
        Me.WritePresetButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.WritePresetButton.Location = New System.Drawing.Point(838, 532)
        Me.WritePresetButton.Name = "WritePresetButton"
        Me.WritePresetButton.Size = New System.Drawing.Size(113, 23)
        Me.WritePresetButton.TabIndex = 2
        Me.WritePresetButton.Text = "Save To Preset"
        Me.WritePresetButton.UseVisualStyleBackColor = True
        '
        'PresetToWrite
        '
        Me.PresetToWrite.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PresetToWrite.Location = New System.Drawing.Point(957, 534)
        Me.PresetToWrite.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.PresetToWrite.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PresetToWrite.Name = "PresetToWrite"
        Me.PresetToWrite.Size = New System.Drawing.Size(36, 20)
        Me.PresetToWrite.TabIndex = 3
        Me.PresetToWrite.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LineArrayApplication
        '
        Me.LineArrayApplication.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LineArrayApplication.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.LineArrayApplication.IsFixedArrayType = False
        Me.LineArrayApplication.Location = New System.Drawing.Point(0, 0)
        Me.LineArrayApplication.MinimumSize = New System.Drawing.Size(600, 400)
        Me.LineArrayApplication.Name = "LineArrayApplication"
        Me.LineArrayApplication.ProjectFileName = "ProjectFileName"
        Me.LineArrayApplication.Size = New System.Drawing.Size(996, 699)
        Me.LineArrayApplication.TabIndex = 0
        '
        'ExportSetupButton
        '
        Me.ExportSetupButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ExportSetupButton.Location = New System.Drawing.Point(838, 561)
        Me.ExportSetupButton.Name = "ExportSetupButton"
        Me.ExportSetupButton.Size = New System.Drawing.Size(155, 23)
        Me.ExportSetupButton.TabIndex = 4
        Me.ExportSetupButton.Text = "Export Beam Data"
        Me.ExportSetupButton.UseVisualStyleBackColor = True
        '
        'ImportSetupButton
        '
        Me.ImportSetupButton.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ImportSetupButton.Location = New System.Drawing.Point(838, 590)
        Me.ImportSetupButton.Name = "ImportSetupButton"
        Me.ImportSetupButton.Size = New System.Drawing.Size(155, 23)
        Me.ImportSetupButton.TabIndex = 5
        Me.ImportSetupButton.Text = "Import Beam Data"
        Me.ImportSetupButton.UseVisualStyleBackColor = True
        '
        'BeamAimingWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 699)
        Me.Controls.Add(Me.ImportSetupButton)
        Me.Controls.Add(Me.ExportSetupButton)
        Me.Controls.Add(Me.PresetToWrite)
        Me.Controls.Add(Me.WritePresetButton)
        Me.Controls.Add(Me.WriteFIRButton)
        Me.Controls.Add(Me.LineArrayApplication)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BeamAimingWindow"
        Me.ShowIcon = False
        Me.Text = "BeamAimingWindow"
        CType(Me.PresetToWrite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LineArrayApplication As BeamWare1.LineArrayApplication
    Friend WithEvents WriteFIRButton As System.Windows.Forms.Button
    Friend WithEvents WritePresetButton As System.Windows.Forms.Button
    Friend WithEvents PresetToWrite As System.Windows.Forms.NumericUpDown
    Friend WithEvents ExportSetupButton As System.Windows.Forms.Button
    Friend WithEvents ImportSetupButton As System.Windows.Forms.Button
End Class
