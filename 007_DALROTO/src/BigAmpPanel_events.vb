Imports Beamware2Library.Global_Variables

Partial Public Class BigAmpPanel

#Region "SetLogs"

    Protected Sub SetLog(ByVal WhatToLog As String, ByVal LogValue As String)
        Dim Dad() As String = WhosMyDaddy()

        ' Nothing is logged when either argument is empty.
        If WhatToLog = "" Or LogValue = "" Then
            Dim foo As String = "bar"   'used for debugging
        Else
            GlobalFunctions.Log("Set " & Dad(0) & " '" & Dad(1) & "'" & Dad(2) & " to have a " & WhatToLog & " of " & LogValue)
        End If
    End Sub

    Protected Sub FailSetLog(ByVal WhatToLog As String, ByVal LogValue As String)
        Dim Dad() As String = WhosMyDaddy()

        ' As in SetLog, an empty argument means no log entry is written.
        If WhatToLog = "" Or LogValue = "" Then
            Dim foo As String = "bar"   'used for debugging
        Else
            GlobalFunctions.Log("Failed to set " & Dad(0) & " '" & Dad(1) & "'" & Dad(2) & " to have a " & WhatToLog & " of " & LogValue)
        End If
    End Sub

    Protected Sub TestLog(ByVal WhatTest As String)
        Dim Dad() As String = WhosMyDaddy()
        GlobalFunctions.Log("Tested " & Dad(0) & " '" & Dad(1) & "'" & Dad(2) & " with " & WhatTest)
    End Sub

    ''' <summary>
    ''' Returns three parts used by the log lines: kind, name and a suffix. Dim Dad(2) gives indices
    ''' 0 to 2. Me.Parent must be set, since GetType is called on it.
    ''' </summary>
    Private Function WhosMyDaddy() As String()
        Dim Dad(2) As String

        ' This matches the exact full type name, so a class derived from Amp or Group gets the
        ' Unknown labels.
        Select Case (Me.Parent.GetType().ToString)
            Case "DALROTO.Amp"
                Dad(0) = "Amp"
                Dad(1) = CType(Me.Parent, Amp).Name
                ' The suffix starts with a space so it sits after the quoted name, as in "Set Amp
                ' 'Left' (mac) to have...". A Group leaves it empty, giving "Set Group 'Balcony'
                ' to have a gain of -3".
                Dad(2) = " (" & CType(Me.Parent, Amp).myAmp.MACAddress & ")"
                Return Dad
            Case "DALROTO.Group"
                Dad(0) = "Group"
                Dad(1) = CType(Me.Parent, Group).Name
                Dad(2) = ""
                Return Dad
            Case Else
                Dad(0) = "Unknown"
                Dad(1) = "Unknown"
                Dad(2) = ""
                Return Dad
        End Select

    End Function

    Private Function ProperName(ByVal ControlName As String) As String
        Select Case ControlName

            'Connections Page
            Case "NameText"
                Return "name"
            Case "LocationText"
                Return "location"


                'Control Page
            Case "TestToneLevelUpDown"
                ' One level control serves both tones. An enabled frequency control is taken to
                ' mean the sine tone is active; otherwise the label is pink tone.
                If TestToneFreqUpDown.Enabled Then
                    Return "sine tone gain"
                Else
                    Return "pink tone gain"
                End If
            Case "TestToneFreqUpDown"
                Return "sine tone frequency"
            Case "DelayUpDown", "DelaySlider"
                Return "delay"
            Case "GainUpDown", "GainSlider"
                Return "gain"
            Case "BypassCompressorButton"
                Return "compressor bypass"
            Case "ThresholdUpDown"
                Return "compressor threshold"
            Case "RatioUpDown"
                Return "compressor ratio"
            Case "AttackUpDown"
                Return "compressor attack time"
            Case "ReleaseUpDown"
                Return "compressor release time"
            Case "SoftUpDown"
                Return "compressor soft knee"
            Case "GainPEQ1", "GainPEQ2", "GainPEQ3", "GainPEQ4", "GainPEQ5", "GainPEQ6", "GainPEQ7", "GainPEQ8"
                ' Substring(7) keeps only what follows "GainPEQ", "FreqPEQ" or "BndwPEQ", so
                ' "GainPEQ3" gives "parametric equalizer 3 gain". This holds only while the band
                ' numbers stay in the listed one-digit names.
                Return "parametric equalizer " & ControlName.Substring(7) & " gain"
            Case "FreqPEQ1", "FreqPEQ2", "FreqPEQ3", "FreqPEQ4", "FreqPEQ5", "FreqPEQ6", "FreqPEQ7", "FreqPEQ8"
                Return "parametric equalizer " & ControlName.Substring(7) & " frequency"
            Case "BndwPEQ1", "BndwPEQ2", "BndwPEQ3", "BndwPEQ4", "BndwPEQ5", "BndwPEQ6", "BndwPEQ7", "BndwPEQ8"
                Return "parametric equalizer " & ControlName.Substring(7) & " bandwidth"
            Case "EQBypass1", "EQBypass2", "EQBypass3", "EQBypass4", "EQBypass5", "EQBypass6", "EQBypass7", "EQBypass8"
                ' "EQBypass" is one character longer, so it needs Substring(8): "EQBypass5" gives
                ' "5".
                Return "parametric equalizer " & ControlName.Substring(8) & " bypass"
            Case "FreqhighListBox", "FreqhighSlider"
                Return "high pass filter frequency"
            Case "HightypeListBox"
                Return "high pass filter type"
            Case "HighSlopeListBox"
                Return "high pass filter slope"
            Case "FreqlowListbox", "FreqlowSlider"
                Return "low pass filter frequency"
            Case "LowtypeListBox"
                Return "low pass filter type"
            Case "LowSlopeListBox"
                Return "low pass filter slope"
            Case "LowshelfFrequency", "LowShelfFreqSlider"
                Return "low shelf filter frequency"
            Case "LowshelfGain", "LowShelfGainSlider"
                Return "low shelf gain"
            Case "HighshelfFrequency", "HighShelfFreqSlider"
                Return "high shelf filter frequency"
            Case "HighshelfGain", "HighShelfGainSlider"
                Return "high shelf gain"


                'Supervise Page
            Case "'InputUpDown"
                Return "main input"
            Case "'DuckerUpDown"
                Return "priority input"
            Case "Cob1UpDown"
                Return "calrilix output 1"
            Case "Cob2UpDown"
                Return "calrilix output 2"
            Case "PanelMain"
                Return "main input"
            Case "PanelPriority"
                Return "priority input"
            Case "PanelCNOut1"
                Return "calrilix out 1"
            Case "PanelCNOut2"
                Return "calrilix out 2"
            Case "CNRx1Bundle"
                Return "calrilix receiver 1 bundle"
            Case "CNRx2Bundle"
                Return "calrilix receiver 2 bundle"
            Case "CNTx1Bundle"
                Return "calrilix transmitter 1 bundle"
            Case "CNTx2Bundle"
                Return "calrilix transmitter 2 bundle"
            Case "CNTx1BR1"
                Return "calrilix transmitter 1, channel 1 bit-rate"
            Case "CNTx1BR2"
                Return "calrilix transmitter 1, channel 2 bit-rate"
            Case "CNTx2BR1"
                Return "calrilix transmitter 2, channel 1 bit-rate"
            Case "CNTx2BR2"
                Return "calrilix transmitter 2, channel 2 bit-rate"
                'For crap i've missed
            Case Else
                ' Any name not listed is logged as "Unknown" rather than raising an error.
                Return "Unknown"
        End Select

    End Function

