Partial Public Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    'Peak Limiter Panels
    Public Event MFPeakSoftKneeChanged As MFPeakSoftKneeChangedEventHandler
    ''' <summary>
    ''' Each relay marks the engineering control dirty before raising its event, so the save button
    ''' and log update before the owner applies the new value.
    ''' </summary>
    Private Sub MFPeakSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFPeakSoftKneeChanged
        Dirty(_EngineeringPanel.MFPeakSoftKnee)
        RaiseEvent MFPeakSoftKneeChanged(NewValue)
    End Sub

    Public Event MFLimiterHighPassTypeChanged As MFLimiterHighPassTypeChangedEventHandler
    Private Sub MFHighPass_TypeChanged(ByVal NewType As String) Handles _EngineeringPanel.MFHighPassTypeChanged
        Dirty(_EngineeringPanel.MFHighPassType)
        RaiseEvent MFLimiterHighPassTypeChanged(NewType)
    End Sub

    Public Event MFLimiterHighPassSlopeChanged As MFLimiterHighPassSlopeChangedEventHandler
    Private Sub MFHighPass_SlopeChanged(ByVal NewSlope As Integer) Handles _EngineeringPanel.MFHighPassSlopeChanged
        Dirty(_EngineeringPanel.MFHighPassSlope)
        RaiseEvent MFLimiterHighPassSlopeChanged(NewSlope)
    End Sub

    Public Event MFLimiterHighPassFrequencyChanged As MFLimiterHighPassFrequencyChangedEventHandler
    Private Sub MFHighPass_FreqChanged(ByVal NewFreq As String)
        Dirty(_EngineeringPanel.MFHighPassFreq)
        RaiseEvent MFLimiterHighPassFrequencyChanged(NewFreq)
    End Sub

    Public Event MFLimiterHighPassBypassClicked As MFLimiterHighPassBypassClickedEventHandler
    Private Sub MFHighPass_BypassChanged(ByVal NewBypass As String)
        Dirty(_EngineeringPanel.MFHighPassBypass)
        RaiseEvent MFLimiterHighPassBypassClicked(NewBypass)
    End Sub

    Public Event HFExcursionBandwidthChanged As HFExcursionBandwidthChangedEventHandler
    Private Sub HFExcursionBandwidth_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFExcursionBandwidthChanged
        Dirty(_EngineeringPanel.HFExcursionBandwidth)
        RaiseEvent HFExcursionBandwidthChanged(NewValue)
    End Sub

    Public Event HFExcursionFrequencyChanged As HFExcursionFrequencyChangedEventHandler
    Private Sub HFExcursionFrequency_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.HFExcursionFrequencyChanged
        Dirty(_EngineeringPanel.HFExcursionFrequency)
        RaiseEvent HFExcursionFrequencyChanged(NewValue)
    End Sub


    Public Event HFExcursionGainChanged As HFExcursionGainChangedEventHandler
    Private Sub HFExcursionGain_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFExcursionGainChanged
        Dirty(_EngineeringPanel.HFExcursionGain)
        RaiseEvent HFExcursionGainChanged(NewValue)
    End Sub

    Public Event HFThermalBypassChanged As HFThermalBypassChangedEventHandler
    ''' <summary>
    ''' Bypass toggles are relayed without Dirty, so they neither enable save nor write a log entry.
    ''' </summary>
    Private Sub HFThermalBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.HFThermalBypassClicked
        RaiseEvent HFThermalBypassChanged(Bypass)
    End Sub

    Public Event HFThermalSetNewLimit As HFThermalSetNewLimitEventHandler
    Private Sub HFThermalLimitSetNewButton_Clicked() Handles _EngineeringPanel.HFThermalSetNewLimit
        ' A Set New click goes through the Button branch of Dirty and is logged with an empty name
        ' and value.
        Dirty(_EngineeringPanel.HFThermalSetNewButton)
        RaiseEvent HFThermalSetNewLimit()
    End Sub

    Public Event HFThermalLimitChanged As HFThermalLimitChangedEventHandler
    Private Sub HFThermalLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFThermalLimitChanged
        Dirty(_EngineeringPanel.HFThermalLimit)
        RaiseEvent HFThermalLimitChanged(NewValue)
    End Sub

    Public Event HFThermalRatioChanged As HFThermalRatioChangedEventHandler
    Private Sub HFThermalRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.HFThermalRatioChanged
        Dirty(_EngineeringPanel.HFThermalRatio)
        RaiseEvent HFThermalRatioChanged(NewValue)
    End Sub

    Public Event HFThermalAttackTimeChanged As HFThermalAttackTimeChangedEventHandler
    Private Sub HFThermalAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFThermalAttackTimeChanged
        Dirty(_EngineeringPanel.HFThermalAttackTime)
        RaiseEvent HFThermalAttackTimeChanged(NewValue)
    End Sub

    Public Event HFThermalReleaseTimeChanged As HFThermalReleaseTimeChangedEventHandler
    Private Sub HFThermalReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFThermalReleaseTimeChanged
        Dirty(_EngineeringPanel.HFThermalReleaseTime)
        RaiseEvent HFThermalReleaseTimeChanged(NewValue)
    End Sub

    Public Event HFThermalSoftKneeChanged As HFThermalSoftKneeChangedEventHandler
    Private Sub HFThermalSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFThermalSoftKneeChanged
        Dirty(_EngineeringPanel.HFThermalSoftKnee)
        RaiseEvent HFThermalSoftKneeChanged(NewValue)
    End Sub

    'Peak Limiter Panels
    Public Event HFPeakBypassChanged As HFPeakBypassChangedEventHandler
    ''' <summary>
    ''' Same as the thermal bypass: relayed only, not marked dirty.
    ''' </summary>
    Private Sub HFPeakBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.HFPeakBypassClicked
        RaiseEvent HFPeakBypassChanged(Bypass)
    End Sub

    Public Event HFPeakSetNewLimit As HFPeakSetNewLimitEventHandler
    Private Sub HFPeakLimitSetNewButton_Clicked() Handles _EngineeringPanel.HFPeakSetNewLimit
        Dirty(_EngineeringPanel.HFPeakSetNewButton)
        RaiseEvent HFPeakSetNewLimit()
    End Sub

    Public Event HFPeakLimitChanged As HFPeakLimitChangedEventHandler
    Private Sub HFPeakLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFPeakLimitChanged
        Dirty(_EngineeringPanel.HFPeakLimit)
        RaiseEvent HFPeakLimitChanged(NewValue)
    End Sub

    Public Event HFPeakRatioChanged As HFPeakRatioChangedEventHandler
    Private Sub HFPeakRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.HFPeakRatioChanged
        Dirty(_EngineeringPanel.HFPeakRatio)
        RaiseEvent HFPeakRatioChanged(NewValue)
    End Sub

    Public Event HFPeakAttackTimeChanged As HFPeakAttackTimeChangedEventHandler
    Private Sub HFPeakAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFPeakAttackTimeChanged
        Dirty(_EngineeringPanel.HFPeakAttackTime)
        RaiseEvent HFPeakAttackTimeChanged(NewValue)
    End Sub

    Public Event HFPeakReleaseTimeChanged As HFPeakReleaseTimeChangedEventHandler
    Private Sub HFPeakReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFPeakReleaseTimeChanged
        Dirty(_EngineeringPanel.HFPeakReleaseTime)
        RaiseEvent HFPeakReleaseTimeChanged(NewValue)
    End Sub

    Public Event HFPeakSoftKneeChanged As HFPeakSoftKneeChangedEventHandler
    Private Sub HFPeakSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFPeakSoftKneeChanged
        Dirty(_EngineeringPanel.HFPeakSoftKnee)
        RaiseEvent HFPeakSoftKneeChanged(NewValue)
    End Sub

    Public Event PullBinButtonClick As PullBinButtonClickEventHandler
    Private Sub PullBinButton_Click() Handles _EngineeringPanel.PullBinButtonClick
        RaiseEvent PullBinButtonClick()
    End Sub

    Public Event saveToDSPButtonClick As saveToDSPButtonClickEventHandler
    Private Sub saveToDSPButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveToDSPButton.Click
        ' Disabled before the owner saves so a repeated click cannot start a second save. The next
        ' accepted edit in Dirty enables it again.
        saveToDSPButton.Enabled = False
        ' The test tone button shows its off image whenever a save starts.
        TestTone.BackgroundImage = My.Resources.wink_audio_off
        RaiseEvent saveToDSPButtonClick(sender, e)
    End Sub

    Public Event SizeButtonClick As SizeButtonClickEventHandler
    Private Sub SizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeButton.Click
        ' The owner is notified before the child panels are disposed, so its handlers can still
        ' read them. The fields keep their references after disposal.
        RaiseEvent SizeButtonClick(sender, e)

        If Not Object.Equals(_ConnectPanel, Nothing) Then _ConnectPanel.Dispose()
        If Not Object.Equals(_ControlPanel, Nothing) Then _ControlPanel.Dispose()
        If Not Object.Equals(_SupervisePanel, Nothing) Then _SupervisePanel.Dispose()
        If Not Object.Equals(_CrossoverPanel, Nothing) Then _CrossoverPanel.Dispose()
        If Not Object.Equals(_EngineeringPanel, Nothing) Then _EngineeringPanel.Dispose()
    End Sub

    Friend Sub FreeAttributes()
    End Sub
    Friend Sub FreeMainInput()

    End Sub
    Friend Sub FreePriorityInput()

    End Sub

