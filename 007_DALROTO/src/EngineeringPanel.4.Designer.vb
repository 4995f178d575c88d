Partial Class EngineeringPanel
    Inherits System.Windows.Forms.UserControl

End Class