#End Region ' SetLogs

#Region "Set Mode"

    Public Sub SetDesignerMode()
        ' NameText being enabled is treated as proof that designer mode is already applied, so a
        ' second call returns before doing anything. Anything else that enables NameText also
        ' makes this call skip the rest.
        If NameText.Enabled = True Then
            Return
        End If

        NameText.Enabled = True
        LocationText.Enabled = True

        MuteGroupBox.Enabled = True
        PowerButton.Enabled = True
        PowerLabel.Enabled = True

        GainSlider.Enabled = True
        GainUpDown.Enabled = True

        InputGainInvertButton.Enabled = True

        'Engineering Mode Controls
        If Engineering = True Then
            ' The save-to-DSP button is shown only in engineering builds. Operator and supervisor
            ' modes always hide it.
            saveToDSPButton.Visible = True
        End If

        ' CurrentMode is set before the visibility check, so a hidden panel still records its
        ' mode. The sub-panels are updated only for the selected tab while the panel is visible.
        CurrentMode = OperatingMode.DesignerMode
        If Not Me.Visible = True Then
            Return
        End If

        If MainTabs.SelectedTab.Equals(TabIO) Then
            _ConnectPanel.SetDesignerMode()
        ElseIf MainTabs.SelectedTab.Equals(TabFilters) Then
            _ControlPanel.SetDesignerMode()
        ElseIf MainTabs.SelectedTab.Equals(TabAbout) Then
            _SupervisePanel.SetDesignerMode()
        End If
    End Sub

    Public Sub SetOperatorMode()
        NameText.Enabled = False
        LocationText.Enabled = False

        ' Each OperatorDetails flag controls its own group. Power covers both the button and its
        ' label, and InputGain covers the slider, the up-down and the invert button.
        MuteGroupBox.Enabled = OperatorDetails.Mutes
        PowerButton.Enabled = OperatorDetails.Power
        PowerLabel.Enabled = OperatorDetails.Power

        GainSlider.Enabled = OperatorDetails.InputGain
        GainUpDown.Enabled = OperatorDetails.InputGain

        InputGainInvertButton.Enabled = OperatorDetails.InputGain

        saveToDSPButton.Visible = False
        CurrentMode = OperatingMode.OperatorMode

        If Me.Visible = True Then
            ' Select Case True runs the first branch whose tab test is true, so only the selected
            ' tab's sub-panel is switched.
            Select Case True
                Case MainTabs.SelectedTab.Equals(TabIO)
                    _ConnectPanel.SetOperatorMode()
                Case MainTabs.SelectedTab.Equals(TabFilters)
                    _ControlPanel.SetOperatorMode()
                Case MainTabs.SelectedTab.Equals(TabControlIC)
                    _IconyxPanel.SetOperatorMode()
                Case MainTabs.SelectedTab.Equals(TabAbout)
                    _SupervisePanel.SetOperatorMode()
            End Select
        End If

        If Engineering = True Then
            ' Operator mode removes the crossover and engineering tabs, and designer mode never
            ' adds them back.
            MainTabs.TabPages.Remove(TabXover)
            MainTabs.TabPages.Remove(TabEngineering)
        End If
    End Sub

    Public Sub SetSupervisorMode()
        NameText.Enabled = False
        LocationText.Enabled = False

        ' These are the same steps as operator mode, with each flag read from SupervisorDetails.
        MuteGroupBox.Enabled = SupervisorDetails.Mutes
        PowerButton.Enabled = SupervisorDetails.Power
        PowerLabel.Enabled = SupervisorDetails.Power

        GainSlider.Enabled = SupervisorDetails.InputGain
        GainUpDown.Enabled = SupervisorDetails.InputGain

        InputGainInvertButton.Enabled = SupervisorDetails.InputGain
        saveToDSPButton.Visible = False
        CurrentMode = OperatingMode.SupervisorMode

        If Me.Visible = True Then
            Select Case True
                Case MainTabs.SelectedTab.Equals(TabIO)
                    _ConnectPanel.SetSupervisorMode()
                Case MainTabs.SelectedTab.Equals(TabFilters)
                    _ControlPanel.SetSupervisorMode()
                Case MainTabs.SelectedTab.Equals(TabControlIC)
                    _IconyxPanel.SetSupervisorMode()
                Case MainTabs.SelectedTab.Equals(TabAbout)
                    _SupervisePanel.SetSupervisorMode()
            End Select
        End If

        If Engineering = True Then
            MainTabs.TabPages.Remove(TabXover)
            MainTabs.TabPages.Remove(TabEngineering)
        End If
    End Sub