#Region " Drag-and-Drop Events and Methods "
    ''' <summary>
    ''' This event hides the inherited MouseDown and is raised only from NameLabel. The sender is
    ''' the label, and e.Location is relative to the label, not the panel.
    ''' </summary>
    Public Event MouseDown As MouseDownEventHandler
    Private Sub Back_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseDown
        RaiseEvent MouseDown(sender, e)
    End Sub

    Public Event MouseUp As MouseUpEventHandler
    Private Sub Back_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseUp
        RaiseEvent MouseUp(sender, e)
    End Sub

    Public Event MouseMove As MouseMoveEventHandler
    Private Sub Back_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseMove
        RaiseEvent MouseMove(sender, e)
    End Sub
#End Region

#Region " Dirty Methods and Helpers "
    Private Sub NumericUpDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TestToneFreqUpDown.KeyPress, TestToneLevelUpDown.KeyPress, GainUpDown.KeyPress
        Dim SendBox As NumericUpDown = CType(sender, NumericUpDown)
        'if return changes color to black, else (i.e.typing) color changes to red
        If e.KeyChar.Equals(Microsoft.VisualBasic.ChrW(Keys.Return)) Then
            SendBox.ForeColor = System.Drawing.Color.Black
            ' Return is passed on so the control commits the typed text. Any other key, including
            ' Backspace, marks the field red as pending.
            e.Handled = False
        Else
            SendBox.ForeColor = System.Drawing.Color.Red
        End If
    End Sub
    Private Sub NumericUpDown_LoseFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestToneFreqUpDown.LostFocus, TestToneLevelUpDown.LostFocus, GainUpDown.LostFocus
        ' Only red fields, with typing not yet committed by Return, are checked. Text out of range
        ' or not numeric reverts to the last Value: with Minimum 0 and Maximum 10, typed "12"
        ' shows the old value again.
        If CType(sender, NumericUpDown).ForeColor <> System.Drawing.Color.Black Then
            CType(sender, NumericUpDown).ForeColor = System.Drawing.Color.Black
            Dim newValue As Double
            If TryParseDouble(CType(sender, NumericUpDown).Text, newValue) Then
                If CType(sender, NumericUpDown).Minimum <= newValue And CType(sender, NumericUpDown).Maximum >= newValue Then
                    ' Set before the Value assignment so it is already True while any resulting
                    ' change handling runs. Dirty resets it.
                    FocusLost = True
                    CType(sender, NumericUpDown).Value = CType(sender, NumericUpDown).Text
                Else
                    CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value
                End If
            Else
                CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value
            End If
        End If
    End Sub


    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NameText.KeyPress, LocationText.KeyPress
        Dim SendBox As TextBox = CType(sender, TextBox)

        'if return changes color to black, else (i.e.typing) color changes to red
        If e.KeyChar.Equals(Microsoft.VisualBasic.ChrW(Keys.Return)) Then
            Dim NewText As String = SendBox.Text
            ' Clearing and restoring Text makes TextChanged fire with the colour already black,
            ' even when the text did not change. Handlers also see an intermediate empty string.
            SendBox.Text = ""
            SendBox.ForeColor = System.Drawing.Color.Black
            e.Handled = False
            SendBox.Text = NewText
        Else
            SendBox.ForeColor = System.Drawing.Color.Red
        End If
    End Sub
    Private Sub TextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameText.LostFocus, LocationText.LostFocus
        ' Leaving a text field is treated like pressing Return. This runs on every focus loss, not
        ' only after typing, so the clear-and-restore happens each time.
        Dim args As New System.Windows.Forms.KeyPressEventArgs(Microsoft.VisualBasic.ChrW(Keys.Return))
        FocusLost = True
        TextBox_KeyPress(sender, args)
    End Sub

    Public Event ObjectDirty As ObjectDirtyEventHandler
    Private Sub Dirty(ByVal whatChanged As Object)
        ' FocusLost is cleared on every call, including ones that are then ignored, so a True set
        ' by a lost-focus commit lasts only until the next relayed change.
        FocusLost = False
        ' Only edits the user makes count: a change set from code while the control lacks focus is
        ' neither logged nor enables save. A Panel is accepted without focus because its value
        ' comes from the radio buttons inside it. Anything that is not a Control throws at the
        ' cast.
        If CType(whatChanged, Control).Focused Or TypeOf (whatChanged) Is Panel Then 'Only act if you clicked and object or one value in a panel of values.
            saveToDSPButton.Enabled = True
            Call SetDirty()

            Dim changed As String = ""
            Dim value As String = ""
            If TypeOf (whatChanged) Is NumericUpDown Then
                Dim castChanged As NumericUpDown = CType(whatChanged, NumericUpDown)
                changed = ProperName(castChanged.Name)
                value = castChanged.Value.ToString
            ElseIf TypeOf (whatChanged) Is TextBox Then
                Dim castChanged As TextBox = CType(whatChanged, TextBox)
                changed = ProperName(castChanged.Name)
                value = castChanged.Text
            ElseIf TypeOf (whatChanged) Is TrackBar Then
                Dim castChanged As TrackBar = CType(whatChanged, TrackBar)
                changed = ProperName(castChanged.Name)
                ' The Integer position is converted to text for the log.
                value = castChanged.Value()
            ElseIf TypeOf (whatChanged) Is DomainUpDown Then
                Dim castChanged As DomainUpDown = CType(whatChanged, DomainUpDown)
                changed = ProperName(castChanged.Name)
                value = castChanged.SelectedItem.ToString
            ElseIf TypeOf (whatChanged) Is Panel Then
                Dim castChanged As Panel = CType(whatChanged, Panel)
                changed = ProperName(castChanged.Name)

                'IO Panels
                If changed.Contains("main") And Not _ConnectPanel Is Nothing Then
                    ' The first checked radio wins. If none is checked, value stays empty. The
                    ' match on "main" and "priority" is case-sensitive against the ProperName
                    ' result.
                    Select Case True
                        Case _ConnectPanel.RadioMainCalrilix1.Checked
                            value = "CalriLix 1"
                        Case _ConnectPanel.RadioMainCalrilix2.Checked
                            value = "CalriLix 2"
                        Case _ConnectPanel.RadioMainAnalog1.Checked
                            value = "Analog 1"
                        Case _ConnectPanel.RadioMainAnalog2.Checked
                            value = "Analog 2"
                        Case _ConnectPanel.RadioMainAES1.Checked
                            value = "AES 1"
                        Case _ConnectPanel.RadioMainAES2.Checked
                            value = "AES 2"
                    End Select
                ElseIf changed.Contains("priority") And Not _ConnectPanel Is Nothing Then
                    Select Case True
                        Case _ConnectPanel.RadioPriorityCalrilix1.Checked
                            value = "CalriLix 1"
                        Case _ConnectPanel.RadioPriorityCalrilix2.Checked
                            value = "CalriLix 2"
                        Case _ConnectPanel.RadioPriorityAnalog1.Checked
                            value = "Analog 1"
                        Case _ConnectPanel.RadioPriorityAnalog2.Checked
                            value = "Analog 2"
                        Case _ConnectPanel.RadioPriorityAES1.Checked
                            value = "AES 1"
                        Case _ConnectPanel.RadioPriorityAES2.Checked
                            value = "AES 2"
                    End Select

                Else
                    ' Also reached when _ConnectPanel is Nothing, even for a name containing
                    ' "main" or "priority".
                    value = "a new input"

                End If
            ElseIf TypeOf (whatChanged) Is Button Then
                Dim castChanged As Button = CType(whatChanged, Button)
                'Engineering Panels
                If castChanged.Name.Contains("EQBypass") Then
                    changed = ProperName(castChanged.Name)
                    ' Logged as "True" or "False" from comparing the button image with the eq_off
                    ' resource.
                    value = CType(BitMapEquals(castChanged.BackgroundImage, My.Resources.eq_off), Boolean).ToString
                End If
            End If
            SetLog(changed, value)
            RaiseEvent ObjectDirty()
        End If
    End Sub
#End Region

End Class
