Imports System.Threading

Partial Public Class Amp

    Inherits SystemGroupItem

#Region " Controls "

#End Region

#Region " Handle Control Events "

#End Region

#Region " Amp "
#End Region

#Region " Form Stuff "

    Private suspendFocus As Boolean = False
    Private openingTab As Integer = 0

#End Region

#Region " Variables "

    Private _VoltsOn As Boolean = True
    Private loggedMicro As Boolean = False

    ''' <summary>
    ''' Lowest hardware revision letter that gets the power button.
    ''' </summary>
    Private minICRPowerRev As Char = "K"c

#End Region

#Region " Beam2 I/O Stuff "

    Private logOutput As Integer = 11

#End Region

#Region " Temperature "

    Private _newTemp As Integer = 0

#End Region

#Region " Speaker Gain Stuff "

    Private canChangeGain As Boolean = True

#End Region

#Region " Mouse Stuff "

    Private mousePosn1 As New Point
    Private dragging As Boolean = False

#End Region

#Region " Threading "

    Private _waitHandle As New AutoResetEvent(False)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' InitializeComponent must run first because ExtraInitialize touches the panels it creates.
    ''' </summary>
    Public Sub New(ByRef thisAmp As RCData.IAmp)
        MyBase.New()

        InitializeComponent()

        Me.myAmp = thisAmp
        ExtraInitialize()
        SetForSmall()

    End Sub

    Private Sub ExtraInitialize()
        ' Only ICR and IC16/8R units decide power button visibility here; every other model keeps
        ' the designer setting.
        If TypeOf Me.myAmp Is RCData.IIconyx AndAlso _
            (Me.myAmp.AmpModel.StartsWith("ICR") Or Me.myAmp.AmpModel.StartsWith("IC16/8R")) Then
            Dim newBoard As Boolean = False

            ' An empty hardware version is fetched from the unit first, so the revision test below
            ' can use it.
            If Me.myAmp.HWversion Is vbNullString Or Me.myAmp.HWversion = "" Then
                DirectCast(Me.myAmp, RCData.IIconyx).FetchMicroVersionAssemblyRev()
            End If

            If Not Me.myAmp.HWversion Is Nothing And Not Me.myAmp.HWversion = "" Then
                Dim lastCharacter As Char = Me.myAmp.HWversion.Chars(Me.myAmp.HWversion.Length - 1)
                ' Ordinal char compare on the last character of the hardware version: "...M" or
                ' "...K" counts as a new board, while "...J" and any lowercase letter do not,
                ' since lowercase sorts above "Z"c.
                If lastCharacter >= Me.minICRPowerRev And lastCharacter <= "Z"c Then
                    newBoard = True
                End If
            End If
            ' The unit's own new-board flag overrides a revision letter below minICRPowerRev.
            If DirectCast(Me.myAmp, RCData.IIconyx).IsNewBoard(0) = True Then newBoard = True

            Me.TinyPanel.PowerButton.Visible = newBoard
            Me.BigPanel.PowerLabel.Visible = newBoard
            Me.BigPanel.PowerButton.Visible = newBoard
        End If

        Me.SGIType = SystemGroupItem.ItemType.AmpItem
        Me.Name = myAmp.Name
        Me.TinyPanel.NameLabel.Text = Me.Name
        Me.BigPanel.NameLabel.Text = Me.Name

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        Me.TinyPanelContextMenuStrip.RenameItem.Visible = False

        Me.multiSelectContextMenuStrip = New MultiSelectContextMenuStrip

        ' Channels are set up only when the amp has channel names.
        If Equals(Me.myAmp.ChannelNames, Nothing) = False Then
            SetUpChannels(myAmp.ChannelNames, Me.myAmp.SpeakerNames)
        End If

        ' IIconyx units lose the About tab and get their array events; all other units lose the
        ' two IC tabs.
        If TypeOf Me.myAmp Is RCData.IIconyx Then
            BigPanel.MainTabs.TabPages.Remove(BigPanel.TabAbout)
            AddHandler CType(Me.myAmp, RCData.IIconyx).ICOpenDriverDataReady, AddressOf ICOpenDriverDataReady
            AddHandler CType(Me.myAmp, RCData.IIconyx).ColumnCommOK, AddressOf IC_ColumnCommOK
            AddHandler CType(Me.myAmp, RCData.IIconyx).ColumnCommProblem, AddressOf IC_ColumnCommProblem
            AddHandler CType(Me.myAmp, RCData.IIconyx).ResetOccurred, AddressOf ICResetOccurred
            AddHandler CType(Me.myAmp, RCData.IIconyx).SteeringMismatch, AddressOf SteeringMismatch
            AddHandler CType(Me.myAmp, RCData.IIconyx).SevenSegNumChanged, AddressOf SevenSegNumChanged
        Else
            BigPanel.MainTabs.TabPages.Remove(BigPanel.TabSuperviseIC)
            BigPanel.MainTabs.TabPages.Remove(BigPanel.TabControlIC)

        End If
    End Sub

