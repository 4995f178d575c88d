Imports System.Drawing.Drawing2D
Imports DALROTO.ExternalComms
Imports System.IO
Imports WF = System.Windows.Forms
Imports DALROTO.BigAmpObj

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ModelLabel As DALROTO.AntiAliasLabel
    Friend WithEvents UnitModelLabel As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel22 As DALROTO.AntiAliasLabel
    Friend WithEvents HFFailPanel As System.Windows.Forms.Panel
    Friend WithEvents MFFailPanel As System.Windows.Forms.Panel
    Friend WithEvents LFFailPanel As System.Windows.Forms.Panel
    Friend WithEvents TempMeter As DALROTO.LevelMeter
    Friend WithEvents WattsButton As System.Windows.Forms.Button
    Friend WithEvents WinkPanel As System.Windows.Forms.Panel
    Friend WithEvents PowerLabel As DALROTO.AntiAliasLabel
    Friend WithEvents ToggleLEDLabel As DALROTO.AntiAliasLabel
    Friend WithEvents InOutPanel As System.Windows.Forms.Panel
    Friend WithEvents TemperaturePanel As System.Windows.Forms.Panel
    Friend WithEvents SineButton As System.Windows.Forms.Button
    Friend WithEvents SelectTestLabel As DALROTO.AntiAliasLabel
    Friend WithEvents TestTone As System.Windows.Forms.Button
    Friend WithEvents TestToneLabel As DALROTO.AntiAliasLabel
    ''' <summary>
    ''' Label70 is a plain Label, not an AntiAliasLabel like the other captions, so it does not
    ''' share their custom label type.
    ''' </summary>
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents BPToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents RestartButton As System.Windows.Forms.Button

    Friend WithEvents TabSuperviseIC As System.Windows.Forms.TabPage
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents TabControlIC As System.Windows.Forms.TabPage
    Friend WithEvents ICArrayLabel As DALROTO.AntiAliasLabel


    ''' <summary>
    ''' These sub-panels follow the same WithEvents rule. Their events are handled only for the
    ''' instance the field holds at that moment, so a panel created elsewhere and never assigned
    ''' here raises events that nothing in this class handles.
    ''' </summary>
    Friend WithEvents _ConnectPanel As ConnectPanel
    Friend WithEvents _ControlPanel As ControlPanel
    Friend WithEvents _EngineeringPanel As EngineeringPanel

#Region "Custom events privately handledìì"

#Region "Name and Location text boxes"
#End Region

#Region "Pink and Sine"
#End Region

#Region "Gain Control"

#End Region

#Region "Listen to Me"
#End Region

#Region "Mute and FB"
#End Region

#Region "Input Page"
#End Region

#Region "EQ Tab"
#End Region

#Region "Filters tab"

#End Region

#Region "LF"
    'CrossoverPanel

    'EngineeringPanel
#End Region

#Region "MF"
    'CrossoverPanel

    'Engineering
#End Region

#Region "HF"

    'Crossover

    'Engineering Requires filter 
#End Region

#Region "Thermal and Peak Limit Responses"


    'limiter LPF

    'limiter HPF


#End Region

#Region "Interactive"
#End Region

#Region "Checkboxes"
#End Region

#Region "Listeners"
#End Region

#Region "Preset Handling"
#End Region

#Region "Super Vise"
#End Region

#Region "Steering and File Management Implementation"
#End Region

#End Region

End Class
