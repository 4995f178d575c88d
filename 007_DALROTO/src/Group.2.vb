Imports RCData.ipAmpGainCommands
Imports RCData.cdiAmpStatusCodes
Imports RCData.ipAmpStatusCommands
Imports IconyxCommunication
Imports IconyxCommunication.CBW
Imports System.Threading

Partial Public Class Group
    Inherits DALROTO.SystemGroupItem


#Region "Declarations"

    Private _GroupOpen As Boolean = False
    Private _InRouting As Boolean = False
    Private metadataFetched As UInt32 = 0
    Private openingTab As Integer = 0
    Private _waitHandle As AutoResetEvent = New AutoResetEvent(False)

    Protected WithEvents _BeamAimingWindow As BeamAimingWindow

#End Region
#Region "Events"




#End Region
#Region "Constructor"
    ''' <summary>
    ''' Wraps one RCData group for display and starts in the compact view. An ICArray group gets the
    ''' ICArray panel style and every other group gets the plain group style. The tiny panel's menu
    ''' hides the firmware, micro and rename items and relabels Delete as "Ungroup".
    ''' </summary>
    Public Sub New(ByRef newGroup As RCData.IGroup)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        SGIType = ItemType.GroupItem
        If TypeOf (newGroup) Is RCData.CICArray Then
            BigPanel.Style = BigAmpPanel.DisplayStyle.ICArray
        Else
            BigPanel.Style = BigAmpPanel.DisplayStyle.Group
        End If

        ' OptimizedDoubleBuffer only double-buffers when UserPaint and AllPaintingInWmPaint are
        ' also set, so these three lines go together to cut flicker.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)


        myGroup = newGroup
        ' The control's Name must equal the group name. PushMuteAll, PushPower and the
        ' double-click walk find widgets with Controls(name), so a mismatch there gives Nothing.
        Me.Name = CType(myGroup, RCData.IAdjustable).Name
        TinyPanelContextMenuStrip.Seperator3.Visible = False
        TinyPanelContextMenuStrip.UpdateFirmwareItem.Visible = False
        TinyPanelContextMenuStrip.UpdateMicroItem.Visible = False
        TinyPanelContextMenuStrip.RenameItem.Visible = False
        TinyPanelContextMenuStrip.DeleteItem.Text = "Ungroup"

        multiSelectContextMenuStrip = New MultiSelectContextMenuStrip

        SetForSmall()

        Me.BringToFront()
    End Sub


#End Region

#Region "Properties"

    Private Sub Group_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub Group_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If myGroup.Gain >= -50 Then
            ' CInt rounds half to even, so a gain of -12.5 puts the slider at -12 and -13.5 puts
            ' it at -14.
            BigPanel.GainSlider.Value = CInt(myGroup.Gain)
        Else
            BigPanel.GainSlider.Value = -51 'hide the handle, handle control will reset it in control tab
        End If
        ' The up/down box always gets the exact gain, even when the slider handle is parked at
        ' -51.
        BigPanel.GainUpDown.Value = CDec(myGroup.Gain)

        BigPanel.NameLabel.Text = CType(myGroup, RCData.IAdjustable).Name
        BigPanel.NameText.Text = CType(myGroup, RCData.IAdjustable).Name
        TinyPanel.NameLabel.Text = CType(myGroup, RCData.IAdjustable).Name

        If TypeOf (myGroup) Is RCData.CICArray Then
            BigPanel.UnitModelLabel.Text = CType(myGroup, RCData.CICArray).ICType
        End If

        'if any amps are muted, display mute on
        Dim MuteAllOn As Boolean = True
        For i As Integer = 0 To 2
            If myGroup.Mute(i) Then
                ' Channel i maps to the button named "Mute(i+1)Button". A missing button is
                ' skipped. This pass only switches images on and never resets them to off.
                If BigPanel.MuteGroupBox.Controls.ContainsKey("Mute" & (i + 1).ToString & "Button") Then
                    Dim tempButton As Button = BigPanel.MuteGroupBox.Controls("Mute" & (i + 1).ToString & "Button")
                    tempButton.BackgroundImage = My.Resources.mute_on1
                End If
            Else
                MuteAllOn = False
            End If
        Next
        If MuteAllOn Then
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
            BigPanel.MuteallButton.ForeColor = Color.Red
        End If

        UpdatePowerLEDs()

    End Sub


    Public Sub SyncConnectData()
        ' Invoke is synchronous, so a background caller waits until the UI thread has finished the
        ' sync.
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf SyncConnectData))
            Exit Sub
        End If

        ' Does nothing unless the IO tab is selected and the big panel is showing.
        If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) And BigPanel.Visible Then
            BigPanel._ConnectPanel.SyncToGroup(myGroup)
        End If
    End Sub

    Public Sub SyncControlData()
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf SyncControlData))
            Exit Sub
        End If
        If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) And BigPanel.Visible Then
            BigPanel._ControlPanel.SyncToGroup(myGroup)
            CheckBypassAll()
        End If
    End Sub

    ''' <summary>
    ''' Lights the bypass-all button if any filter flag in BypassAllList is set. It never switches
    ''' the button back off, and any exception is swallowed.
    ''' </summary>
    Private Sub CheckBypassAll()
        Try
            If BypassAllList.EQ1 Or BypassAllList.EQ2 Or BypassAllList.EQ3 Or _
            BypassAllList.EQ4 Or BypassAllList.EQ5 Or BypassAllList.EQ6 Or _
            BypassAllList.EQ7 Or BypassAllList.EQ8 Or BypassAllList.HighPass Or _
            BypassAllList.LowPass Or BypassAllList.HighShelf Or BypassAllList.LowShelf Then
                BigPanel._ControlPanel.BypassAllFiltersButton.BackgroundImage = My.Resources.bypass_compress_on
                BigPanel._ControlPanel.BypassAllFiltersButton.ForeColor = Color.Red
            End If
        Catch
            'do nothing
        End Try
    End Sub

    Public ReadOnly Property GroupOpen() As Boolean
        Get
            Return _GroupOpen
        End Get

    End Property


#End Region

#Region "Event Handlers"
    ''''''''''''''''''''''''''''''''
    ' Event Handlers
    ''''''''''''''''''''''''''''''''

    ''' <summary>
    ''' called when Widget is double clicked, sets Widget to Big view
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SmallTiny_DoubleClick(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles TinyPanel.DoubleClick
        'To prevent weird resizing issues, if this widget is in a group or ICArray, set those to Big's

        If Not CType(myGroup, RCData.IAdjustable).Parent Is Nothing Then 'this is inside another group
            ' Walks up from the direct parent group. The loop stops at a group that has no parent,
            ' so ShiftKids is only called for open ancestors that are themselves nested.
            Dim LoopGroup As RCData.IGroup
            Dim LoopSGI As SystemGroupItem
            LoopGroup = CType(myGroup, RCData.IAdjustable).Parent

            While Not CType(LoopGroup, RCData.IAdjustable).Parent Is Nothing
                ' Ancestor widgets are looked up in this widget's own container, so nested groups
                ' must be siblings of this control there.
                LoopSGI = CType(Parent.Controls(CType(LoopGroup, RCData.IAdjustable).Name), SystemGroupItem)

                If CType(LoopSGI, DALROTO.Group).GroupOpen Then
                    CType(LoopSGI, DALROTO.Group).ShiftKids()
                End If

                LoopGroup = CType(LoopGroup, RCData.IAdjustable).Parent
            End While
        End If

        SetForBig()
        ' AutoScroll must be on for ScrollControlIntoView to move the expanded panel into view.
        ' Parent must be a ScrollableControl or the cast throws.
        CType(Parent, System.Windows.Forms.ScrollableControl).AutoScroll = True
        CType(Parent, System.Windows.Forms.ScrollableControl).ScrollControlIntoView(Me)
    End Sub


    ''' <summary>
    ''' Resets Group to Small set of controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SetForSmall()
        ' Groups have no separate small layout, so small and tiny are the same view.
        SetForTiny()

    End Sub

    Public Overrides Sub SetForTiny()
        BigPanel.Visible = False
        TinyPanel.Location = New Point(0, 0)
        TinyPanel.Visible = True
        ' Sizing the widget to the visible panel keeps it from reserving space for the hidden one.
        Size = TinyPanel.Size

    End Sub

    Public Overrides Sub SetForBig()
        BringToFront()

        ' Per the checks below, tab index 0 is IO and index 1 is Control.
        If openingTab <> BigPanel.MainTabs.SelectedIndex Then
            BigPanel.MainTabs.SelectedIndex = openingTab
        End If

        If TypeOf (myGroup) Is RCData.CICArray Then
            BigPanel.UnitModelLabel.Text = CType(myGroup, RCData.CICArray).ICType

            CType(myGroup, RCData.CICArray).StartLEDs()

            If openingTab = 0 Then 'IO
                'This will poll the front panel LEDs and get synchronized state
                CType(myGroup, RCData.CICArray).StartLEDs()

            End If

            If openingTab = 1 Then 'Control
                CType(myGroup, RCData.CICArray).StartCompressor()
            End If
            CType(myGroup, RCData.CICArray).MaxBlown = 45

        End If

        ' Runs the tab-selection logic before the big panel becomes visible.
        BigPanel.TriggerTabSelect()

        TinyPanel.Visible = False

        BigPanel.Location = New Point(0, 0)
        BigPanel.Visible = True
        ' Limiters are stopped and meters started only after the big panel is shown.
        If TypeOf (myGroup) Is RCData.CICArray Then
            CType(myGroup, RCData.CICArray).StopLimiters()
            CType(myGroup, RCData.CICArray).StartMeters()
        End If
        Size = BigPanel.Size
    End Sub

#End Region
#Region "Mute"
    ''' <summary>
    ''' Handles both the big mute-all button and the tiny mute button. All three mute-all buttons
    ''' are disabled until ResetMutes runs, which blocks repeat clicks while the group command goes
    ''' out. Channels use 0-based indexes here but 1-based numbers in MuteGroupIndiv.
    ''' </summary>
    Private Sub MuteGroupAll(ByVal MuteAllOn As Boolean) Handles BigPanel.MuteallButtonClick, TinyPanel.MuteButtonClick

        BigPanel.MuteallButton.Enabled = False
        TinyPanel.MuteButton.Enabled = False
        RoutingPanel.MuteButton.Enabled = False

        If MuteAllOn Then
            For i As Integer = 0 To 2
                myGroup.Mute(i) = True
            Next
            myGroup.MuteGroupAll(True)
        Else
            For i As Integer = 0 To 2
                myGroup.Mute(i) = False
            Next
            myGroup.MuteGroupAll(False)
        End If
        ' Re-enables the buttons from a pool thread so the UI thread is not held for the delay.
        ' UnsafeQueueUserWorkItem does not carry the caller's execution context over to that
        ' thread.
        ThreadPool.UnsafeQueueUserWorkItem(New WaitCallback(AddressOf ResetMutes), Nothing)

        RaiseEvent ItemMuteClicked(Me)
    End Sub

    ''' <summary>
    ''' On a pool thread this calls Wait(5000) and then re-enters itself on the UI thread. The
    ''' Invoke failure is swallowed, which covers the control having been disposed during the wait.
    ''' </summary>
    Private Sub ResetMutes()
        If InvokeRequired Then
            Wait(5000)
            Try
                Invoke(New MethodInvoker(AddressOf ResetMutes))
            Catch
                'do nothing
            End Try
            Exit Sub
        End If

        BigPanel.MuteallButton.Enabled = True
        ' The per-channel buttons are re-enabled as well, even though MuteGroupAll does not
        ' disable them.
        BigPanel.Mute1Button.Enabled = True
        BigPanel.Mute2Button.Enabled = True
        BigPanel.Mute3Button.Enabled = True

        TinyPanel.MuteButton.Enabled = True
        RoutingPanel.MuteButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Mute-all lights only if channels 2 and 3 already show the on image. Unmuting this channel
    ''' always clears mute-all. BitMapEquals is used because each My.Resources image access returns
    ''' a new Bitmap, so comparing references would never match.
    ''' </summary>
    Private Sub MuteGroup1(ByVal Mute1On As Boolean) Handles BigPanel.Mute1ButtonClick
        If Mute1On Then
            BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_on1
            If GlobalFunctions.BitMapEquals(BigPanel.Mute2Button.BackgroundImage, My.Resources.mute_on1) _
            And GlobalFunctions.BitMapEquals(BigPanel.Mute3Button.BackgroundImage, My.Resources.mute_on1) _
            Then
                BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
                BigPanel.MuteallButton.ForeColor = Color.Red
            End If
        Else
            BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_off1
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
            BigPanel.MuteallButton.ForeColor = Color.White
        End If
        myGroup.MuteGroupIndiv(1, Mute1On)
        RaiseEvent ItemMuteClicked(Me)
    End Sub

    Private Sub MuteGroup2(ByVal Mute2On As Boolean) Handles BigPanel.Mute2ButtonClick
        If Mute2On Then
            BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_on1
            If GlobalFunctions.BitMapEquals(BigPanel.Mute1Button.BackgroundImage, My.Resources.mute_on1) _
            And GlobalFunctions.BitMapEquals(BigPanel.Mute3Button.BackgroundImage, My.Resources.mute_on1) _
            Then
                BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
                BigPanel.MuteallButton.ForeColor = Color.Red
            End If
        Else
            BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_off1
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
            BigPanel.MuteallButton.ForeColor = Color.White
        End If
        myGroup.MuteGroupIndiv(2, Mute2On)
        RaiseEvent ItemMuteClicked(Me)
    End Sub

    Private Sub MuteGroup3(ByVal Mute3On As Boolean) Handles BigPanel.Mute3ButtonClick

        If Mute3On Then
            BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_on1
            If GlobalFunctions.BitMapEquals(BigPanel.Mute1Button.BackgroundImage, My.Resources.mute_on1) _
            And GlobalFunctions.BitMapEquals(BigPanel.Mute2Button.BackgroundImage, My.Resources.mute_on1) _
            Then
                BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
                BigPanel.MuteallButton.ForeColor = Color.Red
            End If
        Else
            BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_off1
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
            BigPanel.MuteallButton.ForeColor = Color.White
        End If
        myGroup.MuteGroupIndiv(3, Mute3On)
        RaiseEvent ItemMuteClicked(Me)

    End Sub

    ''' <summary>
    ''' Recursively sets mute images on every member widget. TopLevelControl must be a
    ''' SpeakerNetForm, and each member needs a widget of the same name in SystemGrouping. Items
    ''' that are neither amps nor groups are skipped.
    ''' </summary>
    Private Sub PushMuteAll(ByVal MuteSetting As Boolean)
        Dim SGCCC As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping
        Dim LoopGroupAmp As RCData.IAmp
        Dim LoopGroupGroup As RCData.IGroup
        Dim LoopAmp As Amp
        Dim LoopGroup As Group

        For j As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(j) Is RCData.IAmp Then  'it's an Amp
                LoopGroupAmp = CType(myGroup.Item(j), RCData.IAmp)
                LoopAmp = CType(SGCCC.Controls(CType(LoopGroupAmp, RCData.IAdjustable).Name), Amp)
                If MuteSetting Then
                    LoopAmp.TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
                    LoopAmp.RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on
                    LoopAmp.BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_on1
                    LoopAmp.BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_on1
                    LoopAmp.BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_on1
                    LoopAmp.BigPanel.MuteallButton.ForeColor = Color.Red
                    LoopAmp.BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
                Else
                    LoopAmp.TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
                    LoopAmp.RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off
                    LoopAmp.BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_off1
                    LoopAmp.BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_off1
                    LoopAmp.BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_off1
                    LoopAmp.BigPanel.MuteallButton.ForeColor = Color.White
                    LoopAmp.BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
                End If
            ElseIf TypeOf myGroup.Item(j) Is RCData.IGroup Then  'it's a Group
                LoopGroupGroup = CType(myGroup.Item(j), RCData.IGroup)
                LoopGroup = CType(SGCCC.Controls(CType(LoopGroupGroup, RCData.IAdjustable).Name), Group)
                ' Nested groups only get their tiny and mute-all images changed here. Their own
                ' members are handled by the recursive call below.
                If MuteSetting Then
                    LoopGroup.TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
                    LoopGroup.BigPanel.MuteallButton.ForeColor = Color.Red
                    LoopGroup.BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
                Else
                    LoopGroup.TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
                    LoopGroup.BigPanel.MuteallButton.ForeColor = Color.White
                    LoopGroup.BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
                End If
                LoopGroup.PushMuteAll(MuteSetting)
            End If
        Next
    End Sub

