' Wraps one model group, an RCData.IGroup or a CICArray, in a widget that switches between a small
' horizontal panel and a large tabbed panel, and turns each action on those panels into calls on
' the model. Child amps and subgroups are sibling widgets in the same SystemGrouping container,
' always found by looking up the model item's Name in that container's Controls, so a widget's
' Name must stay equal to its model's name. Group-wide mute, power, wink, test tone, gain and
' delay changes go to the model first; the Push… methods then copy the new state onto every
' descendant widget, while filter and dynamics edits call SyncGroupControlData so each descendant
' re-reads its own settings. Much button state lives in the button images and is read back with
' BitMapEquals. For arrays the file also drives beam steering and preset save, load, delete,
' import and export, runs long device writes on a progress form's worker, and uses Invoke to move
' device callbacks onto the UI thread.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports RCData
Imports System.Threading
Imports Bw2.Logging
Imports DALROTO.MessageBox
Imports DALROTO.ConfigFile
Imports DALROTO.GlobalConsts
Imports System.Drawing
Imports RCData.ipAmpGainCommands
Imports RCData.cdiAmpStatusCodes
Imports RCData.ipAmpStatusCommands
Imports IconyxCommunication
Imports IconyxCommunication.CBW
Imports BWLib
Imports ExternalComms.Objects
Imports RCDComms
Imports SystemAimingCode
Imports BeamWare2
Imports BeamWare2.Enumerations
Imports BeamWare2.Communication
Imports BeamWare2.Objects
Imports Common.Communicators
Imports RCData.RCToCOMConverter
Imports RCData.RHArrayDriver
Imports BeamWare2.FullSpecial
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.Windows.Forms.Application
Imports BeamWare2.CommonFunctions
Imports System.Xml
Imports ExternalComms

''' <summary>
''' The Group containing <see cref = "ICArray">Amplifiers</see> and <see cref = "RCData.ReFaS"> ReFaStations</see>.
''' </summary>
''' <module>GUI</module>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Group
    Inherits SystemGroupItem

#Region " myGroup as RCData.IGroup "
#End Region

#Region " Variables "
    ''' <summary>
    ''' Set on a left or right mouse press and by each allowed left-button move, and cleared on
    ''' mouse-up. The move handler does not read it; dragging is decided only from the button state
    ''' and the parent's name.
    ''' </summary>
    Private dragging As Boolean
    ''' <summary>
    ''' Screen position of the mouse at the last press or move. Each move reports the difference
    ''' from it and then overwrites it, so ItemMoving carries small steps between successive events
    ''' rather than the total distance from the press.
    ''' </summary>
    Private mousePosn1 As Point

#End Region

#Region " Events "

    'for use as a Child of a BeamwareGroup
    Friend Event ItemPowerClicked As ItemPowerClickedEventHandler
    ''' <summary>
    ''' Raised after every mute change made from this widget, group-wide or single-channel, with
    ''' this widget as the argument, so a containing view can refresh.
    ''' </summary>
    Friend Event ItemMuteClicked As ItemMuteClickedEventHandler
    ''' <summary>
    ''' Raised from SyncGroupControlData only when ControlledInSysTune is set, so a tuning view
    ''' reloads after filter, dynamics or ducker edits made on this group.
    ''' </summary>
    Friend Event UpdateSysTuneWindow As UpdateSysTuneWindowEventHandler
    ''' <summary>
    ''' _rms, _peak and _meterToSet hand one reading from SetMeter to SetTheMeters. UpdateInputMeter
    ''' and UpdateOutputMeter both reach the UI thread before calling SetMeter, so the three fields
    ''' are written and read one reading at a time on that thread.
    ''' </summary>
    Private _rms As Double
    Private _peak As Double
    Private _meterToSet As LevelMeter

#End Region

#Region " Context Menu "

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose, as in the standard
        ' Dispose(Boolean) pattern.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The model group is disposed with the widget whether disposing is True or not, so the
        ' widget owns myGroup; nothing should use the model after its widget has gone.
        If Not Equals(myGroup, Nothing) Then
            DirectCast(myGroup, IDisposable).Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Group))
        Me.TinyPanel = New DALROTO.TinyHorizPanel()
        Me.TinyPanelContextMenuStrip = New DALROTO.AmpOnNetworkContextMenuStrip()
        Me.BigPanel = New DALROTO.BigAmpPanel()
        Me.ToolTipGroup = New System.Windows.Forms.ToolTip(Me.components)
        Me.toneTimer = New System.Windows.Forms.Timer(Me.components)
        Me.RoutingPanel = New DALROTO.RoutingSpeaker()
        Me.SuspendLayout()
        '
        'TinyPanel
        '
        Me.TinyPanel.AllowDrop = True
        Me.TinyPanel.BackColor = System.Drawing.Color.LightGray
        Me.TinyPanel.BackgroundImage = CType(resources.GetObject("TinyPanel.BackgroundImage"), System.Drawing.Image)
        Me.TinyPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TinyPanel.ContextMenuStrip = Me.TinyPanelContextMenuStrip
        Me.TinyPanel.Location = New System.Drawing.Point(20, 554)
        Me.TinyPanel.Name = "TinyPanel"
        Me.TinyPanel.Size = New System.Drawing.Size(180, 44)
        Me.TinyPanel.Style = DALROTO.ITinyAmpPanel.DisplayStyle.Group
        Me.TinyPanel.TabIndex = 1
        '
        'TinyPanelContextMenuStrip
        '
        Me.TinyPanelContextMenuStrip.Name = "TinyPanelContextMenuStrip"
        Me.TinyPanelContextMenuStrip.ShowCheckMargin = True
        Me.TinyPanelContextMenuStrip.ShowImageMargin = False
        Me.TinyPanelContextMenuStrip.Size = New System.Drawing.Size(259, 220)
        Me.TinyPanelContextMenuStrip.Text = "AmpOnNetworkContextMenuStrip"
        '
        'BigPanel
        '
        Me.BigPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BigPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BigPanel.Location = New System.Drawing.Point(0, 0)
        Me.BigPanel.Name = "BigPanel"
        Me.BigPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BigPanel.Size = New System.Drawing.Size(753, 534)
        Me.BigPanel.Style = DALROTO.BigAmpPanel.DisplayStyle.ICArray
        Me.BigPanel.TabIndex = 2
        Me.BigPanel.Visible = False
        '
        'toneTimer
        '
        Me.toneTimer.Interval = 5000
        '
        'RoutingPanel
        '
        Me.RoutingPanel.AllowDrop = True
        Me.RoutingPanel.BackColor = System.Drawing.Color.LightGray
        Me.RoutingPanel.BackgroundImage = CType(resources.GetObject("RoutingPanel.BackgroundImage"), System.Drawing.Image)
        Me.RoutingPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RoutingPanel.Location = New System.Drawing.Point(243, 554)
        Me.RoutingPanel.Name = "RoutingPanel"
        Me.RoutingPanel.Selected = False
        Me.RoutingPanel.Size = New System.Drawing.Size(170, 52)
        Me.RoutingPanel.TabIndex = 3
        '
        'Group
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.RoutingPanel)
        Me.Controls.Add(Me.BigPanel)
        Me.Controls.Add(Me.TinyPanel)
        Me.Name = "Group"
        Me.Size = New System.Drawing.Size(804, 609)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Collapsed view of the group. SetForTiny moves it to the widget's origin and gives the widget
    ''' its size, and most of its button events are handled below.
    ''' </summary>
    Friend WithEvents TinyPanel As TinyHorizPanel


#Region "Declarations"

    ''' <summary>
    ''' True while this group's children are shown under it. PopButton_Click and ExpandAll set it,
    ''' and ShiftKids lays children out only while it is True; ancestors read it through GroupOpen
    ''' to decide whether to re-lay out.
    ''' </summary>
    Private _GroupOpen As Boolean = False
    ''' <summary>
    ''' Written only by ViewModeChanged: True in Connect mode, False in Control or Monitor mode.
    ''' </summary>
    Private _InRouting As Boolean = False
    ''' <summary>
    ''' Number of PresetsMetaDataReady callbacks since RefreshPresetsTableButtonClicked last reset
    ''' it to 0; that method polls until it reaches the group's amp count. It is incremented from
    ''' device callbacks, so it can change while the UI thread waits.
    ''' </summary>
    Private metadataFetched As UInt32 = 0
    ''' <summary>
    ''' Index of the big panel tab that SetForBig selects: 1 after Control or Monitor mode and 0
    ''' after Connect mode. It starts at 0.
    ''' </summary>
    Private openingTab As Integer = 0
    ''' <summary>
    ''' Nothing in this file signals this handle, so each Wait call runs to its full timeout and
    ''' works as a pause of that many milliseconds on the calling thread.
    ''' </summary>
    Private _waitHandle As AutoResetEvent = New AutoResetEvent(False)

    ''' <summary>
    ''' Steering window for an array group. The beam, preset, import and copy paths create it on
    ''' first need, and FormClosing hides it instead of closing it, so one window and its project
    ''' stay attached to this widget.
    ''' </summary>
    Protected WithEvents _BeamAimingWindow As BeamAimingWindow

#End Region
#Region "Events"




#End Region
#Region "Constructor"
    ''' <summary>
    ''' Builds the widget around the given model; the ByRef argument is only read. The panel style
    ''' comes from the model's type, myGroup is assigned before any handler that reads it can run,
    ''' the small panel's menu is adjusted for groups, and the widget starts collapsed.
    ''' </summary>
    Public Sub New(ByRef newGroup As RCData.IGroup)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        SGIType = ItemType.GroupItem
        ' Array groups get the array layout of the big panel; every other group gets the plain
        ' group layout. The choice is fixed for the widget's life.
        If TypeOf (newGroup) Is RCData.CICArray Then
            BigPanel.Style = BigAmpPanel.DisplayStyle.ICArray
        Else
            BigPanel.Style = BigAmpPanel.DisplayStyle.Group
        End If

        ' Double buffering with all painting done in WM_PAINT keeps the widget from flickering
        ' while it is dragged or repainted.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)


        ' Control Name is set to the model's name because parent groups and the Push and Sync
        ' walks find this widget through Controls.Item(name).
        myGroup = newGroup
        Me.Name = CType(myGroup, RCData.IAdjustable).Name
        ' Firmware update, microcontroller update, rename and the separator before them are hidden
        ' for groups, and the Delete entry is relabelled Ungroup; it still raises DeleteItem.
        TinyPanelContextMenuStrip.Seperator3.Visible = False
        TinyPanelContextMenuStrip.UpdateFirmwareItem.Visible = False
        TinyPanelContextMenuStrip.UpdateMicroItem.Visible = False
        TinyPanelContextMenuStrip.RenameItem.Visible = False
        TinyPanelContextMenuStrip.DeleteItem.Text = "Ungroup"

        ' Menu shared by multi-selection; SetContextMenuStrip swaps it onto both panels when
        ' several widgets are selected.
        multiSelectContextMenuStrip = New MultiSelectContextMenuStrip

        ' A new group widget always starts collapsed to its small panel; SetForSmall resolves to
        ' SetForTiny.
        SetForSmall()

        Me.BringToFront()
    End Sub


#End Region

