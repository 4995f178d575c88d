Partial Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    Public Property Style() As DisplayStyle
        Get
            Return _Style
        End Get
        Set(ByVal value As DisplayStyle)
            ' Each case edits the current layout in place and tabs it removes are not put back
            ' here. The result depends on the layout the panel already has.
            Select Case value
                Case DisplayStyle.Amp
                    VisibleControls(True)

                    ' Crossover and engineering tabs stay only when GlobalFunctions.Engineering is
                    ' set.
                    If Not GlobalFunctions.Engineering Then
                        MainTabs.TabPages.Remove(TabXover)
                        MainTabs.TabPages.Remove(TabEngineering)
                    End If

                    InOutPanel.BackgroundImage = My.Resources.meters_n4

                Case DisplayStyle.Group
                    VisibleControls(False)
                    MainTabs.TabPages.Remove(TabControlIC)
                    MainTabs.TabPages.Remove(TabSuperviseIC)
                    MainTabs.TabPages.Remove(TabAbout)

                    ' The Nothing check skips the tab removal when this tab field is Nothing.
                    If Not Equals(TabXover, Nothing) Then MainTabs.TabPages.Remove(TabXover)
                    If Not Equals(TabEngineering, Nothing) Then MainTabs.TabPages.Remove(TabEngineering)

                    InOutPanel.BackgroundImage = My.Resources.meters_n_0ch
                    FireAllChecks()

                Case DisplayStyle.ICArray
                    ' This must run before the lines below, which show the meters box, temperature
                    ' panel and model labels again after this call hides them.
                    VisibleControls(False)
                    MetersGroupBox.Visible = True

                    HighMeter.Visible = False
                    HFFailPanel.Visible = False
                    HFPeakPanel.Visible = False
                    HFThermalPanel.Visible = False
                    Labelm4.Visible = False

                    Labelm3.Visible = False
                    MidMeter.Visible = False
                    MFFailPanel.Visible = False
                    MFPeakPanel.Visible = False
                    MFThermalPanel.Visible = False

                    Mute1Button.Visible = False

                    ' With the high and mid meters hidden, this remaining meter is labelled as the
                    ' one output.
                    Labelm2.Text = "Output"

                    ICArrayLabel.Visible = True
                    ModelLabel.Visible = True
                    UnitModelLabel.Visible = True

                    MainTabs.TabPages.Remove(TabAbout)

                    If Not Equals(TabXover, Nothing) Then MainTabs.TabPages.Remove(TabXover)
                    If Not Equals(TabEngineering, Nothing) Then MainTabs.TabPages.Remove(TabEngineering)

                    Mute1Button.Visible = False
                    Mute2Button.Visible = False
                    Mute3Button.Visible = False
                    MuteallButton.Text = "Mute"

                    TemperaturePanel.Visible = True

                    InOutPanel.BackgroundImage = My.Resources.meters_n_1ch


                    FireAllChecks()

            End Select

            ' The new value is stored only after the layout above has been applied.
            _Style = value
            If DesignMode Then Invalidate()

        End Set
    End Property

    Private Sub VisibleControls(ByVal isVisible As Boolean)
        ModelLabel.Visible = isVisible
        UnitModelLabel.Visible = isVisible
        LocationBoxLabel.Visible = isVisible
        LocationText.Visible = isVisible
        AmpPic.Visible = isVisible
        TemperaturePanel.Visible = isVisible
        VoltsButton.Visible = isVisible
        WattsButton.Visible = isVisible
        InputGainInvertButton.Visible = isVisible
        MetersGroupBox.Visible = isVisible

    End Sub

    Public Event NameTextTextChanged As NameTextTextChangedEventHandler
    Private Sub NameText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameText.TextChanged
        ' Only black text counts as an edit, and only while the box has focus or FocusLost is set.
        ' Other text changes neither mark the document dirty nor raise the event.
        If NameText.ForeColor = System.Drawing.Color.Black And (NameText.Focused Or FocusLost) Then
            GlobalFunctions.SetDirty.Invoke()
            RaiseEvent NameTextTextChanged(sender, e)
        End If
    End Sub

    Public Event LocationTextTextChanged As LocationTextTextChangedEventHandler
    Private Sub LocationText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocationText.TextChanged
        If LocationText.ForeColor = System.Drawing.Color.Black And (LocationText.Focused Or FocusLost) Then
            GlobalFunctions.SetDirty.Invoke()
            RaiseEvent LocationTextTextChanged(sender, e)
        End If
    End Sub

    Public Event PasswordChanged As PasswordChangedEventHandler

    Public Event TestToneLevelUpDownValueChanged As TestToneLevelUpDownValueChangedEventHandler
    Private Sub TestToneLevelUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestToneLevelUpDown.ValueChanged
        RaiseEvent TestToneLevelUpDownValueChanged(sender, e)
    End Sub

    Public Event TestToneClick As TestToneClickEventHandler
    Private Sub TestTone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestTone.Click
        ' The button image is the only on/off state. It is flipped here, and the event receives
        ' the new state.
        If GlobalFunctions.BitMapEquals(TestTone.BackgroundImage, My.Resources.wink_audio_off) Then
            TestTone.BackgroundImage = My.Resources.wink_audio_on
            RaiseEvent TestToneClick(True)
        Else
            TestTone.BackgroundImage = My.Resources.wink_audio_off
            RaiseEvent TestToneClick(False)
        End If

    End Sub

    Public Event PinkButtonClick As PinkButtonClickEventHandler
    Private Sub PinkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PinkButton.Click
        ' This acts only when pink is not already selected, so a second click raises nothing.
        If GlobalFunctions.BitMapEquals(PinkButton.BackgroundImage, My.Resources.wink_pink_off) Then
            SineButton.BackgroundImage = My.Resources.volts_watts_off1
            SineButton.ForeColor = Color.White
            PinkButton.BackgroundImage = My.Resources.wink_pink_on
            ' Pink noise has no single frequency, so the frequency box is disabled until sine is
            ' chosen.
            TestToneFreqUpDown.Enabled = False
            RaiseEvent PinkButtonClick()
        End If
    End Sub

    Public Event SineButtonClick As SineButtonClickEventHandler
    Private Sub SineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SineButton.Click
        ' The sine button counts as unselected only while it shows the volts_watts_off1 image.
        If GlobalFunctions.BitMapEquals(SineButton.BackgroundImage, My.Resources.volts_watts_off1) Then
            PinkButton.BackgroundImage = My.Resources.wink_pink_off
            SineButton.BackgroundImage = My.Resources.volts_watts_on
            SineButton.ForeColor = Color.Lime
            TestToneFreqUpDown.Enabled = True
            RaiseEvent SineButtonClick()
        End If

    End Sub

End Class
