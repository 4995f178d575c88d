Partial Class SourceOnNetworkContextMenuStrip
    Inherits System.Windows.Forms.ContextMenuStrip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents RenameItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteSelectItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Seperator As System.Windows.Forms.ToolStripSeparator
End Class
