<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IconyxPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Me.PresetsView = New System.Windows.Forms.ListView
        Me.Numbers = New System.Windows.Forms.ColumnHeader
        Me.Descriptions = New System.Windows.Forms.ColumnHeader
        Me.Lobes = New System.Windows.Forms.ColumnHeader
        Me.HasDSP = New System.Windows.Forms.ColumnHeader
        Me.PanelBox = New System.Windows.Forms.GroupBox
        Me.SevenSegButton = New System.Windows.Forms.Button
        Me.LockButtonsLabel = New AntiAliasLabel(Me.components)
        Me.LockButtonsButton = New System.Windows.Forms.Button
        Me.SevenSegLabel = New AntiAliasLabel(Me.components)
        Me.PresetsBox = New System.Windows.Forms.GroupBox
        Me.DeleteAllPresetsButton = New System.Windows.Forms.Button
        Me.ResetButtonButton = New System.Windows.Forms.Button
        Me.DeletePresetButton = New System.Windows.Forms.Button
        Me.RefreshTableButton = New System.Windows.Forms.Button
        Me.LoadPresetButton = New System.Windows.Forms.Button
        Me.SavePresetBox = New System.Windows.Forms.GroupBox
        Me.SaveSteeringLabel = New System.Windows.Forms.Label
        Me.SaveDSPLabel = New System.Windows.Forms.Label
        Me.SaveSteeringUpDown = New System.Windows.Forms.NumericUpDown
        Me.SaveDSPUpDown = New System.Windows.Forms.NumericUpDown
        Me.SaveSteeringPresetButton = New System.Windows.Forms.Button
        Me.SaveDSPPresetButton = New System.Windows.Forms.Button
        Me.ImportExportBox = New System.Windows.Forms.GroupBox
        Me.ExportPresetsToFileButton = New System.Windows.Forms.Button
        Me.ImportPresetsFromFileButton = New System.Windows.Forms.Button
        Me.SteeringBackground = New System.Windows.Forms.Panel
        Me.BeamButton = New System.Windows.Forms.Button
        Me.PanelBox.SuspendLayout()
        Me.PresetsBox.SuspendLayout()
        Me.SavePresetBox.SuspendLayout()
        CType(Me.SaveSteeringUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaveDSPUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImportExportBox.SuspendLayout()
        Me.SteeringBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'PresetsView
        '
        Me.PresetsView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Numbers, Me.Descriptions, Me.Lobes, Me.HasDSP})
        Me.PresetsView.FullRowSelect = True
        Me.PresetsView.GridLines = True
        Me.PresetsView.Location = New System.Drawing.Point(6, 19)
        Me.PresetsView.MultiSelect = False
        Me.PresetsView.Name = "PresetsView"
        Me.PresetsView.Size = New System.Drawing.Size(557, 198)
        Me.PresetsView.TabIndex = 183
        Me.PresetsView.UseCompatibleStateImageBehavior = False
        Me.PresetsView.View = System.Windows.Forms.View.Details
        '
        'Numbers
        '
        Me.Numbers.Text = "#"
        Me.Numbers.Width = 27
        '
        'Descriptions
        '
        Me.Descriptions.Text = "Description"
        Me.Descriptions.Width = 252
        '
        'Lobes
        '
        Me.Lobes.Text = "Beams"
        Me.Lobes.Width = 234
        '
        'HasDSP
        '
        Me.HasDSP.Text = "DSP?"
        Me.HasDSP.Width = 40
        '
        'PanelBox
        '
        Me.PanelBox.Controls.Add(Me.SevenSegButton)
        Me.PanelBox.Controls.Add(Me.LockButtonsLabel)
        Me.PanelBox.Controls.Add(Me.LockButtonsButton)
        Me.PanelBox.Controls.Add(Me.SevenSegLabel)
        Me.PanelBox.Location = New System.Drawing.Point(434, 403)
        Me.PanelBox.Name = "PanelBox"
        Me.PanelBox.Size = New System.Drawing.Size(107, 77)
        Me.PanelBox.TabIndex = 184
        Me.PanelBox.TabStop = False
        Me.PanelBox.Text = "Panel Controls"
        '
        'SevenSegButton
        '
        Me.SevenSegButton.BackColor = System.Drawing.Color.Black
        Me.SevenSegButton.BackgroundImage = My.Resources.Resources.seven_seg_off
        Me.SevenSegButton.FlatAppearance.BorderSize = 0
        Me.SevenSegButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SevenSegButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SevenSegButton.ForeColor = System.Drawing.Color.White
        Me.SevenSegButton.Location = New System.Drawing.Point(62, 42)
        Me.SevenSegButton.Name = "SevenSegButton"
        Me.SevenSegButton.Size = New System.Drawing.Size(32, 20)
        Me.SevenSegButton.TabIndex = 181
        Me.SevenSegButton.Text = "OFF"
        Me.SevenSegButton.UseVisualStyleBackColor = False
        '
        'LockButtonsLabel
        '
        Me.LockButtonsLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.LockButtonsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LockButtonsLabel.Location = New System.Drawing.Point(4, 24)
        Me.LockButtonsLabel.Name = "LockButtonsLabel"
        Me.LockButtonsLabel.Size = New System.Drawing.Size(56, 10)
        Me.LockButtonsLabel.TabIndex = 178
        Me.LockButtonsLabel.Text = "Panel Buttons"
        Me.LockButtonsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LockButtonsButton
        '
        Me.LockButtonsButton.BackgroundImage = My.Resources.Resources.unlock_icon
        Me.LockButtonsButton.FlatAppearance.BorderSize = 0
        Me.LockButtonsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LockButtonsButton.Location = New System.Drawing.Point(62, 20)
        Me.LockButtonsButton.Name = "LockButtonsButton"
        Me.LockButtonsButton.Size = New System.Drawing.Size(16, 16)
        Me.LockButtonsButton.TabIndex = 179
        Me.LockButtonsButton.UseVisualStyleBackColor = True
        '
        'SevenSegLabel
        '
        Me.SevenSegLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.SevenSegLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SevenSegLabel.Location = New System.Drawing.Point(6, 48)
        Me.SevenSegLabel.Name = "SevenSegLabel"
        Me.SevenSegLabel.Size = New System.Drawing.Size(54, 10)
        Me.SevenSegLabel.TabIndex = 180
        Me.SevenSegLabel.Text = "Panel Display"
        Me.SevenSegLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PresetsBox
        '
        Me.PresetsBox.Controls.Add(Me.DeleteAllPresetsButton)
        Me.PresetsBox.Controls.Add(Me.ResetButtonButton)
        Me.PresetsBox.Controls.Add(Me.DeletePresetButton)
        Me.PresetsBox.Controls.Add(Me.RefreshTableButton)
        Me.PresetsBox.Controls.Add(Me.PresetsView)
        Me.PresetsBox.Controls.Add(Me.LoadPresetButton)
        Me.PresetsBox.Location = New System.Drawing.Point(3, 141)
        Me.PresetsBox.Name = "PresetsBox"
        Me.PresetsBox.Size = New System.Drawing.Size(569, 256)
        Me.PresetsBox.TabIndex = 185
        Me.PresetsBox.TabStop = False
        '
        'DeleteAllPresetsButton
        '
        Me.DeleteAllPresetsButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.DeleteAllPresetsButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DeleteAllPresetsButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DeleteAllPresetsButton.FlatAppearance.BorderSize = 0
        Me.DeleteAllPresetsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DeleteAllPresetsButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteAllPresetsButton.ForeColor = System.Drawing.Color.White
        Me.DeleteAllPresetsButton.Location = New System.Drawing.Point(87, 228)
        Me.DeleteAllPresetsButton.Name = "DeleteAllPresetsButton"
        Me.DeleteAllPresetsButton.Size = New System.Drawing.Size(75, 20)
        Me.DeleteAllPresetsButton.TabIndex = 188
        Me.DeleteAllPresetsButton.Text = "Delete All"
        Me.DeleteAllPresetsButton.UseVisualStyleBackColor = True
        '
        'ResetButtonButton
        '
        Me.ResetButtonButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.ResetButtonButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ResetButtonButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ResetButtonButton.FlatAppearance.BorderSize = 0
        Me.ResetButtonButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ResetButtonButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButtonButton.ForeColor = System.Drawing.Color.White
        Me.ResetButtonButton.Location = New System.Drawing.Point(6, 228)
        Me.ResetButtonButton.Name = "ResetButtonButton"
        Me.ResetButtonButton.Size = New System.Drawing.Size(75, 20)
        Me.ResetButtonButton.TabIndex = 187
        Me.ResetButtonButton.Text = "Reset Array"
        Me.ResetButtonButton.UseVisualStyleBackColor = True
        '
        'DeletePresetButton
        '
        Me.DeletePresetButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.DeletePresetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DeletePresetButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DeletePresetButton.FlatAppearance.BorderSize = 0
        Me.DeletePresetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DeletePresetButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeletePresetButton.ForeColor = System.Drawing.Color.White
        Me.DeletePresetButton.Location = New System.Drawing.Point(168, 228)
        Me.DeletePresetButton.Name = "DeletePresetButton"
        Me.DeletePresetButton.Size = New System.Drawing.Size(75, 20)
        Me.DeletePresetButton.TabIndex = 186
        Me.DeletePresetButton.Text = "Delete Preset"
        Me.DeletePresetButton.UseVisualStyleBackColor = True
        '
        'RefreshTableButton
        '
        Me.RefreshTableButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.RefreshTableButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RefreshTableButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.RefreshTableButton.FlatAppearance.BorderSize = 0
        Me.RefreshTableButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RefreshTableButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshTableButton.ForeColor = System.Drawing.Color.White
        Me.RefreshTableButton.Location = New System.Drawing.Point(488, 228)
        Me.RefreshTableButton.Name = "RefreshTableButton"
        Me.RefreshTableButton.Size = New System.Drawing.Size(75, 20)
        Me.RefreshTableButton.TabIndex = 185
        Me.RefreshTableButton.Text = "Refresh Table"
        Me.RefreshTableButton.UseVisualStyleBackColor = True
        '
        'LoadPresetButton
        '
        Me.LoadPresetButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.LoadPresetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LoadPresetButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.LoadPresetButton.FlatAppearance.BorderSize = 0
        Me.LoadPresetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LoadPresetButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadPresetButton.ForeColor = System.Drawing.Color.White
        Me.LoadPresetButton.Location = New System.Drawing.Point(407, 228)
        Me.LoadPresetButton.Name = "LoadPresetButton"
        Me.LoadPresetButton.Size = New System.Drawing.Size(75, 20)
        Me.LoadPresetButton.TabIndex = 175
        Me.LoadPresetButton.Text = "Load Preset"
        Me.LoadPresetButton.UseVisualStyleBackColor = True
        '
        'SavePresetBox
        '
        Me.SavePresetBox.Controls.Add(Me.SaveSteeringLabel)
        Me.SavePresetBox.Controls.Add(Me.SaveDSPLabel)
        Me.SavePresetBox.Controls.Add(Me.SaveSteeringUpDown)
        Me.SavePresetBox.Controls.Add(Me.SaveDSPUpDown)
        Me.SavePresetBox.Controls.Add(Me.SaveSteeringPresetButton)
        Me.SavePresetBox.Controls.Add(Me.SaveDSPPresetButton)
        Me.SavePresetBox.Location = New System.Drawing.Point(34, 403)
        Me.SavePresetBox.Name = "SavePresetBox"
        Me.SavePresetBox.Size = New System.Drawing.Size(257, 77)
        Me.SavePresetBox.TabIndex = 187
        Me.SavePresetBox.TabStop = False
        Me.SavePresetBox.Text = "Save To Presets"
        '
        'SaveSteeringLabel
        '
        Me.SaveSteeringLabel.AutoSize = True
        Me.SaveSteeringLabel.Location = New System.Drawing.Point(6, 45)
        Me.SaveSteeringLabel.Name = "SaveSteeringLabel"
        Me.SaveSteeringLabel.Size = New System.Drawing.Size(152, 13)
        Me.SaveSteeringLabel.TabIndex = 191
        Me.SaveSteeringLabel.Text = "Save Beam Steering to Preset:"
        '
        'SaveDSPLabel
        '
        Me.SaveDSPLabel.AutoSize = True
        Me.SaveDSPLabel.Location = New System.Drawing.Point(12, 19)
        Me.SaveDSPLabel.Name = "SaveDSPLabel"
        Me.SaveDSPLabel.Size = New System.Drawing.Size(146, 13)
        Me.SaveDSPLabel.TabIndex = 188
        Me.SaveDSPLabel.Text = "Save DSP Settings to Preset:"
        '
        'SaveSteeringUpDown
        '
        Me.SaveSteeringUpDown.BackColor = System.Drawing.Color.White
        Me.SaveSteeringUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SaveSteeringUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveSteeringUpDown.Location = New System.Drawing.Point(161, 42)
        Me.SaveSteeringUpDown.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.SaveSteeringUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SaveSteeringUpDown.Name = "SaveSteeringUpDown"
        Me.SaveSteeringUpDown.Size = New System.Drawing.Size(45, 20)
        Me.SaveSteeringUpDown.TabIndex = 190
        Me.SaveSteeringUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SaveSteeringUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SaveDSPUpDown
        '
        Me.SaveDSPUpDown.BackColor = System.Drawing.Color.White
        Me.SaveDSPUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SaveDSPUpDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveDSPUpDown.Location = New System.Drawing.Point(161, 16)
        Me.SaveDSPUpDown.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.SaveDSPUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SaveDSPUpDown.Name = "SaveDSPUpDown"
        Me.SaveDSPUpDown.Size = New System.Drawing.Size(45, 20)
        Me.SaveDSPUpDown.TabIndex = 189
        Me.SaveDSPUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SaveDSPUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SaveSteeringPresetButton
        '
        Me.SaveSteeringPresetButton.BackColor = System.Drawing.Color.Black
        Me.SaveSteeringPresetButton.BackgroundImage = My.Resources.Resources.seven_seg_off
        Me.SaveSteeringPresetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SaveSteeringPresetButton.FlatAppearance.BorderSize = 0
        Me.SaveSteeringPresetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveSteeringPresetButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveSteeringPresetButton.ForeColor = System.Drawing.Color.White
        Me.SaveSteeringPresetButton.Location = New System.Drawing.Point(212, 42)
        Me.SaveSteeringPresetButton.Name = "SaveSteeringPresetButton"
        Me.SaveSteeringPresetButton.Size = New System.Drawing.Size(39, 20)
        Me.SaveSteeringPresetButton.TabIndex = 183
        Me.SaveSteeringPresetButton.Text = "Save"
        Me.SaveSteeringPresetButton.UseVisualStyleBackColor = False
        '
        'SaveDSPPresetButton
        '
        Me.SaveDSPPresetButton.BackColor = System.Drawing.Color.Black
        Me.SaveDSPPresetButton.BackgroundImage = My.Resources.Resources.seven_seg_off
        Me.SaveDSPPresetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SaveDSPPresetButton.FlatAppearance.BorderSize = 0
        Me.SaveDSPPresetButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveDSPPresetButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveDSPPresetButton.ForeColor = System.Drawing.Color.White
        Me.SaveDSPPresetButton.Location = New System.Drawing.Point(212, 16)
        Me.SaveDSPPresetButton.Name = "SaveDSPPresetButton"
        Me.SaveDSPPresetButton.Size = New System.Drawing.Size(39, 20)
        Me.SaveDSPPresetButton.TabIndex = 182
        Me.SaveDSPPresetButton.Text = "Save"
        Me.SaveDSPPresetButton.UseVisualStyleBackColor = False
        '
        'ImportExportBox
        '
        Me.ImportExportBox.Controls.Add(Me.ExportPresetsToFileButton)
        Me.ImportExportBox.Controls.Add(Me.ImportPresetsFromFileButton)
        Me.ImportExportBox.Location = New System.Drawing.Point(297, 403)
        Me.ImportExportBox.Name = "ImportExportBox"
        Me.ImportExportBox.Size = New System.Drawing.Size(131, 77)
        Me.ImportExportBox.TabIndex = 189
        Me.ImportExportBox.TabStop = False
        Me.ImportExportBox.Text = "Presets To/From File"
        '
        'ExportPresetsToFileButton
        '
        Me.ExportPresetsToFileButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.ExportPresetsToFileButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ExportPresetsToFileButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ExportPresetsToFileButton.FlatAppearance.BorderSize = 0
        Me.ExportPresetsToFileButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportPresetsToFileButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportPresetsToFileButton.ForeColor = System.Drawing.Color.White
        Me.ExportPresetsToFileButton.Location = New System.Drawing.Point(28, 45)
        Me.ExportPresetsToFileButton.Name = "ExportPresetsToFileButton"
        Me.ExportPresetsToFileButton.Size = New System.Drawing.Size(75, 20)
        Me.ExportPresetsToFileButton.TabIndex = 187
        Me.ExportPresetsToFileButton.Text = "Export"
        Me.ExportPresetsToFileButton.UseVisualStyleBackColor = True
        '
        'ImportPresetsFromFileButton
        '
        Me.ImportPresetsFromFileButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.ImportPresetsFromFileButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ImportPresetsFromFileButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ImportPresetsFromFileButton.FlatAppearance.BorderSize = 0
        Me.ImportPresetsFromFileButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ImportPresetsFromFileButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImportPresetsFromFileButton.ForeColor = System.Drawing.Color.White
        Me.ImportPresetsFromFileButton.Location = New System.Drawing.Point(28, 20)
        Me.ImportPresetsFromFileButton.Name = "ImportPresetsFromFileButton"
        Me.ImportPresetsFromFileButton.Size = New System.Drawing.Size(75, 20)
        Me.ImportPresetsFromFileButton.TabIndex = 188
        Me.ImportPresetsFromFileButton.Text = "Import"
        Me.ImportPresetsFromFileButton.UseVisualStyleBackColor = True
        '
        'SteeringBackground
        '
        Me.SteeringBackground.BackgroundImage = My.Resources.Resources.BeamSteeringPanelBack
        Me.SteeringBackground.Controls.Add(Me.BeamButton)
        Me.SteeringBackground.Location = New System.Drawing.Point(3, 3)
        Me.SteeringBackground.Name = "SteeringBackground"
        Me.SteeringBackground.Size = New System.Drawing.Size(569, 132)
        Me.SteeringBackground.TabIndex = 186
        '
        'BeamButton
        '
        Me.BeamButton.BackgroundImage = My.Resources.Resources.beam_steering
        Me.BeamButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BeamButton.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.BeamButton.FlatAppearance.BorderSize = 0
        Me.BeamButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BeamButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BeamButton.ForeColor = System.Drawing.Color.White
        Me.BeamButton.Location = New System.Drawing.Point(247, 56)
        Me.BeamButton.Name = "BeamButton"
        Me.BeamButton.Size = New System.Drawing.Size(75, 20)
        Me.BeamButton.TabIndex = 170
        Me.BeamButton.Text = "Beam Steering"
        Me.BeamButton.UseVisualStyleBackColor = True
        '
        'IconyxPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Controls.Add(Me.ImportExportBox)
        Me.Controls.Add(Me.SavePresetBox)
        Me.Controls.Add(Me.SteeringBackground)
        Me.Controls.Add(Me.PresetsBox)
        Me.Controls.Add(Me.PanelBox)
        Me.Name = "IconyxPanel"
        Me.Size = New System.Drawing.Size(575, 483)
        Me.PanelBox.ResumeLayout(False)
        Me.PresetsBox.ResumeLayout(False)
        Me.SavePresetBox.ResumeLayout(False)
        Me.SavePresetBox.PerformLayout()
        CType(Me.SaveSteeringUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaveDSPUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImportExportBox.ResumeLayout(False)
        Me.SteeringBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BeamButton As System.Windows.Forms.Button
    Friend WithEvents SevenSegButton As System.Windows.Forms.Button
    Friend WithEvents SevenSegLabel As AntiAliasLabel
    Friend WithEvents LockButtonsButton As System.Windows.Forms.Button
    Friend WithEvents LoadPresetButton As System.Windows.Forms.Button
    Friend WithEvents LockButtonsLabel As AntiAliasLabel
    Friend WithEvents PresetsView As System.Windows.Forms.ListView
    Friend WithEvents Numbers As System.Windows.Forms.ColumnHeader
    Friend WithEvents Descriptions As System.Windows.Forms.ColumnHeader
    Friend WithEvents Lobes As System.Windows.Forms.ColumnHeader
    Friend WithEvents HasDSP As System.Windows.Forms.ColumnHeader
    Friend WithEvents PanelBox As System.Windows.Forms.GroupBox
    Friend WithEvents PresetsBox As System.Windows.Forms.GroupBox
    Friend WithEvents SteeringBackground As System.Windows.Forms.Panel
    Friend WithEvents RefreshTableButton As System.Windows.Forms.Button
    Friend WithEvents DeletePresetButton As System.Windows.Forms.Button
    Friend WithEvents SavePresetBox As System.Windows.Forms.GroupBox
    Friend WithEvents ImportPresetsFromFileButton As System.Windows.Forms.Button
    Friend WithEvents ExportPresetsToFileButton As System.Windows.Forms.Button
    Friend WithEvents SaveSteeringLabel As System.Windows.Forms.Label
    Friend WithEvents SaveDSPLabel As System.Windows.Forms.Label
    Friend WithEvents SaveSteeringUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SaveDSPUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SaveSteeringPresetButton As System.Windows.Forms.Button
    Friend WithEvents SaveDSPPresetButton As System.Windows.Forms.Button
    Friend WithEvents ImportExportBox As System.Windows.Forms.GroupBox
    Friend WithEvents ResetButtonButton As System.Windows.Forms.Button
    Friend WithEvents DeleteAllPresetsButton As System.Windows.Forms.Button

End Class
