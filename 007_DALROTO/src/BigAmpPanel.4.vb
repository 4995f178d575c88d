Partial Public Class BigAmpPanel
    Inherits UserControl

    Public Event TestToneFreqUpDownValueChanged As TestToneFreqUpDownValueChangedEventHandler
    Private Sub TestToneFreqUpDown_ValueChanged(sender As Object, e As System.EventArgs) Handles TestToneFreqUpDown.ValueChanged
        RaiseEvent TestToneFreqUpDownValueChanged(sender, e)
        ' The step is a tenth of the current decade. For example, a value of 1000 gives log10 = 3
        ' and a step of 100, and 250 gives floor(2.39) = 2 and a step of 10. The event is raised
        ' before the step changes.
        Me.TestToneFreqUpDown.Increment = 10 ^ (Math.Floor(Math.Log10(TestToneFreqUpDown.Value)) - 1)
    End Sub

    Public Event SinelevelUpDownValueChanged As SinelevelUpDownValueChangedEventHandler
    Private Sub SinelevelUpDown_ValueChanged(sender As Object, e As System.EventArgs)
        Me.Dirty(sender)
        RaiseEvent SinelevelUpDownValueChanged(sender, e)
    End Sub

    Public Event PowerButtonClick As PowerButtonClickEventHandler
    Private Sub PowerButton_Click(sender As Object, e As System.EventArgs) Handles PowerButton.Click
        ' The button image is the only record of the power state. It is swapped before raising the
        ' event, so handlers that read it see the new state.
        If GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.power_off) Then
            PowerButton.BackgroundImage = My.Resources.power_on
            RaiseEvent PowerButtonClick(True)
        Else
            PowerButton.BackgroundImage = My.Resources.power_off
            RaiseEvent PowerButtonClick(False)
        End If
    End Sub

    Public Event ToggleLEDButtonClick As ToggleLEDButtonClickEventHandler
    Private Sub ToggleLEDButton_Click(sender As Object, e As System.EventArgs) Handles ToggleLEDButton.Click

        If GlobalFunctions.BitMapEquals(ToggleLEDButton.BackgroundImage, My.Resources.wink_off) Then
            ToggleLEDButton.BackgroundImage = My.Resources.wink_on
            RaiseEvent ToggleLEDButtonClick(True)
        Else
            ToggleLEDButton.BackgroundImage = My.Resources.wink_off
            RaiseEvent ToggleLEDButtonClick(False)
        End If
    End Sub

    Public Event AboutMeEnter As AboutMeEnterEventHandler
    Private Sub BigAmpPanel_Enter(sender As Object, e As System.EventArgs) Handles TabAbout.Enter
        RaiseEvent AboutMeEnter()
    End Sub

    Public Event AboutMeLeave As AboutMeLeaveEventHandler
    Private Sub BigAmpPanel_Leave(sender As Object, e As System.EventArgs) Handles TabAbout.Leave
        RaiseEvent AboutMeLeave()
    End Sub

    Public Event MeterTypeSwitched As MeterTypeSwitchedEventHandler
    Private Sub VoltsButton_Click(sender As Object, e As System.EventArgs) Handles VoltsButton.Click
        ' Volts and Watts act as a radio pair. Clicking the one already lit does nothing, and True
        ' means volts.
        If GlobalFunctions.BitMapEquals(VoltsButton.BackgroundImage, My.Resources.volts_watts_off1) Then
            WattsButton.BackgroundImage = My.Resources.volts_watts_off1
            Me.WattsButton.ForeColor = Color.White
            VoltsButton.BackgroundImage = My.Resources.volts_watts_on
            Me.VoltsButton.ForeColor = Color.Lime
            RaiseEvent MeterTypeSwitched(True)
        End If
    End Sub

    Private Sub WattsButton_Click(sender As Object, e As System.EventArgs) Handles WattsButton.Click
        ' Clicking Watts when it is already lit does nothing. False means watts.
        If GlobalFunctions.BitMapEquals(WattsButton.BackgroundImage, My.Resources.volts_watts_off1) Then
            VoltsButton.BackgroundImage = My.Resources.volts_watts_off1
            Me.VoltsButton.ForeColor = Color.White
            WattsButton.BackgroundImage = My.Resources.volts_watts_on
            Me.WattsButton.ForeColor = Color.Lime
            RaiseEvent MeterTypeSwitched(False)
        End If
    End Sub

    Public Event Mute1ButtonClick As Mute1ButtonClickEventHandler
    Private Sub Mute1Button_Click(sender As Object, e As System.EventArgs) Handles Mute1Button.Click
        ' Mute clicks are ignored while the power is off. The button image is not changed here;
        ' the event carries the requested state, True when the mute is currently off.
        If (Not GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.power_off)) Then
            If GlobalFunctions.BitMapEquals(Mute1Button.BackgroundImage, My.Resources.mute_off1) Then
                RaiseEvent Mute1ButtonClick(True)
            Else
                RaiseEvent Mute1ButtonClick(False)
            End If
        End If
    End Sub

    Public Event Mute2ButtonClick As Mute2ButtonClickEventHandler
    Private Sub Mute2Button_Click(sender As Object, e As System.EventArgs) Handles Mute2Button.Click
        If (Not GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.power_off)) Then
            If GlobalFunctions.BitMapEquals(Mute2Button.BackgroundImage, My.Resources.mute_off1) Then
                RaiseEvent Mute2ButtonClick(True)
            Else
                RaiseEvent Mute2ButtonClick(False)
            End If
        End If
    End Sub

    Public Event Mute3ButtonClick As Mute3ButtonClickEventHandler
    Private Sub Mute3Button_Click(sender As Object, e As System.EventArgs) Handles Mute3Button.Click
        If (Not GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.power_off)) Then
            If GlobalFunctions.BitMapEquals(Mute3Button.BackgroundImage, My.Resources.mute_off1) Then
                RaiseEvent Mute3ButtonClick(True)
            Else
                RaiseEvent Mute3ButtonClick(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This only turns the all-mute indicator on, and only when all three mutes show on. It never
    ''' switches it back off.
    ''' </summary>
    Private Sub CheckMutesOn()
        Dim NewCheckMute1On As Boolean = GlobalFunctions.BitMapEquals(Me.Mute1Button.BackgroundImage, My.Resources.mute_on1)
        Dim NewCheckMute2On As Boolean = GlobalFunctions.BitMapEquals(Me.Mute2Button.BackgroundImage, My.Resources.mute_on1)
        Dim NewCheckMute3On As Boolean = GlobalFunctions.BitMapEquals(Me.Mute3Button.BackgroundImage, My.Resources.mute_on1)
        If (NewCheckMute1On And NewCheckMute2On And NewCheckMute3On) Then
            Me.MuteallButton.BackgroundImage = My.Resources.mute_all_on
            Me.MuteallButton.ForeColor = Color.Red
        End If
    End Sub


    Public Event MuteallButtonClick As MuteallButtonClickEventHandler

    Private Sub MuteallButton_Click(sender As Object, e As System.EventArgs) Handles MuteallButton.Click
        ' Ignored while the power is off. True asks for all mutes on, because the button currently
        ' shows off.
        If (Not GlobalFunctions.BitMapEquals(Me.PowerButton.BackgroundImage, My.Resources.power_off)) Then
            If GlobalFunctions.BitMapEquals(MuteallButton.BackgroundImage, My.Resources.mute_all_off) Then
                RaiseEvent MuteallButtonClick(True)
            Else
                RaiseEvent MuteallButtonClick(False)
            End If
        End If

    End Sub

    Private Sub GainSlider_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GainSlider.MouseDown
        gainmousedown = True
    End Sub

    Private Sub GainSlider_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GainSlider.MouseUp
        gainmousedown = False
        ' Requiring focus (or FocusLost) keeps values pushed in from outside from being echoed
        ' back as user changes. Setting GainUpDown.Value re-enters GainUpDown_ValueChanged, which
        ' raises its own event only under the same focus test.
        If GainSlider.Focused Or FocusLost Then

            GainUpDown.Value = GainSlider.Value
            Dirty(sender)
            RaiseEvent GainSliderValueChanged(sender, e)
        End If
    End Sub

    Private Sub GainSlider_Scroll(sender As Object, e As System.EventArgs) Handles GainSlider.Scroll
        ' While the mouse is held, scrolling is ignored so that MouseUp commits one final value.
        ' Keyboard scrolling commits every step.
        If (GainSlider.Focused Or FocusLost) And Not gainmousedown Then
            GainUpDown.Value = GainSlider.Value
            Dirty(sender)
            RaiseEvent GainSliderValueChanged(sender, e)
        End If
    End Sub
    Public Event GainSliderValueChanged As GainSliderValueChangedEventHandler

    Private Sub GainSlider_ValueChanged(sender As Object, e As System.EventArgs) Handles GainSlider.ValueChanged


    End Sub

    Public Event GainUpDownValueChanged As GainUpDownValueChangedEventHandler
    Private Sub GainUpDown_ValueChanged(sender As Object, e As System.EventArgs) Handles GainUpDown.ValueChanged
        ' Values from -51 down to just above -99 snap to -100, and values in (-100, -99] snap back
        ' to -50. With a step of 1, stepping down from -50 jumps straight to -100, and stepping up
        ' from -100 returns to -50. Setting Value re-enters this handler, so Exit Sub lets only
        ' the re-entered call act on the final value.
        If GainUpDown.Value <= -51 And GainUpDown.Value > -99 Then
            GainUpDown.Value = -100
            Exit Sub
        ElseIf GainUpDown.Value <= -99 And GainUpDown.Value > -100 Then
            GainUpDown.Value = -50
            Exit Sub
        End If
        If GainUpDown.Focused Or FocusLost Then
            ' -100 has no matching slider position, so the slider shows it as -51.
            If GainUpDown.Value = -100 Then
                GainSlider.Value = -51
            Else
                GainSlider.Value = GainUpDown.Value
            End If
            Dirty(sender)
            RaiseEvent GainUpDownValueChanged(sender, e)
        End If
    End Sub

    Public Event InputGainInvert As InputGainInvertEventHandler

    Private Sub InputGainInvertButton_Click(sender As Object, e As System.EventArgs) Handles InputGainInvertButton.Click
        ' This reuses the volts/watts images as plain on and off states.
        If GlobalFunctions.BitMapEquals(InputGainInvertButton.BackgroundImage, My.Resources.volts_watts_off1) Then
            InputGainInvertButton.BackgroundImage = My.Resources.volts_watts_on
            Me.InputGainInvertButton.ForeColor = Color.Lime
            RaiseEvent InputGainInvert(True)
        Else
            InputGainInvertButton.BackgroundImage = My.Resources.volts_watts_off1
            Me.InputGainInvertButton.ForeColor = Color.White
            RaiseEvent InputGainInvert(False)
        End If
    End Sub

    Public Event RestartButtonClicked As RestartButtonClickedEventHandler
    Private Sub RestartButton_Click(sender As Object, e As System.EventArgs) Handles RestartButton.Click
        RaiseEvent RestartButtonClicked()
    End Sub

    Public Event IOPageEnter As IOPageEnterEventHandler
    Private Sub IO_Page_Enter(sender As Object, e As System.EventArgs) Handles TabIO.Enter
        RaiseEvent IOPageEnter(sender, e)
    End Sub

    Public Event IOPageLeave As IOPageLeaveEventHandler
    Private Sub IO_Page_Leave(sender As Object, e As System.EventArgs) Handles TabIO.Leave
        RaiseEvent IOPageLeave(sender, e)
    End Sub
    Public Event AESEBUModeChanged As AESEBUModeChangedEventHandler

    Private Function AnyRadiosChecked(ByVal RadioPanel As Panel) As Boolean
        ' Each child is cast to RadioButton, so the panel must hold only radio buttons. An empty
        ' panel returns False.
        For Each Button As RadioButton In RadioPanel.Controls
            If Button.Checked Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Event MainInputChanged As MainInputChangedEventHandler
    Private Sub MainInput_Changed(ByVal NewInput As Integer) Handles _ConnectPanel.MainInputChanged
        ' The change is marked unsaved before the owning screen is told, so its handlers already
        ' see the dirty state.
        Me.Dirty(_ConnectPanel.PanelMain)
        RaiseEvent MainInputChanged(NewInput)
    End Sub

    Public Event PriorityInputChanged As PriorityInputChangedEventHandler
    Private Sub PriorityInput_Changed(ByVal NewInput As Integer) Handles _ConnectPanel.PriorityInputChanged
        Me.Dirty(_ConnectPanel.PanelPriority)
        RaiseEvent PriorityInputChanged(NewInput)
    End Sub

    Public Event CNOut1Changed As CNOut1ChangedEventHandler
    Private Sub CalrilixOut1_Changed(ByVal NewOutput As Integer) Handles _ConnectPanel.CNOut1Changed
        Me.Dirty(_ConnectPanel.PanelCNOut1)
        RaiseEvent CNOut1Changed(NewOutput)
    End Sub

    Public Event CNOut2Changed As CNOut2ChangedEventHandler
    Private Sub CalrilixOut2_Changed(ByVal NewOutput As Integer) Handles _ConnectPanel.CNOut2Changed
        Me.Dirty(_ConnectPanel.PanelCNOut2)
        RaiseEvent CNOut2Changed(NewOutput)
    End Sub

    Public Event PadButtonClick As PadButtonClickEventHandler
    Private Sub PadButton_Click(ByVal PadOn As Boolean) Handles _ConnectPanel.PadButtonClick
        Me.Dirty(_ConnectPanel.PadButton)
        RaiseEvent PadButtonClick(PadOn)
    End Sub

    Public Event NewCNIOConnectionRx As NewCNIOConnectionRxEventHandler
    Public Event NewCNIOConnectionTx As NewCNIOConnectionTxEventHandler
    Private Sub NewCNIOConnection_Rx(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer) Handles _ConnectPanel.NewCNIOConnectionRx
        Me.Dirty(_ConnectPanel.CNRoutingPanel)
        RaiseEvent NewCNIOConnectionRx(InNum, RxNum, ChNum)
    End Sub
    Private Sub NewCNIOConnection_Tx(ByVal InNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer) Handles _ConnectPanel.NewCNIOConnectionTx
        Me.Dirty(_ConnectPanel.CNRoutingPanel)
        RaiseEvent NewCNIOConnectionTx(InNum, TxNum, ChNum)
    End Sub

    Public Event CNRxBundleChanged As CNRxBundleChangedEventHandler

    Private Sub CNRxBundle_ValueChanged(ByVal RxNum As Integer, ByVal NewBundle As Integer) Handles _ConnectPanel.CNRxBundleChanged
        ' Only receivers 1 and 2 mark a control as unsaved. The event is raised for any RxNum.
        Select Case RxNum
            Case 1
                Me.Dirty(_ConnectPanel.CNRx1Bundle)
            Case 2
                Me.Dirty(_ConnectPanel.CNRx2Bundle)
        End Select
        RaiseEvent CNRxBundleChanged(RxNum, NewBundle)
    End Sub

End Class