#End Region

#Region "Manage Events"

#Region "ConnectPanel"
    Public Event InputCheck_Changed(ByVal Checked As Boolean)
    Private Sub InputCheck_CheckedChanged(ByVal Checked As Boolean) Handles _ConnectPanel.InputCheck_Changed
        ' Dirty runs before RaiseEvent, so the control is already marked when the host's handlers
        ' run.
        Dirty(_ConnectPanel.InputCheck)
        RaiseEvent InputCheck_Changed(Checked)
    End Sub


    Public Event DuckerCheck_Changed(ByVal Checked As Boolean)
    Private Sub DuckerCheck_CheckedChanged(ByVal Checked As Boolean) Handles _ConnectPanel.DuckerCheck_Changed
        Dirty(_ConnectPanel.DuckerCheck)
        RaiseEvent DuckerCheck_Changed(Checked)
    End Sub


#End Region ' ConnectPanel

    Public Sub FireAllChecks()
        'Does Nothing: kept to maintain compatibility with typical ACPanel paradigm
    End Sub
    Public Sub FireAllChecks(ByVal Level As SpeakerNetForm.AccessLevel)
        If Level = SpeakerNetForm.AccessLevel.DesignerLevel Or (Level = SpeakerNetForm.AccessLevel.OperatorLevel And OperatorDetails.Main) Or (Level = SpeakerNetForm.AccessLevel.SupervisorLevel And SupervisorDetails.Main) Then
        End If

        If Level = SpeakerNetForm.AccessLevel.DesignerLevel Or (Level = SpeakerNetForm.AccessLevel.OperatorLevel And OperatorDetails.Priority) Or (Level = SpeakerNetForm.AccessLevel.SupervisorLevel And SupervisorDetails.Priority) Then
        End If

    End Sub

