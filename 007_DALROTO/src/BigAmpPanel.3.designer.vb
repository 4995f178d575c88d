Partial Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents _IconyxPanel As DALROTO.IconyxPanel
    Friend WithEvents _SupervisePanel As DALROTO.SupervisePanel
    Friend WithEvents _SupervisePanelIC As DALROTO.SupervisePanelIC
    Friend WithEvents _CrossoverPanel As DALROTO.CrossoverPanel

End Class
