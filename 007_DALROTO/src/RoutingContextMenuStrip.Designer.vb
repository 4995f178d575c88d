<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoutingContextMenuStrip
    Inherits System.Windows.Forms.ContextMenuStrip

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SRMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.StandardLatencyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LowLatencyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LowestLatencyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalrilixInputMenu1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Title = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Ch1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Ch2 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Ch3 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Ch4 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Ch5 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Ch6 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Ch7 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R1Ch8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.CN1R2Title = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R2Ch1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R2Ch2 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R2Ch3 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R2Ch4 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R2Ch5 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R2Ch6 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R2Ch7 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN1R2Ch8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.CalrilixInputMenu2 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Title = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Ch1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Ch2 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Ch3 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Ch4 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Ch5 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Ch6 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Ch7 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R1Ch8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.CN2R2Title = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R2Ch1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R2Ch2 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R2Ch3 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R2Ch4 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R2Ch5 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R2Ch6 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R2Ch7 = New System.Windows.Forms.ToolStripMenuItem
        Me.CN2R2Ch8 = New System.Windows.Forms.ToolStripMenuItem
        Me.SuspendLayout()
        '
        'SRMenuItem
        '
        Me.SRMenuItem.Enabled = False
        Me.SRMenuItem.Name = "SRMenuItem"
        Me.SRMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.SRMenuItem.Text = "48K Sample Rate"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(215, 6)
        '
        'StandardLatencyMenuItem
        '
        Me.StandardLatencyMenuItem.Name = "StandardLatencyMenuItem"
        Me.StandardLatencyMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.StandardLatencyMenuItem.Text = "5 1/3ms Latency (Standard)"
        '
        'LowLatencyMenuItem
        '
        Me.LowLatencyMenuItem.Name = "LowLatencyMenuItem"
        Me.LowLatencyMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.LowLatencyMenuItem.Text = "2 2/3ms Latency (Low)"
        '
        'LowestLatencyMenuItem
        '
        Me.LowestLatencyMenuItem.Name = "LowestLatencyMenuItem"
        Me.LowestLatencyMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.LowestLatencyMenuItem.Text = "1 1/3ms Latency (Lowest)"
        '
        'CopyItem
        '
        Me.CopyItem.Name = "CopyItem"
        Me.CopyItem.Size = New System.Drawing.Size(218, 22)
        Me.CopyItem.Text = "Copy Settings..."
        '
        'PasteItem
        '
        Me.PasteItem.Name = "PasteItem"
        Me.PasteItem.Size = New System.Drawing.Size(218, 22)
        Me.PasteItem.Text = "Paste Settings"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(215, 6)
        '
        'DeleteItem
        '
        Me.DeleteItem.Name = "DeleteItem"
        Me.DeleteItem.Size = New System.Drawing.Size(218, 22)
        Me.DeleteItem.Text = "Delete Item"
        '
        'CalrilixInputMenu1
        '
        Me.CalrilixInputMenu1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CN1R1Title, Me.CN1R1Ch1, Me.CN1R1Ch2, Me.CN1R1Ch3, Me.CN1R1Ch4, Me.CN1R1Ch5, Me.CN1R1Ch6, Me.CN1R1Ch7, Me.CN1R1Ch8, Me.ToolStripSeparator4, Me.CN1R2Title, Me.CN1R2Ch1, Me.CN1R2Ch2, Me.CN1R2Ch3, Me.CN1R2Ch4, Me.CN1R2Ch5, Me.CN1R2Ch6, Me.CN1R2Ch7, Me.CN1R2Ch8})
        Me.CalrilixInputMenu1.Name = "CalrilixInputMenu1"
        Me.CalrilixInputMenu1.Size = New System.Drawing.Size(218, 22)
        Me.CalrilixInputMenu1.Text = "Calrilix Input 1"
        '
        'CN1R1Title
        '
        Me.CN1R1Title.Enabled = False
        Me.CN1R1Title.Name = "CN1R1Title"
        Me.CN1R1Title.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Title.Text = "Receiver 1"
        '
        'CN1R1Ch1
        '
        Me.CN1R1Ch1.CheckOnClick = True
        Me.CN1R1Ch1.Name = "CN1R1Ch1"
        Me.CN1R1Ch1.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Ch1.Text = "Channel 1"
        '
        'CN1R1Ch2
        '
        Me.CN1R1Ch2.CheckOnClick = True
        Me.CN1R1Ch2.Name = "CN1R1Ch2"
        Me.CN1R1Ch2.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Ch2.Text = "Channel 2"
        '
        'CN1R1Ch3
        '
        Me.CN1R1Ch3.CheckOnClick = True
        Me.CN1R1Ch3.Name = "CN1R1Ch3"
        Me.CN1R1Ch3.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Ch3.Text = "Channel 3"
        '
        'CN1R1Ch4
        '
        Me.CN1R1Ch4.CheckOnClick = True
        Me.CN1R1Ch4.Name = "CN1R1Ch4"
        Me.CN1R1Ch4.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Ch4.Text = "Channel 4"
        '
        'CN1R1Ch5
        '
        Me.CN1R1Ch5.CheckOnClick = True
        Me.CN1R1Ch5.Name = "CN1R1Ch5"
        Me.CN1R1Ch5.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Ch5.Text = "Channel 5"
        '
        'CN1R1Ch6
        '
        Me.CN1R1Ch6.CheckOnClick = True
        Me.CN1R1Ch6.Name = "CN1R1Ch6"
        Me.CN1R1Ch6.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Ch6.Text = "Channel 6"
        '
        'CN1R1Ch7
        '
        Me.CN1R1Ch7.CheckOnClick = True
        Me.CN1R1Ch7.Name = "CN1R1Ch7"
        Me.CN1R1Ch7.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Ch7.Text = "Channel 7"
        '
        'CN1R1Ch8
        '
        Me.CN1R1Ch8.CheckOnClick = True
        Me.CN1R1Ch8.Name = "CN1R1Ch8"
        Me.CN1R1Ch8.Size = New System.Drawing.Size(127, 22)
        Me.CN1R1Ch8.Text = "Channel 8"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(124, 6)
        '
        'CN1R2Title
        '
        Me.CN1R2Title.Enabled = False
        Me.CN1R2Title.Name = "CN1R2Title"
        Me.CN1R2Title.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Title.Text = "Receiver 2"
        '
        'CN1R2Ch1
        '
        Me.CN1R2Ch1.CheckOnClick = True
        Me.CN1R2Ch1.Name = "CN1R2Ch1"
        Me.CN1R2Ch1.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Ch1.Text = "Channel 1"
        '
        'CN1R2Ch2
        '
        Me.CN1R2Ch2.CheckOnClick = True
        Me.CN1R2Ch2.Name = "CN1R2Ch2"
        Me.CN1R2Ch2.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Ch2.Text = "Channel 2"
        '
        'CN1R2Ch3
        '
        Me.CN1R2Ch3.CheckOnClick = True
        Me.CN1R2Ch3.Name = "CN1R2Ch3"
        Me.CN1R2Ch3.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Ch3.Text = "Channel 3"
        '
        'CN1R2Ch4
        '
        Me.CN1R2Ch4.CheckOnClick = True
        Me.CN1R2Ch4.Name = "CN1R2Ch4"
        Me.CN1R2Ch4.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Ch4.Text = "Channel 4"
        '
        'CN1R2Ch5
        '
        Me.CN1R2Ch5.CheckOnClick = True
        Me.CN1R2Ch5.Name = "CN1R2Ch5"
        Me.CN1R2Ch5.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Ch5.Text = "Channel 5"
        '
        'CN1R2Ch6
        '
        Me.CN1R2Ch6.CheckOnClick = True
        Me.CN1R2Ch6.Name = "CN1R2Ch6"
        Me.CN1R2Ch6.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Ch6.Text = "Channel 6"
        '
        'CN1R2Ch7
        '
        Me.CN1R2Ch7.CheckOnClick = True
        Me.CN1R2Ch7.Name = "CN1R2Ch7"
        Me.CN1R2Ch7.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Ch7.Text = "Channel 7"
        '
        'CN1R2Ch8
        '
        Me.CN1R2Ch8.CheckOnClick = True
        Me.CN1R2Ch8.Name = "CN1R2Ch8"
        Me.CN1R2Ch8.Size = New System.Drawing.Size(127, 22)
        Me.CN1R2Ch8.Text = "Channel 8"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(215, 6)
        '
        'CalrilixInputMenu2
        '
        Me.CalrilixInputMenu2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CN2R1Title, Me.CN2R1Ch1, Me.CN2R1Ch2, Me.CN2R1Ch3, Me.CN2R1Ch4, Me.CN2R1Ch5, Me.CN2R1Ch6, Me.CN2R1Ch7, Me.CN2R1Ch8, Me.ToolStripSeparator5, Me.CN2R2Title, Me.CN2R2Ch1, Me.CN2R2Ch2, Me.CN2R2Ch3, Me.CN2R2Ch4, Me.CN2R2Ch5, Me.CN2R2Ch6, Me.CN2R2Ch7, Me.CN2R2Ch8})
        Me.CalrilixInputMenu2.Name = "CalrilixInputMenu2"
        Me.CalrilixInputMenu2.Size = New System.Drawing.Size(218, 22)
        Me.CalrilixInputMenu2.Text = "Calrilix Input 2"
        '
        'CN2R1Title
        '
        Me.CN2R1Title.Enabled = False
        Me.CN2R1Title.Name = "CN2R1Title"
        Me.CN2R1Title.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Title.Text = "Receiver 1"
        '
        'CN2R1Ch1
        '
        Me.CN2R1Ch1.CheckOnClick = True
        Me.CN2R1Ch1.Name = "CN2R1Ch1"
        Me.CN2R1Ch1.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Ch1.Text = "Channel 1"
        '
        'CN2R1Ch2
        '
        Me.CN2R1Ch2.CheckOnClick = True
        Me.CN2R1Ch2.Name = "CN2R1Ch2"
        Me.CN2R1Ch2.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Ch2.Text = "Channel 2"
        '
        'CN2R1Ch3
        '
        Me.CN2R1Ch3.CheckOnClick = True
        Me.CN2R1Ch3.Name = "CN2R1Ch3"
        Me.CN2R1Ch3.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Ch3.Text = "Channel 3"
        '
        'CN2R1Ch4
        '
        Me.CN2R1Ch4.CheckOnClick = True
        Me.CN2R1Ch4.Name = "CN2R1Ch4"
        Me.CN2R1Ch4.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Ch4.Text = "Channel 4"
        '
        'CN2R1Ch5
        '
        Me.CN2R1Ch5.CheckOnClick = True
        Me.CN2R1Ch5.Name = "CN2R1Ch5"
        Me.CN2R1Ch5.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Ch5.Text = "Channel 5"
        '
        'CN2R1Ch6
        '
        Me.CN2R1Ch6.CheckOnClick = True
        Me.CN2R1Ch6.Name = "CN2R1Ch6"
        Me.CN2R1Ch6.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Ch6.Text = "Channel 6"
        '
        'CN2R1Ch7
        '
        Me.CN2R1Ch7.CheckOnClick = True
        Me.CN2R1Ch7.Name = "CN2R1Ch7"
        Me.CN2R1Ch7.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Ch7.Text = "Channel 7"
        '
        'CN2R1Ch8
        '
        Me.CN2R1Ch8.CheckOnClick = True
        Me.CN2R1Ch8.Name = "CN2R1Ch8"
        Me.CN2R1Ch8.Size = New System.Drawing.Size(127, 22)
        Me.CN2R1Ch8.Text = "Channel 8"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(124, 6)
        '
        'CN2R2Title
        '
        Me.CN2R2Title.Enabled = False
        Me.CN2R2Title.Name = "CN2R2Title"
        Me.CN2R2Title.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Title.Text = "Receiver 2"
        '
        'CN2R2Ch1
        '
        Me.CN2R2Ch1.CheckOnClick = True
        Me.CN2R2Ch1.Name = "CN2R2Ch1"
        Me.CN2R2Ch1.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Ch1.Text = "Channel 1"
        '
        'CN2R2Ch2
        '
        Me.CN2R2Ch2.CheckOnClick = True
        Me.CN2R2Ch2.Name = "CN2R2Ch2"
        Me.CN2R2Ch2.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Ch2.Text = "Channel 2"
        '
        'CN2R2Ch3
        '
        Me.CN2R2Ch3.CheckOnClick = True
        Me.CN2R2Ch3.Name = "CN2R2Ch3"
        Me.CN2R2Ch3.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Ch3.Text = "Channel 3"
        '
        'CN2R2Ch4
        '
        Me.CN2R2Ch4.CheckOnClick = True
        Me.CN2R2Ch4.Name = "CN2R2Ch4"
        Me.CN2R2Ch4.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Ch4.Text = "Channel 4"
        '
        'CN2R2Ch5
        '
        Me.CN2R2Ch5.CheckOnClick = True
        Me.CN2R2Ch5.Name = "CN2R2Ch5"
        Me.CN2R2Ch5.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Ch5.Text = "Channel 5"
        '
        'CN2R2Ch6
        '
        Me.CN2R2Ch6.CheckOnClick = True
        Me.CN2R2Ch6.Name = "CN2R2Ch6"
        Me.CN2R2Ch6.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Ch6.Text = "Channel 6"
        '
        'CN2R2Ch7
        '
        Me.CN2R2Ch7.CheckOnClick = True
        Me.CN2R2Ch7.Name = "CN2R2Ch7"
        Me.CN2R2Ch7.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Ch7.Text = "Channel 7"
        '
        'CN2R2Ch8
        '
        Me.CN2R2Ch8.CheckOnClick = True
        Me.CN2R2Ch8.Name = "CN2R2Ch8"
        Me.CN2R2Ch8.Size = New System.Drawing.Size(127, 22)
        Me.CN2R2Ch8.Text = "Channel 8"
        '
        'RoutingContextMenuStrip
        '
        Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SRMenuItem, Me.ToolStripSeparator1, Me.StandardLatencyMenuItem, Me.LowLatencyMenuItem, Me.LowestLatencyMenuItem, Me.ToolStripSeparator2, Me.CopyItem, Me.PasteItem, Me.DeleteItem, Me.ToolStripSeparator3, Me.CalrilixInputMenu1, Me.CalrilixInputMenu2})
        Me.Size = New System.Drawing.Size(219, 220)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SRMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StandardLatencyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LowLatencyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LowestLatencyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalrilixInputMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CalrilixInputMenu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Title As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Ch1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Ch2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Ch3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Ch4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Ch5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Ch6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Ch7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R1Ch8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CN1R2Title As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R2Ch1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R2Ch2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R2Ch3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R2Ch4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R2Ch5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R2Ch6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R2Ch7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN1R2Ch8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Title As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Ch1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Ch2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Ch3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Ch4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Ch5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Ch6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Ch7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R1Ch8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CN2R2Title As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R2Ch1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R2Ch2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R2Ch3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R2Ch4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R2Ch5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R2Ch6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R2Ch7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CN2R2Ch8 As System.Windows.Forms.ToolStripMenuItem
End Class
