Option Explicit On
Imports DALROTO.RCData

Partial Public Class Amp
    Inherits SystemGroupItem

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Amp))
        Me.ToolTipPM3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TinyPanel = New DALROTO.TinyHorizPanel
        Me.TinyPanelContextMenuStrip = New DALROTO.AmpOnNetworkContextMenuStrip
        Me.RoutingPanel = New DALROTO.RoutingSpeaker
        Me.EQColorDialog = New System.Windows.Forms.ColorDialog
        Me.BigPanel = New DALROTO.BigAmpPanel
        Me.IOPageTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CNErrorTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ToolTipPM3
        '
        Me.ToolTipPM3.ShowAlways = True
        '
        'TinyPanel
        '
        Me.TinyPanel.AllowDrop = True
        Me.TinyPanel.BackColor = System.Drawing.Color.Transparent
        Me.TinyPanel.BackgroundImage = CType(resources.GetObject("TinyPanel.BackgroundImage"), System.Drawing.Image)
        Me.TinyPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TinyPanel.ContextMenuStrip = Me.TinyPanelContextMenuStrip
        Me.TinyPanel.Location = New System.Drawing.Point(24, 552)
        Me.TinyPanel.Name = "TinyPanel"
        Me.TinyPanel.Size = New System.Drawing.Size(170, 44)
        Me.TinyPanel.Style = RCData.ITinyAmpPanel.DisplayStyle.Amp
        Me.TinyPanel.TabIndex = 15
        '
        'TinyPanelContextMenuStrip
        '
        Me.TinyPanelContextMenuStrip.Name = "TinyPanelContextMenuStrip"
        Me.TinyPanelContextMenuStrip.ShowCheckMargin = True
        Me.TinyPanelContextMenuStrip.ShowImageMargin = False
        Me.TinyPanelContextMenuStrip.Size = New System.Drawing.Size(259, 220)
        Me.TinyPanelContextMenuStrip.Text = "AmpOnNetworkContextMenuStrip"
        '
        'RoutingPanel
        '
        Me.RoutingPanel.AllowDrop = True
        Me.RoutingPanel.BackColor = System.Drawing.Color.Transparent
        Me.RoutingPanel.BackgroundImage = My.Resources.Resources.single_speaker_connect_off
        Me.RoutingPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RoutingPanel.Location = New System.Drawing.Point(238, 552)
        Me.RoutingPanel.Name = "RoutingPanel"
        Me.RoutingPanel.Selected = False
        Me.RoutingPanel.Size = New System.Drawing.Size(170, 44)
        Me.RoutingPanel.TabIndex = 13
        '
        'EQColorDialog
        '
        '
        'BigPanel
        '
        Me.BigPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BigPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BigPanel.Location = New System.Drawing.Point(0, 0)
        Me.BigPanel.Name = "BigPanel"
        Me.BigPanel.Size = New System.Drawing.Size(753, 534)
        Me.BigPanel.Style = DALROTO.BigAmpPanel.DisplayStyle.Amp
        Me.BigPanel.TabIndex = 16
        Me.BigPanel.Visible = False
        '
        'IOPageTimer
        '
        Me.IOPageTimer.Interval = 500
        '
        'CNErrorTimer
        '
        Me.CNErrorTimer.Interval = 5000
        '
        'Amp
        '
        Me.AllowDrop = True
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.BigPanel)
        Me.Controls.Add(Me.RoutingPanel)
        Me.Controls.Add(Me.TinyPanel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Amp"
        Me.Size = New System.Drawing.Size(766, 618)
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents _BeamAimingWindow As BeamAimingWindow

End Class
