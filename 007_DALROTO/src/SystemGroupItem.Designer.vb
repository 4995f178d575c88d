Partial Class SystemGroupItem
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    Friend WithEvents multiSelectContextMenuStrip As MultiSelectContextMenuStrip

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.multiSelectContextMenuStrip = New MultiSelectContextMenuStrip(Me.components)
        Me.SuspendLayout()
        '
        'multiSelectContextMenuStrip
        '
        Me.multiSelectContextMenuStrip.Name = "multiSelectContextMenuStrip"
        Me.multiSelectContextMenuStrip.Size = New System.Drawing.Size(153, 26)
        '
        'SystemGroupItem
        '
        Me.Name = "SystemGroupItem"
        Me.ResumeLayout(False)

    End Sub
End Class
