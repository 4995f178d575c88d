''' <summary>
''' Progress window while a project is opened: CurrentObjLabel names the step or the object being
''' built, ObjectProgress counts the objects (SpeakerNetForm's OpenProject and PopulateContainer).
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class OpenWidgetProgress
    Inherits System.Windows.Forms.Form

    Friend WithEvents CurrentObjLabel As System.Windows.Forms.Label
    Friend WithEvents ObjectProgress As System.Windows.Forms.ProgressBar

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CurrentObjLabel = New System.Windows.Forms.Label
        Me.ObjectProgress = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'CurrentObjLabel
        '
        Me.CurrentObjLabel.Location = New System.Drawing.Point(12, 9)
        Me.CurrentObjLabel.Name = "CurrentObjLabel"
        Me.CurrentObjLabel.Size = New System.Drawing.Size(280, 30)
        Me.CurrentObjLabel.TabIndex = 0
        Me.CurrentObjLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ObjectProgress
        '
        Me.ObjectProgress.Location = New System.Drawing.Point(12, 46)
        Me.ObjectProgress.Name = "ObjectProgress"
        Me.ObjectProgress.Size = New System.Drawing.Size(280, 18)
        Me.ObjectProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ObjectProgress.TabIndex = 1
        '
        'OpenWidgetProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' The title goes before the client size: Mono keeps the window's size, not its client size, when a caption comes later.
        Me.Text = "Opening Project..."
        Me.ClientSize = New System.Drawing.Size(304, 76)
        Me.ControlBox = False
        Me.Controls.Add(Me.ObjectProgress)
        Me.Controls.Add(Me.CurrentObjLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "OpenWidgetProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
End Class
