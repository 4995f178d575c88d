#Region "Imports"
Imports DALROTO.RCData
#End Region

Partial Public Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

#Region "Enums, constants and variables"

    ''' <summary>
    ''' Display type of deviced being operated on
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum DisplayStyle
        ''' <summary>
        ''' Numbering starts at 1, so Group is 2 and ICArray is 3. A DisplayStyle variable left at
        ''' its default of 0 matches no named member.
        ''' </summary>
        Amp = 1

        ''' <summary>
        ''' Group device is Group
        ''' </summary>
        Group

        ''' <summary>
        ''' Group device is IC Array
        ''' </summary>
        ICArray
    End Enum

#End Region

#Region "Event and Event Handler Delarations"

    Public Delegate Sub AESEBUModeChangedEventHandler()
    Public Delegate Sub AboutMeEnterEventHandler()
    Public Delegate Sub AboutMeLeaveEventHandler()
    Public Delegate Sub AllPass_FreqChangedEventHandler(ByVal APnum As Integer, ByVal newFreq As Integer)
    Public Delegate Sub AllPass_QChangedEventHandler(ByVal APnum As Integer, ByVal newQ As Double)
    Public Delegate Sub AllPass_TotalChangedEventHandler(ByVal TotalAPs As Integer)
    Public Delegate Sub AttackUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub BeamButton_ClickedEventHandler()
    Public Delegate Sub BndwPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub BypassAllFiltersButtonClickEventHandler(ByVal BypassAllOn As Boolean)
    Public Delegate Sub BypassCompressorButtonClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub CNOut1ChangedEventHandler(ByVal NewOutput As Integer)
    Public Delegate Sub CNOut2ChangedEventHandler(ByVal NewOutput As Integer)
    Public Delegate Sub CNRxBundleChangedEventHandler(ByVal RxNum As Integer, ByVal NewBundle As Integer)
    Public Delegate Sub CNTxBRChangedEventHandler(ByVal TxNum As Integer, ByVal ChNum As Integer, ByVal NewBR As RCData.IBundles.BitResolution)
    Public Delegate Sub CNTxBundleChangedEventHandler(ByVal TxNum As Integer, ByVal NewBundle As Integer)
    Public Delegate Sub CompressorCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub DelayUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub DeleteAllPresetsButton_ClickedEventHandler()
    Public Delegate Sub DeletePresetButton_ClickedEventHandler()
    Public Delegate Sub DipsChangedEventHandler()
    Public Delegate Sub DuckerAttack_ChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub DuckerCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub DuckerHold_ChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub DuckerOnOffCheck_ChangedEventHandler(ByVal DuckerOn As Boolean)
    Public Delegate Sub DuckerRelease_ChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub DuckerThreshold_ChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub EQBypassClickEventHandler(ByVal EQnum As Integer, ByVal BypassOn As Boolean)
    Public Delegate Sub EQCheck_ChangedEventHandler(ByVal EQNum As Integer, ByVal Checked As Boolean)
    Public Delegate Sub ExportPresetsToFileClickedEventHandler()
    Public Delegate Sub FreqPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub GainPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub GainSliderValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub GainUpDownValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub HFDelayChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFEQBandwidthChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub HFEQFrequencyChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub HFEQGainChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub HFExcursionBandwidthChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFExcursionFrequencyChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HFExcursionGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFGainInvertEventHandler(ByVal Inverted As Boolean)
    Public Delegate Sub HFHighPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub HFHighPassFreqChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub HFHighPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub HFHighPassTypeChangedEventHandler(ByVal NewType As String)

