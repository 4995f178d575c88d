<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiProgress
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DevicePanel = New System.Windows.Forms.FlowLayoutPanel
        Me.worker = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '
        'DevicePanel
        '
        Me.DevicePanel.AutoSize = True
        Me.DevicePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DevicePanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.DevicePanel.Location = New System.Drawing.Point(6, 6)
        Me.DevicePanel.Name = "DevicePanel"
        Me.DevicePanel.Size = New System.Drawing.Size(292, 10)
        Me.DevicePanel.TabIndex = 0
        Me.DevicePanel.UseWaitCursor = True
        Me.DevicePanel.WrapContents = False
        '
        'worker
        '
        Me.worker.WorkerReportsProgress = True
        Me.worker.WorkerSupportsCancellation = True
        '
        'MultiProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(304, 22)
        Me.ControlBox = False
        Me.Controls.Add(Me.DevicePanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "MultiProgress"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 6, 6)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transfer in Progress......"
        Me.UseWaitCursor = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DevicePanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents worker As System.ComponentModel.BackgroundWorker
End Class
