<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupNodeContextMenuStrip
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
        Me.DeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ControlInSysTuneItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SuspendLayout()
        '
        'DeleteItem
        '
        Me.DeleteItem.Name = "DeleteItem"
        Me.DeleteItem.Size = New System.Drawing.Size(178, 22)
        Me.DeleteItem.Text = "Ungroup"
        '
        'RenameItem
        '
        Me.RenameItem.Name = "RenameItem"
        Me.RenameItem.Size = New System.Drawing.Size(178, 22)
        Me.RenameItem.Text = "Rename Group"
        '
        'ControlInSysTuneItem
        '
        Me.ControlInSysTuneItem.CheckOnClick = True
        Me.ControlInSysTuneItem.Name = "ControlInSysTuneItem"
        Me.ControlInSysTuneItem.Size = New System.Drawing.Size(178, 22)
        Me.ControlInSysTuneItem.Text = "Control In SysTune..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(175, 6)
        '
        'GroupNodeContextMenuStrip
        '
        Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameItem, Me.DeleteItem, Me.ToolStripSeparator1, Me.ControlInSysTuneItem})
        Me.ShowCheckMargin = True
        Me.ShowImageMargin = False
        Me.Size = New System.Drawing.Size(179, 76)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
