<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScannedAmpContextMenuStrip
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
        Me.UpdateDSPItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateMicroItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PinkTestItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LEDTestItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SuspendLayout()
        '
        'UpdateDSPItem
        '
        Me.UpdateDSPItem.Name = "UpdateDSPItem"
        Me.UpdateDSPItem.Size = New System.Drawing.Size(233, 22)
        Me.UpdateDSPItem.Text = "Update DSP Firmware..."
        '
        'UpdateMicroItem
        '
        Me.UpdateMicroItem.Name = "UpdateMicroItem"
        Me.UpdateMicroItem.Size = New System.Drawing.Size(233, 22)
        Me.UpdateMicroItem.Text = "Update Microcontroller Firmware..."
        '
        'RenameItem
        '
        Me.RenameItem.Name = "RenameItem"
        Me.RenameItem.Size = New System.Drawing.Size(233, 22)
        Me.RenameItem.Text = "Rename Item"
        '
        'PinkTestItem
        '
        Me.PinkTestItem.Name = "PinkTestItem"
        Me.PinkTestItem.Size = New System.Drawing.Size(233, 22)
        Me.PinkTestItem.Text = "5s Pink Noise"
        '
        'LEDTestItem
        '
        Me.LEDTestItem.Name = "LEDTestItem"
        Me.LEDTestItem.Size = New System.Drawing.Size(233, 22)
        Me.LEDTestItem.Text = "Turn Wink LED ON"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(230, 6)
        '
        'ScannedAmpContextMenuStrip
        '
        Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameItem, Me.LEDTestItem, Me.PinkTestItem, Me.ToolStripSeparator1, Me.UpdateMicroItem, Me.UpdateDSPItem})
        Me.ShowImageMargin = False
        Me.Size = New System.Drawing.Size(234, 120)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UpdateDSPItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PinkTestItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