#Region "ControlPanel"
    Public Event CompressorCheck_Changed(ByVal Checked As Boolean)
    Private Sub CompressorCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.CompressorCheck_Changed
        Dirty(_ControlPanel.CompressorCheck)
        RaiseEvent CompressorCheck_Changed(Checked)
    End Sub

    Public Event HighPassCheck_Changed(ByVal Checked As Boolean)
    Private Sub HighPassCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.HighPassCheck_Changed
        Dirty(_ControlPanel.HighPassCheck)
        RaiseEvent HighPassCheck_Changed(Checked)
    End Sub

    Public Event LowShelfCheck_Changed(ByVal Checked As Boolean)
    Private Sub LowShelfCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.LowShelfCheck_Changed
        Dirty(_ControlPanel.LowShelfCheck)
        RaiseEvent LowShelfCheck_Changed(Checked)
    End Sub


    Public Event EQCheck_Changed(ByVal EQNum As Integer, ByVal Checked As Boolean)
    Private Sub EQCheck_CheckChanged(ByVal EQNum As Integer, ByVal Checked As Boolean) Handles _ControlPanel.EQCheck_Changed
        ' The check box is looked up by the name "EQ" & EQNum & "Check", so EQNum 3 finds EQ3Check
        ' in EQPanel. Controls(name) returns Nothing when no control has that name.
        Dirty(_ControlPanel.EQPanel.Controls("EQ" & EQNum.ToString & "Check"))
        RaiseEvent EQCheck_Changed(EQNum, Checked)
    End Sub


    Public Event HighShelfCheck_Changed(ByVal Checked As Boolean)
    Private Sub HighShelfCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.HighShelfCheck_Changed
        Dirty(_ControlPanel.HighShelfCheck)
        RaiseEvent HighShelfCheck_Changed(Checked)
    End Sub


    Public Event LowPassCheck_Changed(ByVal Checked As Boolean)
    Private Sub LowPassCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.LowPassCheck_Changed
        Dirty(_ControlPanel.LowPassCheck)
        RaiseEvent LowPassCheck_Changed(Checked)
    End Sub

#End Region ' ControlPanel

#Region "Supervise Panel"
    Public Event ListenToMeClicked(ByVal Listen As Boolean)
    Private Sub ListenToMe_Clicked(ByVal Listen As Boolean) Handles _SupervisePanel.ListenToMeClicked
        ' The listen, listener and test-tone events are passed straight to the host without
        ' marking any control dirty.
        RaiseEvent ListenToMeClicked(Listen)
    End Sub


    Public Event ListenerGain_Changed(ByVal NewGain As Double)
    Private Sub ListenerGainValueChanged(ByVal NewGain As Double) Handles _SupervisePanel.ListenerGain_Changed
        Dirty(_SupervisePanel.ListenerGainUpDown)
        RaiseEvent ListenerGain_Changed(NewGain)
    End Sub


    Public Event TestLFClicked()
    Private Sub TestLFButton_Click() Handles _SupervisePanel.TestLFClicked
        RaiseEvent TestLFClicked()
    End Sub

    Public Event TestMFClicked()
    Private Sub TestMFButton_Click() Handles _SupervisePanel.TestMFClicked
        RaiseEvent TestMFClicked()
    End Sub

    Public Event TestHFClicked()
    Private Sub TestHFButton_Click() Handles _SupervisePanel.TestHFClicked
        RaiseEvent TestHFClicked()
    End Sub


    Public Event ListenerCheck_Changed(ByVal MakeMeListener As Boolean)
    Private Sub ListenerCheck_CheckedChanged(ByVal MakeMeListener As Boolean) Handles _SupervisePanel.ListenerCheck_Changed
        RaiseEvent ListenerCheck_Changed(MakeMeListener)
    End Sub


    ''' <summary>
    ''' One handler serves the view-log button on both supervise panels.
    ''' </summary>
    Private Sub ViewLogButton_Click() Handles _SupervisePanel.ViewLogButtonClicked, _SupervisePanelIC.ViewLogButtonClicked
        GlobalFunctions.ViewLog()
    End Sub

#End Region ' Supervise Panel

#End Region ' Manage Events

End Class
