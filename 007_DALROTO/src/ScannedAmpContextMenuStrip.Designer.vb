Partial Class ScannedAmpContextMenuStrip
    Inherits System.Windows.Forms.ContextMenuStrip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents RenameItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateMicroItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PinkItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LEDTestItem As System.Windows.Forms.ToolStripMenuItem
End Class