#Region "Properties"

    Private Sub Group_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    ''' <summary>
    ''' Copies the model's gain, name, model label, mute state and power state into both panels the
    ''' first time the widget loads.
    ''' </summary>
    Private Sub Group_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The slider only shows -50 and up. Below that it is parked at -51 while the numeric box
        ' keeps the exact gain: a gain of -62 gives slider -51 and box -62, and a gain of -30 sets
        ' both to -30.
        If myGroup.Gain >= -50 Then
            BigPanel.GainSlider.Value = CInt(myGroup.Gain)
        Else
            BigPanel.GainSlider.Value = -51 'hide the handle, handle control will reset it in control tab
        End If
        BigPanel.GainUpDown.Value = CDec(myGroup.Gain)

        BigPanel.NameLabel.Text = CType(myGroup, RCData.IAdjustable).Name
        BigPanel.NameText.Text = CType(myGroup, RCData.IAdjustable).Name
        TinyPanel.NameLabel.Text = CType(myGroup, RCData.IAdjustable).Name

        If TypeOf (myGroup) Is RCData.CICArray Then
            BigPanel.UnitModelLabel.Text = CType(myGroup, RCData.CICArray).ICType
        End If

        'if any amps are muted, display mute on
        Dim MuteAllOn As Boolean = True
        ' Channels 0 to 2 map to buttons Mute1 to Mute3. A muted channel lights its button only if
        ' the panel has a control with that composed name; any unmuted channel leaves the mute-all
        ' button in its default look.
        For i As Integer = 0 To 2
            If myGroup.Mute(i) Then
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

        ' Power images follow myGroup.Power alone, not the power state of individual members.
        UpdatePowerLEDs()

    End Sub


    ''' <summary>
    ''' Re-enters itself on the UI thread through Invoke when called from another thread, then
    ''' refreshes the IO tab only while the big panel is visible with that tab selected, so hidden
    ''' panels are not resynced.
    ''' </summary>
    Public Sub SyncConnectData()
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf SyncConnectData))
            Exit Sub
        End If

        If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) And BigPanel.Visible Then
            BigPanel._ConnectPanel.SyncToGroup(myGroup)
        End If
    End Sub

    ''' <summary>
    ''' Same threading rule as SyncConnectData, for the filters tab; after a resync it also checks
    ''' whether the bypass-all button must be lit.
    ''' </summary>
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
    ''' Lights the bypass-all button when BypassAllList records any section that the bypass-all
    ''' action turned off. It never turns the button off. Any exception while reading the list or
    ''' the control panel is ignored.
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
            Dim LoopGroup As RCData.IGroup
            Dim LoopSGI As SystemGroupItem
            ' Walks up from this group's parent, re-laying out the children of each open ancestor;
            ' ShiftKids runs before SetForBig changes this widget's size. The walk stops at the
            ' ancestor whose Parent is Nothing, so the topmost group is not re-laid out.
            LoopGroup = CType(myGroup, RCData.IAdjustable).Parent

            While Not CType(LoopGroup, RCData.IAdjustable).Parent Is Nothing
                ' Ancestor widgets are siblings of this one in the same container, so they are
                ' found in Parent.Controls by model name.
                LoopSGI = CType(Parent.Controls(CType(LoopGroup, RCData.IAdjustable).Name), SystemGroupItem)

                If CType(LoopSGI, DALROTO.Group).GroupOpen Then
                    CType(LoopSGI, DALROTO.Group).ShiftKids()
                End If

                LoopGroup = CType(LoopGroup, RCData.IAdjustable).Parent
            End While
        End If

        ' After growing, the container is made scrollable and scrolled so the big panel is brought
        ' into view.
        SetForBig()
        CType(Parent, System.Windows.Forms.ScrollableControl).AutoScroll = True
        CType(Parent, System.Windows.Forms.ScrollableControl).ScrollControlIntoView(Me)
    End Sub


    ''' <summary>
    ''' Resets Group to Small set of controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SetForSmall()
        ' For a group, the small view and the tiny view are the same layout.
        SetForTiny()

    End Sub

    ''' <summary>
    ''' Collapses to the small panel at the widget's origin; the widget takes that panel's size, 180
    ''' by 44 as set in the designer.
    ''' </summary>
    Public Overrides Sub SetForTiny()
        BigPanel.Visible = False
        TinyPanel.Location = New Point(0, 0)
        TinyPanel.Visible = True
        Size = TinyPanel.Size

    End Sub

    ''' <summary>
    ''' Expands to the big panel. The tab chosen by the view mode is selected first; arrays start
    ''' the polling the tab needs before the tab-select logic runs, and meters start only after the
    ''' big panel is visible and limiter polling has stopped.
    ''' </summary>
    Public Overrides Sub SetForBig()
        BringToFront()

        ' SelectedIndex is written only when it differs, so an unchanged tab does not raise a
        ' selection change.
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

            ' The Control tab also needs compressor polling, since UpdateCompressor draws its
            ' reduction meter and region buttons from it.
            If openingTab = 1 Then 'Control
                CType(myGroup, RCData.CICArray).StartCompressor()
            End If
            CType(myGroup, RCData.CICArray).MaxBlown = 45

        End If

        BigPanel.TriggerTabSelect()

        TinyPanel.Visible = False

        BigPanel.Location = New Point(0, 0)
        BigPanel.Visible = True
        If TypeOf (myGroup) Is RCData.CICArray Then
            CType(myGroup, RCData.CICArray).StopLimiters()
            CType(myGroup, RCData.CICArray).StartMeters()
        End If
        ' The widget takes the big panel's size; moving siblings out of the way is left to the
        ' caller's ShiftKids walk.
        Size = BigPanel.Size
    End Sub

#End Region
#Region "Mute"
    ''' <summary>
    ''' Handles mute-all from either panel. The three channel mutes are written to the model before
    ''' MuteGroupAll is sent, the mute-all buttons on all three panels are disabled, and ResetMutes
    ''' re-enables them five seconds later from a pool thread. UpdateMuteLEDs runs while they are
    ''' disabled, so the small button gets its busy image; that method then sets the enabled state
    ''' from the children.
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
        UpdateMuteLEDs()
        ' On the pool thread InvokeRequired is True, so ResetMutes waits there and then re-enters
        ' on the UI thread; the UI thread is never blocked by the five-second lock-out.
        ThreadPool.UnsafeQueueUserWorkItem(New WaitCallback(AddressOf ResetMutes), Nothing)

        RaiseEvent ItemMuteClicked(Me)
    End Sub

    ''' <summary>
    ''' Two-phase: on a worker thread it waits five seconds and invokes itself; on the UI thread it
    ''' re-enables every mute button on the three panels, including the per-channel ones that
    ''' MuteGroupAll did not disable. An Invoke failure, such as after the widget is disposed, is
    ''' ignored.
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
        BigPanel.Mute1Button.Enabled = True
        BigPanel.Mute2Button.Enabled = True
        BigPanel.Mute3Button.Enabled = True

        TinyPanel.MuteButton.Enabled = True
        RoutingPanel.MuteButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Button n sends MuteGroupIndiv(n), counted from 1, while myGroup.Mute counts from 0. Turning
    ''' a channel on lights mute-all only if the other two buttons already show the on image;
    ''' turning one off always clears mute-all. The model call comes after the images.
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

    ''' <summary>
    ''' Same rules as MuteGroup1 for channel 2, checking the images of buttons 1 and 3 before
    ''' lighting mute-all.
    ''' </summary>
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

    ''' <summary>
    ''' Same rules as MuteGroup1 for channel 3, checking the images of buttons 1 and 2 before
    ''' lighting mute-all.
    ''' </summary>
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
    ''' Repaints the mute images of every descendant widget to MuteSetting, recursing into
    ''' subgroups. Only images change, not the model. Amps get their small, routing, per-channel and
    ''' mute-all images set; subgroups only their small button and mute-all.
    ''' </summary>
    Private Sub PushMuteAll(ByVal MuteSetting As Boolean)
        Dim SGCCC As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping
        Dim LoopGroupAmp As RCData.IAmp
        Dim LoopGroupGroup As RCData.IGroup
        Dim LoopAmp As Amp
        Dim LoopGroup As Group

        ' Each child's widget is found in the top-level SystemGrouping container by its model
        ' name; items that are neither IAmp nor IGroup are skipped.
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
    ''' Writes power to the model, repaints this widget's two power buttons, sends PowerGroup to the
    ''' members, then repaints every descendant widget. ItemPowerClicked is raised last, so
    ''' listeners see the finished state.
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
    ''' Image-only copy of the power state down the whole tree; the model was already changed by
    ''' PowerGroup, and each subgroup widget repeats the walk for its own children.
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
    ''' Repaints both power buttons from myGroup.Power; unlike PowerGroup it sends nothing and
    ''' touches no descendants.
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

    Public Event WidgetNameChanged As WidgetNameChangedEventHandler
    ''' <summary>
    ''' The argument is the mouse movement since the previous move event, not an absolute position.
    ''' </summary>
    Public Event ItemMoving As ItemMovingEventHandler

    'Update all of the mute widgets to match our internal state... called when blink (and maybe other commands) come back
    Friend Sub UpdateMuteLEDs()
        ' amImode first means that all three channels are muted, and is later reused to mean that
        ' every enabled child's small mute button is enabled.
        Dim amImode As Boolean

        'update our LEDS:

        'do individual amp mute LEDs & Group mute
        amImode = True
        If myGroup.Mute(0) Then

            BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_on1

        Else

            ' An unmuted channel 1 is repainted only while its button is enabled; channels 2 and 3
            ' are repainted whatever their enabled state.
            If BigPanel.Mute1Button.Enabled Then
                BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_off1

            End If

            amImode = False

        End If

        If myGroup.Mute(1) Then

            BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_on1
        Else

            BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_off1
            amImode = False

        End If

        If myGroup.Mute(2) Then

            BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_on1
        Else

            BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_off1
            amImode = False

        End If


        ' The small mute button has four images: on and off, each with a busy variant that is
        ' shown while the button is disabled.
        If amImode Then
            If BigPanel.MuteallButton.Enabled Then
            End If
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
            BigPanel.MuteallButton.ForeColor = Color.Red
            If TinyPanel.MuteButton.Enabled Then
                TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
            Else
                TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on_busy
            End If

        Else
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
            BigPanel.MuteallButton.ForeColor = Color.White
            If TinyPanel.MuteButton.Enabled Then
                TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
            Else
                TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off_busy
            End If

        End If

        'Now, enable or disable the MUTE ALL Buttons as appropriate
        Dim g As SystemGroupCustomContainerControl = CType(TopLevelControl, SpeakerNetForm).SystemGrouping

        'all kids
        amImode = True
        ' Children whose widget is missing or disabled are ignored; one enabled child with a
        ' disabled small mute button disables this group's mute-all buttons. With no children
        ' amImode stays True and the buttons are enabled.
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then 'ITEM is an amp: look up its widget to determine LED states
                Dim ThisAmp As IAmp
                Dim ThisAmpForm As Amp
                ThisAmp = myGroup.Item(i)
                ThisAmpForm = CType(g.Controls.Item(ThisAmp.Name), Amp)
                If Not ThisAmpForm Is Nothing Then
                    If ThisAmpForm.Enabled Then
                        amImode = amImode And ThisAmpForm.TinyPanel.MuteButton.Enabled
                    End If
                End If

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                'if the kid is a group, check its widget too
                Dim ThisGroup As IGroup
                Dim ThisGroupForm As Group
                ThisGroup = myGroup.Item(i)
                ThisGroupForm = CType(g.Controls.Item(ThisGroup.Name), Group)
                If Not ThisGroupForm Is Nothing Then
                    If ThisGroupForm.Enabled Then
                        amImode = amImode And ThisGroupForm.TinyPanel.MuteButton.Enabled
                    End If
                End If
            End If
        Next
        ' Enabled is only written when it actually changes.
        If Not BigPanel.MuteallButton.Enabled = amImode Then
            BigPanel.MuteallButton.Enabled = amImode
        End If
        If Not TinyPanel.MuteButton.Enabled = amImode Then
            TinyPanel.MuteButton.Enabled = amImode
        End If

    End Sub

    'Function to expand EVERYTHING in the Group (all sub buttons and groups opened at once)

    Public Sub ExpandAll()
        ' Opens this group and every nested group under it. The expand image is set before
        ' PopButton_Click so the small panel matches the open state, and children expand after
        ' this group, so each nested layout starts from the parent's final position.
        Dim I As Integer
        Dim ThisItem As SystemGroupItem

        'now expand us open!
        _GroupOpen = True
        If BitMapEquals(TinyPanel.SignalPresentButton.BackgroundImage, My.Resources.group_expand) Then
        Else
            TinyPanel.SignalPresentButton.BackgroundImage = My.Resources.group_expand
        End If
        PopButton_Click(True)

        'now, go through each item, and, if it is a group, repeat
        For I = 0 To myGroup.ObjectCount - 1


            ' Child widgets are siblings in the same container, found by model name; only children
            ' that are Group widgets recurse.
            ThisItem = Parent.Controls.Item(myGroup.Item(I).Name)

            If TypeOf (ThisItem) Is Group Then
                CType(ThisItem, Group).ExpandAll()
            End If
        Next I


    End Sub


    ''' <summary>
    ''' Handles the small panel's expand toggle. Expanding marks the group open and lays its
    ''' children out under it; collapsing first collapses any open child group and resets its icon,
    ''' then hides every child. Afterwards each open ancestor below the topmost one re-lays out, and
    ''' the container's canvas is shown only while expanded.
    ''' </summary>
    Private Sub PopButton_Click(ByVal Expanded As Boolean) Handles TinyPanel.PopButtonClick
        'We pop outside our or inside us
        Dim OurKid As SystemGroupItem
        Dim NewX, NewY As Integer, parentGroup As IGroup

        If Expanded Then

            NewX = Left + 22
            NewY = Top + Height

            'Everything in the group  needs to become visible, so do it.
            _GroupOpen = True
            ShiftKids()

        Else
            'collapse all kids, and tell any kid groups to collapse as well.
            'Everything in the group  needs to disappear, so do it.
            _GroupOpen = False
            For i As Integer = 0 To myGroup.ObjectCount - 1
                OurKid = CType(Me.Parent.Controls.Item(myGroup.Item(i).Name), SystemGroupItem)
                If TypeOf OurKid Is Group AndAlso CType(OurKid, Group).GroupOpen Then
                    CType(OurKid, Group).TinyPanel.SignalPresentButton.BackgroundImage = My.Resources.group_collapse
                    CType(OurKid, Group).PopButton_Click(False)
                End If
                OurKid.Visible = False
            Next
        End If

        'now, adjust our kids widget location...then see if our parent groups need to be shifted because we popped
        'first our parent
        parentGroup = myGroup.Parent

        ' The loop stops at the ancestor whose Parent is Nothing, so the topmost group is not
        ' re-laid out; myGroup itself must have a parent for this walk.
        While Not parentGroup.Parent Is Nothing
            OurKid = CType(Me.Parent.Controls.Item(parentGroup.Name), SystemGroupItem)
            ' call their kid-shifter IF they popped out too...

            If CType(OurKid, Group).GroupOpen Then
                CType(OurKid, Group).ShiftKids()
            End If

            ' go on up the chain.
            parentGroup = parentGroup.Parent
        End While

        'ensure that the canvas is visible

        DirectCast(Parent, SystemGroupCustomContainerControl).CNCanvas.Visible = Expanded
        DirectCast(Parent, SystemGroupCustomContainerControl).showCanvas = Expanded
        DirectCast(Parent, SystemGroupCustomContainerControl).RedrawCanvas()
    End Sub

    ''' <summary>
    ''' Brings the widget forward and records where the press happened. Left and right presses
    ''' select an unselected widget; Ctrl with a press deselects a selected one; a plain press on a
    ''' selected widget keeps the selection.
    ''' </summary>
    Private Sub infoPanel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TinyPanel.MouseDown, BigPanel.MouseDown
        BringToFront()
        If e.Button = System.Windows.Forms.MouseButtons.Left Or e.Button = System.Windows.Forms.MouseButtons.Right Then
            mousePosn1 = MousePosition

            dragging = True
            ' Change widget selection
            If Not Selected Then
                SetSelected()
            ElseIf My.Computer.Keyboard.CtrlKeyDown Then
                SetDeselected()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Dragging is allowed only when this group is named 'Speaker System' or 'All Loudspeakers' at
    ''' the top, or sits directly inside a group with one of those names. Example: a press at screen
    ''' point (100,200) followed by a move to (104,197) raises ItemMoving with (4,-3).
    ''' </summary>
    Private Sub infoPanel_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TinyPanel.MouseMove, BigPanel.MouseMove
        Dim MovingAllowed As Boolean = False
        'let us only drag if we are in control mode, and we are inside the speaker system or the all loudspeakers group
        If DirectCast(Me.myGroup, IGroup).Parent Is Nothing Then
            MovingAllowed = ((DirectCast(Me.myGroup, IGroup).Name = "Speaker System") Or (DirectCast(Me.myGroup, IGroup).Name = "All Loudspeakers"))
        Else
            MovingAllowed = ((DirectCast(DirectCast(Me.myGroup, IGroup).Parent, IGroup).Name = "Speaker System") Or (DirectCast(DirectCast(Me.myGroup, IGroup).Parent, IGroup).Name = "All Loudspeakers"))
        End If
        If (e.Button = System.Windows.Forms.MouseButtons.Left And MovingAllowed) Then
            dragging = True

            Dim posndelta As Point
            posndelta = MousePosition - CType(mousePosn1, Size)
            mousePosn1 = MousePosition
            RaiseEvent ItemMoving(posndelta)
        End If
    End Sub


    ''' <summary>
    ''' Lays this group's children out in a column under it, indented 22 pixels, and returns the Y
    ''' just below the last laid-out descendant. Example: a group at Top 100 with Height 44 puts its
    ''' first child at 144; an amp of Height 44 moves the next to 188, while a subgroup moves it to
    ''' wherever its own ShiftKids ended. A closed group returns Top plus Height.
    ''' </summary>
    Friend Function ShiftKids() As Integer

        'Once the (this) Group item has been moved, all the Group items that are not real groups must move to
        'where we are now, and/or our children need to move back into the object if they were popped out...

        Dim X As Integer, Y As Integer, OurKid As SystemGroupItem
        X = Left + 22
        Y = Top + Height
        'recursively, go though and show/hide kids, moving them if appropriate

        If GroupOpen Then
            For i As Integer = 0 To myGroup.ObjectCount - 1
                OurKid = CType(Me.Parent.Controls.Item(myGroup.Item(i).Name), SystemGroupItem)
                OurKid.Left = X
                OurKid.Top = Y
                ' Children take this group's background colour and are brought to the front so
                ' other widgets do not cover them.
                OurKid.BackColor = Me.BackColor
                OurKid.Visible = True
                OurKid.BringToFront()

                If TypeOf OurKid Is Group Then
                    Y = CType(OurKid, Group).ShiftKids()

                Else
                    Y = Y + OurKid.Height
                End If
            Next
        End If
        Return Y

    End Function

    Private Sub infopanel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TinyPanel.MouseUp, BigPanel.MouseUp
        If dragging Then
            dragging = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the widget's location in the container's unscrolled coordinates. AutoScrollPosition
    ''' is negative while scrolled, so subtracting it adds the scroll offset back: scrolled down
    ''' 100, a widget shown at (20,50) is stored as (20,150). Without a parent the raw location is
    ''' stored.
    ''' </summary>
    Private Sub Location_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        'tell the model about our new position
        'stick location into 'myGroup'

        If Not Object.Equals(Me.Parent, Nothing) Then
            Dim parentTranslation As Point
            parentTranslation = CType(Me.Parent, ScrollableControl).AutoScrollPosition
            myGroup.FormLocation = Location - CType(parentTranslation, System.Drawing.Size)  'translate 
        Else
            myGroup.FormLocation = Location
        End If

    End Sub
    ''' <summary>
    ''' Both branches end in SetForTiny, because SetForSmall calls it; the mode only chooses the tab
    ''' that opens next and the routing flag. A mode name other than Control, Monitor or Connect
    ''' leaves everything unchanged.
    ''' </summary>
    Public Overrides Sub ViewModeChanged(ByVal ModeName As String)
        Select Case ModeName
            Case "Control", "Monitor"
                _InRouting = False
                If AmTiny Then SetForTiny() Else SetForSmall()
                openingTab = 1

            Case "Connect"
                _InRouting = True
                If AmTiny Then SetForTiny() Else SetForSmall()
                openingTab = 0
        End Select

    End Sub
    ''' <summary>
    ''' Collapses back from the big panel, then re-lays out each open ancestor except the topmost
    ''' one, so siblings below move back into the space the big panel used.
    ''' </summary>
    Private Sub SizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BigPanel.SizeButtonClick
        Dim thisItem As SystemGroupItem
        'resize us...we've already made the routing speaker...


        If AmTiny Then
            SetForTiny()
        Else
            SetForSmall()
        End If

        If myGroup.Parent IsNot Nothing Then 'there are parents


            Dim ParentGroup As IGroup
            ParentGroup = myGroup.Parent
            While ParentGroup.Parent IsNot Nothing
                thisItem = Parent.Controls.Item(ParentGroup.Name)

                If CType(thisItem, Group).GroupOpen Then
                    CType(thisItem, Group).ShiftKids()
                End If
                ParentGroup = ParentGroup.Parent
            End While
        End If

    End Sub

    ''' <summary>
    ''' Renames only when NameInUse is set and the trimmed text is neither empty nor already used;
    ''' otherwise the box reverts to the model name. The check uses the trimmed text, but the
    ''' untrimmed text becomes the name. Control Name and model name change together because
    ''' children and parents find widgets by name.
    ''' </summary>
    Private Sub NameText_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.NameTextTextChanged
        If Not Object.Equals(NameInUse, Nothing) Then
            If Not NameInUse.Invoke(BigPanel.NameText.Text.Trim()) And Not String.IsNullOrEmpty(BigPanel.NameText.Text.Trim()) Then
                Dim newName As String
                Dim buffer As String
                ' The old name is kept for WidgetNameChanged, so listeners can rename their own
                ' entries keyed by it.
                buffer = Name
                newName = BigPanel.NameText.Text
                Text = newName

                Name = newName
                myGroup.Name = newName
                TinyPanel.NameLabel.Text = newName
                BigPanel.NameLabel.Text = newName
                ToolTipGroup.SetToolTip(Me, "Name: " + newName)
                RaiseEvent WidgetNameChanged(buffer, newName)
            Else
                BigPanel.NameText.Text = myGroup.Name
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the group LED command, repaints both wink buttons only when their image differs, then
    ''' copies the state to every descendant widget.
    ''' </summary>
    Private Sub ToggleLEDButton_Click(ByVal LEDOn As Boolean) Handles TinyPanel.WinkButtonClick, BigPanel.ToggleLEDButtonClick
        If LEDOn Then
            myGroup.TurnLEDGroupOn()
            If BitMapEquals(BigPanel.ToggleLEDButton.BackgroundImage, My.Resources.wink_on) Then
            Else
                BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on
            End If
            If BitMapEquals(TinyPanel.WinkButton.BackgroundImage, My.Resources.small_wink_on) Then
            Else
                TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
            End If
        Else
            myGroup.TurnLEDGroupOff()
            If BitMapEquals(BigPanel.ToggleLEDButton.BackgroundImage, My.Resources.wink_off) Then
            Else
                BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
            End If
            If BitMapEquals(TinyPanel.WinkButton.BackgroundImage, My.Resources.small_wink_off) Then
            Else
                TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
            End If

        End If
        PushWink(LEDOn)
    End Sub

    ''' <summary>
    ''' Per-column wink on an array, sent to one member. Columns count from the end of the member
    ''' list: with 3 members, column 0 is item 2 and column 2 is item 0. A column at or past the
    ''' member count is ignored.
    ''' </summary>
    Private Sub BigPanel_ToggleLEDButtonClickIC(ByVal column As Byte, ByVal LEDOn As Boolean) Handles BigPanel.ToggleLEDButtonClickIC
        If LEDOn Then
            If column < myGroup.ObjectCount Then
                CType(myGroup.Item(myGroup.ObjectCount - 1 - column), IIconyx).SendLEDOn(0)
            End If
        Else
            If column < myGroup.ObjectCount Then
                CType(myGroup.Item(myGroup.ObjectCount - 1 - column), IIconyx).SendLEDOff(0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Image-only copy of the wink state through all descendant widgets; amps also update their
    ''' routing panel button, and each subgroup widget repeats the walk for its children.
    ''' </summary>
    Private Sub PushWink(ByVal LEDOn As Boolean)
        'Blink all down the hierarchicial chain
        Dim mySimpleControl As Group, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is RCData.IAmp Then

                Dim newAmp As Amp
                newAmp = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)
                If LEDOn Then
                    newAmp.TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
                    newAmp.BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on
                    newAmp.RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on

                Else
                    newAmp.TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
                    newAmp.BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
                    newAmp.RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off

                End If

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then

                ' Push setting to group
                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)

                If LEDOn Then
                    mySimpleControl.TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
                    mySimpleControl.BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on

                Else
                    mySimpleControl.TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
                    mySimpleControl.BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
                End If

                mySimpleControl.PushWink(LEDOn)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the level box with the stored pink level. The source is switched to pink on the device
    ''' only when the test tone button already shows its on image; otherwise only the box changes.
    ''' </summary>
    Private Sub PinkButton_Click() Handles BigPanel.PinkButtonClick

        BigPanel.TestToneLevelUpDown.Value = myGroup.PinkTone.Gain

        If BitMapEquals(BigPanel.TestTone.BackgroundImage, My.Resources.wink_audio_on) Then

            myGroup.setTestSelect(3) ' 3 == PINK
        End If
    End Sub
    ''' <summary>
    ''' Loads both boxes with the stored sine frequency and level, and switches the source to sine
    ''' only while the test tone button shows its on image.
    ''' </summary>
    Private Sub SineButton_Click() Handles BigPanel.SineButtonClick

        BigPanel.TestToneFreqUpDown.Value = myGroup.SineTone.Frequency
        BigPanel.TestToneLevelUpDown.Value = myGroup.SineTone.Gain

        If BitMapEquals(BigPanel.TestTone.BackgroundImage, My.Resources.wink_audio_on) Then

            myGroup.setTestSelect(2) ' 2 == sine
        End If
    End Sub
    ''' <summary>
    ''' Starting picks pink or sine from whichever button shows its lit image; if neither does, no
    ''' source is sent but the timer still runs. Stopping by hand, or the 5000 ms timer tick, sends
    ''' source 1.
    ''' </summary>
    Private Sub TestTone_Click(ByVal ToneOn As Boolean) Handles BigPanel.TestToneClick

        If ToneOn Then
            If BitMapEquals(BigPanel.PinkButton.BackgroundImage, My.Resources.wink_pink_on) Then
                myGroup.setTestSelect(3)
            ElseIf BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
                myGroup.setTestSelect(2) ' 2 == sine
            End If
            toneTimer.Start()
        Else
            toneTimer.Stop()
            myGroup.setTestSelect(1)
        End If

    End Sub
    ''' <summary>
    ''' A group's wink with audio ends by itself after the timer's five seconds.
    ''' </summary>
    Private Sub toneTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles toneTimer.Tick
        toneTimer.Stop()
        myGroup.setTestSelect(1)
        BigPanel.TestTone.BackgroundImage = My.Resources.wink_audio_off
    End Sub

    ''' <summary>
    ''' Frequency only applies to the sine source: in pink mode nothing happens, and in sine mode
    ''' the model is updated and the value it then holds, not the box value, is copied to
    ''' descendants.
    ''' </summary>
    Private Sub TestToneFrequency_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.TestToneFreqUpDownValueChanged

        If BitMapEquals(BigPanel.PinkButton.BackgroundImage, My.Resources.wink_pink_on) Then
            Return
        End If
        If BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
            myGroup.setSineFreq(CType(BigPanel.TestToneFreqUpDown.Value, Integer))
            PushSineFreq(myGroup.SineTone.Frequency)
        End If
    End Sub
    ''' <summary>
    ''' The level box is shared: it sets the pink level in pink mode and the sine level in sine
    ''' mode, and does nothing when neither button is lit. The value read back from the model is
    ''' pushed down, so any limit the model applies reaches the children.
    ''' </summary>
    Private Sub TestToneLevel_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.TestToneLevelUpDownValueChanged
        If BitMapEquals(BigPanel.PinkButton.BackgroundImage, My.Resources.wink_pink_on) Then
            myGroup.setPinkLevel(CType(BigPanel.TestToneLevelUpDown.Value, Integer))
            PushPinkLevel(myGroup.PinkTone.Gain)
        Else

            If BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
                myGroup.setSineLevel(CType(BigPanel.TestToneLevelUpDown.Value, Integer))
                PushSineLevel(myGroup.SineTone.Gain)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows sine as the selected source on every descendant widget and copies the frequency into
    ''' their boxes; amps and subgroups get the same images.
    ''' </summary>
    Private Sub PushSineFreq(ByVal NewSineFreq As Integer)
        'Push the sine frequency all down the hierarchicial chain
        Dim mySimpleControl As Group, myUnit As Amp, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is RCData.IAmp Then


                myUnit = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)
                myUnit.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_on
                myUnit.BigPanel.SineButton.ForeColor = Color.Lime
                myUnit.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_off

                myUnit.BigPanel.TestToneFreqUpDown.Value = NewSineFreq

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then

                ' Push setting to group

                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)
                mySimpleControl.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_on
                mySimpleControl.BigPanel.SineButton.ForeColor = Color.Lime
                mySimpleControl.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_off

                mySimpleControl.BigPanel.TestToneFreqUpDown.Value = NewSineFreq

                mySimpleControl.PushSineFreq(NewSineFreq)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shows sine as selected on every descendant widget and copies the sine level into their level
    ''' boxes, recursing through subgroups.
    ''' </summary>
    Private Sub PushSineLevel(ByVal NewSineLevel As Integer)
        'tOGGLE sine, toggle pink on all down the hierarchicial chain
        Dim mySimpleControl As Group, myUnit As Amp, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then

                Dim myAmp As IAmp
                myAmp = CType(myGroup.Item(i), IAmp)

                myUnit = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)
                myUnit.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_on
                myUnit.BigPanel.SineButton.ForeColor = Color.Lime

                myUnit.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_off

                myUnit.BigPanel.TestToneLevelUpDown.Value = NewSineLevel


            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                'Set the group button locally, too

                ' Push setting to group
                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)

                mySimpleControl.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_on
                mySimpleControl.BigPanel.SineButton.ForeColor = Color.Lime
                mySimpleControl.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_off

                mySimpleControl.BigPanel.TestToneLevelUpDown.Value = NewSineLevel


                mySimpleControl.PushSineLevel(NewSineLevel)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shows pink as selected on every descendant widget, with the sine button turned off, and
    ''' copies the pink level into their level boxes.
    ''' </summary>
    Private Sub PushPinkLevel(ByVal NewPinkLevel As Integer)
        'selectedPink all down the hierarchicial chain
        Dim mySimpleControl As Group, myUnit As Amp, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then

                Dim myAmp As IAmp
                myAmp = CType(myGroup.Item(i), IAmp)

                myUnit = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)
                myUnit.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_off1
                myUnit.BigPanel.SineButton.ForeColor = Color.White
                myUnit.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_on

                myUnit.BigPanel.TestToneLevelUpDown.Value = NewPinkLevel

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then

                ' Push setting to group
                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)
                mySimpleControl.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_off1
                mySimpleControl.BigPanel.SineButton.ForeColor = Color.White
                mySimpleControl.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_on
                mySimpleControl.BigPanel.TestToneLevelUpDown.Value = NewPinkLevel

                mySimpleControl.PushPinkLevel(NewPinkLevel)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves the whole group by a relative step: the box value minus the current group gain,
    ''' clamped. Example: gain -10 and box -20 give a step of -10; with the lowest member at -95 the
    ''' floor is -5, and with the highest at -3 the ceiling is 3, so the step becomes -5 and the
    ''' group ends at -15.
    ''' </summary>
    Friend Sub BigPanel_GainChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.GainUpDownValueChanged, BigPanel.GainSliderValueChanged
        Dim myDiff As Double, myCurrentLowestGain As Double, myCurrentHighestGain As Double
        'Let's see where we are for group change

        'See if, and how, this will affect our kids
        myCurrentLowestGain = myGroup.GetLowestGain()
        myCurrentHighestGain = myGroup.GetHighestGain()

        myDiff = CType(BigPanel.GainUpDown.Value, Double) - myGroup.Gain
        ' The step stops where the lowest member reaches -100 dB or the highest 0 dB, the range
        ' of every member's gain box.
        myDiff = Math.Min(Math.Max(myDiff, -100 - myCurrentLowestGain), 0 - myCurrentHighestGain)
        Dim currentKeys As Keys = System.Windows.Forms.Control.ModifierKeys
        ' Only Shift held alone moves the group's own gain without touching members or their
        ' widgets; Shift together with another modifier does not match and behaves like no
        ' modifier.
        If currentKeys <> Keys.Shift Then
            myGroup.SetRelativeGain(myDiff)
        End If
        myGroup.Gain += myDiff

        'set relative gain to its proper place.
        myGroup.RelativeGain = myGroup.Gain

        If myGroup.Gain < -50 Then
            BigPanel.GainSlider.Value = -51
        Else
            BigPanel.GainSlider.Value = CInt(myGroup.Gain)
        End If

        BigPanel.GainUpDown.Value = CDec(myGroup.Gain)

        If currentKeys <> Keys.Shift Then
            ' The step is rounded to a whole number before it is pushed, but PushGain only passes
            ' it on; it reads each member's gain from the model.
            PushGain(CInt(myDiff))
        End If

    End Sub

    Friend Sub BigPanel_GainInvertChanged(ByVal InvertOn As Boolean) Handles BigPanel.InputGainInvert
    End Sub

    ''' <summary>
    ''' Refreshes the gain box and slider of every descendant widget from the model, using the same
    ''' -51 slider rule for gains below -50.
    ''' </summary>
    Private Sub PushGain(ByVal diff As Integer)
        'Push the gain all down the hierarchicial chain
        Dim mySimpleControl As Group, myUnit As Amp, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then

                Dim myAmp As IAmp
                myAmp = CType(myGroup.Item(i), IAmp)

                myUnit = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)

                myUnit.BigPanel.GainUpDown.Value = CDec(myAmp.UserGain.Value)
                If myAmp.UserGain.Value < -50 Then
                    myUnit.BigPanel.GainSlider.Value = -51
                Else
                    myUnit.BigPanel.GainSlider.Value = CInt(myAmp.UserGain.Value)
                End If

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then

                ' Push setting to group
                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)

                mySimpleControl.BigPanel.GainUpDown.Value = CType(myGroup.Item(i), IGroup).Gain

                If CType(myGroup.Item(i), IGroup).Gain < -50 Then
                    mySimpleControl.BigPanel.GainSlider.Value = -51
                Else
                    mySimpleControl.BigPanel.GainSlider.Value = CInt(CType(myGroup.Item(i), IGroup).Gain)
                End If
                mySimpleControl.PushGain(diff)

            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and blocks it until the model returns; the wait cursor shows
    ''' meanwhile, and a log line records the save.
    ''' </summary>
    Private Sub saveToDSPButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.saveToDSPButtonClick
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        myGroup.SaveToDSP_Group()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Log("Group '" & Me.Name & "' saved settings to its member DSPs.")

    End Sub

    Private Sub BigPanel_RestartButtonClicked() Handles BigPanel.RestartButtonClicked
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        myGroup.ResetDSP_Group()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Filter edits go to the group model first; then every descendant widget re-reads its own
    ''' data. The filter, dynamics and ducker handlers below all follow this set-then-sync order.
    ''' </summary>
    Private Sub EQBypass_Click(ByVal EQNum As Integer, ByVal BypassOn As Boolean) Handles BigPanel.EQBypassClick
        'set the value on Our DSP 
        myGroup.SetEQBypass(EQNum, BypassOn)

        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub
    Private Sub EQ_FreqChanged(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles BigPanel.FreqPEQValueChanged

        'set the value on Our DSP 
        myGroup.SetEQFreq(EQNum, NewValue)

        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub
    Private Sub EQ_BndwChanged(ByVal EQNum As Integer, ByVal NewValue As Double) Handles BigPanel.BndwPEQValueChanged

        'set the value on Our DSP 
        myGroup.SetEQBndw(EQNum, NewValue)


        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub

    Private Sub EQ_GainChanged(ByVal EQNum As Integer, ByVal NewValue As Double) Handles BigPanel.GainPEQValueChanged

        'set the value on Our DSP 
        myGroup.SetEQGain(EQNum, NewValue)

        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub


    Private Sub HighPassBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.HighPassBypassClick
        'set the value on Our DSP 
        myGroup.SetHighPassBypass(BypassOn)

        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub

#Region "Event Handlers"

    Private Sub HighPass_TypeChanged(ByVal NewType As String) Handles BigPanel.HighPassTypeChanged

        myGroup.SetHighPassType(NewType)
        SyncGroupControlData()

    End Sub

    Private Sub HighPass_SlopeChanged(ByVal NewSlope As Integer) Handles BigPanel.HighPassSlopeChanged

        myGroup.SetHighPassSlope(NewSlope)
        SyncGroupControlData()

    End Sub

    Private Sub HighPass_FreqChanged(ByVal NewFreq As Integer) Handles BigPanel.HighPassFreqChanged

        myGroup.SetHighPassFreq(NewFreq)
        SyncGroupControlData()

    End Sub

    Private Sub LowPassBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.LowPassBypassClick

        myGroup.SetLowPassBypass(BypassOn)
        SyncGroupControlData()

    End Sub

    Private Sub LowPass_TypeChanged(ByVal NewType As String) Handles BigPanel.LowPassTypeChanged

        myGroup.SetLowPassType(NewType)
        SyncGroupControlData()

    End Sub

    Private Sub LowPass_SlopeChanged(ByVal NewSlope As Integer) Handles BigPanel.LowPassSlopeChanged

        myGroup.SetLowPassSlope(NewSlope)
        SyncGroupControlData()

    End Sub

    Private Sub LowPass_FreqChanged(ByVal NewFreq As Integer) Handles BigPanel.LowPassFreqChanged

        myGroup.SetLowPassFreq(NewFreq)
        SyncGroupControlData()

    End Sub

    Private Sub HighShelfBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.HighShelfBypassClick

        myGroup.SetHighShelfBypass(BypassOn)
        SyncGroupControlData()

    End Sub

    Private Sub HighshelfFrequency_Changed(ByVal NewFreq As Integer) Handles BigPanel.HighShelfFreqChanged

        myGroup.SetHighShelfFreq(NewFreq)
        SyncGroupControlData()

    End Sub

    Private Sub HighshelfGainValue_Changed(ByVal NewGain As Double) Handles BigPanel.HighShelfGainChanged

        myGroup.SetHighShelfGain(NewGain)
        SyncGroupControlData()

    End Sub

    Private Sub LowShelfBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.LowShelfBypassClick

        myGroup.SetLowShelfBypass(BypassOn)
        SyncGroupControlData()

    End Sub

    Private Sub LowshelfFrequency_Changed(ByVal NewFreq As Integer) Handles BigPanel.LowShelfFreqChanged

        myGroup.SetLowShelfFreq(NewFreq)
        SyncGroupControlData()

    End Sub

    Private Sub LowshelfGainValue_Changed(ByVal NewGain As Double) Handles BigPanel.LowShelfGainChanged

        myGroup.SetLowShelfGain(NewGain)
        SyncGroupControlData()

    End Sub

    ''' <summary>
    ''' Bypass-all only touches sections this group uses that are not yet bypassed, and records each
    ''' one in BypassAllList. Un-bypass restores only the recorded ones, so a filter the user had
    ''' bypassed beforehand stays bypassed. Example: with EQ3 already bypassed, bypass-all does not
    ''' record it and un-bypass leaves it bypassed.
    ''' </summary>
    Private Sub BigPanel_BypassAllFiltersButtonClick(ByVal BypassAllOn As Boolean) Handles BigPanel.BypassAllFiltersButtonClick

        If BypassAllOn Then

            'Bypass all.
            If myGroup.isAttributeInUse("HighPass") And Not myGroup.UserHighPass.Bypass Then myGroup.SetHighPassBypass(True) : BypassAllList.HighPass = True
            If myGroup.isAttributeInUse("LowShelf") And Not myGroup.UserLowShelf.Bypass Then myGroup.SetLowShelfBypass(True) : BypassAllList.LowShelf = True
            If myGroup.isAttributeInUse("EQ1") And Not myGroup.UserEqualizer(0).Bypass Then myGroup.SetEQBypass(1, True) : BypassAllList.EQ1 = True
            If myGroup.isAttributeInUse("EQ2") And Not myGroup.UserEqualizer(1).Bypass Then myGroup.SetEQBypass(2, True) : BypassAllList.EQ2 = True
            If myGroup.isAttributeInUse("EQ3") And Not myGroup.UserEqualizer(2).Bypass Then myGroup.SetEQBypass(3, True) : BypassAllList.EQ3 = True
            If myGroup.isAttributeInUse("EQ4") And Not myGroup.UserEqualizer(3).Bypass Then myGroup.SetEQBypass(4, True) : BypassAllList.EQ4 = True
            If myGroup.isAttributeInUse("EQ5") And Not myGroup.UserEqualizer(4).Bypass Then myGroup.SetEQBypass(5, True) : BypassAllList.EQ5 = True
            If myGroup.isAttributeInUse("EQ6") And Not myGroup.UserEqualizer(5).Bypass Then myGroup.SetEQBypass(6, True) : BypassAllList.EQ6 = True
            If myGroup.isAttributeInUse("EQ7") And Not myGroup.UserEqualizer(6).Bypass Then myGroup.SetEQBypass(7, True) : BypassAllList.EQ7 = True
            If myGroup.isAttributeInUse("EQ8") And Not myGroup.UserEqualizer(7).Bypass Then myGroup.SetEQBypass(8, True) : BypassAllList.EQ8 = True
            If myGroup.isAttributeInUse("HighShelf") And Not myGroup.UserHighShelf.Bypass Then myGroup.SetHighShelfBypass(True) : BypassAllList.HighShelf = True
            If myGroup.isAttributeInUse("LowPass") And Not myGroup.UserLowPass.Bypass Then myGroup.SetLowPassBypass(True) : BypassAllList.LowPass = True

        Else

            'UnBypass what was bypassed before
            If myGroup.isAttributeInUse("HighPass") And BypassAllList.HighPass Then myGroup.SetHighPassBypass(False)
            If myGroup.isAttributeInUse("LowShelf") And BypassAllList.LowShelf Then myGroup.SetLowShelfBypass(False)
            If myGroup.isAttributeInUse("EQ1") And BypassAllList.EQ1 Then myGroup.SetEQBypass(1, False)
            If myGroup.isAttributeInUse("EQ2") And BypassAllList.EQ2 Then myGroup.SetEQBypass(2, False)
            If myGroup.isAttributeInUse("EQ3") And BypassAllList.EQ3 Then myGroup.SetEQBypass(3, False)
            If myGroup.isAttributeInUse("EQ4") And BypassAllList.EQ4 Then myGroup.SetEQBypass(4, False)
            If myGroup.isAttributeInUse("EQ5") And BypassAllList.EQ5 Then myGroup.SetEQBypass(5, False)
            If myGroup.isAttributeInUse("EQ6") And BypassAllList.EQ6 Then myGroup.SetEQBypass(6, False)
            If myGroup.isAttributeInUse("EQ7") And BypassAllList.EQ7 Then myGroup.SetEQBypass(7, False)
            If myGroup.isAttributeInUse("EQ8") And BypassAllList.EQ8 Then myGroup.SetEQBypass(8, False)
            If myGroup.isAttributeInUse("HighShelf") And BypassAllList.HighShelf Then myGroup.SetHighShelfBypass(False)
            If myGroup.isAttributeInUse("LowPass") And BypassAllList.LowPass Then myGroup.SetLowPassBypass(False)

            'Turn off the bypass flags on the list now that values are set.
            TurnOffBypassList()

        End If

        ' SyncControlData refreshes this widget's own filter tab, including the bypass-all image,
        ' and SyncGroupControlData refreshes the descendants.
        SyncControlData()
        SyncGroupControlData()

    End Sub

    Private Sub Attack_Changed(ByVal NewAttack As Double) Handles BigPanel.AttackUpDownValueChanged

        myGroup.SetAttackTime(CInt(NewAttack))
        SyncGroupControlData()

    End Sub

    Private Sub MakeUpGain_Changed(ByVal NewMakeUp As Double) Handles BigPanel.MakeUpGainUpDownValueChanged

        ' Make-up gain is not sent while the compressor is bypassed, but descendants still resync.
        If Not myGroup.Compressor.Bypass Then myGroup.SetMakeUpGain(NewMakeUp)
        SyncGroupControlData()

    End Sub

    Private Sub CompressorBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.BypassCompressorButtonClick

        myGroup.SetCompressorBypass(BypassOn)
        SyncGroupControlData()

    End Sub

    Private Sub Ratio_Changed(ByVal NewRatio As Integer) Handles BigPanel.RatioUpDownValueChanged

        myGroup.SetRatio(NewRatio)
        SyncGroupControlData()

    End Sub

    Private Sub Release_Changed(ByVal NewRelease As Double) Handles BigPanel.ReleaseUpDownValueChanged

        myGroup.SetRelease(CInt(NewRelease))
        SyncGroupControlData()

    End Sub

    Private Sub SoftKnee_Changed(ByVal NewKnee As Double) Handles BigPanel.SoftUpDownValueChanged

        myGroup.SetSoftKnee(CInt(NewKnee))
        SyncGroupControlData()

    End Sub

    Private Sub Threshold_Changed(ByVal NewThreshold As Double) Handles BigPanel.ThresholdUpDownValueChanged

        myGroup.SetThreshold(CInt(NewThreshold))
        SyncGroupControlData()

    End Sub

    'Delay is considered an absolute delay for CIC arrays, but relative for 
    'other group/amp collections
    Friend Sub BigPanel_DelayChanged(ByVal NewValue As Double) Handles BigPanel.DelayUpDownValueChanged

        ' For non-array groups the change is a relative step applied to every member, limited so
        ' the lowest member does not go below 0 and the highest not above 18.
        If TypeOf myGroup Is CICArray Then
            myGroup.SetAbsoluteDelay(NewValue)
            SyncGroupControlData()
        Else
            Dim maxSubDiff As Double
            Dim maxAllowedToMax As Double
            Dim minAllowedToMin As Double
            Dim actualDiff As Double

            minAllowedToMin = myGroup.GetLowestDelay
            maxAllowedToMax = myGroup.GetHighestDelay
            actualDiff = NewValue - myGroup.Delay

            ' Example: lowest member at 2, group at 5 and a new value of 1 give a step of -4,
            ' which would take that member to -2; the step becomes -2 and the status bar reports
            ' the limit.
            If actualDiff < 0 Then
                'The maximum decrementability of any subgroup delays is the difference between it and the lowest delay'd one
                maxSubDiff = minAllowedToMin
                If (actualDiff + maxSubDiff) < 0 Then
                    actualDiff = -(maxSubDiff)
                    With CType(Me.TopLevelControl, SpeakerNetForm) : .StatusLabel.Text = "Member amp/subgroup hit lower limit. Delay adjusted accordingly." : End With
                End If
            ElseIf actualDiff > 0 Then
                'The maximum incrementability of any subgroup delays is the difference between it and the highest delay'd one
                maxSubDiff = (18 - maxAllowedToMax)
                'And here we do opposite since... well, we're going in the opposite direction.
                If ((maxAllowedToMax + actualDiff) > 18) Then
                    ' Example: with the highest member at 16, a step of +5 would reach 21, above
                    ' 18, so the step becomes 2 and the status bar reports it.
                    actualDiff = 18 - (maxAllowedToMax)
                    With CType(Me.TopLevelControl, SpeakerNetForm) : .StatusLabel.Text = "Member amp/subgroup hit upper limit. Delay adjusted accordingly." : End With
                End If
            End If
            ' The group's delay moves by the clamped amount, not the requested one, and PushDelay
            ' alone moves the members (CGroup.SetRelativeDelay would move them a second time). If
            ' the new value equals the current delay, actualDiff is 0 and members are pushed 0.
            ' Members only get a whole number: CInt rounds half to even, so 0.5 pushes 0 and 1.5
            ' pushes 2.
            myGroup.Delay += actualDiff

            'Set delay on Control Panel windows
            If BigPanel.TabFilters Is BigPanel.MainTabs.SelectedTab Then
                ' Only the filters tab, when selected, is updated directly; other tabs pick up the
                ' value when they next sync.
                BigPanel._ControlPanel.DelayUpDown.Value = CDec(myGroup.Delay)
                BigPanel._ControlPanel.DelaySlider.Value = CInt(myGroup.Delay)
            End If

            'Now update all the members' delays
            PushDelay(CInt(actualDiff))

        End If

    End Sub

    'Invoked for each member when we change the relative delay of the whole group. This makes it so if we have a subgroup with an amp
    'that's on 2ms, and the subgroup is on 5ms, and the group is on 2ms, if the user drags group delay to 3ms, the subgroup will get
    'set to 4ms and the amp will get set to 1ms. This is how BeamWare1/ICs had live delays by default.
    Private Sub PushDelay(ByVal diff As Integer)

        ' Children are looked up in the top-level SystemGrouping container, so every child must
        ' have a widget there under its model name.
        Dim sg As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping

        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then
                'It's an amp. Change its absolute delay (only check for valid value if it's in the custom XML) and update the object
                'Change its total delay measurement
                Dim thing As IAmp = DirectCast(myGroup.Item(i), IAmp)
                Dim AmpControl As Amp = DirectCast(sg.Controls.Item(thing.Name), Amp)
                ' Amps hold a total delay: the step is added, SetDelays recomputes it and the amp
                ' widget re-reads. Subgroups shift their Delay by the same step, resync, and pass
                ' the step on, so every level of the tree moves by the same amount.
                thing.TotalDelay += diff
                thing.SetDelays()
                AmpControl.SyncControlData()
            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                'It's a group. Change its absolute delay and update the object
                Dim thing As IGroup = DirectCast(myGroup.Item(i), IGroup)
                Dim GControl As Group = DirectCast(sg.Controls.Item(thing.Name), Group)
                thing.Delay += diff
                GControl.SyncControlData()
                GControl.PushDelay(diff)
            End If
        Next

    End Sub

    'Tell subgroup members to sync control data again when the group's changes
    Friend Sub SyncGroupControlData()

        ' Walks the whole tree: each amp widget re-reads its data, and each subgroup widget
        ' re-reads and then repeats the walk for its own children. Every child must have a widget
        ' under its model name, or the call on the missing widget fails.
        Dim sg As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping

        'Sync amp/subgroup control data
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then
                Dim thing As IAmp = DirectCast(myGroup.Item(i), IAmp)
                Dim AmpControl As Amp = DirectCast(sg.Controls.Item(thing.Name), Amp)
                AmpControl.SyncControlData()
            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                Dim thing As IGroup = DirectCast(myGroup.Item(i), IGroup)
                Dim GroupControl As Group = DirectCast(sg.Controls.Item(thing.Name), Group)
                GroupControl.SyncControlData()
                GroupControl.SyncGroupControlData()
            End If
        Next

        'Tell the System Tuning Window to update
        If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()

    End Sub

    ''' <summary>
    ''' Maps the checked main input radio to the code SetInput takes: None 0, Calrilix1 1, Calrilix2
    ''' 2, Analog1 3, AES1 4, Analog2 5, AES2 6. If no radio is checked the code is 0.
    ''' </summary>
    Private Sub Input_Changed() Handles BigPanel.MainInputChanged

        Dim MainChoice As Integer
        If BigPanel._ConnectPanel.RadioMainNone.Checked = True Then
            MainChoice = 0
        ElseIf BigPanel._ConnectPanel.RadioMainAnalog1.Checked = True Then
            MainChoice = 3
        ElseIf BigPanel._ConnectPanel.RadioMainAnalog2.Checked = True Then
            MainChoice = 5
        ElseIf BigPanel._ConnectPanel.RadioMainCalrilix1.Checked = True Then
            MainChoice = 1
        ElseIf BigPanel._ConnectPanel.RadioMainCalrilix2.Checked = True Then
            MainChoice = 2
        ElseIf BigPanel._ConnectPanel.RadioMainAES1.Checked = True Then
            MainChoice = 4
        ElseIf BigPanel._ConnectPanel.RadioMainAES2.Checked = True Then
            MainChoice = 6
        End If
        myGroup.SetInput(MainChoice)

    End Sub

    ''' <summary>
    ''' Uses the same radio-to-code table as Input_Changed, for the priority input, and sends it
    ''' with SetDucker.
    ''' </summary>
    Private Sub Ducker_Changed() Handles BigPanel.PriorityInputChanged

        Dim DuckerChoice As Integer
        If BigPanel._ConnectPanel.RadioPriorityNone.Checked = True Then
            DuckerChoice = 0
        ElseIf BigPanel._ConnectPanel.RadioPriorityAnalog1.Checked = True Then
            DuckerChoice = 3
        ElseIf BigPanel._ConnectPanel.RadioPriorityAnalog2.Checked = True Then
            DuckerChoice = 5
        ElseIf BigPanel._ConnectPanel.RadioPriorityCalrilix1.Checked = True Then
            DuckerChoice = 1
        ElseIf BigPanel._ConnectPanel.RadioPriorityCalrilix2.Checked = True Then
            DuckerChoice = 2
        ElseIf BigPanel._ConnectPanel.RadioPriorityAES1.Checked = True Then
            DuckerChoice = 4
        ElseIf BigPanel._ConnectPanel.RadioPriorityAES2.Checked = True Then
            DuckerChoice = 6
        End If
        myGroup.SetDucker(DuckerChoice)

    End Sub

    'Tell subgroup members to sync control data again when the group's changes
    Friend Sub SyncGroupConnectData()

        ' Walks the tree like SyncGroupControlData, but for connect data; each widget refreshes
        ' only if its IO tab is visible.
        Dim sg As SystemGroupCustomContainerControl = CType(Me.TopLevelControl, SpeakerNetForm).SystemGrouping


        'Sync amp/subgroup connect data
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then
                Dim thing As IAmp = DirectCast(myGroup.Item(i), IAmp)
                Dim AmpControl As Amp = DirectCast(sg.Controls.Item(thing.Name), Amp)
                AmpControl.SyncConnectData()
            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                Dim thing As IGroup = DirectCast(myGroup.Item(i), IGroup)
                Dim GroupControl As Group = DirectCast(sg.Controls.Item(thing.Name), Group)
                GroupControl.SyncConnectData()
                GroupControl.SyncGroupConnectData()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Opens the steering window for an array. A hidden window is replaced by a new one each time;
    ''' its write controls follow whether the array is online, and the preset range is set from the
    ''' model and member count before the array's stored steering is loaded into it. A window
    ''' already visible is just brought to the front.
    ''' </summary>
    Private Sub BigPanel_BeamButton_Clicked() Handles BigPanel.BeamButton_Clicked

        Me.Cursor = Cursors.WaitCursor
        Dim arrayGroup As CICArray

        If (_BeamAimingWindow Is Nothing) Then

            _BeamAimingWindow = New BeamAimingWindow
            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
            BeamWare1.LineArrayApplication.DisableCalculations = False

        End If

        If Not _BeamAimingWindow.Visible Then

            'SET UP ARRAY in Beamware
            arrayGroup = DirectCast(myGroup, RCData.CICArray)
            _BeamAimingWindow = New BeamAimingWindow
            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
            BeamWare1.LineArrayApplication.DisableCalculations = False

            'Don't allow writing to the array if it isn't connected
            _BeamAimingWindow.WritePresetButton.Enabled = CType(myGroup, CICArray).Alive
            _BeamAimingWindow.PresetToWrite.Enabled = CType(myGroup, CICArray).Alive

            ' ICLiveR arrays with fewer than three members start at preset 4. Any model containing
            ' 'ICL' then shifts both limits by 10 per member: with two members a minimum of 1
            ' becomes 21.
            If arrayGroup.ICType.Equals("ICLiveR") And arrayGroup.ObjectCount < 3 Then
                _BeamAimingWindow.PresetToWrite.Minimum = 4
            Else
                _BeamAimingWindow.PresetToWrite.Minimum = 1
            End If

            If arrayGroup.ICType.Contains("ICL") Then
                _BeamAimingWindow.PresetToWrite.Maximum += (10 * arrayGroup.ObjectCount)
                _BeamAimingWindow.PresetToWrite.Minimum += (10 * arrayGroup.ObjectCount)
            End If

            'Only unfold into beamware form if it's been done fresh
            If arrayGroup.HWDataMatch And Not (DirectCast(arrayGroup.Item(0), IIconyx)).HardwareData(0).All(Function(e) e = 0) Then
                ' Steering is read from the first member only, and only when HWDataMatch is set
                ' and its hardware data is not all zero; otherwise the window opens with the
                ' project's current settings.
                Dim HWData As Byte() = DirectCast(arrayGroup.Item(0), IIconyx).HardwareData(0)
                Dim HWExtraData As Byte() = DirectCast(arrayGroup.Item(0), IIconyx).HardwareExtraData(0)
                Dim FPData As Byte() = DirectCast(arrayGroup.Item(0), IIconyx).HardwareFPData(0)
                ' The array type is held in the low five bits of byte 6 of the hardware data.
                Dim HWArrayType As RHArrayType = (HWData(6) And &H1F)
                Dim colData As New BeamWare2.Communication.RHColumnData(HWData)
                If HWArrayType = 0 And HWData(29) = HWData(126) Then HWArrayType = arrayGroup.RHArray.ArrayType
                ' A stored type that differs from the project's, on a live array whose data has at
                ' least one lobe, is reported and not loaded into the project.
                If HWArrayType <> arrayGroup.RHArray.ArrayType And arrayGroup.Alive And colData.lobes.Count > 0 Then
                    Dim DAMsg As String = "Your master device was previously set up as a different type of array. Writing to your device will erase these settings"
                    MsgBox(DAMsg, MsgBoxStyle.MsgBoxSetForeground)
                Else
                    colData.ArrayLabel = arrayGroup.Name        'Set array name in special case (0,6,29,126 condition above) as well as general case.
                    ' Focus-point data and extra data are applied only when they are not all zero,
                    ' so blank blocks do not overwrite the project.
                    If Not FPData.All(Function(e) e = 0) Then
                        colData.DecodeFP(FPData) 'Added function for Beamware 2 lib v.1.0.0.14 change
                    End If
                    If colData.lobes.Count = 0 Then            'Explicit array type assignment in case not set in FP for some reason.
                        colData.ArrayType = arrayGroup.RHArray.ArrayType
                    End If
                    arrayGroup.RHArray.UpdateFromHardware(colData)
                    If Not HWExtraData.All(Function(e) e = 0) Then
                        arrayGroup.ApplyBW1ExtraData(HWExtraData) 'ATK,RNG,RESO Variables
                    End If
                End If
            End If

            _BeamAimingWindow.Text = "Beam Steering for '" + Me.Name + "'"
            arrayGroup.RHArray.Description = arrayGroup.Name
            _BeamAimingWindow.LineArrayApplication.setProjectProperties(arrayGroup.RHArray.BeamWare1Properties)
            _BeamAimingWindow.Show()
            Me.Cursor = Cursors.Default

        Else

            _BeamAimingWindow.Select()
        End If

        Me.Cursor = Cursors.Default


    End Sub

    Public Event ShowIconyxOptions As ShowIconyxOptionsEventHandler

    ''' <summary>
    ''' Adapts the window's ShowOptions signature to this widget's parameterless ShowIconyxOptions
    ''' event; both arguments are dropped.
    ''' </summary>
    Private Sub RaiseShowIconyxOptions(ByVal msg As String, ByVal e As Object)

        RaiseEvent ShowIconyxOptions()

    End Sub



    ' This function is called cyclically by the communication application (mainline)
    Private Sub ChangeTheTemp(ByVal newTemp As Integer)

        ' HOT is shown from 190 °F, or that threshold converted in metric mode; below it both
        ' remaining bands show OK. Readings under 55 show '--' and leave the meter and labels
        ' unchanged.
        Dim tempYellowThreshold As Integer = 190
        Dim tempGreenThreshold As Integer = 180

        Dim tempUnits As String = "F"
        If MainPreferences.Measurement = Prefs.MeausurementSystem.Metric Then
            tempUnits = "C"
        End If

        If newTemp < 55 Then
            BigPanel.Temperature.Text = "--"
        Else

            Dim oldTemp As Integer
            If BigPanel.Temperature.Text <> "--" Then
                Integer.TryParse(BigPanel.Temperature.Text, oldTemp)
            Else
                oldTemp = 0
            End If

            'Meter always counts in Fahrenheit, even if it's displaying centigrade.
            If newTemp < (BigPanel.TempMeter.MinimumValue + 1) And newTemp > 0 Then
                ' Positive readings below the meter's floor are drawn one step above it; the meter
                ' peak is always in Fahrenheit, in either display mode.
                BigPanel.TempMeter.Peak = BigPanel.TempMeter.MinimumValue + 1
            Else
                BigPanel.TempMeter.Peak = newTemp
            End If

            BigPanel.TempMeter.Refresh()

            'Numerical temperature value needs to display in right measurement system.
            Dim newDisplayTemp As Integer = newTemp
            ' The two thresholds are converted together with the reading, so the comparison below
            ' stays in one unit.
            If MainPreferences.Measurement = Prefs.MeausurementSystem.Metric Then
                newDisplayTemp = CType(FahrenheitToCentigrade(newTemp), Integer)
                tempYellowThreshold = CType(FahrenheitToCentigrade(tempYellowThreshold), Integer)
                tempGreenThreshold = CType(FahrenheitToCentigrade(tempGreenThreshold), Integer)
            End If

            BigPanel.Temperature.Text = newDisplayTemp

            If newDisplayTemp >= tempYellowThreshold Then
                BigPanel.LabelTempDeg.BackColor = System.Drawing.Color.Red
                BigPanel.LabelTempDeg.Text = "HOT"
            ElseIf (newDisplayTemp >= tempGreenThreshold And newDisplayTemp < tempYellowThreshold) Then
                BigPanel.LabelTempDeg.BackColor = System.Drawing.Color.Transparent
                BigPanel.LabelTempDeg.Text = "OK"
            Else
                BigPanel.LabelTempDeg.BackColor = System.Drawing.Color.Transparent
                BigPanel.LabelTempDeg.Text = "OK"
            End If

        End If

    End Sub

    ' This function is called by Application cyclically.
    Public Sub ICOpenDriverDataReady(ByRef sender As Object)

        Dim thisIconyxCoupler As IIconyx
        Dim thisIconyxCICArray As CICArray
        Dim ThisICID As Integer
        Dim amplifierNum As Integer
        Dim modulesPerAmp As Integer 'redundant but nevermind
        Dim tempLabel As AntiAliasLabel
        Dim tempUnitsLabel As AntiAliasLabel
        Dim index As Integer
        Dim thisLabel As Label

        ' Device callbacks arrive off the UI thread; the call is re-posted through Invoke with the
        ' same sender, and a failure such as a disposed widget is ignored.
        If InvokeRequired Then
            Try
                Invoke(New SenderObjectDelegate(AddressOf ICOpenDriverDataReady), sender)
            Catch
                'This section intentionally left blank
            End Try

        Else

            'cast sender
            thisIconyxCoupler = DirectCast(sender, IIconyx)
            thisIconyxCICArray = CType(myGroup, CICArray)

            ' The array temperature is refreshed on every callback, whichever tab is shown.
            ChangeTheTemp(thisIconyxCICArray.Temperature)

            If BigPanel.TabSuperviseIC Is BigPanel.MainTabs.SelectedTab Then

                ' Status panels are numbered from the end of the member list: with 3 members, the
                ' member at index 0 updates panel 3. A sender that is not a member leaves ThisICID
                ' at -1, so amplifierNum is 0 and the method ends.
                ThisICID = -1
                For index = 0 To myGroup.ObjectCount - 1
                    If ReferenceEquals(sender, myGroup.Item(index)) Then
                        ThisICID = (myGroup.ObjectCount - 1) - index
                        Exit For
                    End If
                Next 'index

                amplifierNum = ThisICID + 1 'external amp number starts at 1
                If amplifierNum = 0 Then Exit Sub

                ' Get shortcut to device information controls
                tempLabel = DirectCast(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" + amplifierNum.ToString).Controls("ICTemperature" + amplifierNum.ToString), AntiAliasLabel)
                tempUnitsLabel = DirectCast(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" + amplifierNum.ToString).Controls("LabelTempDegIC" + amplifierNum.ToString), AntiAliasLabel)

                ' Display value for Celsius vs. Fahrenheit
                If MainPreferences.Measurement = Prefs.MeausurementSystem.Metric Then
                    ' Example: 104 °F gives (104 - 32) × 5 / 9 = 40 °C; results are rounded to the
                    ' nearest whole degree.
                    tempLabel.Text = CStr(Math.Round(((thisIconyxCoupler.Temperatures(0) - 32) * 5) / 9))
                    tempUnitsLabel.Text = "C"
                Else
                    tempLabel.Text = CStr(thisIconyxCoupler.Temperatures(0))
                    tempUnitsLabel.Text = "F"
                End If

                'find and update driver indicators
                For modulesPerAmp = 1 To 8
                    ' Eight driver lights per device, where light n shows DriverOpenStatus(n - 1):
                    ' False draws the green image and True the red one.
                    thisLabel = DirectCast(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" + amplifierNum.ToString).Controls("IC" + amplifierNum.ToString + "Light" + modulesPerAmp.ToString), Label)

                    If thisIconyxCoupler.DriverOpenStatus(modulesPerAmp - 1) = False Then
                        If GlobalFunctions.BitMapEquals(CType(thisLabel.Image, Bitmap), My.Resources.supervise_green) = False Then
                            thisLabel.Image = My.Resources.supervise_green_IC
                            thisLabel.Refresh()
                        End If
                    Else
                        If GlobalFunctions.BitMapEquals(CType(thisLabel.Image, Bitmap), My.Resources.supervise_red) = False Then
                            thisLabel.Image = My.Resources.supervise_red_IC
                            thisLabel.Refresh()
                        End If
                    End If
                Next 'modulesPerAmp

            End If

        End If

    End Sub

#End Region

#Region "Group Check Boxes Handlers"

    ''' <summary>
    ''' Checking makes the input a group setting: the group marks it used before the members' copies
    ''' are disabled and cleared, and only then resends its stored input. Unchecking hands it back
    ''' to the members, but only while the group has it enabled. Both paths resync the members' IO
    ''' tabs.
    ''' </summary>
    Private Sub InputCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.InputCheck_Changed

        If Checked Then
            myGroup.UseAttribute("Input")
            myGroup.DisableAttributeInGroup("Input")
            myGroup.UnUseAttributeInGroup("Input")
            myGroup.SetInput(myGroup.MainInputSelect)
            SyncGroupConnectData()
        Else
            If myGroup.isAttributeEnabled("Input") Then
                myGroup.UnUseAttribute("Input")
                myGroup.EnableAttributeInGroup("Input")
                SyncGroupConnectData()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same order as InputCheck_Changed for the priority input: mark used, disable and clear on
    ''' members, then resend the group's stored value.
    ''' </summary>
    Private Sub DuckerCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.DuckerCheck_Changed

        If Checked Then
            myGroup.UseAttribute("Ducker")
            myGroup.DisableAttributeInGroup("Ducker")
            myGroup.UnUseAttributeInGroup("Ducker")
            myGroup.SetDucker(myGroup.AuxChannelSelect)
            SyncGroupConnectData()
        Else
            If myGroup.isAttributeEnabled("Ducker") Then
                myGroup.UnUseAttribute("Ducker")
                myGroup.EnableAttributeInGroup("Ducker")
                SyncGroupConnectData()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checking resends every stored compressor parameter after taking the attribute, with bypass
    ''' last; unchecking returns the compressor to the members' own settings.
    ''' </summary>
    Private Sub CompressorCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.CompressorCheck_Changed

        If Checked Then
            myGroup.UseAttribute("Compressor")
            myGroup.DisableAttributeInGroup("Compressor")
            myGroup.UnUseAttributeInGroup("Compressor")
            myGroup.SetAttackTime(CInt(myGroup.Compressor.AttackTime))
            myGroup.SetRatio(CInt(myGroup.Compressor.Ratio))
            myGroup.SetRelease(CInt(myGroup.Compressor.ReleaseTime))
            myGroup.SetSoftKnee(CInt(myGroup.Compressor.SoftKnee))
            myGroup.SetThreshold(CInt(myGroup.Compressor.Threshold))
            myGroup.SetCompressorBypass(myGroup.Compressor.Bypass)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("Compressor") Then
                myGroup.UnUseAttribute("Compressor")
                myGroup.EnableAttributeInGroup("Compressor")
                SyncGroupControlData()
            End If
        End If

    End Sub

    ''' <summary>
    ''' EQNum counts from 1 in attribute names and setters and from 0 in UserEqualizer. Unchecking
    ''' marks the group's copy as bypassed before handing the band back to the members.
    ''' </summary>
    Private Sub EQCheck_Changed(ByVal EQNum As Integer, ByVal Checked As Boolean) Handles BigPanel.EQCheck_Changed

        If Checked Then
            myGroup.UseAttribute("EQ" + EQNum.ToString)
            myGroup.DisableAttributeInGroup("EQ" + EQNum.ToString)
            myGroup.UnUseAttributeInGroup("EQ" + EQNum.ToString)
            myGroup.SetEQBypass(EQNum, myGroup.UserEqualizer(EQNum - 1).Bypass)
            myGroup.SetEQBndw(EQNum, myGroup.UserEqualizer(EQNum - 1).Bandwidth)
            myGroup.SetEQFreq(EQNum, myGroup.UserEqualizer(EQNum - 1).Frequency)
            myGroup.SetEQGain(EQNum, myGroup.UserEqualizer(EQNum - 1).Gain)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("EQ" + EQNum.ToString) Then
                myGroup.UserEqualizer(EQNum - 1).Bypass = True 'A bug forces us to do this. (getEQBypassDefault always returns false) Doing it manually.
                myGroup.UnUseAttribute("EQ" + EQNum.ToString)
                myGroup.EnableAttributeInGroup("EQ" + EQNum.ToString)
                SyncGroupControlData()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checking resends bypass, frequency, type and slope of the stored high-pass; unchecking
    ''' bypasses the group's copy and hands it back.
    ''' </summary>
    Private Sub HighPassCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.HighPassCheck_Changed

        If Checked Then
            myGroup.UseAttribute("HighPass")
            myGroup.DisableAttributeInGroup("HighPass")
            myGroup.UnUseAttributeInGroup("HighPass")
            myGroup.SetHighPassBypass(myGroup.UserHighPass.Bypass)
            myGroup.SetHighPassFreq(myGroup.UserHighPass.Frequency)
            myGroup.SetHighPassType(myGroup.UserHighPass.Type)
            myGroup.SetHighPassSlope(myGroup.UserHighPass.Slope)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("HighPass") Then
                myGroup.UserHighPass.Bypass = True 'A bug forces us to do this. (getEQBypassDefault always returns false) Doing it manually.
                myGroup.UnUseAttribute("HighPass")
                myGroup.EnableAttributeInGroup("HighPass")
                SyncGroupControlData()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the high-pass check, for the low-pass section.
    ''' </summary>
    Private Sub LowPassCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.LowPassCheck_Changed

        If Checked Then
            myGroup.UseAttribute("LowPass")
            myGroup.DisableAttributeInGroup("LowPass")
            myGroup.UnUseAttributeInGroup("LowPass")
            myGroup.SetLowPassBypass(myGroup.UserLowPass.Bypass)
            myGroup.SetLowPassFreq(myGroup.UserLowPass.Frequency)
            myGroup.SetLowPassType(myGroup.UserLowPass.Type)
            myGroup.SetLowPassSlope(myGroup.UserLowPass.Slope)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("LowPass") Then
                myGroup.UserLowPass.Bypass = True 'A bug forces us to do this. (getEQBypassDefault always returns false) Doing it manually.
                myGroup.UnUseAttribute("LowPass")
                myGroup.EnableAttributeInGroup("LowPass")
                SyncGroupControlData()
            End If
        End If

    End Sub

#End Region

#Region "Events"

    Public Event ControlInSysTune As ControlInSysTuneEventHandler
    Public Event CopyItem As CopyItemEventHandler
    Public Event PasteItem As PasteItemEventHandler
    Public Event DeleteItem As DeleteItemEventHandler
    Public Event DeleteItems As DeleteItemsEventHandler

#End Region

    ''' <summary>
    ''' Checking resends the stored shelf frequency and gain before its bypass state; unchecking
    ''' bypasses the group's copy and hands it back.
    ''' </summary>
    Private Sub HighShelfCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.HighShelfCheck_Changed
        If Checked Then
            myGroup.UseAttribute("HighShelf")
            myGroup.DisableAttributeInGroup("HighShelf")
            myGroup.UnUseAttributeInGroup("HighShelf")
            myGroup.SetHighShelfFreq(myGroup.UserHighShelf.Frequency)
            myGroup.SetHighShelfGain(myGroup.UserHighShelf.Gain)
            myGroup.SetHighShelfBypass(myGroup.UserHighShelf.Bypass)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("HighShelf") Then
                myGroup.UserHighShelf.Bypass = True
                myGroup.UnUseAttribute("HighShelf")
                myGroup.EnableAttributeInGroup("HighShelf")
                SyncGroupControlData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the high shelf, for the low shelf.
    ''' </summary>
    Private Sub LowShelfCheck_Changed(ByVal Checked As Boolean) Handles BigPanel.LowShelfCheck_Changed
        If Checked Then
            myGroup.UseAttribute("LowShelf")
            myGroup.DisableAttributeInGroup("LowShelf")
            myGroup.UnUseAttributeInGroup("LowShelf")
            myGroup.SetLowShelfFreq(myGroup.UserLowShelf.Frequency)
            myGroup.SetLowShelfGain(myGroup.UserLowShelf.Gain)
            myGroup.SetLowShelfBypass(myGroup.UserLowShelf.Bypass)
            SyncGroupControlData()
        Else
            If myGroup.isAttributeEnabled("LowShelf") Then
                myGroup.UserLowShelf.Bypass = True
                myGroup.UnUseAttribute("LowShelf")
                myGroup.EnableAttributeInGroup("LowShelf")
                SyncGroupControlData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A group widget always reports nothing checked.
    ''' </summary>
    Public Function IsAnythingChecked() As Boolean

        Return False

    End Function

    ''' <summary>
    ''' For arrays, LED polling runs only on the IO tab and compressor polling only on the filters
    ''' tab, so leaving a tab stops its polling. Every tab change then resyncs the panel, and the
    ''' filters tab also refreshes the bypass-all image.
    ''' </summary>
    Private Sub MainTabs_TabSelected() Handles BigPanel.MainTabs_TabSelected
        If TypeOf myGroup Is CICArray Then
            If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
                CType(myGroup, CICArray).StartLEDs()
            Else
                CType(myGroup, CICArray).StopLEDs()
            End If
            If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) Then
                CType(myGroup, CICArray).StartCompressor()
            Else
                CType(myGroup, CICArray).StopCompressor()
            End If
        End If
        BigPanel.SyncPanelToGroup(myGroup)
        If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) Then
            CheckBypassAll()
        End If
    End Sub


    ''' <summary>
    ''' Resets the main form's status text when focus leaves; a widget not on a form has no
    ''' top-level control and is skipped.
    ''' </summary>
    Private Sub Group_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Dim tlp As SpeakerNetForm = TopLevelControl
        If Not Equals(tlp, Nothing) Then
            tlp.StatusLabel.Text = "Ready"
        End If
    End Sub

#Region " Context Menu Strip "

    ''' <summary>
    ''' A group with any password-protected member falls back to operator mode even when designer
    ''' mode is requested. The designer branch removes the small panel's menu; the operator fallback
    ''' leaves it in place.
    ''' </summary>
    Public Overrides Sub SetDesignerMode()
        If Not myGroup.MemberHasPassword() Then
            TinyPanel.SetDesignerMode()
            TinyPanel.ContextMenuStrip = Nothing
            RoutingPanel.SetDesignerMode()
            BigPanel.SetDesignerMode()
        Else
            TinyPanel.SetOperatorMode()
            RoutingPanel.SetOperatorMode()
            BigPanel.SetOperatorMode()
        End If
    End Sub

    ''' <summary>
    ''' Operator mode also removes the small panel's menu, so copy, paste and delete are not
    ''' offered.
    ''' </summary>
    Public Overrides Sub SetOperatorMode()
        TinyPanel.SetOperatorMode()
        TinyPanel.ContextMenuStrip = Nothing
        RoutingPanel.SetOperatorMode()
        BigPanel.SetOperatorMode()
    End Sub

    Public Overrides Sub SetSupervisorMode()
        TinyPanel.SetSupervisorMode()
        TinyPanel.ContextMenuStrip = Nothing
        RoutingPanel.SetSupervisorMode()
        BigPanel.SetSupervisorMode()
    End Sub

    ''' <summary>
    ''' The two top-level groups cannot be deleted, and the request is only raised while the widget
    ''' is on a form.
    ''' </summary>
    Private Sub TinyPanelContextMenuStrip_DeleteClicked() Handles TinyPanelContextMenuStrip.DeleteClicked
        If Not Equals(TopLevelControl, Nothing) And Not (Name.Equals("Speaker System") Or Name.Equals("All Loudspeakers")) Then
            RaiseEvent DeleteItem(Me)
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_PasteAllClicked() Handles TinyPanelContextMenuStrip.PasteAllClicked
        If Not Equals(TopLevelControl, Nothing) Then
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_PasteSelectClicked() Handles TinyPanelContextMenuStrip.PasteSelectClicked, multiSelectContextMenuStrip.PasteSelectClicked
        If Not Equals(TopLevelControl, Nothing) Then
            RaiseEvent PasteItem()
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_ControlInSysTuneClicked() Handles TinyPanelContextMenuStrip.ControlInSysTuneClicked
        If Not Equals(TopLevelControl, Nothing) Then
            RaiseEvent ControlInSysTune(Me, TinyPanelContextMenuStrip.ControlInSysTuneItem.Checked)
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_CopyClicked() Handles TinyPanelContextMenuStrip.CopyClicked
        If Not Equals(TopLevelControl, Nothing) Then
            RaiseEvent CopyItem()
        End If
    End Sub

    ''' <summary>
    ''' Any key released while the small panel menu has focus is treated as a delete request, under
    ''' the same top-level name rule.
    ''' </summary>
    Private Sub TinyPanelContextMenuStrip_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TinyPanelContextMenuStrip.KeyUp
        DeletePressed()
    End Sub

    Private Sub DeletePressed() Handles TinyPanel.DeletePressed
        If Not Equals(TopLevelControl, Nothing) And Not (Name.Equals("Speaker System") Or Name.Equals("All Loudspeakers")) Then
            RaiseEvent DeleteItem(Me)
        End If
    End Sub

    Private Sub DeleteItems_Clicked() Handles multiSelectContextMenuStrip.DeleteItemsClicked
        RaiseEvent DeleteItems()
    End Sub

    ''' <summary>
    ''' With several widgets selected both panels share the multi-select menu, and CanGroup decides
    ''' whether grouping is offered; otherwise each panel gets back its own menu.
    ''' </summary>
    Public Overrides Sub SetContextMenuStrip(ByVal MultiSelect As Boolean, Optional ByVal CanGroup As Boolean = True)

        If MultiSelect Then

            RoutingPanel.ContextMenuStrip = multiSelectContextMenuStrip
            TinyPanel.ContextMenuStrip = multiSelectContextMenuStrip
            multiSelectContextMenuStrip.GroupItems.Enabled = CanGroup
        Else

            RoutingPanel.ContextMenuStrip = RoutingPanel.RoutingContextMenuStrip
            TinyPanel.ContextMenuStrip = TinyPanelContextMenuStrip

        End If
    End Sub



#End Region

#Region "Beam Aiming"

    Private Sub _BeamAimingWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _BeamAimingWindow.FormClosed
    End Sub

    ''' <summary>
    ''' Closing is always cancelled and the window hidden, so the same window and project stay
    ''' available. With unsaved changes the user is asked: No closes without saving, Yes keeps it
    ''' open. On close, the preset table refresh is queued to a pool thread, which re-enters on the
    ''' UI thread.
    ''' </summary>
    Private Sub _BeamAimingWindow_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _BeamAimingWindow.FormClosing
        e.Cancel = True
        Dim closeMe As Boolean = True
        If _BeamAimingWindow.LineArrayApplication.Project.changeMade Then
            closeMe = MsgBox("You have made changes to your Beam Steering that haven't been committed to working memory or a preset. Would you like to go back and save?", vbYesNo + MsgBoxStyle.MsgBoxSetForeground, "").Equals(MsgBoxResult.No)
        End If

        If closeMe Then
            Application.DoEvents()
            ThreadPool.UnsafeQueueUserWorkItem(AddressOf BeamAimingWindow_Closed_Cleanup, Nothing)
            _BeamAimingWindow.Hide()
        End If
    End Sub


    ''' <summary>
    ''' Runs the refresh on the UI thread; if it throws, the presets panel is at least re-enabled
    ''' and its wait cursor cleared.
    ''' </summary>
    Private Sub BeamAimingWindow_Closed_Cleanup()
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf BeamAimingWindow_Closed_Cleanup))
            Exit Sub
        End If
        Try
            RefreshPresetsTableButtonClicked()
        Catch ex As Exception
            BigPanel._IconyxPanel.Enabled = True
            BigPanel._IconyxPanel.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Writes the window's project to the array's working memory, with Steering set for the whole
    ''' write. The array ID is the hexadecimal value of the last member's MAC string from its fifth
    ''' character: "0000ABCD" gives 43981.
    ''' </summary>
    Private Sub _BeamAimingWindow_WriteFIR_Clicked() Handles _BeamAimingWindow.WriteFIR_Clicked
        Dim aCIC As CICArray = CType(myGroup, CICArray)
        aCIC.Steering = True
        Dim slaveSerialNumbers As New List(Of String)
        For index As Integer = 0 To myGroup.ObjectCount - 1
            slaveSerialNumbers.Add(CType(myGroup.Item(index), IAmp).MACAddress())
        Next

        Dim progressReport As New MultiProgress(slaveSerialNumbers)
        progressReport.Text = "Writing Beam(s) to Array..."

        aCIC.RHArray.Description = myGroup.Name
        aCIC.RHArray.BeamWare1Properties = _BeamAimingWindow.LineArrayApplication.getProjectProperties
        aCIC.RHArray.ID = Convert.ToUInt32(slaveSerialNumbers(slaveSerialNumbers.Count - 1).Substring(4), 16)

        AddHandler progressReport.worker.DoWork, AddressOf aCIC.WriteData

        Dim hardware As New List(Of RHColumn)

        ' create new columns for each group and add new data
        Dim i As Integer
        ' One column is built per member, but only the first column's encoding is kept as the
        ' offline copy.
        For i = 1 To aCIC.ObjectCount
            Dim rhcol As New RHColumn(New RHProject)
            rhcol.Array = aCIC.RHArray
            rhcol.HardwareID = 0
            rhcol.PosInArray = i
            hardware.Add(rhcol)
        Next i

        Dim Extended As Boolean = True
        ' The version is read from characters 1 to 4 of MicroCversion, so "v4.05" gives 4.05;
        ' extended encoding is used from 4.0 on.
        If ParseDouble(aCIC.MicroCversion.Substring(1, 4)) < 4.0 Then Extended = False

        ' The encoded data is stored on the model even when the array is offline, so it can be
        ' saved with the project and written later.
        aCIC.HardwareDataFromFile = hardware(0).OfflineData.Encode(Extended)
        aCIC.HardwareExtraDataFromFile = hardware(0).Array.EncodeExtra(Extended)



        If aCIC.Alive Then
            Dim FPIspresent As Boolean = False
            Try
                ' Focus-point data is added only above 2.49; a parse failure leaves it off.
                FPIspresent = ParseDouble(aCIC.MicroCversion.Substring(1, 4)) > 2.49
                If FPIspresent Then aCIC.HardwareFPDataFromFile = hardware(0).OfflineData.EncodeFP()
            Catch fpex As Exception

            End Try
            aCIC.EnableSevenSegmentDots()
            ' The worker gets {columns, focus-point flag, extended flag}; ShowDialog blocks until
            ' the progress form closes.
            progressReport.worker.RunWorkerAsync(New Object() {hardware, FPIspresent, Extended})
            progressReport.ShowDialog(_BeamAimingWindow)

        Else
            MsgBox("Your unit is offline. This data is saved within DALROTO and can be saved to a project file for re-syncing later once the unit is back online.", MsgBoxStyle.MsgBoxSetForeground)

        End If


        ' The window's project is marked unchanged whether or not the write reached the device.
        _BeamAimingWindow.LineArrayApplication.Project.changeMade = False

        aCIC.Steering = False
    End Sub

    ''' <summary>
    ''' Writes the project into a preset slot. Hybrid arrays are refused when the DIP order check
    ''' fails. If the window is hidden, the project is first rebuilt from the array's hardware data;
    ''' unreadable or mismatched data stops with an error, and a project without beams is not
    ''' written.
    ''' </summary>
    Private Sub _BeamAimingWindow_WriteToPreset_Clicked() Handles BigPanel.SaveSteeringPresetButtonClicked, _BeamAimingWindow.WriteToPreset_Clicked
        Dim aArr As CICArray = CType(myGroup, CICArray)
        'This check partially validates all cabinets are in order for networked cabinets. 
        If aArr.ICType.Contains("Hybrid") Then
            If Not aArr.DIPOrderOK() Then
                MsgBox("WARNING – The cabinets in the Array '" & myGroup.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & ControlChars.NewLine & ControlChars.NewLine & "Refer to the User Manual for additional information.")
                Exit Sub
            End If
        End If

        Dim slaveSerialNumbers As New List(Of String)
        For index As Integer = 0 To myGroup.ObjectCount - 1
            slaveSerialNumbers.Add(CType(myGroup.Item(index), IAmp).MACAddress())
        Next

        Dim progressReport As New MultiProgress(slaveSerialNumbers)
        progressReport.Text = "Writing Preset to Array..."

        If _BeamAimingWindow Is Nothing Then
            _BeamAimingWindow = New BeamAimingWindow()
        ElseIf _BeamAimingWindow.IsDisposed Then
            _BeamAimingWindow = New BeamAimingWindow()
        End If


        Dim Extended As Boolean = True
        Try
            ' Extended stays True only while every member with a reported version is at 4.0 or
            ' later; an exception ends the check with the value reached so far.
            For index As Integer = 0 To myGroup.ObjectCount
                Dim iAmp As IAmp = CType(myGroup.Item(index), IAmp)
                If iAmp.MicroCversion <> "" Then
                    Extended = Extended And ParseDouble(iAmp.MicroCversion.Substring(1, 4)) >= 4.0
                End If
            Next
        Catch

        End Try


        If Not _BeamAimingWindow.Visible Then
            Dim HWData() As Byte = aArr.HardwareData
            ' Hardware data that is all 0 or all 255 is treated as unreadable, and the write stops
            ' with an error message.
            If Not HWData.All(Function(x As Byte) x = 0) And Not HWData.All(Function(y As Byte) y = 255) Then
                Dim HWBeamSteeringStyle As RHArrayType = HWData(6) And 31
                ' An Undefined style is accepted as the project's own type only when bytes 29 and
                ' 126 match.
                If HWBeamSteeringStyle = RHArrayType.Undefined And HWData(29) = HWData(126) Then HWBeamSteeringStyle = aArr.RHArray.ArrayType
                If Not HWBeamSteeringStyle = aArr.RHArray.ArrayType And aArr.Alive Then
                    Dim msg As String = "Error determining steering. Please open the Beam Steering window and confirm settings."
                    MsgBox(msg, MsgBoxStyle.MsgBoxSetForeground)
                    Exit Sub
                Else
                    Dim rhcoldata As New RHColumnData(HWData)
                    rhcoldata.ArrayLabel = myGroup.Name
                    If rhcoldata.lobes.Count = 0 Then 'assume LineArray; there is no beam or style encoded in the hardware
                        rhcoldata.ArrayType = aArr.RHArray.ArrayType
                    End If
                    Dim FPdata() As Byte = aArr.HardwareFPData
                    If Not FPdata.All(Function(x As Byte) x = 0) Then 'if the FP data hasn't already been read, there's nothing to decode
                        rhcoldata.DecodeFP(FPdata)
                    End If
                    aArr.RHArray.UpdateFromHardware(rhcoldata)

                    Dim ExtraData() As Byte = aArr.HardwareExtraData
                    If Not ExtraData.All(Function(x As Byte) x = 0) Then 'if the Extra data hasn't already been read, there's nothing to decode
                        aArr.ApplyBW1ExtraData(ExtraData)
                    End If
                    aArr.RHArray.Description = myGroup.Name
                    _BeamAimingWindow.LineArrayApplication.setProjectProperties(aArr.RHArray.BeamWare1Properties)
                End If
            Else
                Dim msg As String = "Error determining steering. Please open the Beam Steering window and confirm settings."
                MsgBox(msg, MsgBoxStyle.MsgBoxSetForeground)
                Exit Sub
            End If
        End If

        aArr.RHArray.BeamWare1Properties = _BeamAimingWindow.LineArrayApplication.getProjectProperties
        aArr.RHArray.ID = Convert.ToUInt32(slaveSerialNumbers(slaveSerialNumbers.Count - 1).Substring(4), 16)
        ' A project without any lobe is refused before the worker is wired up.
        If aArr.RHArray.Lobes.Count = 0 Then
            MsgBox("Please add a beam before attempting to save.")
            Exit Sub
        End If
        AddHandler progressReport.worker.DoWork, AddressOf aArr.WritePreset

        AddHandler progressReport.worker.RunWorkerCompleted, AddressOf BeamAiming_PostPresetWrite

        Dim hardware As New List(Of RHColumn)

        ' create new columns for each group and add new data
        Dim i As Integer
        ' One column per eight drivers: 24 drivers give 3 columns.
        For i = 1 To aArr.Drivers / 8
            Dim rhcol As New RHColumn(New RHProject)
            rhcol.Array = aArr.RHArray
            rhcol.HardwareID = 0
            rhcol.PosInArray = i
            hardware.Add(rhcol)
        Next i

        Dim PresetNum As Byte
        ' The slot comes from the window when it is visible and focused, otherwise from the
        ' panel's spinner, reduced to a digit: 13 becomes 3.
        If _BeamAimingWindow.Visible And _BeamAimingWindow.ContainsFocus Then
            PresetNum = CByte(_BeamAimingWindow.PresetToWrite.Value Mod 10)
        Else
            PresetNum = CByte(BigPanel._IconyxPanel.SaveSteeringUpDown.Value Mod 10)
        End If

        Dim loadAfterSave As Boolean = False
        ' LastPresetLoaded is compared with the bare digit, before the model-specific offset is
        ' added.
        If PresetNum = aArr.LastPresetLoaded Then
            loadAfterSave = (MsgBox("You are about to save over the last preset loaded in this array. Steering will not change until this preset is re-loaded. Would you like to load the preset after saving?", vbYesNo + MsgBoxStyle.MsgBoxSetForeground).Equals(MsgBoxResult.Yes))
        End If

        ' The front display shows the digit being written while the write runs.
        aArr.EnableSevenSegmentDisplay()
        aArr.ChangeSevenSegmentDigit(PresetNum)

        ' Larger 'ICL' arrays map the digit into a bank: Hybrid or LM types add 40, 16 drivers add
        ' 10, 24 drivers add 30, and other counts add nothing. Example: digit 3 on a 16-driver
        ' array writes slot 13.
        If aArr.ICType.StartsWith("ICL") And aArr.Drivers > 8 Then
            If (aArr.RHArray.ArrayTypeStr.Contains("Hybrid") Or aArr.RHArray.ArrayTypeStr.Contains("LM")) Then
                PresetNum += CByte(40)
            Else
                Select Case aArr.Drivers
                    Case 16
                        PresetNum += CByte(10)
                    Case 24
                        PresetNum += CByte(30)
                End Select
            End If
        End If

        Dim FPIspresent As Boolean = False
        Try
            If aArr.MicroCversion <> "" Then
                FPIspresent = ParseDouble(aArr.MicroCversion.Substring(1, 4)) > 2.49
            End If
        Catch fpex As Exception

        End Try


        If aArr.Alive Then
            ' Worker args are {slot, columns, focus-point flag, extended flag}; the dialog blocks
            ' until BeamAiming_PostPresetWrite has run.
            progressReport.worker.RunWorkerAsync(New Object() {PresetNum, hardware, FPIspresent, Extended})
            progressReport.ShowDialog(_BeamAimingWindow)
        Else
            ' Offline, the encoded steering is kept in PresetsRawMetadata. An empty list gets one
            ' placeholder for this slot with two or three FIR blocks and five DSP blocks;
            ' otherwise only an entry already at this slot is updated, and the offline message
            ' appears only then.
            If aArr.PresetsRawMetadata.Count = 0 Then
                Dim pd As New RCData.IIconyx.PresetData
                pd.MemoryLocation = PresetNum
                pd.FIRMetaData = New List(Of Byte())
                pd.FIRMetaData.Add({})
                pd.FIRMetaData.Add({})
                If FPIspresent Then pd.FIRMetaData.Add({})
                pd.DSPData = New List(Of Byte())
                For i = 1 To 5
                    pd.DSPData.Add({})
                Next
                aArr.PresetsRawMetadata.Add(pd)
            End If
            For Each preset In aArr.PresetsRawMetadata
                If preset.MemoryLocation = PresetNum Then
                    preset.FIRMetaData(0) = hardware(0).OfflineData.Encode(Extended)
                    preset.FIRMetaData(1) = hardware(0).Array.EncodeExtra(Extended)
                    If FPIspresent And preset.FIRMetaData.Count > 2 Then preset.FIRMetaData(2) = hardware(0).OfflineData.EncodeFP()
                    MsgBox("Your unit is offline. This data is saved within DALROTO and can be saved to a project file for re-syncing later once the unit is back online.", MsgBoxStyle.MsgBoxSetForeground)
                    Exit For
                End If
            Next
        End If
        _BeamAimingWindow.LineArrayApplication.Project.changeMade = False

        ' The display returns to its configured default, then the optional reload runs and the
        ' preset table is rebuilt from fresh metadata.
        If aArr.SevenSegDisplayDefaultOn Then aArr.EnableSevenSegmentDisplay() Else aArr.DisableSevenSegmentDisplay()
        If loadAfterSave Then LoadPresetButtonClicked()

        aArr.RefreshPresetsMetadata()
        RebuildPresetsTable()
    End Sub

    ''' <summary>
    ''' Runs when the preset write finishes. A result containing 'Error' ends quietly; otherwise the
    ''' user may also save DSP settings into the same slot, whose number is copied into whichever
    ''' save spinner SaveDSPToPreset will read.
    ''' </summary>
    Private Sub BeamAiming_PostPresetWrite(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim errorMessage As String = e.Result()

        If errorMessage.Contains("Error") Then Exit Sub
        Dim MsgresultY As MsgBoxResult = MsgBox("Your Beam Steering Preset was successfully written." & ControlChars.NewLine & ControlChars.NewLine & "Would you like to also save your current DSP settings to the Preset now?", MsgBoxStyle.YesNo)
        If MsgresultY = vbYes Then
            If Not BigPanel._ControlPanel Is Nothing AndAlso BigPanel._ControlPanel.Visible Then
                BigPanel._ControlPanel.SavePresetUpDown.Value = _BeamAimingWindow.PresetToWrite.Value
            End If
            If Not BigPanel._IconyxPanel Is Nothing Then
                If BigPanel._IconyxPanel.Visible And _BeamAimingWindow.Visible Then
                    BigPanel._IconyxPanel.SaveDSPUpDown.Value = _BeamAimingWindow.PresetToWrite.Value
                ElseIf BigPanel._IconyxPanel.Visible And Not _BeamAimingWindow.Visible Then
                    BigPanel._IconyxPanel.SaveDSPUpDown.Value = BigPanel._IconyxPanel.SaveSteeringUpDown.Value
                End If
            End If


            SaveDSPToPreset()
        End If
    End Sub

#End Region

#Region "Save DSP as Preset"

    ''' <summary>
    ''' Saves current DSP settings into a preset on all members. The slot digit comes from the
    ''' control panel, or from the Iconyx panel when visible, which wins. The bank offsets match the
    ''' load path, including 32 drivers adding 40.
    ''' </summary>
    Private Sub SaveDSPToPreset() Handles BigPanel.SavePresetButton_Clicked
        Dim pNumAsByte As Byte = 0
        If Not BigPanel._ControlPanel Is Nothing AndAlso BigPanel._ControlPanel.Visible Then
            pNumAsByte = CByte(BigPanel._ControlPanel.SavePresetUpDown.Value Mod 10)
        End If
        If Not BigPanel._IconyxPanel Is Nothing AndAlso BigPanel._IconyxPanel.Visible Then
            pNumAsByte = CByte(BigPanel._IconyxPanel.SaveDSPUpDown.Value Mod 10)
        End If


        Dim aArr = CType(myGroup, CICArray)
        If aArr.RHArray.ArrayTypeStr.Contains("Hybrid") Then
            If Not aArr.DIPOrderOK() Then
                MsgBox("WARNING – The cabinets in the Array '" & myGroup.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & ControlChars.NewLine & ControlChars.NewLine & "Refer to the User Manual for additional information.")
                Exit Sub
            End If
        End If

        If aArr.ICType.StartsWith("ICL") And aArr.Drivers > 8 Then
            If (aArr.RHArray.ArrayTypeStr.Contains("Hybrid")) Then
                pNumAsByte += CByte(40)
            Else
                Select Case aArr.Drivers
                    Case 16
                        pNumAsByte += CByte(10)
                    Case 24
                        pNumAsByte += CByte(30)
                    Case 32
                        pNumAsByte += CByte(40)
                End Select
            End If
        End If

        Dim slaveSerialNumbers As New List(Of String)
        For index As Integer = 0 To myGroup.ObjectCount - 1
            slaveSerialNumbers.Add(CType(myGroup.Item(index), IAmp).MACAddress())
        Next

        Dim progressReport As New MultiProgress(slaveSerialNumbers)
        progressReport.Text = "Writing Preset to Device..."
        AddHandler progressReport.worker.DoWork, AddressOf aArr.WriteDSPPreset
        AddHandler progressReport.worker.RunWorkerCompleted, AddressOf PostDSPPresetWrite

        Cursor = Cursors.WaitCursor
        Dim startSevenSegmentDigit As Integer = aArr.CurrentSevenSegmentDigit
        ' True when the display showed another digit, or dots, before the write; after a
        ' successful save the save-to-DSP button stays enabled only in that case.
        Dim wasLastCharBlank As Boolean = (startSevenSegmentDigit <> (pNumAsByte Mod 10)) Or aArr.SevenSegDotsOn
        aArr.EnableSevenSegmentDisplay()
        aArr.ChangeSevenSegmentDigit(pNumAsByte)
        progressReport.worker.RunWorkerAsync(New Object() {pNumAsByte, 0}) 'The 0 denotes "write current DSP data, not from a file"
        ' ShowDialog blocks until the worker ends, so the handlers can be removed and the form
        ' disposed straight after.
        progressReport.ShowDialog(Me)

        If Not BigPanel._IconyxPanel Is Nothing Then
            aArr.RefreshPresetsMetadata()
            RebuildPresetsTable()
        End If

        If Not progressReport.Result.ToString.Contains("Error") Then
            If BigPanel.saveToDSPButton.Visible And BigPanel.saveToDSPButton.Enabled Then BigPanel.saveToDSPButton.Enabled = wasLastCharBlank
        End If
        RemoveHandler progressReport.worker.DoWork, AddressOf aArr.WriteDSPPreset
        RemoveHandler progressReport.worker.RunWorkerCompleted, AddressOf PostDSPPresetWrite
        progressReport.Dispose()
        progressReport = Nothing
        Cursor = Cursors.Default
    End Sub

    Private Sub PostDSPPresetWrite(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        RefreshPresetsTableButtonClicked()
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the Preset table from the stored metadata in .Metadata
    ''' </summary>
    Private Sub RebuildPresetsTable()
        ' EnableInput runs first, so the big panel's input is restored even when there is no
        ' presets panel.
        BigPanel.EnableInput()

        If BigPanel._IconyxPanel Is Nothing Then Exit Sub

        Dim myIC As RCData.CICArray = myGroup
        Dim PresetsViewItems As New List(Of System.Windows.Forms.ListViewItem)
        ' One row per PresetsMetadata entry; the first column doubles as the item key used to find
        ' and highlight a row.
        For Each PresetMetadata() As String In myIC.PresetsMetadata
            Dim theLVI As New System.Windows.Forms.ListViewItem(PresetMetadata)
            theLVI.Name = PresetMetadata(0)
            PresetsViewItems.Add(theLVI)
        Next
        If BigPanel._IconyxPanel.PresetsView.Items.Count <> 0 Then BigPanel._IconyxPanel.PresetsView.Items.Clear()
        BigPanel._IconyxPanel.PresetsView.Items.AddRange(PresetsViewItems.ToArray)

        ' Without dots, the last loaded preset is highlighted. A stored 255 falls back to the
        ' digit on the display, and 'ICL' types add 10 per eight drivers: preset 3 on a 16-driver
        ' array highlights row 23.
        If Not myIC.SevenSegDotsOn Then
            Dim Preset As Byte = myIC.LastPresetLoaded
            If Preset = 255 Then Preset = myIC.CurrentSevenSegmentDigit
            If myIC.RHArray.ArrayTypeStr.StartsWith("ICL") Then Preset = Preset + (10 * myIC.Drivers / 8)
            If BigPanel._IconyxPanel.PresetsView.Items.ContainsKey(Preset.ToString) Then
                BigPanel._IconyxPanel.PresetsView.Items.Item(Preset.ToString).BackColor = Drawing.Color.Lime
            End If
            'Wash Table
        Else
            ' With dots on, a working-memory row keyed 'WM' is added and highlighted instead.
            ' Extra data that is neither all 0 nor all 255 marks the device as changed since the
            ' last load.
            Dim thedata() As Byte = myIC.HardwareData
            Dim extradata() As Byte = myIC.HardwareExtraData
            Dim itemstr As New List(Of String)
            itemstr.Add("WM")

            If Not extradata.All(Function(X As Byte) X = CByte("255")) And Not extradata.All(Function(X As Byte) X = CByte("0")) Then
                itemstr.Add("Device is changed from last loaded preset.")
            Else
                itemstr.Add("")
            End If

            If Not thedata.All(Function(X As Byte) X = CByte("255")) And Not thedata.All(Function(X As Byte) X = CByte("0")) Then
                Dim mypreset As New BeamWare2.Communication.RHColumnData(thedata)
                If mypreset IsNot Nothing Then
                    If mypreset.lobes IsNot Nothing Then
                        If mypreset.lobes.Count <> 0 Then
                            Dim lobedetails As String = ""
                            ' Each lobe is listed with its centre shown from 1, its Degrees,
                            ' LobeSize and RelativeLevel, separated by commas.
                            For Each thelobe As RHColumnDataLobe In mypreset.lobes
                                If lobedetails <> "" Then lobedetails = lobedetails & ", "
                                lobedetails = lobedetails & "(C: " & (thelobe.BeamCenter + 1).ToString & ", S: " & thelobe.Degrees & "°, O: " & thelobe.LobeSize & "°, " & thelobe.RelativeLevel & "dB)"
                            Next
                            itemstr.Add(lobedetails)
                        Else
                            itemstr.Add("No Steering.")
                        End If
                    Else : itemstr.Add("")
                    End If
                End If
            Else
                itemstr.Add("No Data.")
            End If
            itemstr.Add("Y")
            Dim theLVI As New System.Windows.Forms.ListViewItem(itemstr.ToArray)
            theLVI.Name = itemstr(0)
            BigPanel._IconyxPanel.PresetsView.Items.Add(theLVI)
            BigPanel._IconyxPanel.PresetsView.Items.Item("WM").BackColor = Drawing.Color.Lime
        End If


        BigPanel._IconyxPanel.Cursor = Cursors.Default
        BigPanel._IconyxPanel.Enabled = True
        BigPanel.Refresh()

    End Sub

    ''' <summary>
    ''' Loads a preset on an array and blocks the UI behind a progress form until the model reports
    ''' PresetLoaded.
    ''' </summary>
    Private Sub LoadPresetButtonClicked() Handles BigPanel.LoadPresetButton_Clicked
        Dim DebugMode As Boolean = False ' *** Debug Flag***
        Me.Cursor = Cursors.WaitCursor

        Dim Preset As Byte = 0 'Preset should be 0 based, so the last is 9, not 10.
        If Not DebugMode Then
            Try
                ' Each visible panel overrides the previous one; the Iconyx panel uses the
                ' selected row, or its spinner when nothing is selected. A conversion error keeps
                ' the value reached so far.
                If BigPanel._ConnectPanel IsNot Nothing Then
                    If BigPanel._ConnectPanel.Visible Then Preset = Convert.ToByte(BigPanel._ConnectPanel.LoadPresetUpDown.Value)
                End If

                If BigPanel._ControlPanel IsNot Nothing Then
                    If BigPanel._ControlPanel.Visible Then Preset = Convert.ToByte(BigPanel._ControlPanel.LoadPresetUpDown.Value)
                End If

                If BigPanel._IconyxPanel IsNot Nothing Then
                    If BigPanel._IconyxPanel.Visible Then
                        If BigPanel._IconyxPanel.PresetsView.SelectedItems.Count > 0 Then
                            Preset = Convert.ToByte(Integer.Parse(BigPanel._IconyxPanel.PresetsView.SelectedItems(0).SubItems(0).Text) Mod 10)
                        Else
                            Preset = Convert.ToByte(BigPanel._IconyxPanel.SaveSteeringUpDown.Value Mod 10)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
        Preset = (Preset Mod 10) '0-based
        Dim myIC As RCData.CICArray = myGroup
        ' Bank offsets as for saving; an unknown driver count beeps and loads the bare digit.
        If myIC.ICType.StartsWith("ICL") And myIC.Drivers > 8 Then
            If myIC.RHArray.ArrayTypeStr.Contains("Hybrid") Then
                Preset = Preset + 40
            Else
                Select Case CInt(myIC.Drivers)
                    Case 16
                        Preset = Preset + 10
                    Case 24
                        Preset = Preset + 30
                    Case 32
                        Preset = Preset + 40
                    Case Else
                        Beep()
                End Select
            End If
        End If

        Dim LoadPreset As Boolean = True
        Dim hasSomeData As Boolean = False
        Dim PresetSummary As String = "This preset is partially empty." & vbCrLf & vbCrLf & "Summary:" & vbCrLf
        If Not DebugMode Then
            ' Each part of the preset is classed: missing or all 255 as not present, all 0 as not
            ' matching. If only some data is present the user may load it; if none, a message is
            ' shown.
            Dim DSPData() As Byte = myIC.PresetDSPData(Preset, 0)
            If DSPData Is Nothing Then
                LoadPreset = False
                PresetSummary = PresetSummary & "DSP data not present, "
            ElseIf DSPData.All(Function(X As Byte) X = CByte("255")) Then
                LoadPreset = False
                PresetSummary = PresetSummary & "DSP data not present, "
            ElseIf DSPData.All(Function(X As Byte) X = CByte("0")) Then
                LoadPreset = False
                PresetSummary = PresetSummary & "DSP data doesn't match, "
            Else
                hasSomeData = True
                PresetSummary = PresetSummary & "DSP data present, "
            End If

            Dim BeamData() As Byte = myIC.HardwareExtraData(Preset)
            If BeamData Is Nothing Then
                LoadPreset = False
                PresetSummary = PresetSummary & "Beam data not present." & vbCrLf
            ElseIf BeamData.All(Function(X As Byte) X = CByte("255")) Then
                LoadPreset = False
                PresetSummary = PresetSummary & "Beam data not present." & vbCrLf
            ElseIf BeamData.All(Function(X As Byte) X = CByte("0")) Then
                LoadPreset = False
                PresetSummary = PresetSummary & "Beam data doesn't match." & vbCrLf
            Else
                hasSomeData = True
                PresetSummary = PresetSummary & "Beam data present." & vbCrLf
            End If
        End If
        PresetSummary = PresetSummary & vbCrLf & "Only data present will be loaded if you proceed. Proceed?"
        If Not LoadPreset And hasSomeData And Not DebugMode Then
            LoadPreset = MsgBox(PresetSummary, MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + vbMsgBoxSetForeground, "DALROTO").Equals(MsgBoxResult.Yes)
        ElseIf Not LoadPreset And Not hasSomeData And Not DebugMode Then
            MsgBox("This preset is empty. Please select another to load.", vbMsgBoxSetForeground)
        End If
        If Not myIC.PresetOrderOK(Preset) Then
            LoadPreset = MsgBox("WARNING: The array order in this preset doesn't match the array order as currently configured. Recalling this preset may cause unintended and unintelligble results. It is recommended to check your current setup before trying again." + vbNewLine + vbNewLine + _
                                               "Are you sure you want to proceed with the new array order?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + vbMsgBoxSetForeground, "ARRAY ORDER MISMATCH").Equals(MsgBoxResult.Yes)
        End If
        If LoadPreset Or DebugMode Then
            ' Every column recalls the preset on a pool thread, so the UI thread can keep pumping
            ' messages during the progress loop below.
            myIC.LoadPreset(Preset)


            ' The bar runs 100 steps of 250 ms, about 25 seconds, pumping messages; afterwards the
            ' loop spins until PresetLoaded is set, and the flag is cleared for the next load.
            Wait(100)
            Dim ProgBar As New DownUpProgress
            Dim shownPreset As Integer = Preset
            ' The shown number adds 10 for 'ICL' slots below 30: slot 13 shows as 23.
            If (myIC.ICType.StartsWith("ICL")) And shownPreset < 30 Then shownPreset += 10
            ProgBar.Text = "Loading Preset " & shownPreset.ToString & "..."
            ProgBar.ProgressBar.Value = 0
            ProgBar.Show()
            For px As Integer = 1 To 100
                Wait(250)
                ProgBar.ProgressBar.Value = px
                ProgBar.Refresh()
                Application.DoEvents()
            Next
            While Not myIC.PresetLoaded
                Application.DoEvents()
            End While
            myIC.PresetLoaded = False
            ProgBar.Close()
            Application.DoEvents()


            ' Only the digit is remembered: slot 13 is stored as 3.
            myIC.LastPresetLoaded = Preset Mod 10
            ' For members that are not new boards, output selector 1 of the first member is
            ' swapped between 4 and 6 after a load.
            If (CType(myIC.Item(0), IIconyx).IsNewBoard(0) = False) Then
                'Switch inputs...
                If (CType(myIC.Item(0), IAmp).MainInputSelect.OutSelect(1) = 4) Then
                    CType(myIC.Item(0), IAmp).MainInputSelect.OutSelect(1) = 6
                ElseIf (CType(myIC.Item(0), IAmp).MainInputSelect.OutSelect(1) = 6) Then
                    CType(myIC.Item(0), IAmp).MainInputSelect.OutSelect(1) = 4
                End If
            End If

            ' The group's settings are then copied from the first member, so the panels show what
            ' the device now holds.
            myIC.CopyAmpToMe(myIC.item(0))
            If myIC.SevenSegDisplayDefaultOn Then    'enable if on by default
                myIC.EnableSevenSegmentDisplay()
            Else                                     'disable if off by default
                myIC.DisableSevenSegmentDisplay()
            End If
            RebuildPresetsTable()
            BigPanel.SyncPanelToGroup(myIC)
        End If

        If BigPanel._IconyxPanel IsNot Nothing Then
            If BigPanel._IconyxPanel.Visible Then BigPanel._IconyxPanel.PresetsView.Refresh()
        End If

        ' An open steering window is hidden and reopened, so it rebuilds from the newly loaded
        ' steering.
        If _BeamAimingWindow IsNot Nothing Then
            If _BeamAimingWindow.Visible Then
                _BeamAimingWindow.Hide()
                BigPanel_BeamButton_Clicked()
            End If
        End If


        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Only array groups with device members rewire: the new device's callbacks are added, meter
    ''' and LED handlers move to the current first member, and any visible supervise, presets or
    ''' control panel resyncs.
    ''' </summary>
    Private Sub myGroup_ItemAdded(ByRef NewItem As RCData.IAdjustable) Handles myGroup.ItemAdded
        If TypeOf myGroup Is RCData.CICArray And TypeOf NewItem Is RCData.IIconyx Then
            AddICHandlers(CType(NewItem, RCData.IIconyx))
            HandleICAmpHandlers()
            If BigPanel._SupervisePanelIC IsNot Nothing Then
                If BigPanel._SupervisePanelIC.Visible Then
                    BigPanel._SupervisePanelIC.SyncToGroup(myGroup)
                End If
            End If

            If BigPanel._IconyxPanel IsNot Nothing Then
                If BigPanel._IconyxPanel.Visible Then
                    BigPanel._IconyxPanel.SyncToGroup(myGroup)
                End If
            End If

            If BigPanel._ControlPanel IsNot Nothing Then
                If BigPanel._ControlPanel.Visible Then
                    BigPanel._ControlPanel.SyncToGroup(myGroup)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of myGroup_ItemAdded for a removed device: its callbacks are removed and the handlers
    ''' move to the new first member.
    ''' </summary>
    Private Sub myGroup_ItemDeleted(ByRef RemItem As RCData.IAdjustable) Handles myGroup.ItemDeleted
        If TypeOf myGroup Is RCData.CICArray And TypeOf RemItem Is RCData.IIconyx Then
            RemoveICHandlers(CType(RemItem, RCData.IIconyx))
            HandleICAmpHandlers()
            If BigPanel._SupervisePanelIC IsNot Nothing Then
                If BigPanel._SupervisePanelIC.Visible Then
                    BigPanel._SupervisePanelIC.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._IconyxPanel IsNot Nothing Then
                If BigPanel._IconyxPanel.Visible Then
                    BigPanel._IconyxPanel.SyncToGroup(myGroup)
                End If
            End If

            If BigPanel._ControlPanel IsNot Nothing Then
                If BigPanel._ControlPanel.Visible Then
                    BigPanel._ControlPanel.SyncToGroup(myGroup)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as myGroup_ItemAdded; an insert at index 0 changes which member the meters follow.
    ''' </summary>
    Private Sub myGroup_ItemInserted(ByRef NewItem As RCData.IAdjustable) Handles myGroup.ItemInserted
        If TypeOf myGroup Is RCData.CICArray And TypeOf NewItem Is RCData.IIconyx Then
            AddICHandlers(CType(NewItem, RCData.IIconyx))
            HandleICAmpHandlers()
            If BigPanel._SupervisePanelIC IsNot Nothing Then
                If BigPanel._SupervisePanelIC.Visible Then
                    BigPanel._SupervisePanelIC.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._IconyxPanel IsNot Nothing Then
                If BigPanel._IconyxPanel.Visible Then
                    BigPanel._IconyxPanel.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._ControlPanel IsNot Nothing Then
                If BigPanel._ControlPanel.Visible Then
                    BigPanel._ControlPanel.SyncToGroup(myGroup)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies only when both the old and new item are devices: callbacks move from the old to the
    ''' new, then the panels resync.
    ''' </summary>
    Private Sub myGroup_ItemReplaced(ByRef OldAmp As RCData.IAmp, ByRef NewAmp As RCData.IAmp) Handles myGroup.ItemReplaced
        If TypeOf myGroup Is RCData.CICArray And TypeOf NewAmp Is RCData.IIconyx And TypeOf OldAmp Is RCData.IIconyx Then
            RemoveICHandlers(CType(OldAmp, RCData.IIconyx))
            AddICHandlers(CType(NewAmp, RCData.IIconyx))
            HandleICAmpHandlers()
            If BigPanel._SupervisePanelIC IsNot Nothing Then
                If BigPanel._SupervisePanelIC.Visible Then
                    BigPanel._SupervisePanelIC.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._IconyxPanel IsNot Nothing Then
                If BigPanel._IconyxPanel.Visible Then
                    BigPanel._IconyxPanel.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._ControlPanel IsNot Nothing Then
                If BigPanel._ControlPanel.Visible Then
                    BigPanel._ControlPanel.SyncToGroup(myGroup)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The two device events feed the supervise panel and the metadata counter used by the preset
    ''' refresh.
    ''' </summary>
    Private Sub AddICHandlers(ByRef newIC As RCData.IIconyx)
        AddHandler newIC.ICOpenDriverDataReady, AddressOf ICOpenDriverDataReady
        AddHandler newIC.PresetsMetaDataReady, AddressOf ICMetadataFetched
    End Sub

    Private Sub RemoveICHandlers(ByRef newIC As RCData.IIconyx)
        RemoveHandler newIC.ICOpenDriverDataReady, AddressOf ICOpenDriverDataReady
        RemoveHandler newIC.PresetsMetaDataReady, AddressOf ICMetadataFetched
    End Sub

    ''' <summary>
    ''' Unsubscribing every member first keeps handlers from being attached twice; RemoveHandler for
    ''' a handler that is not attached does nothing. Only item 0 is then subscribed, so meters,
    ''' LEDs, compressor and ducker status follow the first member.
    ''' </summary>
    Private Sub HandleICAmpHandlers()
        For x As Integer = 0 To myGroup.ObjectCount - 1
            Dim theAmp As RCData.IAmp = myGroup.item(x)
            RemoveHandler theAmp.LEDDataReady, AddressOf LEDDataReady
            RemoveHandler theAmp.InputMeterDataReady, AddressOf UpdateInputMeter
            RemoveHandler theAmp.OutputMeterDataReady, AddressOf UpdateOutputMeter
            RemoveHandler theAmp.CompressorDataReady, AddressOf UpdateCompressor
            RemoveHandler theAmp.DuckerStatusChanged, AddressOf DuckerStatusChanged
            If x = 0 Then
                AddHandler theAmp.LEDDataReady, AddressOf LEDDataReady
                AddHandler theAmp.InputMeterDataReady, AddressOf UpdateInputMeter
                AddHandler theAmp.OutputMeterDataReady, AddressOf UpdateOutputMeter
                AddHandler theAmp.CompressorDataReady, AddressOf UpdateCompressor
                AddHandler theAmp.DuckerStatusChanged, AddressOf DuckerStatusChanged
            End If

        Next
    End Sub

    ''' <summary>
    ''' Blocks the calling thread, the UI thread when called from handlers, for up to theTimeOut
    ''' milliseconds; zero or negative returns at once.
    ''' </summary>
    Private Sub Wait(ByVal theTimeOut As Integer)

        If theTimeOut > 0 Then
            _waitHandle.WaitOne(theTimeOut, False)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the array's user presets after confirmation. The slot list depends on the model and,
    ''' for ICL-FR and ICLiveR, on the microcontroller version: from 2.45 slots 31 to 39 are added.
    ''' An unknown model gives an empty list and only toggles the ADC.
    ''' </summary>
    Private Sub BigPanel_DeleteAllPresetsButton_Clicked() Handles BigPanel.DeleteAllPresetsButton_Clicked
        If MsgBox("Warning: This will delete all User-Stored Presets! Do you want to proceed?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
            Dim myICArr As RCData.CICArray = myGroup

            myICArr.EnableSevenSegmentDots()

            Dim PresetsToDelete() As Byte = {}
            Select Case myICArr.ICType
                Case "ICR", "IC16/8R", "ICSquaredR", "ICSquareR"
                    PresetsToDelete = {1, 2, 3, 4, 5, 6, 7, 8, 9}
                Case "ICL-FR"
                    If myICArr.MicroCversion = "" Then
                        PresetsToDelete = {1, 2, 3, 4, 5, 6, 7, 8, 9, 11, 12, 13, 14, 15, 16, 17, 18, 19, 21, 22, 23, 24, 25, 26, 27, 28, 29}
                    Else
                        Dim cvernum As Double = ParseDouble(myICArr.MicroCversion.Substring(1, 4))
                        If cvernum < 2.45 Then
                            PresetsToDelete = {1, 2, 3, 4, 5, 6, 7, 8, 9, 11, 12, 13, 14, 15, 16, 17, 18, 19, 21, 22, 23, 24, 25, 26, 27, 28, 29}
                        Else
                            PresetsToDelete = {1, 2, 3, 4, 5, 6, 7, 8, 9, 11, 12, 13, 14, 15, 16, 17, 18, 19, 21, 22, 23, 24, 25, 26, 27, 28, 29, 31, 32, 33, 34, 35, 36, 37, 38, 39}
                        End If
                    End If
                Case "ICLiveR"
                    If myICArr.MicroCversion = "" Then
                        PresetsToDelete = {4, 5, 6, 7, 8, 9, 14, 15, 16, 17, 18, 19, 24, 25, 26, 27, 28, 29}
                    Else
                        Dim cvernum As Double = ParseDouble(myICArr.MicroCversion.Substring(1, 4))
                        If cvernum < 2.45 Then
                            PresetsToDelete = {4, 5, 6, 7, 8, 9, 14, 15, 16, 17, 18, 19, 24, 25, 26, 27, 28, 29}
                        Else
                            PresetsToDelete = {4, 5, 6, 7, 8, 9, 14, 15, 16, 17, 18, 19, 24, 25, 26, 27, 28, 29, 31, 32, 33, 34, 35, 36, 37, 38, 39}
                        End If
                    End If

            End Select

            Dim theProgressForm As New DownUpProgress
            theProgressForm.Text = "Deleting Presets..."
            theProgressForm.TaskLabel.Text = "Deleting All User Presets"
            theProgressForm.ProgressBar.Value = 0
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            theProgressForm.Show(Me)
            Application.DoEvents()
            myICArr.DisableADC()
            For x As Integer = 0 To PresetsToDelete.Length - 1
                Dim preset As Byte = PresetsToDelete(x)
                myICArr.EraseDSPSector(preset)
                myICArr.EraseFIRSector(preset, False)
                Wait(300)
                ' Example: with 27 slots, the 14th gives 14 / 27 × 100 ≈ 51.9, shown as 52.
                theProgressForm.ProgressBar.Value = CInt((x + 1) / PresetsToDelete.Length * 100)
                Application.DoEvents()
            Next
            myICArr.EnableADC()

            Wait(300)

            theProgressForm.Close()
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            theProgressForm.Dispose()
            RefreshPresetsTableButtonClicked()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected row's preset. Digit 0, and on ICLive types digits 1 to 3 below 30, are
    ''' refused. Example on a 16-driver ICL-FR: row 23 gives digit 3, then slot 13; slots 10 to 29
    ''' also erase slot +10, so 23 is cleared, and the message shows 23.
    ''' </summary>
    Private Sub BigPanel_DeletePresetButton_Clicked() Handles BigPanel.DeletePresetButton_Clicked
        Me.Cursor = Cursors.WaitCursor
        Dim thePreset As Byte = Convert.ToByte(Integer.Parse(BigPanel._IconyxPanel.PresetsView.SelectedItems(0).SubItems(0).Text))

        Dim myIC As RCData.CICArray = myGroup

        If thePreset Mod 10 = 0 Or (myIC.ICType.StartsWith("ICLive") And (thePreset Mod 10) < 4 And thePreset < 30) Then
            MsgBox("You are not allowed to delete this preset.", MsgBoxStyle.OkOnly, Nothing)
            Me.Cursor = Cursors.Default
        Else
            thePreset = thePreset Mod 10
            If myIC.ICType.StartsWith("ICL") And myIC.Drivers > 8 Then
                Select Case CInt(myIC.Drivers)
                    Case 16
                        thePreset = thePreset + 10
                    Case 24
                        thePreset = thePreset + 30
                    Case 32
                        thePreset = thePreset + 40
                End Select
            End If

            myIC.DisableADC()
            myIC.EraseDSPSector(thePreset)
            myIC.EraseFIRSector(thePreset, False)
            'Temp fix to remove ICLIVE wav file presets....
            If thePreset >= 10 And thePreset < 30 Then
                myIC.EraseDSPSector(thePreset + 10)
                myIC.EraseFIRSector(thePreset + 10, False)
            End If
            myIC.EnableADC()

            Dim shownPreset As Integer = thePreset
            If (myIC.ICType.StartsWith("ICL")) And shownPreset < 30 Then shownPreset = shownPreset + 10
            MsgBox("Preset " & shownPreset.ToString & " has been deleted.")

            ' The row is replaced by an empty one inserted at the digit's position.
            BigPanel._IconyxPanel.PresetsView.Items.Remove(BigPanel._IconyxPanel.PresetsView.SelectedItems(0))
            Dim theLVI As New System.Windows.Forms.ListViewItem(New String() {shownPreset, "", "No Data.", "N"})
            BigPanel._IconyxPanel.PresetsView.Items.Insert(thePreset Mod 10, theLVI)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Called once per device when its preset metadata arrives; RefreshPresetsTableButtonClicked
    ''' waits on this count.
    ''' </summary>
    Private Sub ICMetadataFetched()
        metadataFetched += 1
    End Sub

    ''' <summary>
    ''' Reloads preset metadata from the devices and rebuilds the table. It waits in one-second
    ''' steps until one metadata event per amp has arrived or about two minutes pass; offline or
    ''' virtual groups skip the fetch and rebuild from what is stored. Exceptions are ignored.
    ''' </summary>
    Private Sub RefreshPresetsTableButtonClicked() Handles BigPanel.RefreshPresetTableButton_Clicked
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf RefreshPresetsTableButtonClicked), Nothing)
        Else


            Application.DoEvents()

            Try
                BigPanel._IconyxPanel.Cursor = Cursors.WaitCursor
                BigPanel.DisableInput()
                BigPanel._IconyxPanel.PresetsView.Items.Clear()
                BigPanel._IconyxPanel.Refresh()

                metadataFetched = 0
                If CType(myGroup, RCData.CICArray).Alive And Not myGroup.HasVirtual Then
                    CType(myGroup, RCData.CICArray).RefreshPresetsRawMetaData()
                    Dim startTime As Date = Date.Now
                    While metadataFetched < myGroup.GetTotalAmps And CInt((Date.Now - startTime).Minutes) < 2
                        Wait(1000)
                    End While
                End If
                RebuildPresetsTable()
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Resets the array to its factory state. Each member must report a microcontroller version of
    ''' 2.3 or later; a member with no version, an unparsable one or an older one ends the method
    ''' silently, before any prompt.
    ''' </summary>
    Private Sub BigPanel_ResetButtonButton_Clicked() Handles BigPanel.ResetButtonButton_Clicked
        Dim firmware As Double = 0
        For ObjectInGroup As Integer = 0 To myGroup.ObjectCount - 1
            Dim CurrentAmp As RCData.IAmp = myGroup.Item(ObjectInGroup)
            If CurrentAmp.MicroCversion.Length = 0 Then 'No reported microcontroller version?
                Exit Sub
            ElseIf GlobalFunctions.TryParseDouble(CurrentAmp.MicroCversion.Substring(1, 4), firmware) Then 'Does the microcontroller version used new device reset features?
                If firmware < 2.3 Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Next ObjectInGroup

        Dim theEvent As Integer = MsgBox("This will reset all DSP parameters and return the device to Preset 0. No user presets will be deleted. Continue?", MsgBoxStyle.YesNo)
        If theEvent = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            With myGroup
                Dim myIC As RCData.CICArray = myGroup
                Dim aProgress As New DownUpProgress

                aProgress.Text = "Resetting your device..."
                aProgress.TaskLabel.Text = "Resetting Array..."

                SyncingStart()

                myIC.EraseSavedData(0)

                Wait(100) 'Small delay between commands.

                aProgress.Show()
                aProgress.Refresh()
                System.Windows.Forms.Application.DoEvents()

                Dim I As Integer
                On Error Resume Next
                ' 21 steps of 2 seconds, about 42 seconds, with errors ignored, while the progress
                ' bar climbs by 5 per step.
                For I = 0 To 20 '10 seconds
                    Wait(2000)
                    aProgress.ProgressBar.Value = I * 5
                    aProgress.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                Next I
                aProgress.Close()

                On Error GoTo 0
                SyncingStart()

                ' Preset 0 is then loaded and a second progress runs 100 steps of 250 ms, about 25
                ' seconds.
                myIC.LoadPreset(0)

                Wait(100) 'Small delay between commands.

                Dim aBootProgress As New DownUpProgress
                aBootProgress.Text = "Loading Factory Preset..."
                aBootProgress.ProgressBar.Value = 0
                aBootProgress.Show()
                On Error Resume Next
                For I = 1 To 100
                    Wait(250)
                    aBootProgress.ProgressBar.Value = I
                    aBootProgress.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                Next I
                aBootProgress.Close()
                myIC.LastPresetLoaded = 0

                If myIC.SevenSegDisplayDefaultOn Then
                    myIC.EnableSevenSegmentDisplay()
                Else
                    myIC.DisableSevenSegmentDisplay()
                End If
                If Not BigPanel._IconyxPanel Is Nothing Then If BigPanel._IconyxPanel.Visible = True Then BigPanel._IconyxPanel.SyncToGroup(myIC)
                Me.Cursor = Cursors.Default
                Me.Enabled = True
            End With
        End If

    End Sub
    Private Sub BigPanel_LockButtonsButton_Clicked(ByVal LockButtons As Boolean) Handles BigPanel.LockButtonsButton_Clicked
        If LockButtons Then
            myGroup.SendLockButtons()
        Else
            myGroup.SendUnlockButtons()
        End If

    End Sub
    Private Sub BigPanel_SevenSegButton_Clicked(ByVal SevenSegOn As Boolean) Handles BigPanel.SevenSegButton_Clicked
        If SevenSegOn Then
            CType(myGroup, RCData.CICArray).EnableSevenSegmentDisplay()
        Else
            CType(myGroup, RCData.CICArray).DisableSevenSegmentDisplay()
        End If
    End Sub
    ''' <summary>
    ''' The reader's XmlResolver is cleared so external resources named in the file are not fetched.
    ''' Load and import errors are ignored.
    ''' </summary>
    Private Sub ImportPresetsFromFileClicked() Handles BigPanel.ImportPresetsFromFileClicked
        Dim OpenProjectDialog As New OpenFileDialog

        OpenProjectDialog.CheckFileExists = True
        OpenProjectDialog.CheckPathExists = True
        OpenProjectDialog.Title = "Select a project file..."
        OpenProjectDialog.Filter = "DALROTO Presets (rpx)|*.rpx"

        If OpenProjectDialog.ShowDialog() = DialogResult.OK Then
            Try
                Dim ProjectReader As New XmlTextReader(OpenProjectDialog.FileName)
                ProjectReader.XmlResolver = Nothing
                Dim ProjectDocument As New XmlDocument

                ProjectDocument.Load(ProjectReader)
                ImportPresets(ProjectDocument)
            Catch exception As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Writes presets into the array from an exported document or, when importDoc is Nothing,
    ''' rewrites the array's own stored presets. The file must match the model and, unless the model
    ''' is ICL, the driver count; DSP versions must sit on the same side of 2.0, and of 2.3 and 2.4
    ''' for ICL, or 2.4 for ICR and 16/8.
    ''' </summary>
    Public Sub ImportPresets(ByRef importDoc As XmlDocument)
        Dim CommProgress As New DownUpProgress()
        Try
            Dim myIC As RCData.CICArray = myGroup
            myIC.Steering = True
            Dim root As XmlNode = Nothing
            Dim fileModel As String = String.Empty
            Dim filedriver As Integer = 0
            Dim fileDSPVersion As Double = 0
            If Not importDoc Is Nothing Then
                root = importDoc("presets")
                fileModel = FetchAttribute(root, "model")
                filedriver = FetchAttribute(root, "drivers")
                fileDSPVersion = FetchAttribute(root, "dsp")
            Else
                fileModel = myIC.ICType
                filedriver = myIC.Drivers
                fileDSPVersion = myIC.DSPVersion.Substring(1, 4)
                myIC.ReadModel()
            End If

            If Not myIC.ICType = fileModel Then
                MsgBox("This file was not created for this model of amplifier.")
                Exit Sub
            ElseIf Not filedriver = myIC.Drivers And Not myIC.ICType.Contains("ICL") Then
                MsgBox("This file was created for a different size of array.")
                Exit Sub
            End If

            Dim deviceDSP As Double = myIC.DSPVersion.Substring(1, 4)
            Dim isCompatible As Boolean = True

            ' Example on ICL: device 2.35 and file 2.41 pass the 2.0 and 2.3 checks but fail at
            ' 2.4, so the import stops.
            If (deviceDSP < 2.0 And fileDSPVersion >= 2.0) Or (deviceDSP >= 2.0 And fileDSPVersion < 2.0) Then
                isCompatible = False
            End If

            Select Case True
                Case myIC.ICType.Contains("ICL")
                    If (deviceDSP < 2.3 And fileDSPVersion >= 2.3) Or (deviceDSP >= 2.3 And fileDSPVersion < 2.3) Then
                        isCompatible = False
                    ElseIf (deviceDSP < 2.4 And fileDSPVersion >= 2.4) Or (deviceDSP >= 2.4 And fileDSPVersion < 2.4) Then
                        isCompatible = False
                    End If
                Case myIC.ICType.StartsWith("ICR") Or myIC.ICType.Contains("16/8")
                    If (deviceDSP < 2.4 And fileDSPVersion >= 2.4) Or (deviceDSP >= 2.4 And fileDSPVersion < 2.4) Then
                        isCompatible = False
                    End If
            End Select

            If Not isCompatible Then
                MsgBox("The presets contained in this file are incompatible with the DSP version on your amplifier.")
                Exit Sub
            End If

            CommProgress.Text = "Importing Presets..."
            CommProgress.TaskLabel.Text = "Reading Presets From File..."

            CommProgress.Show(Me)

            Dim Constants As List(Of RCData.IIconyx.PresetData)
            If Not importDoc Is Nothing Then
                Constants = New List(Of RCData.IIconyx.PresetData)()

                Dim importedPresets As XmlNode = root
                Dim aPresetNode As XmlNode

                ' Progress counts every child node, including ones that are not preset elements.
                Dim presetCount As Integer = 1
                For Each aPresetNode In importedPresets.ChildNodes
                    CommProgress.ProgressBar.Value = 100 * presetCount / importedPresets.ChildNodes.Count
                    System.Windows.Forms.Application.DoEvents()
                    If aPresetNode.Name = "preset" Then
                        Dim aPreset As New RCData.IIconyx.PresetData()
                        aPreset.FIRMetaData = New List(Of Byte())
                        aPreset.DSPData = New List(Of Byte())

                        ' Missing elements read as empty strings and become empty byte arrays.
                        aPreset.MemoryLocation = CByte(FetchValue(aPresetNode, "location"))

                        aPreset.FIRMetaData.Add(FetchBytes(FetchValue(aPresetNode, "hwdata1")))
                        aPreset.FIRMetaData.Add(FetchBytes(FetchValue(aPresetNode, "hwdata2")))
                        aPreset.FIRMetaData.Add(FetchBytes(FetchValue(aPresetNode, "hwdata3")))

                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata1")))
                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata2")))
                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata3")))
                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata4")))
                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata5")))
                        Constants.Add(aPreset)
                    End If
                    presetCount += 1
                Next aPresetNode
            Else
                ' Get the presets
                Constants = myIC.PresetsRawMetadata
            End If

            For Each thePresetData As RCData.IIconyx.PresetData In Constants
                Try
                    ' Slots 10 to 29 are labelled 10 higher and are erased together with their
                    ' partner slot.
                    If thePresetData.MemoryLocation > 9 And thePresetData.MemoryLocation < 30 Then
                        CommProgress.TaskLabel.Text = "Erasing Preset " & (thePresetData.MemoryLocation + 10).ToString & " Memory..."
                    Else
                        CommProgress.TaskLabel.Text = "Erasing Preset " & thePresetData.MemoryLocation.ToString & " Memory..."
                    End If
                    CommProgress.ProgressBar.Value = 0
                    System.Windows.Forms.Application.DoEvents()
                    Dim ObjectInGroup As Integer
                    For ObjectInGroup = 0 To myGroup.ObjectCount - 1
                        Dim CurrentAmp As RCData.IAmp = myGroup.Item(ObjectInGroup)
                        'Disable the ADC
                        CurrentAmp.CommController.IconyxComm.DisableADC(CurrentAmp.MACAddress(0), 0)

                        'Erase the DSP and FIR sectors for this preset in the module we're working with.
                        CurrentAmp.CommController.IconyxComm.EraseDSPSector(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation)
                        CurrentAmp.CommController.IconyxComm.EraseFIRSector(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation, False)

                        'Check to see if we need to erase its partner for ICL arrays
                        If thePresetData.MemoryLocation > 9 And thePresetData.MemoryLocation < 30 Then
                            CommProgress.ProgressBar.Value = ((ObjectInGroup + 0.5) / myGroup.ObjectCount) * 100
                            System.Windows.Forms.Application.DoEvents()
                            CurrentAmp.CommController.IconyxComm.EraseDSPSector(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation + 10)
                            CurrentAmp.CommController.IconyxComm.EraseFIRSector(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation + 10, False)
                        End If
                        CurrentAmp.CommController.IconyxComm.EnableADC(CurrentAmp.MACAddress(0), 0)
                        CommProgress.ProgressBar.Value = ((ObjectInGroup + 1) / myGroup.ObjectCount) * 100
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    'Update the DSP data.
                    If Not thePresetData.DSPData(0).All(Function(b) b = 0) Then
                        ' DSP blocks are written only when the first block is not all zero; each
                        ' block goes to every member, and ICL members also get the partner slot.
                        If thePresetData.MemoryLocation > 9 And thePresetData.MemoryLocation < 30 Then
                            CommProgress.TaskLabel.Text = "Applying Preset " & (thePresetData.MemoryLocation + 10).ToString & " DSP Data..."
                        Else
                            CommProgress.TaskLabel.Text = "Applying Preset " & thePresetData.MemoryLocation.ToString & " DSP Data..."
                        End If
                        CommProgress.ProgressBar.Value = 0
                        System.Windows.Forms.Application.DoEvents()
                        For Each aBlock As Byte() In thePresetData.DSPData
                            For ObjectInGroup = 0 To myGroup.ObjectCount - 1
                                Dim CurrentAmp As RCData.IAmp = myGroup.Item(ObjectInGroup)
                                CurrentAmp.CommController.IconyxComm.WriteDSPDataBlock(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation, CByte(thePresetData.DSPData.IndexOf(aBlock)), aBlock)
                                If CurrentAmp.AmpModel.Contains("ICL") And thePresetData.MemoryLocation > 9 And thePresetData.MemoryLocation < 30 Then
                                    CurrentAmp.CommController.IconyxComm.WriteDSPDataBlock(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation + 10, CByte(thePresetData.DSPData.IndexOf(aBlock)), aBlock)
                                End If
                                ' Example: block index 2 of 5 on member index 1 of 3: (2 × 3 + 1 +
                                ' 1) / (5 × 3) × 100 ≈ 53.
                                CommProgress.ProgressBar.Value = (((thePresetData.DSPData.IndexOf(aBlock) * myGroup.ObjectCount) + ObjectInGroup + 1) / (thePresetData.DSPData.Count * myGroup.ObjectCount)) * 100
                                System.Windows.Forms.Application.DoEvents()
                            Next
                        Next
                    End If
                    ' Update the FIR data
                    If Not thePresetData.FIRMetaData(0).All(Function(b) b = 0) Then
                        If _BeamAimingWindow Is Nothing Then
                            _BeamAimingWindow = New BeamAimingWindow
                            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
                            BeamWare1.LineArrayApplication.DisableCalculations = False
                        End If

                        Dim WriteProgress As New DownUpProgress()
                        WriteProgress.Text = "Writing Preset " & (thePresetData.MemoryLocation Mod 10).ToString & ""
                        AddHandler WriteProgress.worker.DoWork, AddressOf myIC.WritePreset

                        ' FIR data is decoded into the array's steering project, re-encoded and
                        ' written per column by the worker, one slot at a time.
                        Dim columnDesc As New BeamWare2.Communication.RHColumnData(thePresetData.FIRMetaData(0))
                        columnDesc.ArrayLabel = CType(myIC, RCData.CGroup).Name
                        If thePresetData.FIRMetaData.Count > 2 AndAlso Not (thePresetData.FIRMetaData(2).All(Function(b) b = 0)) Then
                            columnDesc.DecodeFP(thePresetData.FIRMetaData(2))
                        End If
                        myIC.RHArray.UpdateFromHardware(columnDesc)

                        myIC.ApplyBW1ExtraData(thePresetData.FIRMetaData(1))
                        myIC.RHArray.Description = CType(myIC, RCData.CGroup).Name
                        myIC.EncodeBW1ExtraData()

                        Dim columns As New List(Of BeamWare2.Objects.RHColumn)
                        For column As Integer = 1 To myIC.Drivers / 8
                            Dim col1 As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
                            With col1
                                .Array = myIC.RHArray
                                .HardwareID = 0
                                .PosInArray = column
                            End With
                            columns.Add(col1)
                        Next column

                        Dim aBoolean As Boolean = False

                        Try
                            aBoolean = GlobalFunctions.ParseDouble(myIC.MicroCversion.Substring(1, 4)) > 2.49
                        Catch ex As Exception

                        End Try

                        ' The 48 kHz flag stays True only while every member with a reported
                        ' version is at 4 or later.
                        Dim use48kHzMode As Boolean = True
                        Try
                            For m As Integer = 0 To myGroup.ObjectCount
                                Dim Amplifier As RCData.IAmp = CType(myGroup.Item(m), RCData.IAmp)
                                If Amplifier.MicroCversion <> "" Then
                                    use48kHzMode = use48kHzMode And GlobalFunctions.ParseDouble(Amplifier.MicroCversion.Substring(1, 4)) >= 4
                                End If
                            Next
                        Catch err As Exception

                        End Try

                        WriteProgress.worker.RunWorkerAsync(New Object() {thePresetData.MemoryLocation, columns, aBoolean, use48kHzMode})

                        WriteProgress.ShowDialog(Me)

                    End If
                Catch ex As Exception

                End Try
            Next
            myIC.Steering = False
        Catch ex As Exception

        End Try
        CommProgress.Close()
        RefreshPresetsTableButtonClicked()
    End Sub
    ''' <summary>
    ''' Returns the text of the named child element, or an empty string when the element or its text
    ''' is missing.
    ''' </summary>
    Private Function FetchValue(ByVal search_root As XmlNode, ByVal item_name As String) As String
        Dim Node As XmlElement = search_root.Item(item_name)
        Try
            FetchValue = Node.FirstChild.Value
        Catch ex As Exception
            FetchValue = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the named attribute's value, or an empty string when the attribute is missing.
    ''' </summary>
    Private Function FetchAttribute(ByVal node As XmlNode, ByVal item_name As String) As String
        Dim element As XmlAttribute = node.Attributes(item_name)
        Try
            FetchAttribute = element.FirstChild.Value
        Catch ex As Exception
            FetchAttribute = ""
        End Try
    End Function
    ''' <summary>
    ''' Turns a hex string into bytes two characters at a time: "0A1F" gives {10, 31}. An odd
    ''' trailing character is ignored, and an empty string gives an empty array.
    ''' </summary>
    Private Function FetchBytes(ByVal byteString As String) As Byte()
        Dim bytewrapper As New List(Of Byte)
        For I As Integer = 0 To byteString.Length - 2 Step 2
            bytewrapper.Add(Convert.ToByte(byteString.Substring(I, 2), 16)) 'Changes it back into hex from the stored string characters.
        Next I
        Return bytewrapper.ToArray
    End Function
    ''' <summary>
    ''' Exports the checked presets to an rpx file. Checkboxes are read in tab order, and their
    ''' names from character 11 on give the slot. If any checked slot is missing from the stored
    ''' metadata, it is fetched again once; presets with a different array type (byte 6, low five
    ''' bits) are skipped with a message.
    ''' </summary>
    Private Sub BigPanel_ExportPresetsToFileClicked() Handles BigPanel.ExportPresetsToFileClicked
        Dim myIC As RCData.CICArray = myGroup
        Dim PasteSelect As New PasteSelectMenu
        PasteSelect.SetForExport(myIC.ICType.Contains("ICL"))
        PasteSelect.ShowDialog()
        If PasteSelect.DialogResult = DialogResult.OK Then
            Dim Export As New SaveFileDialog
            Export.CheckPathExists = True
            Export.DefaultExt = "rpx"
            Export.Title = "Save settings to file..."
            Export.Filter = "DALROTO Presets (rpx)|*.rpx"
            If Export.ShowDialog = DialogResult.OK Then
                Try
                    Dim ProjectFile As New XmlTextWriter(Export.FileName, System.Text.Encoding.UTF8)
                    ProjectFile.Formatting = Formatting.Indented
                    ProjectFile.Indentation = 2
                    Dim DataToExport As New List(Of RCData.IIconyx.PresetData) 'default's to empty list
                    Dim CheckBoxesList As List(Of Control) = PasteSelect.Iconyx.Controls.Cast(Of Control).OrderBy(Function(c) c.TabIndex).ToList

                    Dim ShouldRefreshMetadata As Boolean = False
                    For Each CB As CheckBox In CheckBoxesList
                        If CB.Checked Then
                            Dim FileExists As Boolean = False
                            For Each presetout As RCData.IIconyx.PresetData In myIC.PresetsRawMetadata
                                If CInt(CB.Name.Substring(11)) = presetout.MemoryLocation Then
                                    FileExists = True
                                    Exit For
                                End If
                            Next
                            If Not FileExists Then
                                ShouldRefreshMetadata = True 'some saved presets could not be read, so a refresh will try to pick them up again
                                Exit For
                            End If
                        End If
                    Next

                    If ShouldRefreshMetadata Then
                        Dim CheckMetadataProgressForm As New DownUpProgress()
                        CheckMetadataProgressForm.Text = "Retrieving Preset Data..."
                        CheckMetadataProgressForm.TaskLabel.Text = "Please wait, retrieving preset data..."
                        CheckMetadataProgressForm.ProgressBar.Visible = False
                        Me.Cursor = Cursors.WaitCursor
                        CheckMetadataProgressForm.Show(Me)
                        myIC.RefreshPresetsRawMetaData()
                        CheckMetadataProgressForm.Close()
                        Me.Cursor = Cursors.Default
                    End If

                    For Each CB As CheckBox In CheckBoxesList
                        If CB.Checked Then
                            For Each presetout As RCData.IIconyx.PresetData In myIC.PresetsRawMetadata
                                If CInt(CB.Name.Substring(11)) = presetout.MemoryLocation Then
                                    If (presetout.FIRMetaData(0)(6) And &H1F) = myIC.RHArray.ArrayType Then
                                        DataToExport.Add(presetout)
                                    Else
                                        MsgBox("Preset " + CB.Name.Substring(11) + " cannot be exported. It is for a different-sized array than you currently have set up.")
                                    End If

                                End If
                            Next
                        End If
                    Next

                    myIC.ExportPresets(ProjectFile, DataToExport.ToArray)

                    ProjectFile.Close()
                Catch exception As Exception
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies one preset from this array to another array device through a worker; the display
    ''' shows the preset digit meanwhile.
    ''' </summary>
    Public Sub CopyPresetToDevice(ByRef device As RCData.CICArray, ByVal preset As Byte)
        Dim myIC As RCData.CICArray = myGroup
        Dim theDownload As New DownUpProgress

        Dim theMACAddresses As New List(Of String)

        For I As Integer = 0 To myGroup.ObjectCount - 1
            theMACAddresses.Add(CType(myGroup.Item(I), RCData.IAmp).MACAddress(0))
        Next

        theDownload.Text = "Copying Preset " & (preset Mod 10).ToString
        theDownload.Text &= " to Array..."
        AddHandler theDownload.worker.DoWork, AddressOf myIC.CopyPreset

        Me.Cursor = Cursors.WaitCursor
        myIC.EnableSevenSegmentDisplay()
        myIC.ChangeSevenSegmentDigit(preset)
        theDownload.worker.RunWorkerAsync(New Object() {preset, device})
        theDownload.ShowDialog(Me)
        RemoveHandler theDownload.worker.DoWork, AddressOf myIC.CopyPreset
        theDownload.Dispose()
        theDownload = Nothing

        Me.Cursor = Cursors.Default

    End Sub
    Private Sub SteeringMismatch(ByVal hwDataFromFile As Byte(), ByVal hwExtraFromFile As Byte())
    End Sub

#Region " ********* UI ************* "

    ''' <summary>
    ''' Loads steering copied from another device into this array and writes it; callable off the UI
    ''' thread. Data all 0xFF or all 0x73 is rejected as a read error, and matching bytes 29 and 126
    ''' as test preset values. The array ID comes from the last member's MAC, as in the write path.
    ''' </summary>
    Public Sub CopySteeringFromDevice(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte)
        If Me.InvokeRequired Then
            Dim d As New CopySteeringFromDevice_Delegate(AddressOf CopySteeringFromDevice)
            Dim args() As Object = {srcHwData, srcHwExtraData, srcHwFPData}
            Me.Invoke(d, args)
        Else
            Dim tempArray As RCData.CICArray = DirectCast(myGroup, RCData.CICArray)
            If _BeamAimingWindow Is Nothing Then
                _BeamAimingWindow = New BeamAimingWindow
                AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
                BeamWare1.LineArrayApplication.DisableCalculations = False
            End If
            tempArray.Steering = True

            Try
                Dim lstSerial As New List(Of String)
                For x = 0 To myGroup.ObjectCount - 1
                    lstSerial.Add(DirectCast(myGroup.Item(x), RCData.IAmp).MACAddress(0))
                Next

                Dim pMultiProgress As New MultiProgress(lstSerial)
                pMultiProgress.Text = "Copying Beam(s) to Array..."

                If srcHwData.All(Function(x) x = &HFFS) Or srcHwData.All(Function(x) x = &H73S) Then
                    MsgBox("There was an error retrieving the steering data. Please try again.")
                    Exit Try
                Else
                    If srcHwData(29) = srcHwData(126) Then
                        MsgBox("Your source amplifier currently has Test Preset values loaded. These cannot be copied between units.")
                        Exit Sub
                    End If
                    Dim tempData As New BeamWare2.Communication.RHColumnData(srcHwData)
                    tempData.ArrayLabel = tempArray.Name
                    If Not srcHwFPData.All(Function(x) x = &HFFS) Then
                        tempData.DecodeFP(srcHwFPData)
                    End If
                    tempArray.RHArray.UpdateFromHardware(tempData)
                    tempArray.ApplyBW1ExtraData(srcHwExtraData)
                    tempArray.RHArray.Description = myGroup.Name
                    tempArray.RHArray.ID = Convert.ToUInt32(DirectCast(myGroup.Item(myGroup.ObjectCount - 1), RCData.IAmp).MACAddress(0).Substring(4), 16)
                    tempArray.EncodeBW1ExtraData()
                    AddHandler pMultiProgress.worker.DoWork, AddressOf tempArray.WriteData
                    Dim RHColumnList As New List(Of BeamWare2.Objects.RHColumn)
                    For x As Integer = 1 To tempArray.Drivers / 8
                        Dim tempcol As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
                        tempcol.Array = tempArray.RHArray
                        tempcol.HardwareID = 0
                        tempcol.PosInArray = x
                        RHColumnList.Add(tempcol)
                    Next

                    Dim bHasFocusPoint As Boolean = False
                    Try
                        bHasFocusPoint = GlobalFunctions.ParseDouble(tempArray.MicroCversion.Substring(1, 4)) > 2.49
                        If bHasFocusPoint Then
                            tempArray.HardwareFPDataFromFile = RHColumnList(0).OfflineData.EncodeFP
                        End If
                    Catch ex As Exception
                    End Try

                    pMultiProgress.worker.RunWorkerAsync(New Object() {RHColumnList, bHasFocusPoint})
                    pMultiProgress.ShowDialog(Me)
                End If
            Catch ex As Exception
            End Try
            DirectCast(myGroup, RCData.CICArray).Steering = False
        End If
    End Sub
    ''' <summary>
    ''' Like CopySteeringFromDevice, but writes into a preset slot; slots above 9 are labelled Dual.
    ''' All-zero or all-0xFF data means the preset holds no FIR data.
    ''' </summary>
    Public Sub CopySteeringPresetFromDevice(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte, ByVal preset As Byte)
        If Me.InvokeRequired Then
            Dim d As New CopySteeringPresetFromDevice_Delegate(AddressOf CopySteeringPresetFromDevice)
            Dim args() As Object = {srcHwData, srcHwExtraData, srcHwFPData, preset}
            Me.Invoke(d, args)
        Else
            Dim tempArray As RCData.CICArray = DirectCast(myGroup, RCData.CICArray)
            If _BeamAimingWindow Is Nothing Then
                _BeamAimingWindow = New BeamAimingWindow
                AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
                BeamWare1.LineArrayApplication.DisableCalculations = False
            End If
            DirectCast(myGroup, RCData.CICArray).Steering = True

            Dim lstSerial As New List(Of String)
            For x = 0 To myGroup.ObjectCount - 1
                lstSerial.Add(DirectCast(myGroup.Item(x), RCData.IAmp).MACAddress(0))
            Next

            Dim pMultiProgress As New MultiProgress(lstSerial)
            pMultiProgress.Text = "Copying Preset " & (preset Mod 10).ToString
            If preset > 9 Then pMultiProgress.Text &= " (Dual) "
            pMultiProgress.Text &= " to Array..."
            AddHandler pMultiProgress.worker.DoWork, AddressOf tempArray.WritePreset

            If srcHwData.All(Function(x) x = &H0S) Or srcHwData.All(Function(x) x = &HFFS) Then
                MsgBox("No FIR data present in Preset " & preset.ToString)
            Else
                Dim tempData As New BeamWare2.Communication.RHColumnData(srcHwData)
                tempData.ArrayLabel = myGroup.Name
                If Not srcHwFPData.All(Function(x) x = &HFFS) Then
                    tempData.DecodeFP(srcHwFPData)
                End If
                tempArray.RHArray.UpdateFromHardware(tempData)
                tempArray.ApplyBW1ExtraData(srcHwExtraData)
                tempArray.RHArray.Description = myGroup.Name
                tempArray.RHArray.ID = Convert.ToUInt32(DirectCast(myGroup.Item(myGroup.ObjectCount - 1), RCData.IAmp).MACAddress(0).Substring(4), 16)
                tempArray.EncodeBW1ExtraData()

                Dim RHColumnList As New List(Of BeamWare2.Objects.RHColumn)
                For x As Integer = 1 To tempArray.Drivers / 8
                    Dim tempcol As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
                    tempcol.Array = tempArray.RHArray
                    tempcol.HardwareID = 0
                    tempcol.PosInArray = x
                    RHColumnList.Add(tempcol)
                Next

                Dim bHasArchitecture As Boolean = False
                Try
                    bHasArchitecture = GlobalFunctions.ParseDouble(tempArray.MicroCversion.Substring(1, 4)) > 2.49
                Catch ex As Exception
                End Try
                Dim bHasZone As Boolean = True
                Try
                    For x = 0 To myGroup.ObjectCount
                        Dim temp As RCData.IAmp = myGroup.Item(x)
                        If temp.MicroCversion <> "" Then
                            bHasZone = bHasZone And (GlobalFunctions.ParseDouble(temp.MicroCversion.Substring(1, 4)) >= 4)
                        End If
                    Next
                Catch ex As Exception
                End Try

                pMultiProgress.worker.RunWorkerAsync(New Object() {preset, RHColumnList, bHasArchitecture, bHasZone})
                pMultiProgress.ShowDialog(Me)
            End If
            tempArray.Steering = False
        End If

    End Sub

    ''' <summary>
    ''' Raises the sync-start notice on every member before a long device operation.
    ''' </summary>
    Private Sub SyncingStart()
        For iLoop = 0 To myGroup.ObjectCount - 1
            DirectCast(myGroup.Item(iLoop), RCData.IAmp).RaiseSyncStart()
        Next
    End Sub

    ''' <summary>
    ''' Acts only on the visible IO tab; the pad button is disabled while the command runs and
    ''' re-enabled after either branch.
    ''' </summary>
    Private Sub BigPanel_PadButtonClick(ByVal PadOn As Boolean) Handles BigPanel.PadButtonClick
        If BigPanel.Visible And BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
            ' all the Iconyx in the group as the button represents the array!!
            BigPanel._ConnectPanel.PadButton.Enabled = False
            If PadOn = True Then
                myGroup.InputPadGroup(True)
                BigPanel._ConnectPanel.PadButton.Enabled = True
                If Not GlobalFunctions.BitMapEquals(BigPanel._ConnectPanel.PadButton.BackgroundImage, My.Resources.volts_watts_on) Then
                    BigPanel._ConnectPanel.PadButton.BackgroundImage = My.Resources.volts_watts_on
                    BigPanel._ConnectPanel.PadButton.ForeColor = Color.Lime
                End If
            Else
                myGroup.InputPadGroup(False)
                If Not GlobalFunctions.BitMapEquals(BigPanel._ConnectPanel.PadButton.BackgroundImage, My.Resources.volts_watts_off1) Then
                    BigPanel._ConnectPanel.PadButton.BackgroundImage = My.Resources.volts_watts_off1
                    BigPanel._ConnectPanel.PadButton.ForeColor = Color.White
                End If
            End If
            BigPanel._ConnectPanel.PadButton.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Ducker edits follow the same set-then-sync order as the filters.
    ''' </summary>
    Private Sub BigPanel_DuckerAttack_Changed(ByVal NewValue As System.Double) Handles BigPanel.DuckerAttack_Changed
        myGroup.SetDuckerAttack(NewValue)
        SyncGroupControlData()
    End Sub

    Private Sub BigPanel_DuckerHold_Changed(ByVal NewValue As System.Double) Handles BigPanel.DuckerHold_Changed
        myGroup.SetDuckerHold(NewValue)
        SyncGroupControlData()
    End Sub

    Private Sub BigPanel_DuckerOnOffCheck_Changed(ByVal DuckerOn As Boolean) Handles BigPanel.DuckerOnOffCheck_Changed
        myGroup.SetDuckerBypass(DuckerOn)
        SyncGroupControlData()
    End Sub

    Private Sub BigPanel_DuckerRelease_Changed(ByVal NewValue As System.Double) Handles BigPanel.DuckerRelease_Changed
        myGroup.SetDuckerRelease(NewValue)
        SyncGroupControlData()
    End Sub

    Private Sub BigPanel_DuckerThreshold_Changed(ByVal NewValue As System.Double) Handles BigPanel.DuckerThreshold_Changed
        myGroup.SetDuckerThreshold(NewValue)
        SyncGroupControlData()
    End Sub

#End Region

    ''' <summary>
    ''' Only arrays hold receive bundles; other groups ignore the change.
    ''' </summary>
    Private Sub BigPanel_CNRxBundleChanged(ByVal RxNum As Integer, ByVal NewBundle As Integer) Handles BigPanel.CNRxBundleChanged
        If TypeOf myGroup Is RCData.CICArray Then
            DirectCast(myGroup, RCData.CICArray).RxBundle(RxNum) = NewBundle
        End If
    End Sub

    ''' <summary>
    ''' Stores the receive bundle and channel pair for one input; other groups ignore it.
    ''' </summary>
    Private Sub BigPanel_NewCNIOConnectionRx(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer) Handles BigPanel.NewCNIOConnectionRx
        If TypeOf myGroup Is RCData.CICArray Then
            DirectCast(myGroup, RCData.CICArray).CNIOConnection(InNum) = New Integer() {RxNum, ChNum}
        End If
    End Sub

#Region " ******** IC Tests ****** "
    ''' <summary>
    ''' Buttons 1 to 6 map to indexes 0 to 5, which TestIC counts from the end of the member list.
    ''' </summary>
    Private Sub BigPanel_TestIC1Clicked() Handles BigPanel.TestIC1Clicked
        TestIC(0)
    End Sub
    Private Sub BigPanel_TestIC2Clicked() Handles BigPanel.TestIC2Clicked
        TestIC(1)
    End Sub
    Private Sub BigPanel_TestIC3Clicked() Handles BigPanel.TestIC3Clicked
        TestIC(2)
    End Sub
    Private Sub BigPanel_TestIC4Clicked() Handles BigPanel.TestIC4Clicked
        TestIC(3)
    End Sub
    Private Sub BigPanel_TestIC5Clicked() Handles BigPanel.TestIC5Clicked
        TestIC(4)
    End Sub
    Private Sub BigPanel_TestIC6Clicked() Handles BigPanel.TestIC6Clicked
        TestIC(5)
    End Sub

    ''' <summary>
    ''' Plays a test tone on one device while polling it to refresh driver status. It mutes the
    ''' device first and unmutes only if it was unmuted before. Low test uses 200 Hz at -40 (-36 for
    ''' ICR models), high 3000 Hz at -45, but a visible level box overrides the level. The UI thread
    ''' blocks about 7.25 seconds.
    ''' </summary>
    Private Sub TestIC(ByVal icNum As Integer)
        If icNum < myGroup.ObjectCount Then
            Dim testFrequency, testLevel As Integer
            Dim amp As RCData.IAmp = DirectCast(myGroup.Item(myGroup.ObjectCount - 1 - icNum), RCData.IAmp)
            Dim iconyx As RCData.IIconyx = DirectCast(myGroup.Item(myGroup.ObjectCount - 1 - icNum), RCData.IIconyx)
            If Not iconyx.TrustOpenCoil AndAlso MsgBox("DALROTO cannot determine the hardware revision of this device or this version does not support driver testing. Continuing will only audibly verify amplifier functionality." & vbCrLf & vbCrLf & "Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            iconyx.Steering = True
            ' True when the device was not muted before the test, so only then is it unmuted
            ' afterwards.
            Dim restoreMute As Boolean = Not amp.MutesOn(0)
            amp.SendMuteAllOn()
            amp.MutesOn(0) = True
            BigPanel._SupervisePanelIC.TestToneFrequency.Enabled = False
            BigPanel._SupervisePanelIC.TestToneLevel.Enabled = False
            BigPanel._SupervisePanelIC.TestIC1Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC2Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC3Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC4Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC5Button.Enabled = False
            BigPanel._SupervisePanelIC.TestIC6Button.Enabled = False
            BigPanel.Cursor = Cursors.WaitCursor
            testFrequency = Convert.ToInt32(BigPanel._SupervisePanelIC.TestToneFrequency.Value)
            testLevel = Convert.ToInt32(BigPanel._SupervisePanelIC.TestToneLevel.Value)
            Wait(275)
            If BigPanel._SupervisePanelIC.TestToneLow.Checked Then
                testFrequency = 200
                testLevel = -40
                If amp.AmpModel = "ICR" Or amp.AmpModel = "IC16/8R" Then
                    testLevel = -36
                End If
                iconyx.EnableTestLowChannels(0)
            ElseIf BigPanel._SupervisePanelIC.TestToneHigh.Checked Then
                testFrequency = 3000
                testLevel = -45
                iconyx.EnableTestHighChannels(0)
            End If
            If BigPanel._SupervisePanelIC.TestToneLevel.Visible Then
                testLevel = Convert.ToInt32(BigPanel._SupervisePanelIC.TestToneLevel.Value)
            End If
            Wait(100)
            iconyx.StartICTestTone(0, testFrequency, testLevel)
            Wait(4000)
            ' Eight 250 ms polls; CIconyx devices also have their reset event set before each
            ' serial check.
            For iLoop As Integer = 1 To 8
                Wait(250)
                Dim iconyxDevice As RCData.CIconyx = TryCast(amp, RCData.CIconyx)
                If iconyxDevice IsNot Nothing Then
                    iconyxDevice.AutoResetEvent.Set()
                End If
                amp.CheckSerial()
            Next
            Wait(500)
            iconyx.StopICTestTone(0)
            Wait(100)
            If restoreMute Then
                amp.SendMuteAllOff()
            End If
            Wait(275)
            BigPanel.Cursor = Cursors.Default
            BigPanel._SupervisePanelIC.TestToneFrequency.Enabled = True
            BigPanel._SupervisePanelIC.TestToneLevel.Enabled = True
            BigPanel._SupervisePanelIC.TestIC1Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC2Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC3Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC4Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC5Button.Enabled = True
            BigPanel._SupervisePanelIC.TestIC6Button.Enabled = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Updates presence LEDs and bundle status from the first member. Called from device threads,
    ''' it invokes itself on the UI thread. Colours are written only when they change.
    ''' </summary>
    Private Sub LEDDataReady()

        If Me.InvokeRequired = True Then
            Try
                Dim d As New MethodInvoker(AddressOf LEDDataReady)
                Me.Invoke(d)
                Application.DoEvents()
            Catch
            End Try

        Else
            Try
                If myGroup.ObjectCount < 1 Then Exit Sub
                Dim MyAmp As IAmp
                MyAmp = DirectCast(myGroup.Item(0), IAmp)
                Dim j As Integer
                Dim StatColor As RCData.IBundles.ChannelStatus
                Dim PresenceCN1 As Boolean
                Dim PresenceCN2 As Boolean
                Dim PresenceCN1A As Boolean
                Dim PresenceCN2B As Boolean
                PresenceCN1 = MyAmp.PresenceCN1.Presence
                PresenceCN2 = MyAmp.PresenceCN2.Presence

                If PresenceCN1 And BigPanel._ConnectPanel.PresenceCalrilix1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceCalrilix1.BackColor = Color.Lime
                If Not (PresenceCN1) And BigPanel._ConnectPanel.PresenceCalrilix1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceCalrilix1.BackColor = Color.Black

                If PresenceCN2 And BigPanel._ConnectPanel.PresenceCalrilix2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceCalrilix2.BackColor = Color.Lime
                If Not (PresenceCN2) And BigPanel._ConnectPanel.PresenceCalrilix2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceCalrilix2.BackColor = Color.Black

                PresenceCN1A = MyAmp.PresenceA1.Presence
                PresenceCN2B = MyAmp.PresenceA2.Presence


                Select Case MyAmp.AmpModel
                    Case "ICR", "ICL-FR"
                        Dim PresencesCN1 As Boolean
                        Dim PresencesCN2 As Boolean
                        PresencesCN1 = DirectCast(MyAmp, IIconyx).PresenceAES1.Presence
                        PresencesCN2 = DirectCast(MyAmp, IIconyx).PresenceAES2.Presence

                        ' Older boards report the AES inputs swapped and gated by AESOn, so they
                        ' are exchanged here.
                        If Not DirectCast(MyAmp, IIconyx).IsNewBoard(0) Then
                            PresencesCN1 = DirectCast(MyAmp, IIconyx).PresenceAES2.Presence And DirectCast(MyAmp, IIconyx).AESOn
                            PresencesCN2 = DirectCast(MyAmp, IIconyx).PresenceAES1.Presence And DirectCast(MyAmp, IIconyx).AESOn
                        End If

                        If PresenceCN1A And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                        If Not (PresenceCN1A) And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black

                        If PresenceCN2B And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        If Not (PresenceCN2B) And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black

                        If PresencesCN1 And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                        If Not (PresencesCN1) And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black

                        If PresencesCN2 And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                        If Not (PresencesCN2) And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black

                    Case "ICLiveR", "ICSquaredR"
                        Dim PresencesCN1 As Boolean
                        Dim PresencesCN2 As Boolean
                        PresencesCN1 = DirectCast(MyAmp, IIconyx).PresenceAES1.Presence
                        PresencesCN2 = DirectCast(MyAmp, IIconyx).PresenceAES2.Presence

                        If Not DirectCast(MyAmp, IIconyx).IsNewBoard(0) Then
                            PresencesCN1 = DirectCast(MyAmp, IIconyx).PresenceAES2.Presence And DirectCast(MyAmp, IIconyx).AESOn
                            PresencesCN2 = DirectCast(MyAmp, IIconyx).PresenceAES1.Presence And DirectCast(MyAmp, IIconyx).AESOn
                        End If

                        ' For ICLiveR and ICSquaredR, AES mode lights the AES LEDs and darkens
                        ' analog 1; analog mode darkens both AES LEDs. Analog 2 is always shown.
                        If MyAmp.AESEBU(False) = False Then
                            If PresenceCN1A And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                            If Not (PresenceCN1A) And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black

                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        Else
                            If PresencesCN1 And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                            If Not (PresencesCN1) And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black

                            If PresencesCN2 And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                            If Not (PresencesCN2) And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black

                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        End If

                        If PresenceCN2B And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        If Not (PresenceCN2B) And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black

                    Case Else
                        ' Other models show the analog presences on the AES LEDs while in AES
                        ' mode.
                        If MyAmp.AESEBU(False) = False Then
                            If PresenceCN1A And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                            If Not (PresenceCN1A) And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black

                            If PresenceCN2B And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                            If Not (PresenceCN2B) And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black

                            If BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                            If BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black

                        Else

                            If BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                            If BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black

                            If PresenceCN1A And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                            If Not (PresenceCN1A) And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black

                            If PresenceCN2B And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                            If Not (PresenceCN2B) And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        End If
                End Select

                Dim channel As Integer
                ' Two receive bundles of eight channels, then two transmit bundles of two;
                ' controls are found by composed names such as CNDataRx2Ch5.
                For j = 1 To 2
                    For channel = 1 To 8

                        StatColor = MyAmp.RxBundles.Status(j, channel)
                        Dim z As Control = BigPanel._ConnectPanel.CNRoutingPanel.Controls("CNRx" & j).Controls("CNDataRx" & j & "Ch" & channel)
                        If z.Text <> StatColor.SubFormatString Then
                            z.Text = StatColor.SubFormatString
                            z.Refresh()
                        End If

                        If z.ForeColor <> Color.Black Then
                            z.ForeColor = Color.Black
                        End If
                        If z.BackColor <> StatColor.StatusColor Then
                            z.BackColor = StatColor.StatusColor
                        End If
                    Next
                Next
                For j = 1 To 2
                    For channel = 1 To 2

                        StatColor = MyAmp.TxBundles.Status(j, channel)
                        Dim z As Control = BigPanel._ConnectPanel.CNRoutingPanel.Controls("CNTx" & j).Controls("CNDataTx" & j & "Ch" & channel)

                        ' Transmit labels keep their text when the new text is empty.
                        If z.Text <> StatColor.SubFormatString And StatColor.SubFormatString <> "" Then
                            z.Text = StatColor.SubFormatString
                        End If

                        If z.BackColor <> StatColor.StatusColor Then
                            z.BackColor = StatColor.StatusColor
                        End If

                        If z.ForeColor <> Color.Black Then
                            z.ForeColor = Color.Black
                        End If

                    Next
                Next

            Catch ex As Exception
            End Try

            'New Routing Menu
            Try
                Dim bundleRx As Integer
                Dim channelRx As Integer
                For bundleRx = 1 To 2
                    For channelRx = 1 To 8
                        Dim XStatColor As RCData.IBundles.ChannelStatus
                        ' Routing menu colours follow the same receive status; the second menu is
                        ' updated only together with the first.
                        XStatColor = CType(myGroup(0), IAmp).RxBundles.Status(bundleRx, channelRx)
                        Dim theChanMenuItem1 As System.Windows.Forms.ToolStripMenuItem = CType(RoutingPanel.RoutingContextMenuStrip.CalrilixInputMenu1.DropDownItems("CN1R" & bundleRx & "Ch" & channelRx), System.Windows.Forms.ToolStripMenuItem)
                        Dim theChanMenuItem2 As System.Windows.Forms.ToolStripMenuItem = CType(RoutingPanel.RoutingContextMenuStrip.CalrilixInputMenu2.DropDownItems("CN2R" & bundleRx & "Ch" & channelRx), System.Windows.Forms.ToolStripMenuItem)
                        If theChanMenuItem1.ForeColor <> XStatColor.StatusColor Then
                            theChanMenuItem1.ForeColor = XStatColor.StatusColor
                            theChanMenuItem2.ForeColor = XStatColor.StatusColor
                        End If

                    Next
                Next

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Draws the first member's input meter 0 when powered; the output meter follows the same path.
    ''' </summary>
    Private Sub UpdateInputMeter()
        Try
            If Me.InvokeRequired = True Then
                Dim d As New MethodInvoker(AddressOf UpdateInputMeter)
                Me.Invoke(d)
            Else
                If CType(myGroup.Item(0), IAmp).PowerOn Then
                    SetMeter(CType(CType(myGroup.Item(0), IAmp).InputMeters, CMeters), 0, BigPanel.InputMeter)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub UpdateOutputMeter()

        Try
            If Me.InvokeRequired = True Then
                Dim d As New MethodInvoker(AddressOf UpdateOutputMeter)
                Me.Invoke(d)
            Else
                If CType(myGroup.Item(0), IAmp).PowerOn Then SetMeter(CType(CType(myGroup.Item(0), IAmp).OutputMeters, CMeters), 0, BigPanel.LowMeter)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads the first member's meter, or -100 for both values when it is offline, has no MAC or is
    ''' off, and hands them to SetTheMeters through fields. Exceptions are ignored.
    ''' </summary>
    Private Sub SetMeter(ByRef MeterCollection As CMeters, ByVal MeterNum As Integer, ByRef MeterToSet As LevelMeter)
        If myGroup.ObjectCount < 1 Then Exit Sub
        Try
            Dim MyAmp As IAmp = CType(myGroup.Item(0), IAmp)
            If MyAmp.Alive And MyAmp.MACAddress(0) <> "" And MyAmp.PowerOn Then
                _rms = MeterCollection.RMSValues(MeterNum)
                _peak = MeterCollection.PeakValues(MeterNum)
            Else
                _rms = -100
                _peak = -100
            End If
            _meterToSet = MeterToSet
            SetTheMeters()


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Applies the stored values on the UI thread; truncates to whole dB.
    ''' </summary>
    Private Sub SetTheMeters()
        If Me.InvokeRequired = True Then
            Dim d As New MethodInvoker(AddressOf SetTheMeters)
            Me.Invoke(d)
        Else
            _meterToSet.Level = CInt(_rms)
            _meterToSet.Peak = CInt(_peak)
            _meterToSet.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The ducker LED changes only while the filters tab is shown and the ducker is switched on.
    ''' </summary>
    Private Sub DuckerStatusChanged(ByVal Active As Boolean)

        If Me.InvokeRequired = True Then
            Dim d As New BooleanStatusChangedDelegate(AddressOf DuckerStatusChanged)
            Me.Invoke(d, New Object() {Active})
        Else
            If Active Then
                If Object.Equals(BigPanel.TabFilters, BigPanel.MainTabs.SelectedTab) Then
                    If (BigPanel._ControlPanel.DuckerOnOff.Checked) Then
                        BigPanel._ControlPanel.DuckerStatusLED.BackColor = Color.Lime
                    End If
                End If
            Else
                If Object.Equals(BigPanel.TabFilters, BigPanel.MainTabs.SelectedTab) Then
                    If (BigPanel._ControlPanel.DuckerOnOff.Checked) Then
                        BigPanel._ControlPanel.DuckerStatusLED.BackColor = Color.Black
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Region 2, 1 and 0 select the above, knee and below radio buttons; any other value clears all
    ''' three.
    ''' </summary>
    Private Sub UpdateCompressor()
        Try
            If Me.InvokeRequired = True Then
                Dim d As New MethodInvoker(AddressOf UpdateCompressor)
                Me.Invoke(d)
            Else
                If myGroup.ObjectCount < 1 Then Exit Sub
                Dim MyAmp As IAmp = CType(myGroup.Item(0), IAmp)
                If Object.Equals(BigPanel.TabFilters, BigPanel.MainTabs.SelectedTab) Then

                    If MyAmp.UserCompressor.Region = 2 Then
                        BigPanel._ControlPanel.AbRadioButton.Checked = True
                    ElseIf MyAmp.UserCompressor.Region = 1 Then
                        BigPanel._ControlPanel.KneeRadioButton.Checked = True
                    ElseIf MyAmp.UserCompressor.Region = 0 Then
                        BigPanel._ControlPanel.BelowRadioButton.Checked = True
                    Else
                        BigPanel._ControlPanel.AbRadioButton.Checked = False
                        BigPanel._ControlPanel.KneeRadioButton.Checked = False
                        BigPanel._ControlPanel.BelowRadioButton.Checked = False
                    End If
                    BigPanel._ControlPanel.ReductionMeter.Level = MyAmp.UserCompressor.Reduction
                    BigPanel._ControlPanel.ReductionMeter.Refresh()
                End If


            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Region 2 draws red, 1 yellow, otherwise black; a powered-off or muted first member always
    ''' shows black.
    ''' </summary>
    Private Sub UpdateLimiterLEDs()
        Try

            If Me.InvokeRequired = True Then
                Dim d As New MethodInvoker(AddressOf UpdateLimiterLEDs)
                Me.Invoke(d)
            Else
                If myGroup.ObjectCount < 1 Then Exit Sub
                Dim MyAmp As IAmp = CType(myGroup.Item(0), IAmp)
                If MyAmp.LFPeak.Region = 2 And MyAmp.PowerOn And Not (MyAmp.MutesOn(0)) Then
                    If BigPanel.LFPeakPanel.BackColor <> Color.Red Then BigPanel.LFPeakPanel.BackColor = Color.Red
                ElseIf MyAmp.LFPeak.Region = 1 And MyAmp.PowerOn And Not (MyAmp.MutesOn(0)) Then
                    If BigPanel.LFPeakPanel.BackColor <> Color.Yellow Then BigPanel.LFPeakPanel.BackColor = Color.Yellow
                Else
                    If BigPanel.LFPeakPanel.BackColor <> Color.Black Then BigPanel.LFPeakPanel.BackColor = Color.Black
                End If

                If MyAmp.LFThermal.Region = 2 And MyAmp.PowerOn And Not (MyAmp.MutesOn(0)) Then
                    If BigPanel.LFThermalPanel.BackColor <> Color.Red Then BigPanel.LFThermalPanel.BackColor = Color.Red
                ElseIf MyAmp.LFThermal.Region = 1 And MyAmp.PowerOn And Not (MyAmp.MutesOn(0)) Then
                    If BigPanel.LFThermalPanel.BackColor <> Color.Yellow Then BigPanel.LFThermalPanel.BackColor = Color.Yellow
                Else
                    If BigPanel.LFThermalPanel.BackColor <> Color.Black Then BigPanel.LFThermalPanel.BackColor = Color.Black
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Renames a preset on every member. Digit 0, and ICLive digits 1 to 3 below 30, are refused as
    ''' factory presets. ICL rows below 30 are shown 10 higher than their slot, so 13 becomes slot 3
    ''' here and is shifted back for the table.
    ''' </summary>
    Private Sub BigPanel_PresetDescriptionChanged(ByVal PresetNum As Byte, ByVal newDescription As String) Handles BigPanel.PresetDescriptionChanged
        ''THEN WRITE TO EVERY AMP IN THE GROUP
        If CType(myGroup, CICArray).ICType.StartsWith("ICLive") And (PresetNum Mod 10) < 4 And PresetNum < 30 Or PresetNum Mod 10 = 0 Then
            MsgBox("Sorry, this is a Factory Preset. It cannot be modified.")
            Return
        ElseIf CType(myGroup, CICArray).ICType.Contains("ICL") And PresetNum < 30 Then
            PresetNum = CType(PresetNum - 10, Byte)
        End If
        Dim thePreset As IIconyx.PresetData = New IIconyx.PresetData
        Dim thePresetNum As Integer = -1
        For Each APreset As IIconyx.PresetData In CType(myGroup, CICArray).PresetsRawMetadata
            If APreset.MemoryLocation = PresetNum Then
                thePreset = APreset
                thePresetNum = CType(myGroup, CICArray).PresetsRawMetadata.IndexOf(APreset)
            End If
        Next
        ' Only presets with stored steering can be named.
        If thePreset.FIRMetaData(0).All(Function(b As Byte) b = 0) Then
            MsgBox("A beam must be stored in a Preset in order to give it a name.")
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim newMetaData As New List(Of Byte)
        newMetaData.AddRange(thePreset.FIRMetaData(1))
        ' The description replaces bytes 73 to 127 of the extra data: UTF-8, padded with 255 to 51
        ' bytes, so a short name fills 73 to 123 and the checksum of bytes 0 to 123 goes in at
        ' 124.
        newMetaData.RemoveRange(73, 55)
        Dim UTF As New System.Text.UTF8Encoding
        Dim newString As New List(Of Byte)
        newString.AddRange(UTF.GetBytes(newDescription))
        Do While newString.Count < 51
            newString.Add(255)
        Loop
        newMetaData.InsertRange(73, newString)
        newMetaData.InsertRange(124, RHColumnData.getChecksum(newMetaData.ToArray, 0, 124))
        Dim j As Integer
        For j = 0 To myGroup.ObjectCount - 1
            Dim MyAmp As IAmp = CType(myGroup.Item(j), IAmp)
            ' Each member's FIR sector is erased and rewritten with its own hardware and
            ' focus-point data plus the new extra data; slots 10 to 29 also rewrite partner slot
            ' +10.
            Dim myHardwareData() As Byte = DirectCast(MyAmp, IIconyx).HardwareData(0, PresetNum)
            Dim myFPData() As Byte = DirectCast(MyAmp, IIconyx).HardwareFPData(0, PresetNum)
            MyAmp.CommController.IconyxComm.EraseFIRSector(MyAmp.MACAddress(0), 0, PresetNum, True)
            MyAmp.CommController.IconyxComm.WriteHardwareData(MyAmp.MACAddress(0), 0, PresetNum, myHardwareData)
            MyAmp.CommController.IconyxComm.WriteHardwareExtraData(MyAmp.MACAddress(0), 0, PresetNum, newMetaData.ToArray)
            MyAmp.CommController.IconyxComm.WriteHardwareFPData(MyAmp.MACAddress(0), 0, PresetNum, myFPData)
            If PresetNum > 9 And PresetNum < 30 Then
                Dim myHardwareDataNL() As Byte = DirectCast(MyAmp, IIconyx).HardwareData(0, CType(PresetNum + 10, Byte))
                Dim myFPDataNL() As Byte = DirectCast(MyAmp, IIconyx).HardwareFPData(0, CType(PresetNum + 10, Byte))
                MyAmp.CommController.IconyxComm.EraseFIRSector(MyAmp.MACAddress(0), 0, CType(PresetNum + 10, Byte), True)
                MyAmp.CommController.IconyxComm.WriteHardwareData(MyAmp.MACAddress(0), 0, CType(PresetNum + 10, Byte), myHardwareData)
                MyAmp.CommController.IconyxComm.WriteHardwareExtraData(MyAmp.MACAddress(0), 0, CType(PresetNum + 10, Byte), newMetaData.ToArray)
                MyAmp.CommController.IconyxComm.WriteHardwareFPData(MyAmp.MACAddress(0), 0, CType(PresetNum + 10, Byte), myFPData)
            End If
            DirectCast(MyAmp, IIconyx).RefreshPresetsRawMetaData(False)
        Next

        If CType(myGroup, CICArray).ICType.Contains("ICL") And PresetNum < 30 Then
            PresetNum = CType(PresetNum + 10, Byte)
        End If

        For Each an As ListViewItem In BigPanel._IconyxPanel.PresetsView.Items

            If an.SubItems(0).Text = PresetNum.ToString Then an.SubItems(1).Text = newDescription
        Next

        ' The cached metadata and description are updated last, at the index found in the scan.
        CType(myGroup, CICArray).PresetsRawMetadata(thePresetNum).FIRMetaData(1) = newMetaData.ToArray
        CType(myGroup, CICArray).PresetsMetadata(thePresetNum)(1) = newDescription
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Delegate used to re-post device callbacks, with their sender, through Invoke.
    ''' </summary>
    Public Delegate Sub SenderObjectDelegate(ByRef sender As Object)
    Private Delegate Sub BooleanStatusChangedDelegate(Active As Boolean)

#Region "Delegates and Events"

    Private Delegate Sub CopySteeringFromDevice_Delegate(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte)

    Private Delegate Sub CopySteeringPresetFromDevice_Delegate(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte, ByVal preset As Byte)

    Public Delegate Sub ControlInSysTuneEventHandler(ByRef Item As SystemGroupItem, ByVal ControlThisItem As Boolean)
    Public Delegate Sub CopyItemEventHandler()
    Public Delegate Sub DeleteItemEventHandler(ByRef ItemToDelete As SystemGroupItem)
    Public Delegate Sub DeleteItemsEventHandler()
    Public Delegate Sub ItemMovingEventHandler(ByVal mouseDiff As Point)
    Public Delegate Sub ItemMuteClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub ItemPowerClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub PasteItemEventHandler()
    Public Delegate Sub ShowIconyxOptionsEventHandler()
    Public Delegate Sub UpdateSysTuneWindowEventHandler()
    Public Delegate Sub WidgetNameChangedEventHandler(ByVal OldName As String, ByVal NewName As String)

#End Region

End Class
