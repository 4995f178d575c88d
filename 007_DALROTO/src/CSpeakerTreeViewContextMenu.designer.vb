<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSpeakerTreeViewContextMenu
    Inherits System.Windows.Forms.ContextMenuStrip

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.NewGroupItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewSpeakerItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SuspendLayout()
        '
        'NewGroupItem
        '
        Me.NewGroupItem.Name = "NewGroupItem"
        Me.NewGroupItem.Size = New System.Drawing.Size(158, 22)
        Me.NewGroupItem.Text = "Add New Group"
        '
        'NewSpeakerItem
        '
        Me.NewSpeakerItem.Name = "NewSpeakerItem"
        Me.NewSpeakerItem.Size = New System.Drawing.Size(158, 22)
        Me.NewSpeakerItem.Text = "Add New Speaker(s)"
        '
        'CSpeakerTreeViewContextMenu
        '
        Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewSpeakerItem, Me.NewGroupItem})
        Me.ShowImageMargin = False
        Me.Size = New System.Drawing.Size(159, 48)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NewGroupItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewSpeakerItem As System.Windows.Forms.ToolStripMenuItem
End Class