#End Region

#Region " Main Sync "

    Private Sub SevenSegNumChanged()
        ' Amp events can arrive off the UI thread; Invoke runs this on the UI thread and blocks
        ' the caller until it returns.
        If Me.InvokeRequired Then
            Me.Invoke(DirectCast(AddressOf Me.SevenSegNumChanged, MethodInvoker))
            Exit Sub
        End If

        Dim sevenSegNum As Integer
        sevenSegNum = CType(myAmp, RCData.IIconyx).CurrentSevenSegmentDigit
        ' ICL units that are not Hybrid arrays offset the digit by driver count, e.g. digit 3 on a
        ' 16-driver unit shows 23; other driver counts leave the digit as read.
        If myAmp.AmpModel.Contains("ICL") = True And Not CType(myAmp, RCData.IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid") Then
            Select Case CType(myAmp, RCData.IIconyx).Drivers
                Case 8
                    sevenSegNum += 10
                Case 16
                    sevenSegNum += 20
                Case 24
                    sevenSegNum += 30
                Case 32
                    sevenSegNum += 40
            End Select
        End If
        ' While the I/O tab is showing with its connect panel built, the digit is not shown
        ' anywhere.
        If Equals(Me.BigPanel.TabIO, Me.BigPanel.MainTabs.SelectedTab) And Not BigPanel._ConnectPanel Is Nothing Then
            Exit Sub
        ElseIf Equals(Me.BigPanel.TabFilters, Me.BigPanel.MainTabs.SelectedTab) And Not BigPanel._ControlPanel Is Nothing Then
            ' The digit, offset included, must lie within the control's Minimum and Maximum or the
            ' Value setter throws.
            Me.BigPanel._ControlPanel.LoadPresetUpDown.Value = CDec(sevenSegNum)
        End If
    End Sub

    Friend Sub SyncAmpControls()

        ' Held True for the whole sync, and reset even when a step fails, since the catch does not
        ' rethrow.
        suspendFocus = True

        Me.SuspendLayout()

        Try

            ' Operator mode is set before any panel is filled.
            If Not myAmp.Password = "" Then
                SetOperatorMode()
            End If

            '1. Sync General Data
            Me.SyncGeneralData()

            '2-4. Calrilix I/O
            Me.SyncCalrilixIO()

            '5. Side Panel Data
            Me.SyncSideData()

            ' The big panel is only synced while shown.
            If Me.BigPanel.Visible = True Then
                Me.BigPanel.SyncPanelToAmp(myAmp)
                Me.BigPanel.Refresh()
            End If

            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Amp Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        suspendFocus = False
    End Sub

    Friend Sub SyncGeneralData()
        Try
            Me.SuspendLayout()
            Me.Name = CType(myAmp, RCData.IAdjustable).Name

            Me.TinyPanel.NameLabel.Text = Me.Name
            Me.BigPanel.NameLabel.Text = Me.Name
            Me.RoutingPanel.NameLabel.Text = Me.Name

            If myAmp.Alive Then
                If myAmp.IPConflict Then
                    ' Status changes only while the unit is alive; an IP conflict outranks
                    ' everything, and an empty first MAC address means Unassigned.
                    Me.UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                ElseIf Not myAmp.MACAddress(0) = "" Then
                    Me.UpdateStatus(Color.Lime, "OK", "OK")
                Else
                    Me.UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                End If
            End If

            Me.BigPanel.NameText.Text = Me.Name
            Me.BigPanel.LocationText.Text = CType(myAmp, RCData.IAdjustable).Location
            ' E.g. 48000 shows "48kHz" and 96000 shows "96kHz".
            Me.BigPanel.UnitModelLabel.Text = myAmp.UnitModel & " " & CStr(myAmp.SampleRate / 1000) & "kHz"

            If myAmp.SpeakerModel.Equals("Unknown") Then
                Me.BigPanel.WattsButton.Visible = False
            End If

            ' IC models hide both buttons; neither is made visible again by this sync.
            If myAmp.AmpModel.Contains("IC") Then
                Me.BigPanel.VoltsButton.Visible = False
                Me.BigPanel.WattsButton.Visible = False
            End If

            Me.BigPanel.AmpPic.BackgroundImage = GlobalFunctions.GetPic(Me.myAmp.SpeakerModel, Me.myAmp.AmpModel)

            Me.ResumeLayout()

        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing General Data to Control" & ControlChars.CrLf & _
            "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

    End Sub

    Friend Sub SyncCalrilixIO()
        Dim rxChannel1 As Integer
        Dim rxChannel2 As Integer
        Try
            Me.SuspendLayout()
            'Bundles
            Me.RoutingPanel.RxContextMenuStrip1.NewBundleItem.Text = myAmp.RxBundles.BundleNum(1).ToString()
            Me.RoutingPanel.RxContextMenuStrip2.NewBundleItem.Text = myAmp.RxBundles.BundleNum(2).ToString()
            Me.RoutingPanel.TxContextMenuStrip1.NewBundleItem.Text = myAmp.TxBundles.BundleNum(1).ToString()
            ' MaxUnicast is 1-based and the combo index 0-based, so MaxUnicast 1 selects index 0;
            ' an out-of-range value throws and is reported by the catch below.
            Me.RoutingPanel.TxContextMenuStrip1.MaxUnicastComboBox.SelectedIndex = CType(myAmp.TxBundles, RCData.CTxBundles).MaxUnicast(1) - 1
            ' The combo is enabled only for bundle numbers 256 through 65279.
            Me.RoutingPanel.TxContextMenuStrip1.MaxUnicastComboBox.Enabled = myAmp.TxBundles.BundleNum(1) > 255 And myAmp.TxBundles.BundleNum(1) < 65280
            '^ disable MaxUnicast
            Me.RoutingPanel.TxContextMenuStrip2.NewBundleItem.Text = myAmp.TxBundles.BundleNum(2).ToString()
            Me.RoutingPanel.TxContextMenuStrip2.MaxUnicastComboBox.SelectedIndex = CType(myAmp.TxBundles, RCData.CTxBundles).MaxUnicast(2) - 1
            Me.RoutingPanel.TxContextMenuStrip2.MaxUnicastComboBox.Enabled = myAmp.TxBundles.BundleNum(2) > 255 And myAmp.TxBundles.BundleNum(2) < 65280
            '^ disable MaxUnicast

            If rxChannel1 > 0 Then
                CType(Me.RoutingPanel.RxContextMenuStrip1.Items("ChannelItem" & CStr(rxChannel1)), ToolStripMenuItem).Checked = True
            End If
            If rxChannel2 > 0 Then
                CType(Me.RoutingPanel.RxContextMenuStrip2.Items("ChannelItem" & CStr(rxChannel2)), ToolStripMenuItem).Checked = True
            End If

            ' Only 96000 and 48000 change the text; any other rate leaves the previous text in
            ' place.
            Select Case myAmp.SampleRate
                Case 96000
                    Me.RoutingPanel.RoutingContextMenuStrip.SRMenuItem.Text = "96k Sample Rate"
                Case 48000
                    Me.RoutingPanel.RoutingContextMenuStrip.SRMenuItem.Text = "48k Sample Rate"
            End Select

            ' Exactly one latency item ends up checked for the three known types.
            Select Case myAmp.Latency
                Case RCData.IAmp.LatencyType.Standard
                    Me.RoutingPanel.RoutingContextMenuStrip.StandardLatencyMenuItem.Checked = True
                    Me.RoutingPanel.RoutingContextMenuStrip.LowLatencyMenuItem.Checked = False
                    Me.RoutingPanel.RoutingContextMenuStrip.LowestLatencyMenuItem.Checked = False
                Case RCData.IAmp.LatencyType.Low
                    Me.RoutingPanel.RoutingContextMenuStrip.StandardLatencyMenuItem.Checked = False
                    Me.RoutingPanel.RoutingContextMenuStrip.LowLatencyMenuItem.Checked = True
                    Me.RoutingPanel.RoutingContextMenuStrip.LowestLatencyMenuItem.Checked = False
                Case RCData.IAmp.LatencyType.Lowest
                    Me.RoutingPanel.RoutingContextMenuStrip.StandardLatencyMenuItem.Checked = False
                    Me.RoutingPanel.RoutingContextMenuStrip.LowLatencyMenuItem.Checked = False
                    Me.RoutingPanel.RoutingContextMenuStrip.LowestLatencyMenuItem.Checked = True
            End Select

            Me.ResumeLayout()

        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Calrilix I/O Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

    End Sub

    Friend Sub SyncIO()

    End Sub

    Friend Sub SyncSideData()

        Me.SuspendLayout()

        Try
            If myAmp.PowerOn Then
                Me.TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
                Me.BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
                Me.EnableForPowerOn()
            Else
                Me.DisableForPowerOff()
            End If


            Dim muteOn As Boolean = True
            Dim i As Integer
            ' muteOn ends True only if every entry is muted; an empty MutesOn array also leaves it
            ' True, so the mute-all look is shown.
            For i = 0 To (myAmp.MutesOn.Length - 1)
                If myAmp.MutesOn(i) = True Then
                    ' Buttons are named 1-based ("Mute1Button" for index 0), and one is only ever
                    ' switched to the on image here, never back off.
                    If Me.BigPanel.MuteGroupBox.Controls.ContainsKey("Mute" & (i + 1).ToString & "Button") Then
                        Dim thisMuteButton As Button = CType(Me.BigPanel.MuteGroupBox.Controls.Item("Mute" & (i + 1).ToString & "Button"), Button)
                        thisMuteButton.BackgroundImage = My.Resources.mute_on1
                    End If
                Else
                    muteOn = False
                End If
            Next i

            If muteOn Then
                ' The _sel images keep the selected look of the routing panel.
                If Me.Selected = False Then Me.RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on Else Me.RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on_sel
                Me.TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
                Me.BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
                Me.BigPanel.MuteallButton.ForeColor = Color.Red
            Else
                If Me.Selected = False Then Me.RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off Else Me.RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off_sel
                Me.TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
                Me.BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
                Me.BigPanel.MuteallButton.ForeColor = Color.White
            End If
            Me.UpdateMeters()

        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Power/Mute Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        Try
            ' When the test tone button shows the off image, this sync also writes output 1 to the
            ' router on the unit before loading the tone values.
            If GlobalFunctions.BitMapEquals(Me.BigPanel.TestTone.BackgroundImage, My.Resources.wink_audio_off) Then 'wink w/audio is off

                myAmp.AudioTestSelect.OutSelect(1) = 1
                myAmp.AudioTestSelect.WriteRouter()

                Me.BigPanel.TestToneFreqUpDown.Value = CDec(Me.myAmp.SineTone.Frequency)

                ' A Lime SineButton means the sine generator is selected, so its gain is shown;
                ' otherwise the pink noise gain is shown.
                If Me.BigPanel.SineButton.ForeColor = Color.Lime Then
                    Me.BigPanel.TestToneLevelUpDown.Value = CDec(Me.myAmp.SineTone.Gain)
                Else
                    Me.BigPanel.TestToneLevelUpDown.Value = CDec(Me.myAmp.PinkTone.Gain)
                End If

            ElseIf myAmp.AudioTestSelect.OutSelect(1) = 1 Then

                Me.BigPanel.TestTone.BackgroundImage = My.Resources.wink_audio_off

            End If

        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Wink w/Audio Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        Try
            'if the slider is out of its bounds, set it to -51 so that
            'the slider appears to be off completely at or below -50
            If Me.myAmp.UserGain.Value >= -50 Then
                ' E.g. -50 puts the slider at -50 and -60 puts it at -51, while the up-down below
                ' always gets the true value.
                Me.BigPanel.GainSlider.Value = CInt(Me.myAmp.UserGain.Value)
            Else
                Me.BigPanel.GainSlider.Value = -51   ' OFF
            End If
            Me.BigPanel.GainUpDown.Value = CDec(Me.myAmp.UserGain.Value)

            ' The invert look is only ever set here, never cleared.
            If Me.myAmp.UserGain.PolarityInverted = True Then
                Me.BigPanel.InputGainInvertButton.BackgroundImage = My.Resources.volts_watts_on
                Me.BigPanel.InputGainInvertButton.ForeColor = Color.Lime
            End If


        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Gain Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        Try
            Call ChangeTheTemp()
        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Temperature Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        ' Units inside an IC array are driven through the array, so power, I/O, save and restart
        ' are shut off here.
        If Not CType(myAmp, RCData.IAdjustable).Parent Is Nothing AndAlso TypeOf CType(myAmp, RCData.IAdjustable).Parent Is RCData.CICArray Then
            Me.BigPanel.WinkPanel.Enabled = True
            Me.BigPanel.PowerButton.Enabled = False
            Me.BigPanel.InOutPanel.Enabled = False
            Me.BigPanel.saveToDSPButton.Enabled = False
            Me.BigPanel.saveToDSPButton.Visible = False
            Me.BigPanel.RestartButton.Enabled = False
            Me.BigPanel.RestartButton.Visible = False
        End If

        Me.ResumeLayout()
    End Sub

    Friend Sub SyncConnectData()
        If Me.InvokeRequired Then
            Me.Invoke(DirectCast(AddressOf Me.SyncConnectData, MethodInvoker))
            Exit Sub
        End If

        ' _ConnectPanel is only used while the I/O tab is selected and the big panel is visible.
        If Me.BigPanel.MainTabs.SelectedTab.Equals(Me.BigPanel.TabIO) And Me.BigPanel.Visible = True Then
            Me.BigPanel._ConnectPanel.SyncToAmp(myAmp)
        End If

    End Sub

    Friend Sub SyncControlData()
        If Me.InvokeRequired Then
            Me.Invoke(DirectCast(AddressOf Me.SyncControlData, MethodInvoker))
            Exit Sub
        End If

        If Me.BigPanel.MainTabs.SelectedTab.Equals(Me.BigPanel.TabFilters) And Me.BigPanel.Visible = True Then
            Me.BigPanel._ControlPanel.SynctoAmp(myAmp)

            Me.CheckBypassAll()

        End If

        ' The SysTune window is refreshed whether or not the big panel is visible.
        If Me.ControlledInSysTune Then
            RaiseEvent UpdateSysTuneWindow()
        End If
    End Sub

    Private Sub CheckBypassAll()
        Try
            ' Any one bypassed filter lights the button; it is never turned off here, and any
            ' exception is swallowed.
            If BypassAllList.EQ1 Or BypassAllList.EQ2 Or BypassAllList.EQ3 Or BypassAllList.EQ4 Or BypassAllList.EQ5 Or BypassAllList.EQ6 Or BypassAllList.EQ7 Or BypassAllList.EQ8 Or BypassAllList.HighPass Or BypassAllList.LowPass Or BypassAllList.HighShelf Or BypassAllList.LowShelf Then
                Me.BigPanel._ControlPanel.BypassAllFiltersButton.BackgroundImage = My.Resources.bypass_compress_on
                Me.BigPanel._ControlPanel.BypassAllFiltersButton.ForeColor = Color.Red
            End If
        Catch
        End Try
    End Sub

    Friend Sub SyncUserFilters()

    End Sub

    Friend Sub SyncCrossover()

    End Sub

    Friend Sub SyncEngineering()

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub Amp_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyData
            Case Keys.Delete : DeletePressed()
        End Select
    End Sub

    Private Sub DeletePressed() Handles RoutingPanel.DeletePressed, TinyPanel.DeletePressed
        ' DeleteItem is raised only while the control is hosted under a top-level control.
        If Not Me.TopLevelControl Is Nothing Then RaiseEvent DeleteItem(Me)
    End Sub

    Private Sub Amp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' An empty first MAC address marks the unit Unassigned at load.
        If myAmp.MACAddress(0) = "" Then
            Me.UpdateStatus(Color.Red, "Unassigned", "Unassigned")
        End If
        ' Save to DSP stays disabled until something enables it after load.
        Me.BigPanel.saveToDSPButton.Enabled = False
    End Sub

#End Region

#Region " Utils "

    ''' <summary>
    ''' Re-runs setup and a full sync before announcing the assignment.
    ''' </summary>
    Friend Sub DraggedAddition()
        Me.ExtraInitialize()
        Me.SyncAmpControls()
        RaiseEvent ItemAssigned(myAmp)
    End Sub

#End Region

End Class
