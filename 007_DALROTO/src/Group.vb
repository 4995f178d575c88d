Imports System.Windows.Forms
Imports RCData
Imports System.Threading
Imports Bw2.Logging
Imports DALROTO.MessageBox
Imports DALROTO.ConfigFile
Imports DALROTO.GlobalConsts
Imports System.Drawing

''' <summary>
''' The Group containing <see cref = "ICArray">Amplifiers</see> and <see cref = "RCData.ReFaS"> ReFaStations</see>.
''' </summary>
''' <module>GUI</module>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Group
    Inherits SystemGroupItem

#Region " myGroup as RCData.IGroup "
#End Region

#Region " Variables "
    Private dragging As Boolean
    Private mousePosn1 As Point

#End Region

#Region " Events "

    'for use as a Child of a BeamwareGroup
    Friend Event ItemPowerClicked As ItemPowerClickedEventHandler
    Friend Event ItemMuteClicked As ItemMuteClickedEventHandler
    Friend Event UpdateSysTuneWindow As UpdateSysTuneWindowEventHandler
    Private _rms As Double
    Private _peak As Double
    Private _meterToSet As LevelMeter

#End Region

#Region " Context Menu "

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If Not Equals(myGroup, Nothing) Then
            ' The group object must implement IDisposable, or this cast throws. It is released
            ' even when disposing is False, whereas components is released only when disposing is
            ' True.
            DirectCast(myGroup, IDisposable).Dispose()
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Group))
        Me.TinyPanel = New DALROTO.TinyHorizPanel()
        Me.TinyPanelContextMenuStrip = New DALROTO.AmpOnNetworkContextMenuStrip()
        Me.BigPanel = New DALROTO.BigAmpPanel()
        Me.ToolTipGroup = New System.Windows.Forms.ToolTip(Me.components)
        Me.toneTimer = New System.Windows.Forms.Timer(Me.components)
        Me.RoutingPanel = New DALROTO.RoutingSpeaker()
        Me.SuspendLayout()
        '
        'TinyPanel
        '
        Me.TinyPanel.AllowDrop = True
        Me.TinyPanel.BackColor = System.Drawing.Color.LightGray
        Me.TinyPanel.BackgroundImage = CType(resources.GetObject("TinyPanel.BackgroundImage"), System.Drawing.Image)
        Me.TinyPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TinyPanel.ContextMenuStrip = Me.TinyPanelContextMenuStrip
        Me.TinyPanel.Location = New System.Drawing.Point(20, 554)
        Me.TinyPanel.Name = "TinyPanel"
        Me.TinyPanel.Size = New System.Drawing.Size(180, 44)
        Me.TinyPanel.Style = DALROTO.ITinyAmpPanel.DisplayStyle.Group
        Me.TinyPanel.TabIndex = 1
        '
        'TinyPanelContextMenuStrip
        '
        Me.TinyPanelContextMenuStrip.Name = "TinyPanelContextMenuStrip"
        Me.TinyPanelContextMenuStrip.ShowCheckMargin = True
        Me.TinyPanelContextMenuStrip.ShowImageMargin = False
        Me.TinyPanelContextMenuStrip.Size = New System.Drawing.Size(259, 220)
        Me.TinyPanelContextMenuStrip.Text = "AmpOnNetworkContextMenuStrip"
        '
        'BigPanel
        '
        Me.BigPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BigPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BigPanel.Location = New System.Drawing.Point(0, 0)
        Me.BigPanel.Name = "BigPanel"
        Me.BigPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BigPanel.Size = New System.Drawing.Size(753, 534)
        Me.BigPanel.Style = DALROTO.BigAmpPanel.DisplayStyle.ICArray
        Me.BigPanel.TabIndex = 2
        Me.BigPanel.Visible = False
        '
        'toneTimer
        '
        Me.toneTimer.Interval = 5000
        '
        'RoutingPanel
        '
        Me.RoutingPanel.AllowDrop = True
        Me.RoutingPanel.BackColor = System.Drawing.Color.LightGray
        Me.RoutingPanel.BackgroundImage = CType(resources.GetObject("RoutingPanel.BackgroundImage"), System.Drawing.Image)
        Me.RoutingPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RoutingPanel.Location = New System.Drawing.Point(243, 554)
        Me.RoutingPanel.Name = "RoutingPanel"
        Me.RoutingPanel.Selected = False
        Me.RoutingPanel.Size = New System.Drawing.Size(170, 52)
        Me.RoutingPanel.TabIndex = 3
        '
        'Group
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.RoutingPanel)
        Me.Controls.Add(Me.BigPanel)
        Me.Controls.Add(Me.TinyPanel)
        Me.Name = "Group"
        Me.Size = New System.Drawing.Size(804, 609)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TinyPanel As TinyHorizPanel

End Class
