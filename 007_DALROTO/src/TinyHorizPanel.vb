''' <summary>
''' A compact panel for one amp or a group, with power, mute, wink and signal or expand buttons,
''' whose on/off state lives in each button's background image. Click handlers compare the current
''' image to known resources with GlobalFunctions.BitMapEquals to choose the boolean they raise, and
''' flip the image for power, wink and the group expand button. Mouse, click and Delete key events
''' from the panel, labels and buttons are re-raised as the panel's own events, so a container can
''' treat the whole panel as one surface. Style must be assigned to lay out the controls and size
''' the panel, and the mode methods set which buttons are enabled.
''' </summary>
Public Class TinyHorizPanel
    Implements ITinyAmpPanel

    'Internal Button Event    
    Private Sub MuteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MuteButton.Click
        ' Unlike power and wink, the mute image is not changed here; only the requested state is
        ' raised, True when the button currently shows mute off and False for any other image.
        If GlobalFunctions.BitMapEquals(MuteButton.BackgroundImage, My.Resources.small_mute_off) Then
            RaiseEvent MuteButtonClick(True)
        Else
            RaiseEvent MuteButtonClick(False)
        End If
    End Sub

    'Power Button Click Event
    Private Sub PowerButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PowerButton.Click
        ' The image is swapped before the event is raised, so handlers see the new look; any image
        ' other than power-off counts as on, so a click turns it off.
        If GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.small_power_off) Then
            PowerButton.BackgroundImage = My.Resources.small_power_on
            RaiseEvent PowerButtonClick(True)
        Else
            PowerButton.BackgroundImage = My.Resources.small_power_off
            RaiseEvent PowerButtonClick(False)
        End If
    End Sub

    'Non-Click Events
    Private Sub NonClick_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, StatLabel.MouseDown, NameLabel.MouseDown
        ' The original sender is passed on, so a handler can tell whether the panel itself or one
        ' of its labels was hit.
        RaiseEvent MouseDown(sender, e)
    End Sub
    Private Sub NonClick_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp, StatLabel.MouseUp, NameLabel.MouseUp
        RaiseEvent MouseUp(sender, e)
    End Sub

    Private Sub NonClick_Mousemove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, StatLabel.MouseMove, NameLabel.MouseMove
        RaiseEvent MouseMove(sender, e)
    End Sub
    Private Sub NonClick_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick, StatLabel.DoubleClick, NameLabel.DoubleClick
        RaiseEvent DoubleClick(sender, e)
    End Sub
    ''' <summary>
    ''' Click is declared without implementing an interface member, so only callers holding the
    ''' concrete panel type can handle it.
    ''' </summary>
    Private Sub NonClick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click, StatLabel.Click, NameLabel.Click
        RaiseEvent Click(sender, e)

    End Sub

    'Deal With popbutton onlick
    Private Sub PopDownButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SignalPresentButton.Click
        ' In Amp style the button is a signal indicator, and clicks on it are ignored. In Group
        ' style its image holds the expand state; if the image matches neither group image,
        ' nothing is raised.
        If _Style = ITinyAmpPanel.DisplayStyle.Group Then
            If GlobalFunctions.BitMapEquals(SignalPresentButton.BackgroundImage, My.Resources.group_collapse) Then
                SignalPresentButton.BackgroundImage = My.Resources.group_expand
                RaiseEvent PopButtonClick(True)
            ElseIf GlobalFunctions.BitMapEquals(SignalPresentButton.BackgroundImage, My.Resources.group_expand) Then
                SignalPresentButton.BackgroundImage = My.Resources.group_collapse
                RaiseEvent PopButtonClick(False)
            End If
        End If
    End Sub

    'Implementation of ITinyAmpPanel
#Region "Interface"
    Private ReadOnly Property ITinyAmpPanel_NameLabel() As System.Windows.Forms.Label Implements ITinyAmpPanel.NameLabel
        Get
            Return NameLabel
        End Get
    End Property

    Public ReadOnly Property AmpStatLabel() As System.Windows.Forms.Label Implements ITinyAmpPanel.AmpStatLabel
        Get
            Return StatLabel
        End Get
    End Property

    Private ReadOnly Property ITinyAmpPanel_MuteButton() As System.Windows.Forms.Button Implements ITinyAmpPanel.MuteButton
        Get
            Return MuteButton
        End Get
    End Property

    Private ReadOnly Property ITinyAmpPanel_PowerButton() As System.Windows.Forms.Button Implements ITinyAmpPanel.PowerButton
        Get
            Return PowerButton
        End Get
    End Property

    ''' <summary>
    ''' The default is Amp, but the Set block does not run for this initial value, so layout, images
    ''' and size are applied only once Style is assigned.
    ''' </summary>
    Private _Style As ITinyAmpPanel.DisplayStyle = ITinyAmpPanel.DisplayStyle.Amp
    Public Property Style() As ITinyAmpPanel.DisplayStyle Implements ITinyAmpPanel.Style
        Get
            Return _Style
        End Get
        Set(ByVal value As ITinyAmpPanel.DisplayStyle)
            ' Tooltips for the three fixed buttons are reapplied on every assignment; only the
            ' signal button's tooltip depends on the style.
            ToolTipTiny.SetToolTip(PowerButton, "Toggle Power")
            ToolTipTiny.SetToolTip(MuteButton, "Toggle Mute")
            ToolTipTiny.SetToolTip(WinkButton, "Wink")

            ' Positions are fixed pixel offsets matching each background image. For example, mute
            ' sits at x=149 in Amp style and x=158 in Group style.
            If value = ITinyAmpPanel.DisplayStyle.Amp Then
                BackgroundImage = My.Resources.single_speaker_supervision_off
                MuteButton.Location = New Point(149, 4)
                PowerButton.Location = New Point(4, 4)
                WinkButton.Location = New Point(4, 24)
                NameLabel.Size = New Size(122, 15)
                SignalPresentButton.Location = New Point(149, 24)
                StatLabel.Location = New Point(45, 23)
                ' Each assignment resets the button image, so a group always starts collapsed and
                ' the signal indicator starts off after Style is set.
                SignalPresentButton.BackgroundImage = My.Resources.small_signal_off
                StatLabel.Visible = True
                ToolTipTiny.SetToolTip(SignalPresentButton, "Signal Presence")
            ElseIf value = ITinyAmpPanel.DisplayStyle.Group Then
                Me.BackgroundImage = My.Resources.group_supervision_off
                SignalPresentButton.BackgroundImage = My.Resources.group_collapse
                SignalPresentButton.Location = New Point(158, 23)
                MuteButton.Location = New Point(158, 3)
                PowerButton.Location = New Point(6, 3)
                WinkButton.Location = New Point(6, 23)
                NameLabel.Size = New Size(133, 15)
                StatLabel.Location = New Point(50, 23)
                ' The status label is hidden in Group style, but SetWarning still makes it visible
                ' again.
                StatLabel.Visible = False
                ToolTipTiny.SetToolTip(SignalPresentButton, "Expand / Collapse Group")
            End If
            ' The panel takes the size of its background image. If value is neither Amp nor Group,
            ' the previous image and layout stay and _Style still takes the value.
            Me.Size = Me.BackgroundImage.Size
            _Style = value
        End Set
    End Property

    Private Sub WinkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WinkButton.Click
        ' Wink toggles like power: any image other than wink-off is treated as on, so a click
        ' turns it off.
        If GlobalFunctions.BitMapEquals(WinkButton.BackgroundImage, My.Resources.small_wink_off) Then
            WinkButton.BackgroundImage = My.Resources.small_wink_on
            RaiseEvent WinkButtonClick(True)
        Else
            WinkButton.BackgroundImage = My.Resources.small_wink_off
            RaiseEvent WinkButtonClick(False)
        End If
    End Sub

    'Make sure that the bitmap that is displayed on the mute button properly relfects the actual mute status, when mute button button is disabled/enabled

    Private Sub MuteButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MuteButton.EnabledChanged
        ' Only MuteButton raises this event, so sender is that button. Disabling swaps the normal
        ' mute image for its busy form and enabling swaps it back, so the shown mute state
        ' survives the change; images other than these four are left as they are.
        Dim CurrentMuteButton As Button = sender
        If CurrentMuteButton.Enabled = True Then
            If GlobalFunctions.BitMapEquals(CurrentMuteButton.BackgroundImage, My.Resources.small_mute_on_busy) Then
                CurrentMuteButton.BackgroundImage = My.Resources.small_mute_on
            ElseIf GlobalFunctions.BitMapEquals(CurrentMuteButton.BackgroundImage, My.Resources.small_mute_off_busy) Then
                CurrentMuteButton.BackgroundImage = My.Resources.small_mute_off
            End If
        Else
            If GlobalFunctions.BitMapEquals(CurrentMuteButton.BackgroundImage, My.Resources.small_mute_on) Then
                CurrentMuteButton.BackgroundImage = My.Resources.small_mute_on_busy
            ElseIf GlobalFunctions.BitMapEquals(CurrentMuteButton.BackgroundImage, My.Resources.small_mute_off) Then
                CurrentMuteButton.BackgroundImage = My.Resources.small_mute_off_busy
            End If
        End If
        'update bitmap for proper display properties
    End Sub

#End Region

    Public Event WinkButtonClick(ByVal NewStat As Boolean) Implements ITinyAmpPanel.WinkButtonClick
    Public Event MuteButtonClick(ByVal NewStat As Boolean) Implements ITinyAmpPanel.MuteButtonClick
    Public Event PowerButtonClick(ByVal NewStat As Boolean) Implements ITinyAmpPanel.PowerButtonClick
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements ITinyAmpPanel.MouseDown
    Public Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements ITinyAmpPanel.MouseUp
    Public Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements ITinyAmpPanel.MouseMove
    Public Event DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Implements ITinyAmpPanel.DoubleClick
    ''' <summary>
    ''' Unlike the other events, Click has no Implements clause.
    ''' </summary>
    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PopButtonClick(ByVal NewStat As Boolean) Implements ITinyAmpPanel.PopButtonClick
    Public Event DeletePressed()

    ''' <summary>
    ''' RaiseEvent DeletePressed if delete is pressed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TinyHorizPanel_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PowerButton.KeyUp, MuteButton.KeyUp, SignalPresentButton.KeyUp, Me.KeyUp, WinkButton.KeyUp
        ' 46 is the Delete key. KeyData includes modifier keys, so a modified Delete such as
        ' Shift+Delete does not match.
        Select Case e.KeyData
            Case 46 'Delete
                RaiseEvent DeletePressed()
        End Select
    End Sub

    ''' <summary>
    ''' Display Warning
    ''' </summary>
    ''' <param name="DisplayText"></param>
    ''' <param name="DisplayColor"></param>
    ''' <remarks></remarks>
    Public Sub SetWarning(ByVal DisplayText As String, ByVal DisplayColor As System.Drawing.Color) Implements ITinyAmpPanel.SetWarning
        ' The label is made visible whatever the style, so a warning also shows on a group panel.
        StatLabel.Text = DisplayText
        StatLabel.ForeColor = DisplayColor
        StatLabel.Visible = True
    End Sub

    ''' <summary>
    ''' Hides Warning
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub HideWarning() Implements ITinyAmpPanel.HideWarning
        StatLabel.Visible = False
        ' The text is cleared as well as hidden, so a later style change that shows the label
        ' again shows no stale warning.
        StatLabel.Text = ""
    End Sub

    ''' <summary>
    ''' If text of name label is changed, change Name of the parent too, if not nothing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NameLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameLabel.TextChanged
        ' The parent's Name follows the label text; with no parent, the rename is skipped.
        If Not Object.Equals(Me.Parent, Nothing) Then
            Me.Parent.Name = NameLabel.Text
        End If
    End Sub

    ''' <summary>
    ''' Disable Operator/Supervisor Functions
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDesignerMode() Implements ITinyAmpPanel.SetDesignerMode
        ' Enabling both buttons also fires MuteButton_EnabledChanged, which turns a busy mute
        ' image back into its normal one.
        PowerButton.Enabled = True
        MuteButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Enable Operator Functions
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetOperatorMode() Implements ITinyAmpPanel.SetOperatorMode
        ' Enabled comes from the operator flags; wink and signal buttons are not touched by any
        ' mode.
        PowerButton.Enabled = GlobalFunctions.OperatorDetails.Power
        MuteButton.Enabled = GlobalFunctions.OperatorDetails.Mutes
    End Sub

    ''' <summary>
    ''' Enable Supervisor Functions
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetSupervisorMode() Implements ITinyAmpPanel.SetSupervisorMode
        ' Same as operator mode but reading the supervisor flags; a False flag disables the button
        ' and switches mute to its busy image.
        PowerButton.Enabled = GlobalFunctions.SupervisorDetails.Power
        MuteButton.Enabled = GlobalFunctions.SupervisorDetails.Mutes
    End Sub
End Class
