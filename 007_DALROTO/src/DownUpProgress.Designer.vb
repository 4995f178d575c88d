<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownUpProgress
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
        Me.TaskLabel = New System.Windows.Forms.Label
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.ExplainLabel = New System.Windows.Forms.Label
        Me.worker = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '
        'TaskLabel
        '
        Me.TaskLabel.Location = New System.Drawing.Point(12, 9)
        Me.TaskLabel.Name = "TaskLabel"
        Me.TaskLabel.Size = New System.Drawing.Size(280, 30)
        Me.TaskLabel.TabIndex = 0
        Me.TaskLabel.Text = "Task" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Label"
        Me.TaskLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TaskLabel.UseWaitCursor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 76)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(280, 18)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar.TabIndex = 1
        Me.ProgressBar.UseWaitCursor = True
        '
        'ExplainLabel
        '
        Me.ExplainLabel.Location = New System.Drawing.Point(12, 50)
        Me.ExplainLabel.Name = "ExplainLabel"
        Me.ExplainLabel.Size = New System.Drawing.Size(280, 23)
        Me.ExplainLabel.TabIndex = 2
        Me.ExplainLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ExplainLabel.UseWaitCursor = True
        '
        'worker
        '
        Me.worker.WorkerReportsProgress = True
        Me.worker.WorkerSupportsCancellation = True
        '
        'DownUpProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' The title goes before the client size: Mono keeps the window's size, not its client size, when a caption comes later.
        Me.Text = "Firmware Transfer in Progress......"
        Me.ClientSize = New System.Drawing.Size(304, 106)
        Me.ControlBox = False
        Me.Controls.Add(Me.ExplainLabel)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.TaskLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DownUpProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.UseWaitCursor = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TaskLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ExplainLabel As System.Windows.Forms.Label
    Friend WithEvents worker As System.ComponentModel.BackgroundWorker
End Class
