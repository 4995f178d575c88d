''' <summary>
''' Panel contract whose click events each carry one Boolean state (LED, mute, power, expanded),
''' whose mouse and DoubleClick events use Windows Forms signatures, and which exposes labels,
''' buttons, a warning display, three mode switches and an Amp or Group Style; DALROTO_Service
''' subscribes through its DoubleClickEventHandler type.
''' </summary>
Public Interface ITinyAmpPanel

    Event WinkButtonClick(ByVal LEDOn As Boolean)
    Event MuteButtonClick(ByVal MuteOn As Boolean)
    Event PowerButtonClick(ByVal PowerOn As Boolean)
    Event PopButtonClick(ByVal Expanded As Boolean)
    Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Event DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Property Style() As DisplayStyle
    ReadOnly Property NameLabel() As Label
    ReadOnly Property AmpStatLabel() As Label
    ReadOnly Property MuteButton() As Button
    ReadOnly Property PowerButton() As Button

    Sub SetWarning(ByVal DisplayText As String, ByVal DisplayColor As Color)
    Sub HideWarning()
    Sub SetDesignerMode()
    Sub SetOperatorMode()
    Sub SetSupervisorMode()

    Enum DisplayStyle
        Amp
        Group
    End Enum

End Interface