#End Region
#Region "Power"

    ''' <summary>
    ''' The model flag and this widget's images are set before the group command is sent. Child
    ''' widgets are updated afterwards through PushPower.
    ''' </summary>
    Private Sub PowerGroup(ByVal PowerOn As Boolean) Handles TinyPanel.PowerButtonClick, BigPanel.PowerButtonClick
        If PowerOn Then
            myGroup.Power = True
            BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
            TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on

            myGroup.PowerGroup(True)
            PushPower(True)
        Else
            myGroup.Power = False
            BigPanel.PowerButton.BackgroundImage = My.Resources.power_off
            TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_off

            myGroup.PowerGroup(False)
            PushPower(False)
        End If

        RaiseEvent ItemPowerClicked(Me)
    End Sub

    ''' <summary>
    ''' Same lookup rules and recursion as PushMuteAll, applied to the tiny and big power images.
    ''' </summary>
    Private Sub PushPower(ByVal PowerSetting As Boolean)
        Dim SGCCC As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping
        Dim LoopGroupAmp As RCData.IAmp
        Dim LoopGroupGroup As RCData.IGroup
        Dim LoopAmp As Amp
        Dim LoopGroup As Group

        For j As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(j) Is RCData.IAmp Then  'it's an Amp
                LoopGroupAmp = CType(myGroup.Item(j), RCData.IAmp)
                LoopAmp = CType(SGCCC.Controls(CType(LoopGroupAmp, RCData.IAdjustable).Name), Amp)
                If PowerSetting Then
                    LoopAmp.TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
                    LoopAmp.BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
                Else
                    LoopAmp.TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_off
                    LoopAmp.BigPanel.PowerButton.BackgroundImage = My.Resources.power_off
                End If
            ElseIf TypeOf myGroup.Item(j) Is RCData.IGroup Then  'it's a Group
                LoopGroupGroup = CType(myGroup.Item(j), RCData.IGroup)
                LoopGroup = CType(SGCCC.Controls(CType(LoopGroupGroup, RCData.IAdjustable).Name), Group)
                If PowerSetting Then
                    LoopGroup.TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
                    LoopGroup.BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
                Else
                    LoopGroup.TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_off
                    LoopGroup.BigPanel.PowerButton.BackgroundImage = My.Resources.power_off
                End If
                LoopGroup.PushPower(PowerSetting)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Redraws both power images from the model's Power flag, whatever the images currently show.
    ''' </summary>
    Friend Sub UpdatePowerLEDs()
        If myGroup.Power Then
            BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
            TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
        Else
            BigPanel.PowerButton.BackgroundImage = My.Resources.power_off
            TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_off
        End If
    End Sub
#End Region


End Class
