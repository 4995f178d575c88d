Partial Class AmpOnNetworkContextMenuStrip
    Inherits System.Windows.Forms.ContextMenuStrip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents UpdateItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeperatorB As System.Windows.Forms.ToolStripSeparator
End Class
