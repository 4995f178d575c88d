<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiSelectContextMenuStrip
    Inherits System.Windows.Forms.ContextMenuStrip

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

    'ContextMenuStrip overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DeleteItems = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupItems = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteItems = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportGFBItems = New System.Windows.Forms.ToolStripMenuItem
        Me.SuspendLayout()
        '
        'DeleteItems
        '
        Me.DeleteItems.Name = "DeleteItems"
        Me.DeleteItems.Size = New System.Drawing.Size(157, 22)
        Me.DeleteItems.Text = "Delete Items"
        '
        'GroupItems
        '
        Me.GroupItems.Name = "GroupItems"
        Me.GroupItems.Size = New System.Drawing.Size(157, 22)
        Me.GroupItems.Text = "Group Items"
        '
        'PasteItems
        '
        Me.PasteItems.Enabled = False
        Me.PasteItems.Name = "PasteItems"
        Me.PasteItems.Size = New System.Drawing.Size(157, 22)
        Me.PasteItems.Text = "Paste Settings..."
        '
        'ImportGFBItems
        '
        Me.ImportGFBItems.Name = "ImportGFBItems"
        Me.ImportGFBItems.Size = New System.Drawing.Size(157, 22)
        Me.ImportGFBItems.Text = "Import from GFB file..."
        Me.ImportGFBItems.Visible = False
        '
        'MultiSelectContextMenuStrip
        '
        Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteItems, Me.GroupItems, Me.PasteItems, Me.ImportGFBItems})
        Me.ShowImageMargin = False
        Me.Size = New System.Drawing.Size(158, 92)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DeleteItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportGFBItems As System.Windows.Forms.ToolStripMenuItem
End Class
