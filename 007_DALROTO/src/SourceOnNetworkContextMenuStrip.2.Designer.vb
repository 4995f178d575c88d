Partial Class SourceOnNetworkContextMenuStrip
    Inherits System.Windows.Forms.ContextMenuStrip

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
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


    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuspendLayout()
        '
        'DeleteItem
        '
        Me.DeleteItem.Name = "DeleteItem"
        Me.DeleteItem.Size = New System.Drawing.Size(124, 22)
        Me.DeleteItem.Text = "Delete Source"
        '
        'RenameItem
        '
        Me.RenameItem.Name = "RenameItem"
        Me.RenameItem.Size = New System.Drawing.Size(124, 22)
        Me.RenameItem.Text = "Rename Source"
        '
        'SourceOnNetworkContextMenuStrip
        '
        Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteItem, Me.RenameItem})
        Me.ShowImageMargin = False
        Me.Size = New System.Drawing.Size(125, 48)
        Me.ResumeLayout(False)

    End Sub
End Class