#Region "Control Panel"
    Public Event BeamButton_Clicked As BeamButton_ClickedEventHandler
    ''' <summary>
    ''' One handler serves three panels. Only the selected tab's panel exists at a time, so the
    ''' click comes from the current page, but receivers cannot tell which panel sent it.
    ''' </summary>
    Private Sub ControlPanel_BeamButtonClicked() Handles _ControlPanel.BeamButton_Clicked, _ConnectPanel.BeamButton_Clicked, _IconyxPanel.BeamButton_Clicked
        RaiseEvent BeamButton_Clicked()
    End Sub

    Public Event RefreshPresetTableButton_Clicked As RefreshPresetTableButton_ClickedEventHandler
    Private Sub IconyxPanel_RefreshPresetTableButtonClicked() Handles _IconyxPanel.RefreshPresetTableButton_Clicked
        RaiseEvent RefreshPresetTableButton_Clicked()
    End Sub

    Public Event DeletePresetButton_Clicked As DeletePresetButton_ClickedEventHandler
    Private Sub IconyxPanel_DeletePresetButtonClicked() Handles _IconyxPanel.DeletePresetButton_Clicked
        RaiseEvent DeletePresetButton_Clicked()
    End Sub

    Public Event DeleteAllPresetsButton_Clicked As DeleteAllPresetsButton_ClickedEventHandler
    Private Sub IconyxPanel_DeleteAllPresetsButtonClicked() Handles _IconyxPanel.DeleteAllPresetsButtonClicked
        RaiseEvent DeleteAllPresetsButton_Clicked()
    End Sub

    Public Event ResetButtonButton_Clicked As ResetButtonButton_ClickedEventHandler
    Private Sub IconyxPanel_ResetButtonButtonClicked() Handles _IconyxPanel.ResetButtonButtonClicked
        RaiseEvent ResetButtonButton_Clicked()
    End Sub

    Public Event LoadPresetButton_Clicked As LoadPresetButton_ClickedEventHandler
    ''' <summary>
    ''' Three panels share this handler; only the current tab's panel can raise it.
    ''' </summary>
    Private Sub ControlPanel_LoadPresetButtonClicked() Handles _ControlPanel.LoadPresetButton_Clicked, _ConnectPanel.LoadPresetButton_Clicked, _IconyxPanel.LoadPresetButton_Clicked
        RaiseEvent LoadPresetButton_Clicked()
    End Sub

    Public Event SavePresetButton_Clicked As SavePresetButton_ClickedEventHandler
    ''' <summary>
    ''' This handles both the filters page save and the Iconyx DSP preset save. The test tone button
    ''' is shown as off before the save is forwarded.
    ''' </summary>
    Private Sub ControlPanel_SavePresetButtonClicked() Handles _ControlPanel.SavePresetButton_Clicked, _IconyxPanel.SaveDSPPresetButtonClicked

        TestTone.BackgroundImage = My.Resources.wink_audio_off
        RaiseEvent SavePresetButton_Clicked()
    End Sub

    Public Event LockButtonsButton_Clicked As LockButtonsButton_ClickedEventHandler
    ''' <summary>
    ''' The lock state comes from whichever of the two panels sent it, and is passed on unchanged.
    ''' </summary>
    Private Sub ControlPanel_LockButtonsButtonClicked(ByVal LockButtons As Boolean) Handles _ControlPanel.LockButtonsButton_Clicked, _IconyxPanel.LockButtonsButton_Clicked
        RaiseEvent LockButtonsButton_Clicked(LockButtons)
    End Sub

    Public Event SevenSegButton_Clicked As SevenSegButton_ClickedEventHandler
    ''' <summary>
    ''' The seven-segment state is passed on as given by the control or Iconyx panel.
    ''' </summary>
    Private Sub ControlPanel_SevenSegButtonClicked(ByVal SevenSegOn As Boolean) Handles _ControlPanel.SevenSegButton_Clicked, _IconyxPanel.SevenSegButton_Clicked
        RaiseEvent SevenSegButton_Clicked(SevenSegOn)
    End Sub
#End Region 'Control Panel

#Region "Supervise Panel"
    Public Event DipsChanged As DipsChangedEventHandler
    Private Sub SupervisePanelIC_DipsChanged() Handles _SupervisePanelIC.DipsChanged
        RaiseEvent DipsChanged()
    End Sub

    Private Sub BigAmpPanel_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

    Private Sub BigAmpPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Double buffer the big panel to try to fix repaint weirdness
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Event MainTabs_IndexChanged As MainTabs_IndexChangedEventHandler
    Private Sub MainTabs_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainTabs.TabIndexChanged
        RaiseEvent MainTabs_IndexChanged()
    End Sub

    ''' <summary>
    ''' Rebuilds the current tab's panel without a tab change, for example after CurrentMode
    ''' changes. MainTabs_Selected never reads sender or e, so passing Nothing for both is allowed.
    ''' </summary>
    Friend Sub TriggerTabSelect()
        MainTabs_Selected(Nothing, Nothing)
    End Sub

    Public Event MainTabs_TabSelected As MainTabs_TabSelectedEventHandler

    ''' <summary>
    ''' Every existing page panel is disposed before the new one is built, so at most one panel is
    ''' live: the one for the selected tab. The fields of the other tabs still hold their disposed
    ''' panels until their tab is chosen again. CurrentMode is read only here, so a mode change
    ''' shows only after this runs again.
    ''' </summary>
    Private Sub MainTabs_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles MainTabs.Selected

        ' Object.Equals with Nothing is True only when the field is unset. Disposing a control
        ' also removes it from its tab page's Controls.
        If Not Object.Equals(_ConnectPanel, Nothing) Then _ConnectPanel.Dispose()
        If Not Object.Equals(_ControlPanel, Nothing) Then _ControlPanel.Dispose()
        If Not Object.Equals(_IconyxPanel, Nothing) Then _IconyxPanel.Dispose()
        If Not Object.Equals(_SupervisePanel, Nothing) Then _SupervisePanel.Dispose()
        If Not Object.Equals(_SupervisePanelIC, Nothing) Then _SupervisePanelIC.Dispose()
        If Not Object.Equals(_CrossoverPanel, Nothing) Then _CrossoverPanel.Dispose()
        If Not Object.Equals(_EngineeringPanel, Nothing) Then _EngineeringPanel.Dispose()

        ' The first Case whose tab is the selected one builds its page. If no Case matches, no
        ' panel is built, but MainTabs_TabSelected is still raised.
        Select Case True
            Case (MainTabs.SelectedTab Is TabIO)
                _ConnectPanel = New ConnectPanel(TabIO)
                ' If CurrentMode matches none of the three modes, no Set*Mode call is made, and
                ' the panel keeps whatever state its constructor gave it.
                Select Case CurrentMode
                    Case OperatingMode.DesignerMode : _ConnectPanel.SetDesignerMode()
                    Case OperatingMode.OperatorMode : _ConnectPanel.SetOperatorMode()
                    Case OperatingMode.SupervisorMode : _ConnectPanel.SetSupervisorMode()
                End Select

            Case (MainTabs.SelectedTab Is TabFilters)
                _ControlPanel = New ControlPanel(TabFilters)
                Select Case CurrentMode
                    Case OperatingMode.DesignerMode : _ControlPanel.SetDesignerMode()
                    Case OperatingMode.OperatorMode : _ControlPanel.SetOperatorMode()
                    Case OperatingMode.SupervisorMode : _ControlPanel.SetSupervisorMode()
                End Select

            Case (MainTabs.SelectedTab Is TabControlIC)
                _IconyxPanel = New IconyxPanel(TabControlIC)
                Select Case CurrentMode
                    Case OperatingMode.DesignerMode : _IconyxPanel.SetDesignerMode()
                    Case OperatingMode.OperatorMode : _IconyxPanel.SetOperatorMode()
                    Case OperatingMode.SupervisorMode : _IconyxPanel.SetSupervisorMode()
                End Select

            Case (MainTabs.SelectedTab Is TabAbout)
                _SupervisePanel = New SupervisePanel(TabAbout)
                Select Case CurrentMode
                    Case OperatingMode.DesignerMode : _SupervisePanel.SetDesignerMode()
                    Case OperatingMode.OperatorMode : _SupervisePanel.SetOperatorMode()
                    Case OperatingMode.SupervisorMode : _SupervisePanel.SetSupervisorMode()
                End Select

            ' The IC supervise, crossover and engineering pages get no mode call, so they look the
            ' same in every mode.
            Case (MainTabs.SelectedTab Is TabSuperviseIC)
                _SupervisePanelIC = New SupervisePanelIC(TabSuperviseIC)

            Case (MainTabs.SelectedTab Is TabXover)
                _CrossoverPanel = New CrossoverPanel(TabXover)

            Case (MainTabs.SelectedTab Is TabEngineering)
                _EngineeringPanel = New EngineeringPanel(TabEngineering)

        End Select


        ' This is raised after the new panel exists, so a handler that calls SyncPanelToAmp or
        ' SyncPanelToGroup reaches the panel just built.
        RaiseEvent MainTabs_TabSelected()
    End Sub

    ''' <summary>
    ''' This requires the selected tab's panel to have been built by MainTabs_Selected or
    ''' TriggerTabSelect first. Only that panel is synced; the panels of the other tabs are rebuilt
    ''' and synced when their tab is selected.
    ''' </summary>
    Public Sub SyncPanelToAmp(ByVal amp As RCData.IAmp)
        Select Case True
            Case MainTabs.SelectedTab Is TabIO
                _ConnectPanel.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabFilters
                _ControlPanel.SynctoAmp(amp)

            Case MainTabs.SelectedTab Is TabControlIC
                _IconyxPanel.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabAbout
                _SupervisePanel.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabSuperviseIC
                _SupervisePanelIC.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabXover
                _CrossoverPanel.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabEngineering
                _EngineeringPanel.SyncToAmp(amp)

        End Select
    End Sub

    ''' <summary>
    ''' Only four tabs take a group. With TabAbout, TabXover or TabEngineering selected, this call
    ''' does nothing.
    ''' </summary>
    Public Sub SyncPanelToGroup(ByVal group As RCData.IGroup)
        Select Case True
            Case MainTabs.SelectedTab Is TabIO
                _ConnectPanel.SyncToGroup(group)

            Case MainTabs.SelectedTab Is TabFilters
                _ControlPanel.SyncToGroup(group)

            Case MainTabs.SelectedTab Is TabControlIC
                _IconyxPanel.SyncToGroup(group)

            Case MainTabs.SelectedTab Is TabSuperviseIC
                _SupervisePanelIC.SyncToGroup(group)
        End Select
    End Sub

    ''' <summary>
    ''' Each of the six test buttons has its own event, so handlers receive no index. They are
    ''' forwarded unchanged.
    ''' </summary>
    Public Event TestIC1Clicked As TestIC1ClickedEventHandler
    Private Sub _SupervisePanelIC_TestIC1Clicked() Handles _SupervisePanelIC.TestIC1Clicked
        RaiseEvent TestIC1Clicked()
    End Sub
    Public Event TestIC2Clicked As TestIC2ClickedEventHandler
    Private Sub _SupervisePanelIC_TestIC2Clicked() Handles _SupervisePanelIC.TestIC2Clicked
        RaiseEvent TestIC2Clicked()
    End Sub
    Public Event TestIC3Clicked As TestIC3ClickedEventHandler
    Private Sub _SupervisePanelIC_TestIC3Clicked() Handles _SupervisePanelIC.TestIC3Clicked
        RaiseEvent TestIC3Clicked()
    End Sub
    Public Event TestIC4Clicked As TestIC4ClickedEventHandler
    Private Sub _SupervisePanelIC_TestIC4Clicked() Handles _SupervisePanelIC.TestIC4Clicked
        RaiseEvent TestIC4Clicked()
    End Sub
    Public Event TestIC5Clicked As TestIC5ClickedEventHandler
    Private Sub _SupervisePanelIC_TestIC5Clicked() Handles _SupervisePanelIC.TestIC5Clicked
        RaiseEvent TestIC5Clicked()
    End Sub
    Public Event TestIC6Clicked As TestIC6ClickedEventHandler
    Private Sub _SupervisePanelIC_TestIC6Clicked() Handles _SupervisePanelIC.TestIC6Clicked
        RaiseEvent TestIC6Clicked()
    End Sub

    Public Event ToggleLEDButtonClickIC As ToggleLEDButtonClickICEventHandler
    ''' <summary>
    ''' The column and LED state are passed through as they come, with no range check here.
    ''' </summary>
    Private Sub _SupervisePanelIC_ToggleLEDClicked(ByVal column As Byte, ByVal LEDOn As Boolean) Handles _SupervisePanelIC.ToggleICLEDButtonClick
        RaiseEvent ToggleLEDButtonClickIC(column, LEDOn)
    End Sub

#End Region 'Supervise Panel

    ''' <summary>
    ''' Disabling MainTabs also disables every tab page under it. WinkPanel itself is left enabled,
    ''' but each of its child controls is disabled one by one.
    ''' </summary>
    Public Sub DisableInput()
        Me.MainTabs.Enabled = False
        For Each ctl As Control In SidePanel.Controls
            ctl.Enabled = False
        Next
        WinkPanel.Enabled = True
        For Each ctl As Control In WinkPanel.Controls
            ctl.Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' This undoes DisableInput control by control. WinkPanel.Enabled is not set here, so it keeps
    ''' the value DisableInput gave it.
    ''' </summary>
    Public Sub EnableInput()
        Me.MainTabs.Enabled = True
        For Each ctl As Control In SidePanel.Controls
            ctl.Enabled = True
        Next
        For Each ctl As Control In WinkPanel.Controls
            ctl.Enabled = True
        Next
    End Sub
#Region "IconyxPanel"
    Public Event SaveSteeringPresetButtonClicked As SaveSteeringPresetButtonClickedEventHandler
    Private Sub _IconyxPanel_SaveSteeringPresetButtonClicked() Handles _IconyxPanel.SaveSteeringPresetButtonClicked
        RaiseEvent SaveSteeringPresetButtonClicked()
    End Sub

    Public Event ImportPresetsFromFileClicked As ImportPresetsFromFileClickedEventHandler
    Private Sub _IconyxPanel_ImportPresetsFromFileButton_Clicked() Handles _IconyxPanel.ImportPresetsFromFileButton_Clicked
        RaiseEvent ImportPresetsFromFileClicked()
    End Sub

    Public Event ExportPresetsToFileClicked As ExportPresetsToFileClickedEventHandler
    Private Sub _IconyxPanel_ExportPresetsToFileButton_Clicked() Handles _IconyxPanel.ExportPresetsToFileButton_Clicked
        RaiseEvent ExportPresetsToFileClicked()
    End Sub

    Public Event PresetDescriptionChanged As PresetDescriptionChangedEventHandler
    ''' <summary>
    ''' The preset number and the new text are forwarded as given; neither is checked here.
    ''' </summary>
    Private Sub _IconyxPanel_PresetDescriptionChanged(ByVal PresetNum As Byte, ByVal newDescription As String) Handles _IconyxPanel.PresetDescriptionChanged
        RaiseEvent PresetDescriptionChanged(PresetNum, newDescription)
    End Sub

#End Region

    Public Event SaveButtonEnabled As SaveButtonEnabledEventHandler
    ''' <summary>
    ''' This is raised only when the button becomes enabled and is also visible. Disabling the
    ''' button, or enabling it while hidden, raises nothing.
    ''' </summary>
    Private Sub saveToDSPButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveToDSPButton.EnabledChanged
        If Me.saveToDSPButton.Enabled And saveToDSPButton.Visible Then
            RaiseEvent SaveButtonEnabled()
        End If
    End Sub

#End Region

End Class
