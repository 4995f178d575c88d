Partial Class Group
    Inherits DALROTO.SystemGroupItem

    Friend WithEvents BigPanel As DALROTO.BigAmpPanel
    Friend WithEvents ToolTipGroup As System.Windows.Forms.ToolTip
    Friend WithEvents toneTimer As System.Windows.Forms.Timer
    Friend WithEvents RoutingPanel As DALROTO.RoutingSpeaker
    Friend WithEvents TinyPanelContextMenuStrip As DALROTO.AmpOnNetworkContextMenuStrip
    Friend WithEvents myGroup As RCData.IGroup

End Class
