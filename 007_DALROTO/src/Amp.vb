' Amp is the canvas tile for one amplifier or column, held in myAmp, and shows it in one of three
' views: TinyPanel, RoutingPanel or BigPanel. SetForTiny, SetForRouting and SetForBig choose the
' visible view and also switch which device polls run: meters, LEDs, compressor or limiters. Panel
' events mostly set a value on one of myAmp's DSP blocks and then call that block's Write method.
' myAmp's own events can arrive on other threads, so most of their handlers re-invoke themselves
' on the UI thread before they touch any control. SyncAmpControls and its Sync helpers copy the
' model's state into every view, and are run again after loads, syncs, latency changes and drag
' assignment. For IIconyx units there is also a preset and steering layer: presets are read,
' written, erased, imported and exported through IconyxComm and DownUpProgress workers, and one
' BeamAimingWindow is kept in _BeamAimingWindow and reused.
Option Explicit On
Imports System.Threading
Imports bugzproxy
Imports System.ServiceModel
Imports RCData
Imports Beamware2Library.Modbus
Imports Beamware2Library
Imports DALROTO.RCData
Imports System.net
Imports System.reflection
Imports RCData.Amp
Imports RCData.Zone
Imports BwBase.TwoWay
Imports BwBase.MacDict
Imports System.Runtime.InteropServices
Imports Beamware2Library.IPFunctions
Imports BeamWare2
Imports BeamWare2.Objects
Imports System.Drawing.Imaging
Imports DALROTO.GlobalFunctions
Imports System.IO
Imports RCData.RCIOIconAttribute
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.Windows.Forms
Imports System.Timers.Timer
Imports System.Timers
Imports RCData.EnumExtender
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization.XmlSerializer
Imports System.Drawing.Design

Imports System.IO.Ports
Imports BeamWare2.Communication

Partial Public Class Amp
    Inherits SystemGroupItem

#Region "Designer Stuff"


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Amp_Dispose runs before the designer container is disposed, so the timers it stops and
        ' the IIconyx events it unhooks still belong to live objects at that point.
        Amp_Dispose()
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose comes last, after this tile's own cleanup and the container's
        ' components.
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ToolTipPM3 As System.Windows.Forms.ToolTip
    Friend WithEvents RoutingPanel As RoutingSpeaker
    Friend WithEvents EQColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents BigPanel As BigAmpPanel
    Friend WithEvents TinyPanelContextMenuStrip As AmpOnNetworkContextMenuStrip
    ''' <summary>
    ''' IOPageTimer ticks every 500 ms, as set in InitializeComponent. It runs only between
    ''' IOPageEnter and IOPageLeave, and SetForTiny stops it as well.
    ''' </summary>
    Friend WithEvents IOPageTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' CNErrorTimer ticks every 5000 ms. ampOnline starts it and ampOffline stops it, so the CN
    ''' carrier check only runs while the unit is online.
    ''' </summary>
    Friend WithEvents CNErrorTimer As System.Windows.Forms.Timer
    Friend WithEvents TinyPanel As TinyHorizPanel

#End Region

    ''' <summary>
    ''' The model this tile shows. Because the field is WithEvents, every "Handles myAmp.X" clause
    ''' in this class is moved to the new object whenever the drag-drop handler assigns a different
    ''' unit to it.
    ''' </summary>
    Friend WithEvents myAmp As RCData.IAmp

    ''' <summary>
    ''' Raised by DraggedAddition after a dropped unit has been merged into this tile, passing the
    ''' model now in use.
    ''' </summary>
    Public Event ItemAssigned As ItemAssignedEventHandler
    Public Event ItemClosed As ItemClosedEventHandler
    Public Event ItemDoubleClicked As ItemDoubleClickedEventHandler
    ''' <summary>
    ''' ItemMoved and ItemMoving report drags to the container. ItemMoving carries the screen delta
    ''' of each mouse move, and ItemMoved is raised when a drag ends or the pointer enters the
    ''' routing panel.
    ''' </summary>
    Public Event ItemMoved As ItemMovedEventHandler
    Public Event ItemMoving As ItemMovingEventHandler
    Public Event ItemMouseDown As ItemMouseDownEventHandler
    ''' <summary>
    ''' Raised by NameText_Changed with the old and new names once a rename has been accepted and
    ''' written to the device.
    ''' </summary>
    Public Event WidgetNameChanged As WidgetNameChangedEventHandler
    Public Event CopyItem As CopyItemEventHandler
    Public Event PasteItem As PasteItemEventHandler
    Public Event DeleteItem As DeleteItemEventHandler
    Public Event DeleteItems As DeleteItemsEventHandler
    Public Event GroupItems As GroupItemsEventHandler
    ''' <summary>
    ''' ItemSaveClicked, ItemPowerClicked and ItemMuteClicked pass this tile to the container, so
    ''' the groups that hold it can update their own save, power and mute looks.
    ''' </summary>
    Public Event ItemSaveClicked As ItemSaveClickedEventHandler
    Public Event ItemPowerClicked As ItemPowerClickedEventHandler
    Public Event ItemMuteClicked As ItemMuteClickedEventHandler
    ''' <summary>
    ''' ControlInSysTune carries the checked state of the context menu item, and UpdateSysTuneWindow
    ''' is raised after filter edits while ControlledInSysTune is set.
    ''' </summary>
    Public Event ControlInSysTune As ControlInSysTuneEventHandler
    Public Event UpdateSysTuneWindow As UpdateSysTuneWindowEventHandler
    ''' <summary>
    ''' Raised from the drag-drop handler with the old and new models whenever the dropped unit's
    ''' own object replaces myAmp.
    ''' </summary>
    Public Event ReplaceAmp As ReplaceAmpEventHandler
    Public Event UpdateAmpDSP As UpdateAmpDSPEventHandler
    Public Event UpdateAmpMicro As UpdateAmpMicroEventHandler

    ''' <summary>
    ''' _rms, _peak and _meterToSet carry one reading from SetMeter into SetTheMeters, so
    ''' SetTheMeters can be re-invoked on the UI thread without arguments. Each SetMeter call
    ''' overwrites all three.
    ''' </summary>
    Private _rms As Double
    Private _peak As Double
    Private _meterToSet As LevelMeter

    ''' <summary>
    ''' Raised when the beam window's ShowOptions event fires, through RaiseShowIconyxOptions.
    ''' </summary>
    Public Event ShowIconyxOptions As ShowIconyxOptionsEventHandler

    ''' <summary>
    ''' These hold the colour and short text last given to UpdateStatus. Both StatLabel updaters
    ''' read them, so those updaters take no arguments and can re-invoke themselves.
    ''' </summary>
    Private _panelStatLabelColor As Color
    Private _panelStatLabelText As String


    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Amp))
        Me.ToolTipPM3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TinyPanel = New DALROTO.TinyHorizPanel
        Me.TinyPanelContextMenuStrip = New DALROTO.AmpOnNetworkContextMenuStrip
        Me.RoutingPanel = New DALROTO.RoutingSpeaker
        Me.EQColorDialog = New System.Windows.Forms.ColorDialog
        Me.BigPanel = New DALROTO.BigAmpPanel
        Me.IOPageTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CNErrorTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ToolTipPM3
        '
        Me.ToolTipPM3.ShowAlways = True
        '
        'TinyPanel
        '
        Me.TinyPanel.AllowDrop = True
        Me.TinyPanel.BackColor = System.Drawing.Color.Transparent
        Me.TinyPanel.BackgroundImage = CType(resources.GetObject("TinyPanel.BackgroundImage"), System.Drawing.Image)
        Me.TinyPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TinyPanel.ContextMenuStrip = Me.TinyPanelContextMenuStrip
        Me.TinyPanel.Location = New System.Drawing.Point(24, 552)
        Me.TinyPanel.Name = "TinyPanel"
        Me.TinyPanel.Size = New System.Drawing.Size(170, 44)
        Me.TinyPanel.Style = DALROTO.ITinyAmpPanel.DisplayStyle.Amp
        Me.TinyPanel.TabIndex = 15
        '
        'TinyPanelContextMenuStrip
        '
        Me.TinyPanelContextMenuStrip.Name = "TinyPanelContextMenuStrip"
        Me.TinyPanelContextMenuStrip.ShowCheckMargin = True
        Me.TinyPanelContextMenuStrip.ShowImageMargin = False
        Me.TinyPanelContextMenuStrip.Size = New System.Drawing.Size(259, 220)
        Me.TinyPanelContextMenuStrip.Text = "AmpOnNetworkContextMenuStrip"
        '
        'RoutingPanel
        '
        Me.RoutingPanel.AllowDrop = True
        Me.RoutingPanel.BackColor = System.Drawing.Color.Transparent
        Me.RoutingPanel.BackgroundImage = My.Resources.Resources.single_speaker_connect_off
        Me.RoutingPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RoutingPanel.Location = New System.Drawing.Point(238, 552)
        Me.RoutingPanel.Name = "RoutingPanel"
        Me.RoutingPanel.Selected = False
        Me.RoutingPanel.Size = New System.Drawing.Size(170, 44)
        Me.RoutingPanel.TabIndex = 13
        '
        'EQColorDialog
        '
        '
        'BigPanel
        '
        Me.BigPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.BigPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BigPanel.Location = New System.Drawing.Point(0, 0)
        Me.BigPanel.Name = "BigPanel"
        Me.BigPanel.Size = New System.Drawing.Size(753, 534)
        Me.BigPanel.Style = DALROTO.BigAmpPanel.DisplayStyle.Amp
        Me.BigPanel.TabIndex = 16
        Me.BigPanel.Visible = False
        '
        'IOPageTimer
        '
        Me.IOPageTimer.Interval = 500
        '
        'CNErrorTimer
        '
        Me.CNErrorTimer.Interval = 5000
        '
        'Amp
        '
        Me.AllowDrop = True
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.BigPanel)
        Me.Controls.Add(Me.RoutingPanel)
        Me.Controls.Add(Me.TinyPanel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Amp"
        Me.Size = New System.Drawing.Size(766, 618)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' The beam steering window is created on first need: by the beam button, a preset write, an
    ''' import or a paste. Closing only hides it (see BeamAiming_Closing), so it keeps its project
    ''' until Amp_Dispose disposes it.
    ''' </summary>
    Protected WithEvents _BeamAimingWindow As BeamAimingWindow

#Region " Controls "

#End Region

#Region " Handle Control Events "

#End Region

#Region " Amp "
#End Region

#Region " Form Stuff "

    ''' <summary>
    ''' Set true for the duration of SyncAmpControls.
    ''' </summary>
    Private suspendFocus As Boolean = False
    ''' <summary>
    ''' Index of the big panel tab that SetForBig opens. ViewModeChanged sets it: 0 for Connect, 1
    ''' for Control, and for Monitor 3 on IIconyx units or 2 on others. SizeButton_Click also reads
    ''' it: nonzero closes the big view to the tiny view, zero to the routing view.
    ''' </summary>
    Private openingTab As Integer = 0

#End Region

#Region " Variables "

    ''' <summary>
    ''' Picks how the feedback meters are drawn: volts when true, watts when false.
    ''' MeterType_Switched sets it.
    ''' </summary>
    Private _VoltsOn As Boolean = True
    ''' <summary>
    ''' Makes myAmp_GotMicroCversion log the microcontroller version only once per tile.
    ''' </summary>
    Private loggedMicro As Boolean = False

    ''' <summary>
    ''' Lowest final letter of HWversion that ExtraInitialize treats as a new board. Characters
    ''' compare by code, so any last letter from K to Z inclusive qualifies.
    ''' </summary>
    Private minICRPowerRev As Char = "K"c

#End Region

#Region " Beam2 I/O Stuff "

    ''' <summary>
    ''' Counts the output-level log lines the meter handlers write; they log only while it is below
    ''' 10. Several ON transitions in UpdateIOPageData reset it to 0, so each of them is followed by
    ''' up to ten output readings in the log. Starting at 11 means nothing is logged before the
    ''' first such transition.
    ''' </summary>
    Private logOutput As Integer = 11

#End Region

#Region " Temperature "

    ''' <summary>
    ''' Last temperature from the TempChanged event, in Fahrenheit. ChangeTheTemp reads it, and it
    ''' stays 0 until the first report, which ChangeTheTemp shows as "--".
    ''' </summary>
    Private _newTemp As Integer = 0

#End Region

#Region " Speaker Gain Stuff "

    ''' <summary>
    ''' Set false when this tile writes the user gain of an IIconyx unit. The next GainChanged from
    ''' the model then only resets the flag, so the tile's own write is not pushed back into the
    ''' slider and box.
    ''' </summary>
    Private canChangeGain As Boolean = True

#End Region

#Region " Mouse Stuff "

    ''' <summary>
    ''' Screen position at the last mouse down or drag move. Each move sends the difference from
    ''' this position and then stores the new one.
    ''' </summary>
    Private mousePosn1 As New Point
    ''' <summary>
    ''' Set by a left-button drag move and cleared by MouseUp, which raises ItemMoved only when a
    ''' drag actually happened.
    ''' </summary>
    Private dragging As Boolean = False

#End Region

#Region " Threading "

    ''' <summary>
    ''' Used only as a timed wait by Wait. It starts unsignalled, so each wait lasts its full
    ''' timeout unless something signals the handle.
    ''' </summary>
    Private _waitHandle As New AutoResetEvent(False)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' thisAmp is declared ByRef but is only read here. The order of calls matters:
    ''' InitializeComponent must build the panels before ExtraInitialize labels them and sets up the
    ''' tabs, and SetForSmall then shows the tiny view and stops the big-view polling.
    ''' </summary>
    Public Sub New(ByRef thisAmp As RCData.IAmp)
        MyBase.New()

        InitializeComponent()

        Me.myAmp = thisAmp
        ExtraInitialize()
        SetForSmall()

    End Sub

    ''' <summary>
    ''' Sets the tile up for the current myAmp. The constructor runs it, and DraggedAddition runs it
    ''' again after a drop may have swapped the model, so every step has to tolerate being repeated.
    ''' </summary>
    Private Sub ExtraInitialize()
        ' Power controls are offered only on IIconyx units whose AmpModel starts with ICR or
        ' IC16/8R. For those, the power buttons and label are shown when the board counts as new
        ' and hidden otherwise; every other model keeps the visibility set in the designer.
        If TypeOf Me.myAmp Is RCData.IIconyx AndAlso _
            (Me.myAmp.AmpModel.StartsWith("ICR") Or Me.myAmp.AmpModel.StartsWith("IC16/8R")) Then
            Dim newBoard As Boolean = False

            ' An empty HWversion is fetched from the unit first. The test after it reads the
            ' property again, so the letter check runs only when that fetch filled the version in.
            If Me.myAmp.HWversion Is vbNullString Or Me.myAmp.HWversion = "" Then
                DirectCast(Me.myAmp, RCData.IIconyx).FetchMicroVersionAssemblyRev()
            End If

            If Not Me.myAmp.HWversion Is Nothing And Not Me.myAmp.HWversion = "" Then
                ' Only the final character decides. For example, a version ending in "M" lies
                ' between "K" and "Z" and marks a new board, while one ending in "C" does not.
                Dim lastCharacter As Char = Me.myAmp.HWversion.Chars(Me.myAmp.HWversion.Length - 1)
                If lastCharacter >= Me.minICRPowerRev And lastCharacter <= "Z"c Then
                    newBoard = True
                End If
            End If
            ' IsNewBoard(0) can also set newBoard, so either test on its own is enough to show the
            ' power controls.
            If DirectCast(Me.myAmp, RCData.IIconyx).IsNewBoard(0) = True Then newBoard = True

            Me.TinyPanel.PowerButton.Visible = newBoard
            Me.BigPanel.PowerLabel.Visible = newBoard
            Me.BigPanel.PowerButton.Visible = newBoard
        End If

        Me.SGIType = SystemGroupItem.ItemType.AmpItem
        ' The control's Name mirrors the unit's name, and the tiny and big name labels show it.
        Me.Name = myAmp.Name
        Me.TinyPanel.NameLabel.Text = Me.Name
        Me.BigPanel.NameLabel.Text = Me.Name

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        ' The tiny menu's rename item is hidden; renaming happens through BigPanel.NameText and
        ' NameText_Changed.
        Me.TinyPanelContextMenuStrip.RenameItem.Visible = False

        ' A fresh multi-select menu is created on every run, so a re-run after a drop replaces the
        ' earlier menu.
        Me.multiSelectContextMenuStrip = New MultiSelectContextMenuStrip

        ' Equals(x, Nothing) is false only when ChannelNames holds an array. SetUpChannels then
        ' shows one mute button, meter and row of limiter lights per name.
        If Equals(Me.myAmp.ChannelNames, Nothing) = False Then
            SetUpChannels(myAmp.ChannelNames, Me.myAmp.SpeakerNames)
        End If

        ' IIconyx units lose the About tab and get their array events; all other units lose the
        ' two IC tabs.
        ' DraggedAddition runs this again, so the handlers of the column hooked before are removed
        ' first and each event reaches this item once.
        RemoveICHandlers()
        If TypeOf Me.myAmp Is RCData.IIconyx Then
            BigPanel.MainTabs.TabPages.Remove(BigPanel.TabAbout)
            ' The column hooked here is recorded separately from myAmp, so RemoveICHandlers can
            ' later unhook this same object even after a drop has replaced myAmp.
            _hookedIconyx = CType(Me.myAmp, RCData.IIconyx)
            ' Handlers whose parameter lists differ from their events are added through the cached
            ' delegate fields. A new AddressOf for them would build a new wrapper that
            ' RemoveHandler could not match.
            AddHandler CType(Me.myAmp, RCData.IIconyx).ICOpenDriverDataReady, _icOpenDriverDataReady
            AddHandler CType(Me.myAmp, RCData.IIconyx).ColumnCommOK, _icColumnCommOK
            AddHandler CType(Me.myAmp, RCData.IIconyx).ColumnCommProblem, _icColumnCommProblem
            ' ResetOccurred and SteeringMismatch match their events exactly, so a fresh AddressOf
            ' to the same method on the same instance compares equal, and RemoveICHandlers can
            ' remove them with AddressOf too.
            AddHandler CType(Me.myAmp, RCData.IIconyx).ResetOccurred, AddressOf ICResetOccurred
            AddHandler CType(Me.myAmp, RCData.IIconyx).SteeringMismatch, AddressOf SteeringMismatch
            AddHandler CType(Me.myAmp, RCData.IIconyx).SevenSegNumChanged, _icSevenSegNumChanged
        Else
            BigPanel.MainTabs.TabPages.Remove(BigPanel.TabSuperviseIC)
            BigPanel.MainTabs.TabPages.Remove(BigPanel.TabControlIC)

        End If
    End Sub

#End Region

#Region " Main Sync "

    ''' <summary>
    ''' Shows the unit's current seven-segment digit in the Filters tab's load-preset box. On ICL
    ''' models that are not Hybrid arrays the digit is moved into the bank for the driver count:
    ''' digit 3 shows as 13 on 8 drivers, 23 on 16, 33 on 24 and 43 on 32. Any other driver count
    ''' leaves the digit unchanged.
    ''' </summary>
    Private Sub SevenSegNumChanged()
        ' The event is raised off the UI thread. The method re-invokes itself on the UI thread and
        ' returns, because LoadPresetUpDown may only be touched there.
        If Me.InvokeRequired Then
            Me.Invoke(DirectCast(AddressOf Me.SevenSegNumChanged, MethodInvoker))
            Exit Sub
        End If

        Dim sevenSegNum As Integer
        sevenSegNum = CType(myAmp, RCData.IIconyx).CurrentSevenSegmentDigit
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
        ' While the IO tab is up with its connect panel built, nothing is changed. Only the
        ' Filters tab with a control panel takes the value.
        If Equals(Me.BigPanel.TabIO, Me.BigPanel.MainTabs.SelectedTab) And Not BigPanel._ConnectPanel Is Nothing Then
            Exit Sub
        ElseIf Equals(Me.BigPanel.TabFilters, Me.BigPanel.MainTabs.SelectedTab) And Not BigPanel._ControlPanel Is Nothing Then
            ' NumericUpDown.Value throws ArgumentOutOfRangeException if the shifted digit lies
            ' outside the box's Minimum to Maximum range.
            Me.BigPanel._ControlPanel.LoadPresetUpDown.Value = CDec(sevenSegNum)
        End If
    End Sub

    ''' <summary>
    ''' Full model-to-view refresh. It switches to operator mode if the unit has a password, then
    ''' runs the general data, CN I/O and side panel syncs, and syncs the big panel only when it is
    ''' visible. The helpers catch most of their own errors, so a failure in one part is reported
    ''' and the rest still runs.
    ''' </summary>
    Friend Sub SyncAmpControls()

        suspendFocus = True

        ' Layout stays suspended for the whole refresh. The helpers' own SuspendLayout and
        ' ResumeLayout calls are nested inside this pair, and the control counts nested suspends.
        Me.SuspendLayout()

        Try

            ' A non-empty password locks the tile into operator mode before any values are shown.
            If Not myAmp.Password = "" Then
                SetOperatorMode()
            End If

            '1. Sync General Data
            Me.SyncGeneralData()

            '2-4. Calrilix I/O
            Me.SyncCalrilixIO()

            '5. Side Panel Data
            Me.SyncSideData()

            ' A hidden big panel is not synced here. SetForBig runs SyncSideData and
            ' TriggerTabSelect when the big view opens.
            If Me.BigPanel.Visible = True Then
                Me.BigPanel.SyncPanelToAmp(myAmp)
                Me.BigPanel.Refresh()
            End If

            Me.ResumeLayout()
        Catch ex As Exception
            ' Layout is resumed on both paths, so an exception from one of the steps does not
            ' leave the tile's layout suspended.
            Me.ResumeLayout()
            MsgBox("Error Syncing Amp Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        ' suspendFocus is cleared whether the sync returned normally or through the catch.
        suspendFocus = False
    End Sub

    ''' <summary>
    ''' Copies the name, status, location, model label and picture from the model. The name is set
    ''' on all three views so they always show the same label.
    ''' </summary>
    Friend Sub SyncGeneralData()
        Try
            Me.SuspendLayout()
            Me.Name = CType(myAmp, RCData.IAdjustable).Name

            Me.TinyPanel.NameLabel.Text = Me.Name
            Me.BigPanel.NameLabel.Text = Me.Name
            Me.RoutingPanel.NameLabel.Text = Me.Name

            ' Status is set only for live units. An IP conflict takes priority, then a non-empty
            ' first MAC shows OK and an empty one shows Unassigned. Units that are not alive keep
            ' whatever status they last showed.
            If myAmp.Alive Then
                If myAmp.IPConflict Then
                    Me.UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                ElseIf Not myAmp.MACAddress(0) = "" Then
                    Me.UpdateStatus(Color.Lime, "OK", "OK")
                Else
                    Me.UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                End If
            End If

            Me.BigPanel.NameText.Text = Me.Name
            Me.BigPanel.LocationText.Text = CType(myAmp, RCData.IAdjustable).Location
            ' SampleRate is in Hz and is divided by 1000, so 48000 shows as "48kHz" and 96000 as
            ' "96kHz" after the unit model.
            Me.BigPanel.UnitModelLabel.Text = myAmp.UnitModel & " " & CStr(myAmp.SampleRate / 1000) & "kHz"

            ' The watts button is hidden for an unknown speaker model, and both the volts and
            ' watts buttons for any AmpModel containing "IC". Nothing in this method shows them
            ' again.
            If myAmp.SpeakerModel.Equals("Unknown") Then
                Me.BigPanel.WattsButton.Visible = False
            End If

            If myAmp.AmpModel.Contains("IC") Then
                Me.BigPanel.VoltsButton.Visible = False
                Me.BigPanel.WattsButton.Visible = False
            End If

            ' The picture is chosen from the speaker and amp models together.
            Me.BigPanel.AmpPic.BackgroundImage = GlobalFunctions.GetPic(Me.myAmp.SpeakerModel, Me.myAmp.AmpModel)

            Me.ResumeLayout()

        Catch ex As Exception
            ' ex.Message is added to the message box so the user can see which part failed.
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing General Data to Control" & ControlChars.CrLf & _
            "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the CN bundle numbers, the transmitters' max unicast settings, the sample rate and
    ''' the latency into the routing panel's context menus.
    ''' </summary>
    Friend Sub SyncCalrilixIO()
        Dim rxChannel1 As Integer
        Dim rxChannel2 As Integer
        Try
            Me.SuspendLayout()
            'Bundles
            Me.RoutingPanel.RxContextMenuStrip1.NewBundleItem.Text = myAmp.RxBundles.BundleNum(1).ToString()
            ' Bundle numbers are indexed 1 and 2 for the two receivers and the two transmitters.
            Me.RoutingPanel.RxContextMenuStrip2.NewBundleItem.Text = myAmp.RxBundles.BundleNum(2).ToString()
            Me.RoutingPanel.TxContextMenuStrip1.NewBundleItem.Text = myAmp.TxBundles.BundleNum(1).ToString()
            ' MaxUnicast counts from 1 while the combo index counts from 0, so MaxUnicast 1
            ' selects index 0. A value outside the list throws and ends in the catch below.
            Me.RoutingPanel.TxContextMenuStrip1.MaxUnicastComboBox.SelectedIndex = CType(myAmp.TxBundles, RCData.CTxBundles).MaxUnicast(1) - 1
            ' The max unicast choice is enabled only for bundle numbers strictly between 255 and
            ' 65280; 255, 65280 and anything outside that range leave it disabled.
            Me.RoutingPanel.TxContextMenuStrip1.MaxUnicastComboBox.Enabled = myAmp.TxBundles.BundleNum(1) > 255 And myAmp.TxBundles.BundleNum(1) < 65280
            '^ disable MaxUnicast
            Me.RoutingPanel.TxContextMenuStrip2.NewBundleItem.Text = myAmp.TxBundles.BundleNum(2).ToString()
            Me.RoutingPanel.TxContextMenuStrip2.MaxUnicastComboBox.SelectedIndex = CType(myAmp.TxBundles, RCData.CTxBundles).MaxUnicast(2) - 1
            Me.RoutingPanel.TxContextMenuStrip2.MaxUnicastComboBox.Enabled = myAmp.TxBundles.BundleNum(2) > 255 And myAmp.TxBundles.BundleNum(2) < 65280
            '^ disable MaxUnicast

            If rxChannel1 > 0 Then
                ' Channel menu items are found by name, "ChannelItem" followed by the channel
                ' number.
                CType(Me.RoutingPanel.RxContextMenuStrip1.Items("ChannelItem" & CStr(rxChannel1)), ToolStripMenuItem).Checked = True
            End If
            If rxChannel2 > 0 Then
                CType(Me.RoutingPanel.RxContextMenuStrip2.Items("ChannelItem" & CStr(rxChannel2)), ToolStripMenuItem).Checked = True
            End If

            ' Only 96000 and 48000 change the menu text. Any other rate leaves the text as it was.
            Select Case myAmp.SampleRate
                Case 96000
                    Me.RoutingPanel.RoutingContextMenuStrip.SRMenuItem.Text = "96k Sample Rate"
                Case 48000
                    Me.RoutingPanel.RoutingContextMenuStrip.SRMenuItem.Text = "48k Sample Rate"
            End Select

            ' Each of the three known latency values checks exactly one of the three items and
            ' clears the others. Any other value leaves the checks untouched.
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

    ''' <summary>
    ''' Refreshes the side panel: the power look, the per-channel and mute-all looks, the test tone,
    ''' the user gain and the temperature, and locks down tiles of units that belong to a CICArray.
    ''' Each block has its own Try, so one failing block does not stop the others.
    ''' </summary>
    Friend Sub SyncSideData()

        Me.SuspendLayout()

        Try
            ' Power on redraws both power buttons and enables the mute and wink controls. Power
            ' off only disables them and leaves the power images as they were.
            If myAmp.PowerOn Then
                Me.TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
                Me.BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
                Me.EnableForPowerOn()
            Else
                Me.DisableForPowerOff()
            End If


            ' muteOn starts true and any unmuted channel clears it, so the all-muted look needs
            ' every MutesOn entry set. An empty MutesOn array therefore counts as all muted.
            Dim muteOn As Boolean = True
            Dim i As Integer
            For i = 0 To (myAmp.MutesOn.Length - 1)
                If myAmp.MutesOn(i) = True Then
                    ' Buttons are looked up by name, Mute1Button to Mute3Button, and a channel
                    ' with no such button is skipped. Only muted channels are redrawn here;
                    ' unmuted buttons keep their current image.
                    If Me.BigPanel.MuteGroupBox.Controls.ContainsKey("Mute" & (i + 1).ToString & "Button") Then
                        Dim thisMuteButton As Button = CType(Me.BigPanel.MuteGroupBox.Controls.Item("Mute" & (i + 1).ToString & "Button"), Button)
                        thisMuteButton.BackgroundImage = My.Resources.mute_on1
                    End If
                Else
                    muteOn = False
                End If
            Next i

            ' The all-muted look goes to all three views at once: the routing mute button, the
            ' tiny mute button, and the big mute-all button with its text colour.
            If muteOn Then
                ' The routing button has separate images for selected and unselected tiles, so the
                ' image is chosen from Selected.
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
            ' Meters are refreshed inside the same Try as power and mute, so an unpowered or
            ' unassigned unit shows them at -100.
            Me.UpdateMeters()

        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Power/Mute Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        Try
            ' When the wink-with-audio button shows its off image, the audio test router is set to
            ' 1 and written, and the tone boxes take the model's sine frequency and the gain of
            ' the selected tone. Sine counts as selected when the sine button's text is lime;
            ' otherwise pink is used.
            If GlobalFunctions.BitMapEquals(Me.BigPanel.TestTone.BackgroundImage, My.Resources.wink_audio_off) Then 'wink w/audio is off

                ' OutSelect(1) is the router's first output, and WriteRouter sends the whole
                ' router to the unit.
                myAmp.AudioTestSelect.OutSelect(1) = 1
                myAmp.AudioTestSelect.WriteRouter()

                Me.BigPanel.TestToneFreqUpDown.Value = CDec(Me.myAmp.SineTone.Frequency)

                If Me.BigPanel.SineButton.ForeColor = Color.Lime Then
                    Me.BigPanel.TestToneLevelUpDown.Value = CDec(Me.myAmp.SineTone.Gain)
                Else
                    Me.BigPanel.TestToneLevelUpDown.Value = CDec(Me.myAmp.PinkTone.Gain)
                End If

            ElseIf myAmp.AudioTestSelect.OutSelect(1) = 1 Then

                ' Otherwise, when the router already selects 1, the button is given the off image
                ' so the button and the router agree.
                Me.BigPanel.TestTone.BackgroundImage = My.Resources.wink_audio_off

            End If

        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Wink w/Audio Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        ' Gain data gets its own Try, so a value the slider or box rejects does not stop the
        ' temperature step below.
        Try
            'if the slider is out of its bounds, set it to -51 so that
            'the slider appears to be off completely at or below -50
            If Me.myAmp.UserGain.Value >= -50 Then
                Me.BigPanel.GainSlider.Value = CInt(Me.myAmp.UserGain.Value)
            Else
                Me.BigPanel.GainSlider.Value = -51   ' OFF
            End If
            ' The box shows the exact gain even when the slider is pinned at -51. For example, -60
            ' dB gives slider -51 and box -60.
            Me.BigPanel.GainUpDown.Value = CDec(Me.myAmp.UserGain.Value)

            ' Only the inverted state is drawn here. A gain that is not inverted leaves the button
            ' as it was.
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
            ' ChangeTheTemp redraws from _newTemp, the last reported temperature.
            Call ChangeTheTemp()
        Catch ex As Exception
            Me.ResumeLayout()
            Dim msg As String = ex.Message
            MsgBox("Error Syncing Temperature Data to Control" & ControlChars.CrLf & _
                   "Amp: " & CType(myAmp, RCData.IAdjustable).Name & ControlChars.CrLf & "Msg: " & msg, MsgBoxStyle.MsgBoxSetForeground)
        End Try

        ' A unit inside a CICArray is run from the array. Only its wink panel stays usable: power,
        ' inputs, save and restart are disabled, and save and restart are hidden as well.
        If Not CType(myAmp, RCData.IAdjustable).Parent Is Nothing AndAlso TypeOf CType(myAmp, RCData.IAdjustable).Parent Is RCData.CICArray Then
            Me.BigPanel.WinkPanel.Enabled = True
            Me.BigPanel.PowerButton.Enabled = False
            Me.BigPanel.InOutPanel.Enabled = False
            Me.BigPanel.saveToDSPButton.Enabled = False
            Me.BigPanel.saveToDSPButton.Visible = False
            Me.BigPanel.RestartButton.Enabled = False
            Me.BigPanel.RestartButton.Visible = False
        End If

        ' Paired with the SuspendLayout at the top of this method.
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Refreshes the connect panel, but only while the IO tab is selected and the big panel is
    ''' visible. It can be called from any thread because it re-invokes itself on the UI thread.
    ''' </summary>
    Friend Sub SyncConnectData()
        If Me.InvokeRequired Then
            Me.Invoke(DirectCast(AddressOf Me.SyncConnectData, MethodInvoker))
            Exit Sub
        End If

        ' SelectedTab is compared with the tab object itself, not by its text.
        If Me.BigPanel.MainTabs.SelectedTab.Equals(Me.BigPanel.TabIO) And Me.BigPanel.Visible = True Then
            Me.BigPanel._ConnectPanel.SyncToAmp(myAmp)
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the filter controls while the Filters tab is shown, then redraws the Bypass All
    ''' button. The SysTune window is told about the change whether or not the big panel is visible.
    ''' </summary>
    Friend Sub SyncControlData()
        If Me.InvokeRequired Then
            Me.Invoke(DirectCast(AddressOf Me.SyncControlData, MethodInvoker))
            Exit Sub
        End If

        If Me.BigPanel.MainTabs.SelectedTab.Equals(Me.BigPanel.TabFilters) And Me.BigPanel.Visible = True Then
            Me.BigPanel._ControlPanel.SynctoAmp(myAmp)

            ' CheckBypassAll runs after SynctoAmp so the Bypass All button's look is not
            ' overwritten by the panel sync.
            Me.CheckBypassAll()

        End If

        ' UpdateSysTuneWindow is raised only while this item is controlled in SysTune.
        If Me.ControlledInSysTune Then
            RaiseEvent UpdateSysTuneWindow()
        End If
    End Sub

    ''' <summary>
    ''' BypassAllList records which filters Bypass All turned off. When any flag is set, the button
    ''' gets its on image and red text. This method only ever sets the on look, and errors, such as
    ''' a control panel that has not been built yet, are swallowed.
    ''' </summary>
    Private Sub CheckBypassAll()
        Try
            ' All twelve flags are combined with Or: the eight EQ bands, the high and low pass
            ' filters, and the two shelves.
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

    ''' <summary>
    ''' Delete is the only key handled; any other key does nothing.
    ''' </summary>
    Private Sub Amp_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyData
            Case Keys.Delete : DeletePressed()
        End Select
    End Sub

    ''' <summary>
    ''' Deletion is requested only while the tile sits on a form, and DeleteItem passes this tile to
    ''' the container.
    ''' </summary>
    Private Sub DeletePressed() Handles RoutingPanel.DeletePressed, TinyPanel.DeletePressed
        If Not Me.TopLevelControl Is Nothing Then RaiseEvent DeleteItem(Me)
    End Sub

    ''' <summary>
    ''' On first load, a unit with an empty first MAC is marked Unassigned.
    ''' </summary>
    Private Sub Amp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If myAmp.MACAddress(0) = "" Then
            Me.UpdateStatus(Color.Red, "Unassigned", "Unassigned")
        End If
        ' The save button starts disabled. EnableForPowerOn and GainChanged turn it on when there
        ' is something to save.
        Me.BigPanel.saveToDSPButton.Enabled = False
    End Sub

#End Region

#Region " Utils "

    ''' <summary>
    ''' Called after a drop has merged or swapped the unit. It sets the tile up again for the
    ''' current myAmp, resyncs every view, and then tells the container through ItemAssigned.
    ''' </summary>
    Friend Sub DraggedAddition()
        Me.ExtraInitialize()
        Me.SyncAmpControls()
        RaiseEvent ItemAssigned(myAmp)
    End Sub

#End Region

    ''' <summary>
    ''' Reached from the LEDDataReady event and from IOPageTimer every 500 ms while the IO page is
    ''' shown.
    ''' </summary>
    Private Sub UpdateIOPageData() Handles myAmp.LEDDataReady
        '   This subroutine loops through each bundle and
        '   reads the status out of the function.  The function contains all the
        '   necessary logic to define what the status is at that given time.  We then
        '   run a preregistered list of possible colors and assign the right one.

        If InvokeRequired Then
            ' A failing Invoke, for example because the tile's handle is already gone, is ignored,
            ' so a late event cannot throw on the model's thread.
            Try
                Invoke(New MethodInvoker(AddressOf UpdateIOPageData))
            Catch ex As Exception
            End Try
            ' The calling thread stops here; the invoked copy does the work on the UI thread.
            Exit Sub
        End If

        ' Check Calrilix/Analog Presence and modify layout accordingly.
        Dim c1Pres As Boolean
        ' The Pres flags hold the unit's presence bits for this pass. Which indicator each one
        ' lights depends on the model branch below.
        Dim c2Pres As Boolean
        Dim a1Pres As Boolean
        Dim a2Pres As Boolean
        Dim AES1Pres As Boolean
        Dim AES2Pres As Boolean

        ' Each indicator is recoloured only when its colour changes, so each ON and OFF log line
        ' is written once per transition rather than on every poll.
        Try
            c1Pres = myAmp.PresenceCN1.Presence
            c2Pres = myAmp.PresenceCN2.Presence

            ' CN presence drives the two CN indicators the same way on every model.
            If c1Pres And BigPanel._ConnectPanel.PresenceCalrilix1.BackColor <> Color.Lime Then
                BigPanel._ConnectPanel.PresenceCalrilix1.BackColor = Color.Lime
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") CN1 ON.")
                ' An input turning ON restarts the output-level logging, so the next ten output
                ' readings go into the log.
                logOutput = 0
            End If
            If Not c1Pres And BigPanel._ConnectPanel.PresenceCalrilix1.BackColor <> Color.Black Then
                BigPanel._ConnectPanel.PresenceCalrilix1.BackColor = Color.Black
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") CN1 OFF.")
            End If

            If c2Pres And BigPanel._ConnectPanel.PresenceCalrilix2.BackColor <> Color.Lime Then
                BigPanel._ConnectPanel.PresenceCalrilix2.BackColor = Color.Lime
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") CN2 ON.")
                logOutput = 0
            End If
            If Not c2Pres And BigPanel._ConnectPanel.PresenceCalrilix2.BackColor <> Color.Black Then
                BigPanel._ConnectPanel.PresenceCalrilix2.BackColor = Color.Black
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") CN2 OFF.")
            End If

            ' Analog presence is read for every model; the model branch decides which indicators
            ' it lights.
            a1Pres = myAmp.PresenceA1.Presence
            a2Pres = myAmp.PresenceA2.Presence

            ' ICR, IC16/8R and ICL-FR have separate analog and AES indicators and show all four
            ' independently, logging each change.
            Select Case myAmp.AmpModel
                Case "ICR", "IC16/8R", "ICL-FR"
                    AES1Pres = CType(myAmp, RCData.IIconyx).PresenceAES1.Presence
                    AES2Pres = CType(myAmp, RCData.IIconyx).PresenceAES2.Presence
                    ' On old boards the two AES presence bits are crossed and count only while
                    ' AESOn is set: AES1 shows PresenceAES2 And AESOn, and AES2 shows PresenceAES1
                    ' And AESOn.
                    If Not CType(myAmp, RCData.IIconyx).IsNewBoard(0) Then
                        AES1Pres = CType(myAmp, RCData.IIconyx).PresenceAES2.Presence And CType(myAmp, RCData.IIconyx).AESOn
                        AES2Pres = CType(myAmp, RCData.IIconyx).PresenceAES1.Presence And CType(myAmp, RCData.IIconyx).AESOn
                    End If

                    ' The analog lights follow a1Pres and a2Pres whatever the AES mode.
                    If a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A1 ON.")
                        logOutput = 0
                    End If
                    If Not a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A1 OFF.")
                    End If

                    If a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A2 ON.")
                        logOutput = 0
                    End If
                    If Not a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A2 OFF.")
                    End If

                    If AES1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") AES1 ON.")
                        logOutput = 0
                    End If
                    If Not AES1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") AES1 OFF.")
                    End If

                    If AES2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") AES2 ON.")
                    End If
                    If Not AES2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") AES2 OFF.")
                    End If

                ' ICLiveR and ICSquaredR use the same AES crossing on old boards. Their analog 1
                ' and AES lights depend on AES/EBU mode, while analog 2 is shown in either mode.
                Case "ICLiveR", "ICSquaredR"
                    AES1Pres = CType(myAmp, RCData.IIconyx).PresenceAES1.Presence
                    AES2Pres = CType(myAmp, RCData.IIconyx).PresenceAES2.Presence
                    If Not CType(myAmp, RCData.IIconyx).IsNewBoard(0) Then
                        AES1Pres = CType(myAmp, RCData.IIconyx).PresenceAES2.Presence And CType(myAmp, RCData.IIconyx).AESOn
                        AES2Pres = CType(myAmp, RCData.IIconyx).PresenceAES1.Presence And CType(myAmp, RCData.IIconyx).AESOn
                    End If
                    ' Outside AES/EBU mode, analog 1 follows its presence and both AES lights are
                    ' forced black.
                    If Not myAmp.AESEBU Then
                        If a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                        End If
                        If Not a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        End If
                        ' The AES lights are set to black on every pass in this branch, without
                        ' checking their current colour.
                        BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                    Else
                        If AES1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                        End If
                        If Not AES1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        End If
                        If AES2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                        End If
                        If Not AES2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        End If
                        ' In AES/EBU mode it is analog 1 that is forced black, since its place is
                        ' taken by the AES inputs.
                        BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                    End If
                    If a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A2 ON.")
                    End If
                    If Not a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A2 OFF.")
                    End If
                ' Other models have no separate AES presence bits. In AES/EBU mode a1Pres and
                ' a2Pres light the AES1 and AES2 indicators instead, and the analog ones are set
                ' to black.
                Case Else
                    If Not myAmp.AESEBU Then
                        If a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                        End If
                        If Not a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        End If
                        If a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        End If
                        If Not a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
                        End If
                        If BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        End If
                        If BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        End If
                    Else
                        ' Analog lights are set to black only when they are not black already,
                        ' which avoids repainting on every poll.
                        If BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        End If
                        If BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
                        End If
                        ' In AES/EBU mode analog presence bit 1 drives the AES1 light, and bit 2
                        ' drives the AES2 light.
                        If a1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                        End If
                        If Not a1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        End If
                        If a2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                        End If
                        If Not a2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        End If
                    End If
            End Select

            ' Update Bundle Routing Information

            For c1 As Integer = 1 To 2
                ' There are 2 receivers with 8 channels each. Each status label is found by name,
                ' CNRx{r} containing CNDataRx{r}Ch{c}; for example receiver 2, channel 5 is
                ' CNDataRx2Ch5 inside CNRx2.
                For c2 As Integer = 1 To 8
                    Dim CurStatus As RCData.IBundles.ChannelStatus
                    CurStatus = myAmp.RxBundles.Status(c1, c2)
                    Dim CurStatusLabel As Control = BigPanel._ConnectPanel.CNRoutingPanel.Controls("CNRx" & c1).Controls("CNDataRx" & c1 & "Ch" & c2)
                    ' Text is changed and the label repainted only when the status string differs.
                    If CurStatusLabel.Text <> CurStatus.SubFormatString Then
                        CurStatusLabel.Text = CurStatus.SubFormatString
                        CurStatusLabel.Refresh()
                    End If

                    ' Text is always black, while the back colour shows the channel status.
                    If CurStatusLabel.ForeColor <> Color.Black Then CurStatusLabel.ForeColor = Color.Black
                    ' StatusColor is converted to Color and written only when it differs.
                    If CurStatusLabel.BackColor <> CType(CurStatus.StatusColor, Color) Then CurStatusLabel.BackColor = CType(CurStatus.StatusColor, Color)
                Next
            Next
            ' Transmitters have 2 channels each. An empty status string leaves the old text in
            ' place, so the text is never blanked.
            For c1 As Integer = 1 To 2
                For c2 As Integer = 1 To 2
                    Dim CurStatus As RCData.IBundles.ChannelStatus
                    CurStatus = myAmp.TxBundles.Status(c1, c2)
                    Dim CurStatusLabel As Control = BigPanel._ConnectPanel.CNRoutingPanel.Controls("CNTx" & c1).Controls("CNDataTx" & c1 & "Ch" & c2)

                    If CurStatusLabel.Text <> CurStatus.SubFormatString And CurStatus.SubFormatString <> "" Then
                        CurStatusLabel.Text = CurStatus.SubFormatString
                    End If

                    ' Transmitter labels take the status colour the same way the receiver labels
                    ' do.
                    If CurStatusLabel.BackColor <> CType(CurStatus.StatusColor, Color) Then CurStatusLabel.BackColor = CType(CurStatus.StatusColor, Color)
                    If CurStatusLabel.ForeColor <> Color.Black Then CurStatusLabel.ForeColor = Color.Black
                Next
            Next

        Catch ex As Exception
        End Try

        ' Update Menu Routing Information
        Try
            ' The routing menu colours are in their own Try, so they still follow the bundles when
            ' the connect panel part above failed, for example with no connect panel built.
            Dim CurStatus As RCData.IBundles.ChannelStatus
            Dim CurInputMenu As ToolStripMenuItem
            Dim CurInputMenu2 As ToolStripMenuItem
            For c1 As Integer = 1 To 2
                For c2 As Integer = 1 To 8
                    CurStatus = myAmp.RxBundles.Status(c1, c2)
                    ' Each receiver channel has an item in both CN input menus, named CN1R{r}Ch{c}
                    ' and CN2R{r}Ch{c}. Both take the status colour, but only when the first one's
                    ' colour differs.
                    CurInputMenu = RoutingPanel.RoutingContextMenuStrip.CalrilixInputMenu1.DropDownItems("CN1R" & c1 & "Ch" & c2)
                    CurInputMenu2 = RoutingPanel.RoutingContextMenuStrip.CalrilixInputMenu2.DropDownItems("CN2R" & c1 & "Ch" & c2)
                    If CurInputMenu.ForeColor <> CType(CurStatus.StatusColor, Color) Then
                        CurInputMenu.ForeColor = CType(CurStatus.StatusColor, Color)
                        CurInputMenu2.ForeColor = CType(CurStatus.StatusColor, Color)
                    End If
                Next
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Drives the tiny panel's signal light. MainInput_Changed also calls it directly with the
    ''' presence of the newly chosen input.
    ''' </summary>
    Private Sub presenceChanged(ByVal newPresence As Boolean) Handles myAmp.PresenceChanged
        If newPresence Then
            TinyPanel.SignalPresentButton.BackgroundImage = My.Resources.small_signal_on

        Else
            TinyPanel.SignalPresentButton.BackgroundImage = My.Resources.small_signal_off
        End If
    End Sub


    ''' <summary>
    ''' Switches the unit into or out of AES/EBU input mode and returns whether that worked, with a
    ''' failure message box. A wait cursor is shown for the duration.
    ''' </summary>
    Private Function AESEBU_ModeChange(ByVal AESon As Boolean) As Boolean
        ' Returns TRUE if successful.

        Me.Cursor = Cursors.WaitCursor

        ' c counts failed attempts; isOK becomes False once three attempts have failed.
        Dim c As Integer = 0
        Dim isOK As Boolean = True
        Dim IMMute As Boolean = True


        ' IMMute is cleared when any channel is unmuted; it is computed here from MutesOn.
        For Each MuteState As Boolean In myAmp.MutesOn
            If Not MuteState Then
                IMMute = False
            End If
        Next

        If AESon Then
            ' SwitchAESEBU is called as the loop test, so the switch is retried until it returns
            ' true, and the loop stops once c reaches 3. And evaluates both operands, so the test
            ' that finds c = 3 still makes one more call, but the result is judged by c alone.
            Do While myAmp.SwitchAESEBU(True) = False And c < 3
                c += 1
            Loop
            ' A c of 3 means three attempts failed; the message names the direction that was asked
            ' for.
            If c = 3 Then
                MsgBox("Switching to AES/EBU input mode failed.", MsgBoxStyle.MsgBoxSetForeground)
                isOK = False
            End If
        Else
            Do While myAmp.SwitchAESEBU(False) = False And c < 3
                c += 1
            Loop
            If c = 3 Then
                MsgBox("Switching from AES/EBU input mode failed.", MsgBoxStyle.MsgBoxSetForeground)
                isOK = False
            End If
        End If
        ' The cursor is restored before returning on either path.
        Me.Cursor = Cursors.Default
        Return isOK
    End Function

    ''' <summary>
    ''' Applies a new main input chosen on the connect panel. The panel's input number is remapped
    ''' for the board and DSP version, AES/EBU mode is switched when the input needs it, the router
    ''' is written, and override mixer input 2 is muted or unmuted on plain units.
    ''' </summary>
    Private Sub MainInput_Changed(ByVal NewInput As Integer) Handles BigPanel.MainInputChanged
        ' ' Analog Inputs are actually AES for new analog boards.
        'Input 4 is AES1; 6 is AES2

        If TypeOf myAmp Is RCData.IIconyx Then
            ' Reverse inputs 4 and 6 if their the OLD TYPE icons
            If Not CType(myAmp, RCData.IIconyx).IsNewBoard(0) Then
                ' On old boards panel inputs 4 and 6 are exchanged; for example, picking 4 writes
                ' 6.
                If NewInput = 4 Then
                    NewInput = 6

                ElseIf NewInput = 6 Then
                    NewInput = 4
                End If
            End If
        End If

        ' PlainLink is true for units that are not IIconyx and for IIconyx units with old boards.
        ' New IIconyx boards take the DSP-version branches further down.
        Dim PlainLink As Boolean = True
        If TypeOf myAmp Is RCData.IIconyx Then
            PlainLink = Not CType(myAmp, RCData.IIconyx).IsNewBoard(0)
        End If

        ' Choosing AES input 4 or 6 while the unit is not in AES mode switches the mode first. If
        ' the switch fails, the main input falls back to 0 and the connect panel is resynced.
        If (NewInput = 4 Or NewInput = 6) And Not myAmp.AESEBU And PlainLink Then
            If Not AESEBU_ModeChange(True) Then
                ' 0 is written as the main input when the mode switch failed.
                myAmp.MainInputSelect.OutSelect(1) = 0
                SyncConnectData()
            Else
                myAmp.MainInputSelect.OutSelect(1) = NewInput

                ' The priority input, OutSelect(2), must follow the new mode. An analog priority
                ' of 3 or 5 becomes the AES input not chosen as main: main 4 with priority 3 gives
                ' priority 6, and main 6 with priority 5 gives priority 4.
                If myAmp.MainInputSelect.OutSelect(2) = 3 Or myAmp.MainInputSelect.OutSelect(2) = 5 Then
                    If NewInput = 4 Then
                        myAmp.MainInputSelect.OutSelect(2) = 6
                    Else
                        myAmp.MainInputSelect.OutSelect(2) = 4
                    End If
                    SyncConnectData()
                End If
                ' In AES mode the analog presence lights no longer apply, so they are set to
                ' black.
                BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
            End If
        ElseIf Not (NewInput = 4 Or NewInput = 6) And myAmp.AESEBU And PlainLink Then

            ' Choosing a non-AES input while in AES mode switches back first. An AES priority
            ' input then moves to analog: to 5 when the new main is 3, otherwise to 3.
            If Not AESEBU_ModeChange(False) Then
                myAmp.MainInputSelect.OutSelect(1) = 0
            Else
                myAmp.MainInputSelect.OutSelect(1) = NewInput

                ' Only a priority of 4 or 6 is moved; other priority inputs are kept.
                If myAmp.MainInputSelect.OutSelect(2) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 6 Then
                    If NewInput = 3 Then
                        myAmp.MainInputSelect.OutSelect(2) = 5
                    Else
                        myAmp.MainInputSelect.OutSelect(2) = 3
                    End If
                    SyncConnectData()
                End If
                BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
            End If
        ElseIf Not PlainLink And ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 8 Then
            ' This branch is for new boards with DSP version 8 or later. The version is characters
            ' 1 to 4 of DSPversion read as a number, so a version whose characters 1 to 4 read
            ' "8.32" gives 8.32.
            If ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 8.32 Then 'analog inputs 1&2, then aes inputs 1&2
                ' From 8.32, panel numbers map straight to router inputs, except panel 5, which
                ' becomes router 4. Panel 4 or 6 matches no case and leaves the router's main
                ' input unchanged.
                Select Case NewInput
                    Case 1
                        myAmp.MainInputSelect.OutSelect(1) = 1
                    Case 2
                        myAmp.MainInputSelect.OutSelect(1) = 2
                    Case 3
                        myAmp.MainInputSelect.OutSelect(1) = 3
                    Case 5
                        myAmp.MainInputSelect.OutSelect(1) = 4
                End Select
                'don't virtual mute anything
                BigPanel._ConnectPanel.RadioPriorityAnalog1.Enabled = False
                ' All four priority radio buttons are disabled here along with analog 1.
                BigPanel._ConnectPanel.RadioPriorityAnalog2.Enabled = False
                BigPanel._ConnectPanel.RadioPriorityCalrilix1.Enabled = False
                BigPanel._ConnectPanel.RadioPriorityCalrilix2.Enabled = False
            Else 'analog inputs 1&2, then aes inputs 1&2
                ' Before 8.32 the panel numbers are renumbered: 1 stays 1, 2 stays 2, 4 becomes 3,
                ' 6 becomes 4, 3 becomes 5 and 5 becomes 6. NewInput keeps the renumbered value
                ' for the mute and presence steps below.
                Select Case NewInput
                    Case 1
                        NewInput = 1
                    Case 2
                        NewInput = 2
                    Case 4
                        NewInput = 3
                    Case 6
                        NewInput = 4
                    Case 3
                        NewInput = 5
                    Case 5
                        NewInput = 6
                End Select
                ' Router inputs 3 and 4 are the AES ones after this renumbering.
                myAmp.MainInputSelect.OutSelect(1) = NewInput ' ANALOG

                ' AES/EBU mode follows whether the main or the priority input uses 3 or 4; the
                ' mode is switched only when it differs from what the inputs need.
                If Not myAmp.AESEBU And (myAmp.MainInputSelect.OutSelect(1) = 3 Or myAmp.MainInputSelect.OutSelect(1) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 3 Or myAmp.MainInputSelect.OutSelect(2) = 4) Then
                    AESEBU_ModeChange(True)
                ElseIf myAmp.AESEBU And Not (myAmp.MainInputSelect.OutSelect(1) = 3 Or myAmp.MainInputSelect.OutSelect(1) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 3 Or myAmp.MainInputSelect.OutSelect(2) = 4) Then
                    AESEBU_ModeChange(False)
                End If
            End If
        Else
            ' Reached when the mode already matches the chosen input on a plain unit, or on a new
            ' board with DSP below 8. The input is written as given and the mode follows any use
            ' of 4 or 6 by main or priority.
            myAmp.MainInputSelect.OutSelect(1) = NewInput

            If (NewInput = 4 Or NewInput = 6 Or myAmp.MainInputSelect.OutSelect(2) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 6) And Not myAmp.AESEBU Then
                AESEBU_ModeChange(True)
            ElseIf myAmp.AESEBU And Not (NewInput = 4 Or NewInput = 6 Or myAmp.MainInputSelect.OutSelect(2) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 6) Then
                AESEBU_ModeChange(False)
            End If
        End If

        ' The router is written once for all branches.
        myAmp.MainInputSelect.WriteRouter()

        ' The SNMP set queue is drained in 5 ms steps before the mixer is touched, so the mixer
        ' commands are sent after the routing writes already queued. The loop has no limit and
        ' returns only when SetSNMPQueueEmpty reports true.
        While Not myAmp.CommController.SetSNMPQueueEmpty
            Wait(5)
        End While

        ' On plain units, override mixer input 2 is muted when the main input is 3, 4 or 6, when
        ' AES mode has no priority input (OutSelect(2) = 0), or when the priority input is 3.
        If (NewInput = 3 Or NewInput = 4 Or NewInput = 6 Or (myAmp.MainInputSelect.OutSelect(2) = 0 And myAmp.AESEBU) Or myAmp.MainInputSelect.OutSelect(2) = 3) And PlainLink Then
            myAmp.AnalogOverrideMixer.MuteIn(2)
        ElseIf PlainLink Then
            myAmp.AnalogOverrideMixer.UnMuteIn(2)
        End If

        ' update presence icon
        Select Case NewInput
            ' The tiny panel's signal light follows the new main input: 3 reads analog 1, 5 analog
            ' 2, and 1 and 2 the two CN inputs.
            Case 3
                presenceChanged(myAmp.PresenceA1.Presence)
            Case 5
                presenceChanged(myAmp.PresenceA2.Presence)
            Case 1
                presenceChanged(myAmp.PresenceCN1.Presence)
            Case 2
                presenceChanged(myAmp.PresenceCN2.Presence)
            Case 4, 6
                ' AES's hs no presence
        End Select

    End Sub

    ''' <summary>
    ''' Applies a new priority input, OutSelect(2), with the same remapping as MainInput_Changed but
    ''' with no fallback when the mode switch fails.
    ''' </summary>
    Private Sub PriorityInput_Changed(ByVal NewInput As Integer) Handles BigPanel.PriorityInputChanged
        ' PlainLink is only used to decide the override mixer mute at the end.
        Dim PlainLink As Boolean = True
        If TypeOf myAmp Is RCData.IIconyx Then
            PlainLink = Not CType(myAmp, RCData.IIconyx).IsNewBoard(0)
        End If

        If TypeOf myAmp Is RCData.IIconyx Then
            ' Old boards exchange 4 and 6. New boards remap according to their DSP version.
            If Not CType(myAmp, RCData.IIconyx).IsNewBoard(0) Then
                If NewInput = 4 Then
                    NewInput = 6

                ElseIf NewInput = 6 Then
                    NewInput = 4
                End If
            Else
                If ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 8 Then
                    ' From DSP 8.32, priority 4 becomes 1 and 6 becomes 2, and the two AES main
                    ' radio buttons are disabled.
                    If ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 8.32 Then
                        Select Case NewInput
                            Case 4
                                NewInput = 1
                            Case 6
                                NewInput = 2
                        End Select
                        ' don't disable mutes in IM section
                        BigPanel._ConnectPanel.RadioMainAES1.Enabled = False
                        BigPanel._ConnectPanel.RadioMainAES2.Enabled = False
                    Else
                        ' Below 8.32 the same 1-to-6 renumbering as for the main input applies.
                        Select Case NewInput
                            Case 1
                                NewInput = 1
                            Case 2
                                NewInput = 2
                            Case 4
                                NewInput = 3
                            Case 6
                                NewInput = 4
                            Case 3
                                NewInput = 5
                            Case 5
                                NewInput = 6
                        End Select
                        ' AES/EBU mode follows whether the main input or the new priority uses 3
                        ' or 4.
                        If Not myAmp.AESEBU And (myAmp.MainInputSelect.OutSelect(1) = 3 Or myAmp.MainInputSelect.OutSelect(1) = 4 Or NewInput = 3 Or NewInput = 4) Then
                            AESEBU_ModeChange(True)
                        ElseIf myAmp.AESEBU And Not (myAmp.MainInputSelect.OutSelect(1) = 3 Or myAmp.MainInputSelect.OutSelect(1) = 4 Or NewInput = 3 Or NewInput = 4) Then
                            AESEBU_ModeChange(False)
                        End If
                    End If
                End If
            End If
        End If

        ' The priority input is written even when a mode switch inside failed.
        myAmp.MainInputSelect.OutSelect(2) = NewInput
        myAmp.MainInputSelect.WriteRouter()

        ' Plain units mute override mixer input 2 for priority 3, 4 or 6. No unmute is done here.
        If (NewInput = 3 Or NewInput = 4 Or NewInput = 6) And PlainLink Then
            myAmp.AnalogOverrideMixer.MuteIn(2)
        End If
    End Sub

    ' CN Output Changed
    Private Sub CNOut1_Changed(ByVal NewOutput As Integer) Handles BigPanel.CNOut1Changed
        ' IIconyx units with DSP version 2 or later have CN outputs 1 and 2 swapped relative to
        ' the panel, so 1 is written as 2 and 2 as 1. Other values pass through unchanged.
        If TypeOf myAmp Is RCData.IIconyx And ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 2 Then
            If NewOutput = 2 Then
                NewOutput = 1
            ElseIf NewOutput = 1 Then
                NewOutput = 2
            End If
        End If

        ' CN output 1 is router output 1 of CNOutputSelect.
        myAmp.CNOutputSelect.OutSelect(1) = NewOutput
        myAmp.CNOutputSelect.WriteRouter()
    End Sub

#Region "controls events"
    Private Sub CNOut2_Changed(ByVal NewOutput As Integer) Handles BigPanel.CNOut2Changed
        ' The same swap as CNOut1_Changed, for CN output 2.
        If TypeOf myAmp Is RCData.IIconyx AndAlso ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 2 Then
            If NewOutput = 2 Then
                NewOutput = 1
            ElseIf NewOutput = 1 Then
                NewOutput = 2
            End If
        End If
        myAmp.CNOutputSelect.OutSelect(2) = NewOutput
        myAmp.CNOutputSelect.WriteRouter()
    End Sub
    ''' <summary>
    ''' Does nothing while the unit is powered off. An unassigned unit (empty first MAC) just flips
    ''' the model's flag and redraws at once. An assigned unit is sent the toggle, and its pad
    ''' button is disabled until the PadSwitch report arrives or ResetPad runs after 5 s.
    ''' </summary>
    Private Sub PadClicked(ByVal PadOn As Boolean) Handles BigPanel.PadButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        ' With no MAC there is no device to talk to, so the model alone holds the pad state.
        If myAmp.MACAddress(0) = "" Then
            myAmp.InputPadOn = Not (myAmp.InputPadOn)
            PadChanged(myAmp.InputPadOn)
        Else
            ' The pad look is not changed here; PadChanged draws it when the device reports back.
            myAmp.SendTogglePad()
            If BigPanel.Visible And BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
                BigPanel._ConnectPanel.PadButton.Enabled = False
                ' UnsafeQueueUserWorkItem runs ResetPad on a pool thread, where InvokeRequired is
                ' true, so it waits there and then invokes itself back onto the UI thread.
                System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf ResetPad, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws the pad state the device reported. The button is re-enabled and redrawn only while the
    ''' big panel shows the IO tab.
    ''' </summary>
    Private Sub PadChanged(ByVal isOn As Boolean) Handles myAmp.PadSwitch
        If Me.InvokeRequired Then
            Me.Invoke(New BooleanStatusChangedDelegate(AddressOf PadChanged), isOn)
        Else
            ' Enabled is set back to True here, so an early report ends the wait that PadClicked
            ' started.
            If BigPanel.Visible And BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
                BigPanel._ConnectPanel.PadButton.Enabled = True
                If isOn Then
                    BigPanel._ConnectPanel.PadButton.BackgroundImage = My.Resources.volts_watts_on
                    BigPanel._ConnectPanel.PadButton.ForeColor = Color.Lime
                Else
                    BigPanel._ConnectPanel.PadButton.BackgroundImage = My.Resources.volts_watts_off1
                    BigPanel._ConnectPanel.PadButton.ForeColor = Color.White
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both the routing menu and the big panel route through the model's SetIOAssignment, taking an
    ''' input, a receiver and a channel.
    ''' </summary>
    Private Sub NewCNIOConnectionRx(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer) Handles RoutingPanel.NewCalrilixInputSelect, BigPanel.NewCNIOConnectionRx
        myAmp.RxBundles.SetIOAssignment(InNum, RxNum, ChNum)
    End Sub
    ''' <summary>
    ''' Transmitter assignments take the same three numbers through TxBundles.
    ''' </summary>
    Private Sub NewCNIOConnectionTx(ByVal InNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer) Handles BigPanel.NewCNIOConnectionTx
        myAmp.TxBundles.SetIOAssignment(InNum, TxNum, ChNum)
    End Sub

#Region "update meters"
    ''' <summary>
    ''' Meter events come from the model's polling. Each handler re-invokes itself on the UI thread
    ''' and swallows any exception, for example from a control that is already disposed.
    ''' </summary>
    Private Sub UpdateInputMeter() Handles myAmp.InputMeterDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf UpdateInputMeter))
            Else
                ' An unpowered unit leaves the input meter as it was.
                If Not myAmp.PowerOn Then Exit Sub
                ' Meter index 0 of the input meters drives the big panel's input meter.
                Me.SetMeter(CType(myAmp.InputMeters, RCData.CMeters), 0, BigPanel.InputMeter)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only powered IIconyx units take their low meter from the output meters; other units fill it
    ''' from the feedback meters instead.
    ''' </summary>
    Private Sub UpdateOutputMeter() Handles myAmp.OutputMeterDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf UpdateOutputMeter))
            Else
                If TypeOf myAmp Is RCData.IIconyx And myAmp.PowerOn Then
                    Me.SetMeter(CType(myAmp.OutputMeters, RCData.CMeters), 0, BigPanel.LowMeter)
                    ' Output level lines are written only while fewer than ten have been logged
                    ' since the counter was last reset.
                    If Me.logOutput < 10 Then
                        Log("Amp '" & CType(Me.myAmp, RCData.IAdjustable).Name & "' (" & Me.myAmp.MACAddress(0) & ") Output: " & Me.myAmp.OutputMeters.RMSValues(0).ToString & "dB")
                        Me.logOutput += 1
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Feedback meters are drawn as volts or watts according to _VoltsOn, and only while the unit
    ''' is powered.
    ''' </summary>
    Private Sub UpdateFeedbackMeters() Handles myAmp.FeedbackMeterDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf UpdateFeedbackMeters))
            Else
                If Not myAmp.PowerOn Then Exit Sub
                If Me._VoltsOn Then
                    SetMeterVolts()
                Else
                    SetMeterWatts()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Combined meter refresh. The input meter always; the low meter from the output meters on
    ''' IIconyx units, or the feedback meters as volts or watts on others; then the limiter lights,
    ''' and the compressor readout when the Filters tab is up.
    ''' </summary>
    Private Sub UpdateMeters() Handles myAmp.MeterDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf UpdateMeters))
            Else
                ' SetMeter itself shows -100 for units that are dead, unassigned or unpowered.
                Me.SetMeter(CType(myAmp.InputMeters, RCData.CMeters), 0, BigPanel.InputMeter)
                If TypeOf myAmp Is RCData.IIconyx Then
                    Me.SetMeter(CType(myAmp.OutputMeters, RCData.CMeters), 0, BigPanel.LowMeter)

                    If Me.logOutput < 10 Then
                        Log("Amp '" & CType(Me.myAmp, RCData.IAdjustable).Name & "' (" & Me.myAmp.MACAddress(0) & ") Output: " & Me.myAmp.OutputMeters.RMSValues(0).ToString & "dB")
                        Me.logOutput += 1
                    End If
                Else
                    If Me._VoltsOn Then
                        SetMeterVolts()
                    Else
                        SetMeterWatts()
                    End If
                End If
                Me.UpdateLimiterLEDs()
                ' The compressor readout is refreshed only on the Filters tab with a control panel
                ' built.
                If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) And Not (BigPanel._ControlPanel Is Nothing) Then Me.SetReductionVals()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Region 2, 1 and 0 select the above, knee and below buttons; any other value clears all
    ''' three. The reduction meter takes the model's value whatever the region.
    ''' </summary>
    Private Sub SetReductionVals() Handles myAmp.CompressorDataReady
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf SetReductionVals))
            Else
                ' Equals compares the tab objects, so nothing is drawn on any other tab.
                If Equals(BigPanel.TabFilters, BigPanel.MainTabs.SelectedTab) Then
                    If myAmp.UserCompressor.Region = 2 Then 'above
                        BigPanel._ControlPanel.AbRadioButton.Checked = True
                    ElseIf myAmp.UserCompressor.Region = 1 Then 'knee
                        BigPanel._ControlPanel.KneeRadioButton.Checked = True
                    ElseIf myAmp.UserCompressor.Region = 0 Then
                        BigPanel._ControlPanel.BelowRadioButton.Checked = True
                    Else
                        BigPanel._ControlPanel.AbRadioButton.Checked = False
                        BigPanel._ControlPanel.KneeRadioButton.Checked = False
                        BigPanel._ControlPanel.BelowRadioButton.Checked = False
                    End If

                    ' Reduction is written and the meter repainted at once.
                    BigPanel._ControlPanel.ReductionMeter.Level = myAmp.UserCompressor.Reduction
                    BigPanel._ControlPanel.ReductionMeter.Refresh()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Each limiter light is red for region 2 and yellow for region 1, but only while the unit is
    ''' powered and that channel unmuted; it is black otherwise. A colour is written only when it
    ''' changes.
    ''' </summary>
    Private Sub UpdateLimiterLEDs() Handles myAmp.LimiterDataReady
        ' Channels is held as Object, so the comparisons below are late-bound. With 2 channels the
        ' LF and MF lights are updated and the HF lights left alone.
        Dim chs As Object = myAmp.Channels
        'LF peaks
        If myAmp.LFPeak.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(0)) Then
            ' LF uses mute index 0, MF index 1 and HF index 2.
            If Not BigPanel.LFPeakPanel.BackColor = Color.Red Then
                BigPanel.LFPeakPanel.BackColor = Color.Red
            End If
        ElseIf myAmp.LFPeak.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(0)) Then
            If Not BigPanel.LFPeakPanel.BackColor = Color.Yellow Then
                BigPanel.LFPeakPanel.BackColor = Color.Yellow
            End If
        Else
            If Not BigPanel.LFPeakPanel.BackColor = Color.Black Then
                BigPanel.LFPeakPanel.BackColor = Color.Black
            End If
        End If
        'LF thermal
        If myAmp.LFThermal.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(0)) Then
            If Not BigPanel.LFThermalPanel.BackColor = Color.Red Then
                BigPanel.LFThermalPanel.BackColor = Color.Red
            End If
        ElseIf myAmp.LFThermal.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(0)) Then
            If Not BigPanel.LFThermalPanel.BackColor = Color.Yellow Then
                BigPanel.LFThermalPanel.BackColor = Color.Yellow
            End If
        Else
            If Not BigPanel.LFThermalPanel.BackColor = Color.Black Then
                BigPanel.LFThermalPanel.BackColor = Color.Black
            End If
        End If

        ' MF lights need more than one channel.
        If chs > 1 Then
            'MF peaks
            If myAmp.MFPeak.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(1)) Then
                If Not BigPanel.MFPeakPanel.BackColor = Color.Red Then
                    BigPanel.MFPeakPanel.BackColor = Color.Red
                End If
            ElseIf myAmp.MFPeak.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(1)) Then
                If Not BigPanel.MFPeakPanel.BackColor = Color.Yellow Then
                    BigPanel.MFPeakPanel.BackColor = Color.Yellow
                End If
            Else
                If Not BigPanel.MFPeakPanel.BackColor = Color.Black Then
                    BigPanel.MFPeakPanel.BackColor = Color.Black
                End If
            End If
            'MF thermal
            If myAmp.MFThermal.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(1)) Then
                If Not BigPanel.MFThermalPanel.BackColor = Color.Red Then
                    BigPanel.MFThermalPanel.BackColor = Color.Red
                End If
            ElseIf myAmp.MFThermal.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(1)) Then
                If Not BigPanel.MFThermalPanel.BackColor = Color.Yellow Then
                    BigPanel.MFThermalPanel.BackColor = Color.Yellow
                End If
            Else
                If Not BigPanel.MFThermalPanel.BackColor = Color.Black Then
                    BigPanel.MFThermalPanel.BackColor = Color.Black
                End If
            End If
        End If

        ' HF lights need more than two channels.
        If chs > 2 Then
            'HF peaks
            If myAmp.HFPeak.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(2)) Then
                If Not BigPanel.HFPeakPanel.BackColor = Color.Red Then
                    BigPanel.HFPeakPanel.BackColor = Color.Red
                End If
            ElseIf myAmp.HFPeak.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(2)) Then
                If Not BigPanel.HFPeakPanel.BackColor = Color.Yellow Then
                    BigPanel.HFPeakPanel.BackColor = Color.Yellow
                End If
            Else
                If Not BigPanel.HFPeakPanel.BackColor = Color.Black Then
                    BigPanel.HFPeakPanel.BackColor = Color.Black
                End If
            End If
            'HF thermal
            If myAmp.HFThermal.Region = 2 And myAmp.PowerOn And Not (myAmp.MutesOn(2)) Then
                If Not BigPanel.HFThermalPanel.BackColor = Color.Red Then
                    BigPanel.HFThermalPanel.BackColor = Color.Red
                End If
            ElseIf myAmp.HFThermal.Region = 1 And myAmp.PowerOn And Not (myAmp.MutesOn(2)) Then
                If Not BigPanel.HFThermalPanel.BackColor = Color.Yellow Then
                    BigPanel.HFThermalPanel.BackColor = Color.Yellow
                End If
            Else
                If Not BigPanel.HFThermalPanel.BackColor = Color.Black Then
                    BigPanel.HFThermalPanel.BackColor = Color.Black
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Dead, unassigned or unpowered units show -100 for both RMS and peak. Otherwise the chosen
    ''' meter's values are read from the collection.
    ''' </summary>
    Private Sub SetMeter(ByRef MeterCollection As RCData.CMeters, ByVal MeterNum As Integer, ByRef MeterToSet As LevelMeter)
        ' Alive, a non-empty first MAC and power on must all hold for real readings.
        If myAmp.Alive And Not (myAmp.MACAddress(0) = "") And myAmp.PowerOn Then
            _rms = MeterCollection.RMSValues(MeterNum)
            _peak = MeterCollection.PeakValues(MeterNum)
        Else
            _rms = -100.0
            _peak = -100.0
        End If
        ' The target meter is stored too, so SetTheMeters knows which meter to fill.
        _meterToSet = MeterToSet
        SetTheMeters()
    End Sub
    ''' <summary>
    ''' Values are passed in through fields, so this method can be invoked without arguments. CInt
    ''' rounds to the nearest whole number with halves going to even: -12.5 gives -12 and -13.5
    ''' gives -14.
    ''' </summary>
    Private Sub SetTheMeters()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SetTheMeters))
        Else
            ' Level takes the RMS value and Peak the peak value; then the meter is repainted.
            _meterToSet.Level = CInt(_rms)
            _meterToSet.Peak = CInt(_peak)
            _meterToSet.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Each channel's voltage meter is shown relative to its thermal limiter threshold, so 0 means
    ''' at the threshold. For example, RMS -3 with a threshold of -6 shows 3. The loop runs over the
    ''' unit's channels, and index 3 or above has no meter.
    ''' </summary>
    Private Sub SetMeterVolts()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SetMeterVolts))
        Else
            Dim x As Integer
            If myAmp.PowerOn Then
                For x = 0 To myAmp.Channels - 1
                    Select Case x
                        Case 0
                            ' Peak is offset by the same threshold as the RMS level.
                            BigPanel.LowMeter.Level = CInt(myAmp.VoltMeters.RMSValues(0) - myAmp.LFThermal.Threshold)
                            BigPanel.LowMeter.Peak = CInt(myAmp.VoltMeters.PeakValues(0) - myAmp.LFThermal.Threshold)
                            BigPanel.LowMeter.Refresh()
                        Case 1
                            ' Channel 1 normally uses the MF threshold; PM2LR uses the LF
                            ' threshold for it instead.
                            Dim midThreshold As Double = myAmp.MFThermal.Threshold
                            If myAmp.AmpModel = "PM2LR" Then midThreshold = myAmp.LFThermal.Threshold
                            BigPanel.MidMeter.Level = CInt(myAmp.VoltMeters.RMSValues(1) - midThreshold)
                            BigPanel.MidMeter.Peak = CInt(myAmp.VoltMeters.PeakValues(1) - midThreshold)
                            BigPanel.MidMeter.Refresh()
                        Case 2
                            BigPanel.HighMeter.Level = CInt(myAmp.VoltMeters.RMSValues(2) - myAmp.HFThermal.Threshold)
                            BigPanel.HighMeter.Peak = CInt(myAmp.VoltMeters.PeakValues(2) - myAmp.HFThermal.Threshold)
                            BigPanel.HighMeter.Refresh()
                    End Select
                Next
            Else
                ' Unpowered units show -100 on every channel's meter.
                For x = 0 To myAmp.Channels - 1
                    Select Case x
                        Case 0
                            BigPanel.LowMeter.Level = -100
                            BigPanel.LowMeter.Peak = -100
                            BigPanel.LowMeter.Refresh()
                        Case 1
                            Dim midThreshold As Double = myAmp.MFThermal.Threshold
                            If myAmp.AmpModel = "PM2LR" Then midThreshold = myAmp.LFThermal.Threshold
                            BigPanel.MidMeter.Level = -100
                            BigPanel.MidMeter.Peak = -100
                            BigPanel.MidMeter.Refresh()
                        Case 2
                            BigPanel.HighMeter.Level = -100
                            BigPanel.HighMeter.Peak = -100
                            BigPanel.HighMeter.Refresh()
                    End Select
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns voltage and current readings into watts and shows them in dB relative to the power the
    ''' channel's thermal threshold voltage would deliver into its nominal load. This method is
    ''' called only from UI-thread paths and does not marshal itself.
    ''' </summary>
    Private Sub SetMeterWatts()
        Dim Volts, Amps, Watts, BaseFeed As Double
        Dim x As Integer
        Dim ThreshWatts As Double, RefWatts As Double
        Dim meterToSet As LevelMeter
        If myAmp.PowerOn Then
            For x = 0 To myAmp.Channels - 1
                Select Case x
                    Case 0
                        BaseFeed = myAmp.LFFeedbackGainV.Value
                        ThreshWatts = myAmp.LFThermal.Threshold
                        meterToSet = BigPanel.LowMeter
                    Case 1
                        BaseFeed = myAmp.MFFeedbackGainV.Value
                        ThreshWatts = myAmp.MFThermal.Threshold
                        meterToSet = BigPanel.MidMeter
                    Case 2
                        BaseFeed = myAmp.HFFeedbackGainV.Value
                        ThreshWatts = myAmp.HFThermal.Threshold
                        meterToSet = BigPanel.HighMeter
                    ' A channel index of 3 or more finds no case of its own and writes to the low
                    ' meter with the values left from the previous channel.
                    Case Else
                        meterToSet = BigPanel.LowMeter
                End Select
                ' PM2R skips channel 0 in watts mode, leaving the low meter at its last value.
                If Not (myAmp.AmpModel.Equals("PM2R") And (x = 0)) Then
                    Volts = dBtoVolts(myAmp.VoltMeters.RMSValues(x), x)
                    Amps = dBtoAmps(myAmp.CurrentMeters.RMSValues(x), x)
                    Watts = Volts * Amps
                    ' The reference power converts the threshold with channel 0's Kv and divides
                    ' its square by the channel's nominal resistance. With Kv 1, a threshold of 20
                    ' dB gives 10 V, 100 squared, and 12.5 W into 8 ohms.
                    RefWatts = dBtoVolts(ThreshWatts, 0)
                    RefWatts ^= 2
                    RefWatts = RefWatts / myAmp.NominalResistance(x)
                    ' The level is ten times log10 of watts over the reference: 25 W against 12.5
                    ' W shows 3, and 6.25 W shows -3.
                    meterToSet.Level = CInt(10 * Math.Log10(Watts / RefWatts))
                    Volts = dBtoVolts(myAmp.VoltMeters.PeakValues(x), x)
                    Amps = dBtoAmps(myAmp.CurrentMeters.PeakValues(x), x)
                    Watts = Volts * Amps
                    ' Peak uses the peak volts and amps against the same reference power.
                    meterToSet.Peak = CInt(10 * Math.Log10(Watts / RefWatts))
                    meterToSet.Refresh()
                End If
            Next
        Else
            For x = 0 To myAmp.Channels - 1
                Select Case x
                    Case 0
                        BigPanel.LowMeter.Level = -100
                        BigPanel.LowMeter.Peak = -100
                        BigPanel.LowMeter.Refresh()
                    Case 1
                        BigPanel.MidMeter.Level = -100
                        BigPanel.MidMeter.Peak = -100
                        BigPanel.MidMeter.Refresh()
                    Case 2
                        BigPanel.HighMeter.Level = -100
                        BigPanel.HighMeter.Peak = -100
                        BigPanel.HighMeter.Refresh()
                End Select
            Next
        End If
    End Sub
    ''' <summary>
    ''' Converts dB to volts as 10^(dB/20) times the channel's Kv factor. For example, 6 dB with Kv
    ''' 2 gives about 1.995 × 2 = 3.99 V, and 0 dB gives Kv itself.
    ''' </summary>
    Private Function dBtoVolts(ByVal dBVolts As Double, ByVal channelNum As Integer) As Double
        Dim result As Double
        result = 10 ^ (dBVolts / 20) * myAmp.Kv(channelNum)
        Return result
    End Function
    ''' <summary>
    ''' The same conversion for current, using the channel's Ki factor.
    ''' </summary>
    Private Function dBtoAmps(ByVal dBAmps As Double, ByVal channelNum As Integer) As Double
        Dim result As Double
        result = 10 ^ (dBAmps / 20) * myAmp.Ki(channelNum)
        Return result
    End Function
#End Region

#End Region

#Region "fader events"
    ''' <summary>
    ''' For IIconyx units, the GainChanged echo that this write causes is skipped once through
    ''' canChangeGain. The gain is written to the device and the same value is stored as the item's
    ''' RelativeGain.
    ''' </summary>
    Private Sub GainUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.GainUpDownValueChanged
        If TypeOf myAmp Is RCData.IIconyx Then
            canChangeGain = False
        End If
        ' The model takes the box's Decimal value as its gain value.
        myAmp.UserGain.Value = BigPanel.GainUpDown.Value
        myAmp.UserGain.WriteGain()
        ' RelativeGain mirrors the user gain.
        CType(myAmp, RCData.IAdjustable).RelativeGain = myAmp.UserGain.Value
    End Sub

    ''' <summary>
    ''' Takes the same path as the box handler, reading the value from GainUpDown.
    ''' </summary>
    Private Sub GainSlider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.GainSliderValueChanged
        If TypeOf myAmp Is RCData.IIconyx Then
            canChangeGain = False
        End If
        ' The value is read from GainUpDown here too.
        myAmp.UserGain.Value = BigPanel.GainUpDown.Value
        myAmp.UserGain.WriteGain()
        CType(myAmp, RCData.IAdjustable).RelativeGain = myAmp.UserGain.Value
    End Sub

    ''' <summary>
    ''' Polarity is sent with the whole gain through WriteGain.
    ''' </summary>
    Private Sub InputGainPolarityInvert(ByVal InvertOn As Boolean) Handles BigPanel.InputGainInvert
        myAmp.UserGain.PolarityInverted = InvertOn
        myAmp.UserGain.WriteGain()
    End Sub

    ''' <summary>
    ''' Reacts to a gain change on the model. When this tile caused it (canChangeGain false), the
    ''' flag is reset and nothing is redrawn. Otherwise the slider and box follow the model, and the
    ''' save button is enabled.
    ''' </summary>
    Private Sub GainChanged() Handles myAmp.GainChanged
        If Me.InvokeRequired Then
            Me.Invoke(New GainDelegate(AddressOf GainChanged))
        Else
            ' The suppression lasts for a single event.
            If Not canChangeGain Then
                canChangeGain = True
                Exit Sub
            End If
            ' Values below -51 pin the slider at -51; -70 shows slider -51 and box -70.
            If myAmp.UserGain.Value < -51.0 Then
                BigPanel.GainSlider.Value = -51
            Else
                BigPanel.GainSlider.Value = CInt(myAmp.UserGain.Value)
            End If
            BigPanel.GainUpDown.Value = CDec(myAmp.UserGain.Value)
            ' The save button turns on because the gain now differs from what was last saved.
            BigPanel.saveToDSPButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the stored mode changes; the next feedback meter update draws it.
    ''' </summary>
    Private Sub MeterType_Switched(ByVal VoltsOn As Boolean) Handles BigPanel.MeterTypeSwitched
        Me._VoltsOn = VoltsOn
    End Sub

    ''' <summary>
    ''' Mute all from any of the three views. Does nothing while the unit is powered off. An
    ''' unassigned unit updates MutesOn and redraws at once. An assigned unit is sent the command,
    ''' and every mute-all button is disabled until the MuteAllSwitch report or ResetMutes
    ''' re-enables them.
    ''' </summary>
    Private Sub MuteallButton_Click(ByVal MuteAllOn As Boolean) Handles RoutingPanel.MuteButtonClicked, BigPanel.MuteallButtonClick, TinyPanel.MuteButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        ' An empty first MAC means no device is assigned, so the model and the views are updated
        ' locally.
        If (myAmp.MACAddress(0) = "") Then
            Dim x As Integer
            ' Every channel's entry is set to the same state before SwitchMuteAll draws it.
            For x = 0 To myAmp.MutesOn.Count - 1
                myAmp.MutesOn(x) = MuteAllOn
            Next
            SwitchMuteAll(MuteAllOn)
        Else
            If MuteAllOn Then
                myAmp.SendMuteAllOn()
            Else
                myAmp.SendMuteAllOff()
            End If
            ' All three mute-all buttons are disabled to block repeated clicks while the command
            ' is pending.
            BigPanel.MuteallButton.Enabled = False
            TinyPanel.MuteButton.Enabled = False
            RoutingPanel.MuteButton.Enabled = False
            ' ResetMutes re-enables the buttons after 5 s even if no report comes back.
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf ResetMutes, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Channel mutes use 0-based MutesOn indexes and 1-based button numbers, so button 3 is
    ''' MutesOn(2). Mute 2 and mute 1 below follow the same pattern.
    ''' </summary>
    Private Sub Mute3Button_Click(ByVal Mute3On As Boolean) Handles BigPanel.Mute3ButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        If (myAmp.MACAddress(0) = "") Then
            ' MutesOn is set before SwitchMute runs, since SwitchMute reads it to decide the
            ' all-muted look.
            myAmp.MutesOn(2) = Mute3On
            SwitchMute(3, Mute3On)
        Else
            If Not Mute3On Then
                myAmp.SendMute3Off()
            Else
                myAmp.SendMute3On()
            End If
            BigPanel.Mute3Button.Enabled = False
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf ResetMutes, Nothing)
        End If
    End Sub

    Private Sub Mute2Button_Click(ByVal Mute2On As Boolean) Handles BigPanel.Mute2ButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        If (myAmp.MACAddress(0) = "") Then
            myAmp.MutesOn(1) = Mute2On
            SwitchMute(2, Mute2On)
        Else
            If Not Mute2On Then
                myAmp.SendMute2Off()
            Else
                myAmp.SendMute2On()
            End If
            BigPanel.Mute2Button.Enabled = False
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf ResetMutes, Nothing)
        End If
    End Sub

    Private Sub Mute1Button_Click(ByVal Mute1On As Boolean) Handles BigPanel.Mute1ButtonClick
        If Not myAmp.PowerOn Then Exit Sub
        If (myAmp.MACAddress(0) = "") Then
            myAmp.MutesOn(0) = Mute1On
            SwitchMute(1, Mute1On)
        Else
            If Not Mute1On Then
                myAmp.SendMute1Off()
            Else
                myAmp.SendMute1On()
            End If
            BigPanel.Mute1Button.Enabled = False
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf ResetMutes, Nothing)
        End If
    End Sub
#End Region

#Region "EVENTS"

#End Region 'EVENTS

#Region "PROPERTIES"

#End Region 'PROPERTIES

#Region "MUTE"

  ''' <summary>
  ''' Draws the device's mute-all state on every view and re-enables the mute buttons that the click
  ''' handlers disabled. An image is replaced only when the button does not already show it. The
  ''' three channel buttons follow the big mute-all button, so they are redrawn only when that
  ''' button changes.
  ''' </summary>
  Friend Sub SwitchMuteAll(ByVal isOn As Boolean) Handles myAmp.MuteAllSwitch

    ' The state is packed into an Object array for Invoke.
    If InvokeRequired Then
      Invoke(New BooleanStatusChangedDelegate(AddressOf SwitchMuteAll), New Object() {isOn})
    Else

      ' These are the buttons the click handlers disabled while waiting for this report.
      BigPanel.MuteallButton.Enabled = True
      TinyPanel.MuteButton.Enabled = True
      RoutingPanel.MuteButton.Enabled = True

      If isOn Then
        ' The routing button has separate images for selected and unselected tiles, and the test
        ' picks whichever one fits the tile's current selection.
        If Not BitMapEquals(RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_on) And Not Selected Then
          RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on
        ElseIf Not BitMapEquals(RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_on_sel) And Selected Then
          RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on_sel
        End If
        If Not BitMapEquals(TinyPanel.MuteButton.BackgroundImage, My.Resources.small_mute_on) Then
          TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
        End If
        ' The per-channel buttons and the mute-all text colour change together with the big
        ' mute-all image.
        If Not BitMapEquals(BigPanel.MuteallButton.BackgroundImage, My.Resources.mute_all_on) Then
          BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
          BigPanel.MuteallButton.ForeColor = System.Drawing.Color.Red
          BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_on1
          BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_on1
          BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_on1
        End If
        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has Mute All ON.")
      Else
        If Not BitMapEquals(RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_off) And Not Selected Then
          RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off
        ElseIf Not BitMapEquals(RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_off_sel) And Selected Then
          RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off_sel
        End If
        If Not BitMapEquals(TinyPanel.MuteButton.BackgroundImage, My.Resources.small_mute_off) Then
          TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
        End If
        If Not BitMapEquals(BigPanel.MuteallButton.BackgroundImage, My.Resources.mute_all_off) Then
          BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
          BigPanel.MuteallButton.ForeColor = System.Drawing.Color.White
          BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_off1
          BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_off1
          BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_off1
        End If
        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has Mute All OFF.")
      End If

      ' ItemMuteClicked lets the container update the groups that hold this item.
      RaiseEvent ItemMuteClicked(Me)

    End If

  End Sub

  ''' <summary>
  ''' Draws one channel's mute as the device reported it. Unmuting any channel always clears the
  ''' all-muted look. Muting draws the all-muted look only when the first Channels entries of
  ''' MutesOn are all set. Log lines are written only for channel numbers within Channels.
  ''' </summary>
  Friend Sub SwitchMute(ByVal muteNum As Integer, ByVal isOn As Boolean) Handles myAmp.MuteSwitch

    If InvokeRequired Then
      Invoke(New MuteStatusChangeDelegate(AddressOf SwitchMute), New Object() {muteNum, isOn})
    Else

      Dim i As Integer

      ' When MuteGroupBox has no button of that name, all drawing is skipped, but ItemMuteClicked
      ' is still raised.
      If BigPanel.MuteGroupBox.Controls.ContainsKey("Mute" & muteNum.ToString & "Button") Then
        With DirectCast(BigPanel.MuteGroupBox.Controls("Mute" & muteNum.ToString & "Button"), Button)
          If Not isOn Then
            BigPanel.MuteallButton.ForeColor = System.Drawing.Color.White
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
            TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
            If Not Selected Then
              RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off
            Else
              RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off_sel
            End If
            .BackgroundImage = My.Resources.mute_off1
            .Enabled = True
            ' Channel numbers above Channels are drawn but not logged.
            If muteNum <= myAmp.Channels Then
              Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has Mute " & muteNum.ToString & " OFF.")
            End If
          Else
            .BackgroundImage = My.Resources.mute_on1
            .Enabled = True
            ' AllMutesOn reads the model's MutesOn. The click handlers for unassigned units set
            ' their entry before calling this method.
            Dim AllMutesOn As Boolean = True
            For i = 0 To myAmp.Channels - 1
              If Not myAmp.MutesOn(i) Then AllMutesOn = False
            Next
            If AllMutesOn Then
              BigPanel.MuteallButton.ForeColor = System.Drawing.Color.Red
              BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
              TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
              If Not Selected Then
                RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on
              Else
                RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on_sel
              End If
            End If
            If muteNum <= myAmp.Channels Then
              Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has Mute " & muteNum.ToString & " ON.")
            End If
          End If
        End With
      End If

      ' Raised for every report, whether or not a button was drawn.
      RaiseEvent ItemMuteClicked(Me)

    End If

  End Sub

  ''' <summary>
  ''' sets the colour of the tiny panel's mute button
  ''' </summary>
  ''' <param name="MuteOn">boolean</param>
  Private Sub MuteGains(ByVal MuteOn As Boolean)
    ' This uses the button's back colour rather than its image.
    If Not MuteOn Then
      TinyPanel.MuteButton.BackColor = System.Drawing.Color.DimGray
    Else
      TinyPanel.MuteButton.BackColor = System.Drawing.Color.Red
    End If
  End Sub

#End Region

#Region "POWER CONTROL"

  ''' <summary>
  ''' Shows the power state the amp reports. Unlike PowerButton_Click it sends nothing; controls left
  ''' disabled for power off (by a sync that ran before the unit's first report, say) are enabled again
  ''' when it reports power on while it shows off. The groups that hold the amp follow it, as they
  ''' follow its mutes.
  ''' </summary>
  Friend Sub SwitchPower(ByVal isOn As Boolean) Handles myAmp.PowerSwitch

    ' PowerSwitch comes with every status report, on the serial receive thread: marshalled as
    ' SwitchMuteAll is.
    If InvokeRequired Then
      Invoke(New BooleanStatusChangedDelegate(AddressOf SwitchPower), New Object() {isOn})
    ElseIf isOn Then
      ' EnableForPowerOn runs only when the tiny button still shows its off image, that is, on a
      ' change from off to on. Repeated power-on reports therefore do not keep re-enabling
      ' controls.
      If BitMapEquals(TinyPanel.PowerButton.BackgroundImage, My.Resources.small_power_off) Then EnableForPowerOn()
      TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
      BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
      Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has power ON.")
    Else
      ' Power off only changes the images; the controls are left as they are.
      TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_off
      BigPanel.PowerButton.BackgroundImage = My.Resources.power_off
      Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") has power OFF.")
    End If
    ' The call that invoked the UI thread returns here, so ItemPowerClicked is raised only once,
    ' by the UI-thread pass.
    If InvokeRequired Then Exit Sub
    RaiseEvent ItemPowerClicked(Me)
  End Sub

  ''' <summary>
  ''' User power toggle. The command is sent and the views redrawn at once, without waiting for the
  ''' device to report. IIconyx units hold Steering true across the change and then wait 5 s, with a
  ''' wait cursor, before clearing it.
  ''' </summary>
  Private Sub PowerButton_Click(ByVal PowerOn As Boolean) Handles BigPanel.PowerButtonClick, TinyPanel.PowerButtonClick

    If TypeOf myAmp Is IIconyx Then
      Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
      ' Steering is set true before the power command is sent.
      DirectCast(myAmp, IIconyx).Steering = True
    End If

    If PowerOn Then
      myAmp.SendPowerOn()
      TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_on
      BigPanel.PowerButton.BackgroundImage = My.Resources.power_on
      EnableForPowerOn()
      Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") set power ON.")
    Else
      myAmp.SendPowerOff()
      TinyPanel.PowerButton.BackgroundImage = My.Resources.small_power_off
      BigPanel.PowerButton.BackgroundImage = My.Resources.power_off
      DisableForPowerOff()
      Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") set power OFF.")
      ' Turning power off also turns the LED off through ToggleLED_Click, which sends LED off and
      ' darkens every wink button.
      ToggleLED_Click(False)
    End If

    If TypeOf myAmp Is IIconyx Then
      ' DoEvents lets the new images paint before the 5 s blocking wait on the UI thread.
      Application.DoEvents()
      Wait(5000)
      DirectCast(myAmp, IIconyx).Steering = False
      Me.Cursor = System.Windows.Forms.Cursors.Default
    End If

    ' The container is told after the IIconyx wait, so it sees the final Steering state.
    RaiseEvent ItemPowerClicked(Me)

  End Sub

#End Region

#Region "EQ"


#Region "IO Panel"
#Region "Bypass All"

  ''' <summary>
  ''' Bypass All bypasses each enabled filter that is not already bypassed and records it in
  ''' BypassAllList. Un-bypassing restores only the filters so recorded, so a filter the user had
  ''' bypassed beforehand stays bypassed. After restoring, TurnOffBypassList is called.
  ''' </summary>
  Private Sub BigPanel_BypassAllFiltersButtonClick(ByVal BypassAllOn As Boolean) Handles BigPanel.BypassAllFiltersButtonClick

    If BypassAllOn Then

      ' isAttributeEnabled gates every filter, so filters this model does not have are never
      ' touched.
      If myAmp.isAttributeEnabled("HighPass") And Not myAmp.UserHighPass.Bypass Then
        myAmp.UserHighPass.Bypass = True
        BypassAllList.HighPass = True
      End If

      If myAmp.isAttributeEnabled("LowShelf") And Not myAmp.UserLowShelf.Bypass Then
        myAmp.UserLowShelf.Bypass = True
        BypassAllList.LowShelf = True
      End If

      ' EQ1 to EQ8 map to UserEqualizer(0) to UserEqualizer(7).
      If myAmp.isAttributeEnabled("EQ1") And Not myAmp.UserEqualizer(0).Bypass Then
        myAmp.UserEqualizer(0).Bypass = True
        BypassAllList.EQ1 = True
      End If

      If myAmp.isAttributeEnabled("EQ2") And Not myAmp.UserEqualizer(1).Bypass Then
        myAmp.UserEqualizer(1).Bypass = True
        BypassAllList.EQ2 = True
      End If

      If myAmp.isAttributeEnabled("EQ3") And Not myAmp.UserEqualizer(2).Bypass Then
        myAmp.UserEqualizer(2).Bypass = True
        BypassAllList.EQ3 = True
      End If

      If myAmp.isAttributeEnabled("EQ4") And Not myAmp.UserEqualizer(3).Bypass Then
        myAmp.UserEqualizer(3).Bypass = True
        BypassAllList.EQ4 = True
      End If

      If myAmp.isAttributeEnabled("EQ5") And Not myAmp.UserEqualizer(4).Bypass Then
        myAmp.UserEqualizer(4).Bypass = True
        BypassAllList.EQ5 = True
      End If

      If myAmp.isAttributeEnabled("EQ6") And Not myAmp.UserEqualizer(5).Bypass Then
        myAmp.UserEqualizer(5).Bypass = True
        BypassAllList.EQ6 = True
      End If

      If myAmp.isAttributeEnabled("EQ7") And Not myAmp.UserEqualizer(6).Bypass Then
        myAmp.UserEqualizer(6).Bypass = True
        BypassAllList.EQ7 = True
      End If

      If myAmp.isAttributeEnabled("EQ8") And Not myAmp.UserEqualizer(7).Bypass Then
        myAmp.UserEqualizer(7).Bypass = True
        BypassAllList.EQ8 = True
      End If

      If myAmp.isAttributeEnabled("HighShelf") And Not myAmp.UserHighShelf.Bypass Then
        myAmp.UserHighShelf.Bypass = True
        BypassAllList.HighShelf = True
      End If

      If myAmp.isAttributeEnabled("LowPass") And Not myAmp.UserLowPass.Bypass Then
        myAmp.UserLowPass.Bypass = True
        BypassAllList.LowPass = True
      End If

    Else

      'Unbypass
      If myAmp.isAttributeEnabled("HighPass") And BypassAllList.HighPass Then
        ' Only filters flagged in BypassAllList are un-bypassed here.
        myAmp.UserHighPass.Bypass = False
      End If

      If myAmp.isAttributeEnabled("LowShelf") And BypassAllList.LowShelf Then
        myAmp.UserLowShelf.Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ1") And BypassAllList.EQ1 Then
        myAmp.UserEqualizer(0).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ2") And BypassAllList.EQ2 Then
        myAmp.UserEqualizer(1).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ3") And BypassAllList.EQ3 Then
        myAmp.UserEqualizer(2).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ4") And BypassAllList.EQ4 Then
        myAmp.UserEqualizer(3).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ5") And BypassAllList.EQ5 Then
        myAmp.UserEqualizer(4).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ6") And BypassAllList.EQ6 Then
        myAmp.UserEqualizer(5).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ7") And BypassAllList.EQ7 Then
        myAmp.UserEqualizer(6).Bypass = False
      End If

      If myAmp.isAttributeEnabled("EQ8") And BypassAllList.EQ8 Then
        myAmp.UserEqualizer(7).Bypass = False
      End If

      If myAmp.isAttributeEnabled("HighShelf") And BypassAllList.HighShelf Then
        myAmp.UserHighShelf.Bypass = False
      End If

      If myAmp.isAttributeEnabled("LowPass") And BypassAllList.LowPass Then
        myAmp.UserLowPass.Bypass = False
      End If

      ' Called after all the restores, and only on the un-bypass path.
      TurnOffBypassList()

    End If

    ' SyncControlData redraws the filter controls and the Bypass All button from the new state.
    SyncControlData()

  End Sub

#End Region 'Bypass All

#Region "EQ Bypass"

  ''' <summary>
  ''' EQNum counts from 1. Bypassing a single band by hand also calls TurnOffBypassList, as the
  ''' un-bypass branch of Bypass All does after restoring.
  ''' </summary>
  Private Sub EQBypass_Click(ByVal EQNum As Integer, ByVal BypassOn As Boolean) Handles BigPanel.EQBypassClick
    myAmp.UserEqualizer(EQNum - 1).Bypass = BypassOn
    ' TurnOffBypassList is called only when turning a bypass on.
    If BypassOn Then TurnOffBypassList()
    ' SysTune is updated only while this item is controlled there.
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'EQ Bypass

#Region "EQ Gain"

  ''' <summary>
  ''' Each band edit sends every value of the band with WriteAllValues, not just the field that
  ''' changed.
  ''' </summary>
  Private Sub GainPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewGain As Double) Handles BigPanel.GainPEQValueChanged
    myAmp.UserEqualizer(EQNum - 1).Gain = NewGain
    myAmp.UserEqualizer(EQNum - 1).WriteAllValues()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'EQ Gain

#Region "EQ Freq"

  ''' <summary>
  ''' The frequency is set on the band and then the whole band is sent.
  ''' </summary>
  Private Sub FreqPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.FreqPEQValueChanged
    myAmp.UserEqualizer(EQNum - 1).Frequency = NewFreq
    myAmp.UserEqualizer(EQNum - 1).WriteAllValues()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'EQ Freq

#Region "EQ Bandwidth"

  ''' <summary>
  ''' Bandwidth goes through the same full write.
  ''' </summary>
  Private Sub BndwPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewBndw As Double) Handles BigPanel.BndwPEQValueChanged
    myAmp.UserEqualizer(EQNum - 1).Bandwidth = NewBndw
    myAmp.UserEqualizer(EQNum - 1).WriteAllValues()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'EQ Bandwidth

#Region "HighShelf"

  ''' <summary>
  ''' Shelf frequency changes send only the frequency.
  ''' </summary>
  Private Sub HighshelfFrequency_ValueChanged(ByVal NewFreq As Integer) Handles BigPanel.HighShelfFreqChanged
    myAmp.UserHighShelf.Frequency = NewFreq
    myAmp.UserHighShelf.WriteFrequency()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  ''' <summary>
  ''' The gain is stored in the model either way, but sent only while the shelf is not bypassed. The
  ''' control panel's frequency box and the chart's high shelf are then reset to the model's
  ''' frequency.
  ''' </summary>
  Private Sub HighshelfGain_ValueChanged(ByVal NewGain As Double) Handles BigPanel.HighShelfGainChanged
    myAmp.UserHighShelf.Gain = NewGain
    If Not myAmp.UserHighShelf.Bypass Then
      myAmp.UserHighShelf.WriteAllValues()
    End If
    ' NumericUpDown.Value throws if the model's frequency lies outside the box's range.
    BigPanel._ControlPanel.HighshelfFrequency.Value = CDec(myAmp.UserHighShelf.Frequency)
    BigPanel._ControlPanel.FilterGraph.Chart.HighShelf(1).Frequency = myAmp.UserHighShelf.Frequency
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  ''' <summary>
  ''' Only the model's bypass flag is set here; no write call follows.
  ''' </summary>
  Private Sub HighShelfBypass_Click(ByVal BypassOn As Boolean) Handles BigPanel.HighShelfBypassClick
    myAmp.UserHighShelf.Bypass = BypassOn
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'HighShelf

#Region "LowShelf"

  ''' <summary>
  ''' The low shelf handlers mirror the high shelf ones.
  ''' </summary>
  Private Sub LowshelfFrequency_ValueChanged(ByVal NewFreq As Integer) Handles BigPanel.LowShelfFreqChanged
    myAmp.UserLowShelf.Frequency = NewFreq
    myAmp.UserLowShelf.WriteFrequency()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  ''' <summary>
  ''' The gain is sent only while the low shelf is not bypassed, and the panel and chart are reset
  ''' to the model's frequency.
  ''' </summary>
  Private Sub LowshelfGain_ValueChanged(ByVal NewGain As Double) Handles BigPanel.LowShelfGainChanged
    myAmp.UserLowShelf.Gain = NewGain
    If Not myAmp.UserLowShelf.Bypass Then
      myAmp.UserLowShelf.WriteAllValues()
    End If
    BigPanel._ControlPanel.LowshelfFrequency.Value = CDec(myAmp.UserLowShelf.Frequency)
    BigPanel._ControlPanel.FilterGraph.Chart.LowShelf(1).Frequency = myAmp.UserLowShelf.Frequency
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  ''' <summary>
  ''' The low shelf bypass is set on the model only, as for the high shelf.
  ''' </summary>
  Private Sub LowShelfBypass_Click(ByVal BypassOn As Boolean) Handles BigPanel.LowShelfBypassClick
    myAmp.UserLowShelf.Bypass = BypassOn
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'LowShelf

#Region "HighPass"

  ''' <summary>
  ''' High pass changes each send the whole filter through WriteFilter.
  ''' </summary>
  Private Sub HightypeListBox_SelectedIndexChanged(ByVal NewType As String) Handles BigPanel.HighPassTypeChanged
    myAmp.UserHighPass.Type = NewType
    myAmp.UserHighPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub HighSlopeListBox_SelectedIndexChanged(ByVal NewSlope As Integer) Handles BigPanel.HighPassSlopeChanged
    myAmp.UserHighPass.Slope = NewSlope
    myAmp.UserHighPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub FreqhighListBox_ValueChanged(ByVal NewFreq As Integer) Handles BigPanel.HighPassFreqChanged
    myAmp.UserHighPass.Frequency = NewFreq
    myAmp.UserHighPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  ''' <summary>
  ''' Turning the high pass bypass on also calls TurnOffBypassList.
  ''' </summary>
  Private Sub HighPassBypassClicked(ByVal BypassOn As Boolean) Handles BigPanel.HighPassBypassClick
    myAmp.UserHighPass.Bypass = BypassOn
    If BypassOn Then TurnOffBypassList()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'HighPass

#Region "LowPass"

  Private Sub LowtypeListBox_SelectedIndexChanged(ByVal NewType As String) Handles BigPanel.LowPassTypeChanged
    myAmp.UserLowPass.Type = NewType
    myAmp.UserLowPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub FreqlowListbox_ValueChanged(ByVal NewFreq As Integer) Handles BigPanel.LowPassFreqChanged
    myAmp.UserLowPass.Frequency = NewFreq
    myAmp.UserLowPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  Private Sub LowSlopeListBox_SelectedIndexChanged(ByVal NewSlope As Integer) Handles BigPanel.LowPassSlopeChanged
    myAmp.UserLowPass.Slope = NewSlope
    myAmp.UserLowPass.WriteFilter()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

  ''' <summary>
  ''' Turning the low pass bypass on also calls TurnOffBypassList, as for the high pass.
  ''' </summary>
  Private Sub LowPassBypassClicked(ByVal BypassOn As Boolean) Handles BigPanel.LowPassBypassClick
    myAmp.UserLowPass.Bypass = BypassOn
    If BypassOn Then TurnOffBypassList()
    If ControlledInSysTune Then RaiseEvent UpdateSysTuneWindow()
  End Sub

#End Region 'LowPass

#End Region 'IO Panel

#Region "Compressor"

  ''' <summary>
  ''' Bypassing waits 200 ms before writing. Un-bypassing writes the bypass and then sends the
  ''' panel's make-up gain as PostBypassGain, because MakeUpGain_ValueChanged does not send it while
  ''' the compressor is bypassed.
  ''' </summary>
  Private Sub BypassCompressorButton_Click(ByVal BypassOn As Boolean) Handles BigPanel.BypassCompressorButtonClick
    If BypassOn Then
      ' The 200 ms wait blocks the UI thread.
      Wait(200)
      myAmp.UserCompressor.Bypass = True
      myAmp.UserCompressor.WriteBypass()
    Else
      myAmp.UserCompressor.Bypass = False
      myAmp.UserCompressor.WriteBypass()
      ' The make-up value is read from the control panel, so it must exist when un-bypassing.
      myAmp.PostBypassGain.Value = CDbl(BigPanel._ControlPanel.MakeUpGainUpDown.Value)
      myAmp.PostBypassGain.WriteGain()
    End If

  End Sub

#End Region 'Compressor

#End Region 'EQ

#Region "Basic Controls"


    ''' <summary>
    ''' Each compressor setting is stored on the model and then sent with its own Write call.
    ''' </summary>
    Private Sub ThresholdUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.ThresholdUpDownValueChanged
        myAmp.UserCompressor.Threshold = NewValue
        myAmp.UserCompressor.WriteThresh()
    End Sub

    Private Sub RatioUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.RatioUpDownValueChanged
        myAmp.UserCompressor.Ratio = NewValue
        myAmp.UserCompressor.WriteRatio()
    End Sub

    Private Sub ReleaseUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.ReleaseUpDownValueChanged
        myAmp.UserCompressor.ReleaseTime = NewValue
        myAmp.UserCompressor.WriteRelease()
    End Sub

    Private Sub AttackUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.AttackUpDownValueChanged
        myAmp.UserCompressor.AttackTime = NewValue
        myAmp.UserCompressor.WriteAttack()
    End Sub

    Private Sub SoftUpDown_ValueChanged(ByVal NewValue As Double) Handles BigPanel.SoftUpDownValueChanged
        myAmp.UserCompressor.SoftKnee = NewValue
        myAmp.UserCompressor.WriteSoft()
    End Sub

    ''' <summary>
    ''' Make-up gain changes are held back while the compressor is bypassed.
    ''' BypassCompressorButton_Click sends the panel's value when the compressor is un-bypassed.
    ''' </summary>
    Private Sub MakeUpGain_ValueChanged(ByVal NewValue As Double) Handles BigPanel.MakeUpGainUpDownValueChanged
        If myAmp.UserCompressor.Bypass = False Then
            myAmp.PostBypassGain.Value = NewValue
            myAmp.PostBypassGain.WriteGain()
        End If
    End Sub

    ''' <summary>
    ''' A value equal to the current total delay returns at once, so a re-sync of the same delay
    ''' writes nothing. IIconyx units have Steering set around SetDelays.
    ''' </summary>
    Private Sub DelayUpDown_ValueChanged(ByVal NewDelay As Double) Handles BigPanel.DelayUpDownValueChanged
        ' Double equality is exact, so only an identical value is skipped.
        If NewDelay = myAmp.TotalDelay Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Steering is held true across SetDelays and cleared straight after.
        If TypeOf myAmp Is RCData.IIconyx Then
            DirectCast(myAmp, RCData.IIconyx).Steering = True
        End If
        myAmp.TotalDelay = NewDelay
        myAmp.SetDelays()
        If TypeOf myAmp Is RCData.IIconyx Then
            DirectCast(myAmp, RCData.IIconyx).Steering = False
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The model switches the ducker on or off itself.
    ''' </summary>
    Private Sub BigPanel_DuckerOnOffCheck_Changed(ByVal DuckerOn As Boolean) Handles BigPanel.DuckerOnOffCheck_Changed
        myAmp.ToggleDucker(DuckerOn)
    End Sub

    Private Sub DuckerAttack_Changed(ByVal NewValue As Double) Handles BigPanel.DuckerAttack_Changed
        myAmp.Ducker.AttackTime = NewValue
        myAmp.Ducker.WriteAttack()
    End Sub

    ''' <summary>
    ''' Ducker hold and threshold are copied into the noise gate, and both are written.
    ''' </summary>
    Private Sub DuckerHold_Changed(ByVal NewValue As Double) Handles BigPanel.DuckerHold_Changed
        myAmp.Ducker.HoldTime = NewValue
        myAmp.NoiseGate.HoldTime = NewValue
        myAmp.Ducker.WriteHold()
        myAmp.NoiseGate.WriteHoldTime()
    End Sub

    Private Sub DuckerRelease_Changed(ByVal NewValue As Double) Handles BigPanel.DuckerRelease_Changed
        myAmp.Ducker.ReleaseTime = NewValue
        myAmp.Ducker.WriteRelease()
    End Sub

    ''' <summary>
    ''' Each threshold is written separately: first the ducker's, then the gate's.
    ''' </summary>
    Private Sub DuckerThreshold_Changed(ByVal NewValue As Double) Handles BigPanel.DuckerThreshold_Changed
        myAmp.Ducker.Threshold = NewValue
        myAmp.NoiseGate.Threshold = NewValue
        myAmp.Ducker.WriteThresh()
        myAmp.NoiseGate.WriteThreshold()
    End Sub

#End Region

#Region "Beam Aiming"
    ''' <summary>
    ''' Opens the beam steering window, or brings it forward, after a DSP version check. A hidden
    ''' window is first given its preset range and the array as stored on the unit, when that data
    ''' can be read.
    ''' </summary>
    Private Sub BigPanel_BeamButtonClicked() Handles BigPanel.BeamButton_Clicked
        Me.Cursor = Cursors.WaitCursor
        ' Characters 1 to 4 of DSPversion are read as a number; "1.24" gives 1.24.
        Dim DSPVersNum As Double = ParseDouble(myAmp.DSPversion.Substring(1, 4))
        ' Models with "Iconyx" or "16/8" in UnitModel need at least 1.24, and within the 2.x range
        ' at least 2.04: 1.30 is allowed and 2.02 refused. ICL models need 2.08 or later. Other
        ' models are not checked.
        If myAmp.UnitModel.Contains("Iconyx") Or myAmp.UnitModel.Contains("16/8") Then
            If DSPVersNum < 1.24 Then
                MsgBox("The DSP firmware on this column is not compatible with this version of software. Please update to DSP version 1.24.", MsgBoxStyle.MsgBoxSetForeground)
                Me.Cursor = Cursors.Default
                Exit Sub
            ElseIf DSPVersNum < 2.04 And DSPVersNum >= 2 Then
                MsgBox("The DSP firmware on this column is not compatible with this version of software. Please update to DSP version 2.04 or above.", MsgBoxStyle.MsgBoxSetForeground)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        ElseIf myAmp.UnitModel.Contains("ICL") Then
            ' Refused versions restore the cursor and return before the window is touched.
            If DSPVersNum < 2.08 Then
                MsgBox("The DSP firmware on this column is not compatible with this version of software. Please update to DSP version 2.08 or above.", MsgBoxStyle.MsgBoxSetForeground)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        ' The window is created once and then reused. Its ShowOptions event is forwarded as
        ' ShowIconyxOptions, and the shared LineArrayApplication's calculations are switched on.
        If _BeamAimingWindow Is Nothing Then
            _BeamAimingWindow = New BeamAimingWindow()
            ' The handler is added only when the window is created, so it is attached once per
            ' window.
            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
            ' DisableCalculations is a shared setting, not a setting of this window.
            BeamWare1.LineArrayApplication.DisableCalculations = False
        End If
        ' A hidden window is set up afresh each time it is shown; a visible one is only brought
        ' forward.
        If _BeamAimingWindow.Visible = False Then
            ' DirectCast to IIconyx throws InvalidCastException for other kinds of unit.
            Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
            ' The write controls follow Alive only for assigned units; unassigned ones keep the
            ' window's current state.
            If myAmp.MACAddress(0) <> "" Then
                _BeamAimingWindow.WritePresetButton.Enabled = myAmp.Alive
                _BeamAimingWindow.PresetToWrite.Enabled = myAmp.Alive
            End If
            ' ICLiveR units with fewer than 24 drivers start their presets at 4; all others start
            ' at 1.
            If myAmp.AmpModel.Equals("ICLiveR") And IcxColumn.Drivers < 24 Then
                _BeamAimingWindow.PresetToWrite.Minimum = 4
            Else
                _BeamAimingWindow.PresetToWrite.Minimum = 1
            End If
            ' On ICL arrays that are not Hybrid, both bounds move up by 10 per 8 drivers: 16
            ' drivers adds 20, so a minimum of 1 becomes 21. The current digit is shown in that
            ' bank, digit 3 as 23, when it is at least the last digit of the new minimum.
            If myAmp.AmpModel.Contains("ICL") And Not (IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid")) Then
                ' (10 × Drivers) / 8 is a Double, so it is added late-bound to the Decimal bounds.
                _BeamAimingWindow.PresetToWrite.Maximum += (10 * IcxColumn.Drivers) / 8
                _BeamAimingWindow.PresetToWrite.Minimum += (10 * IcxColumn.Drivers) / 8
                ' Minimum Mod 10 brings the shifted minimum back to a digit for the comparison: 21
                ' gives 1.
                If IcxColumn.CurrentSevenSegmentDigit >= _BeamAimingWindow.PresetToWrite.Minimum Mod 10 Then
                    _BeamAimingWindow.PresetToWrite.Value = IcxColumn.CurrentSevenSegmentDigit + ((10 * IcxColumn.Drivers) / 8)
                End If
            Else
                ' Other units show the digit as is, once it reaches the minimum.
                If IcxColumn.CurrentSevenSegmentDigit >= _BeamAimingWindow.PresetToWrite.Minimum Then
                    _BeamAimingWindow.PresetToWrite.Value = IcxColumn.CurrentSevenSegmentDigit
                End If
            End If

            ' SetupLegacy hands the column to the window.
            _BeamAimingWindow.SetupLegacy(IcxColumn)

            'Get all hardware data for the column from the hardware
            Dim AllData As Byte() = IcxColumn.HardwareData(0)
            'Get the Array Configuration from the hardware data
            'empty bytes will be passed back when: there's a communication error (most common)
            '  also, if there is no array type configured in hardware, the Array Types matches are 0
            Dim OfflineDataAvailable As Boolean = Not AllData.All(Function(x) x = 0) And Not AllData.All(Function(x) x = 255)
            ' Data that reads as all 0 or all 0xFF counts as unavailable, and the window then
            ' opens on the project's own array.
            If OfflineDataAvailable Then
                ' The array type is the low five bits of byte 6 (And 31), so it ranges from 0 to
                ' 31.
                Dim HardwType As Objects.RHArrayType = AllData(6) And 31
                ' The stored working data is decoded into an RHColumnData before the checks.
                Dim CData As New Communication.RHColumnData(AllData)
                ' Type 0 or 12 with bytes 29 and 126 equal takes the project's type, so the
                ' mismatch check below cannot fire for it.
                If (HardwType = 0 Or HardwType = 12) And AllData(29) = AllData(126) Then
                    'this cabinet has not had an array type defined in it's hardware yet
                    HardwType = IcxColumn.RHArray.ArrayType
                End If
                ' A different stored type on a live unit that has beams stored only warns and
                ' keeps the project's settings. Otherwise the stored beams are loaded into
                ' RHArray, so the window opens on what the unit holds.
                If HardwType <> IcxColumn.RHArray.ArrayType And myAmp.Alive And CData.lobes.Count > 0 Then
                    Dim ErrorMSG As String = "Your master device was previously set up as a different type of array. Writing to your device will erase these settings"
                    MsgBox(ErrorMSG, MsgBoxStyle.MsgBoxSetForeground)
                Else
                    CData.ArrayLabel = myAmp.Name
                    ' Focus-point data is decoded unless it is all 0.
                    Dim AllFPData As Byte() = IcxColumn.HardwareFPData(0)
                    If Not AllFPData.All(Function(x) x = 0) Then
                        CData.DecodeFP(AllFPData)
                    End If
                    ' Stored data with no lobes takes the project's array type.
                    If CData.lobes.Count = 0 Then
                        CData.ArrayType = IcxColumn.RHArray.ArrayType
                    End If
                    ' UpdateFromHardware replaces the array's beams with the decoded ones.
                    IcxColumn.RHArray.UpdateFromHardware(CData)

                    ' Extra data is applied unless it is all 0.
                    Dim ExtraData As Byte() = IcxColumn.HardwareExtraData(0)
                    If Not ExtraData.All(Function(x) x = 0) Then
                        IcxColumn.ApplyBW1ExtraData(ExtraData)
                    End If
                End If

            End If
            ' The window title and the array description both use the tile's name.
            _BeamAimingWindow.Text = "Beam Steering for '" & Me.Name & "'"
            IcxColumn.RHArray.Description = myAmp.Name
            _BeamAimingWindow.LineArrayApplication.setProjectProperties(IcxColumn.RHArray.BeamWare1Properties)
            ' changeMade is cleared after loading, so the close prompt fires only for edits the
            ' user makes.
            _BeamAimingWindow.LineArrayApplication.Project.changeMade = False


            _BeamAimingWindow.Show()
            Me.Cursor = Cursors.Default
        Else
            ' A window already visible is only selected.
            _BeamAimingWindow.Select()
        End If
        ' The cursor is reset on this path too.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' An adapter with the ShowOptions signature; both arguments are dropped.
    ''' </summary>
    Private Sub RaiseShowIconyxOptions(ByVal msg As String, ByVal e As Object)
        RaiseEvent ShowIconyxOptions()
    End Sub

    ''' <summary>
    ''' Settings are passed on only once a window exists; before that the call does nothing.
    ''' </summary>
    Public Sub ApplyIconyxOptions(ByVal settings As SortedList)
        If _BeamAimingWindow IsNot Nothing Then _BeamAimingWindow.LineArrayApplication.ApplySettings(settings)
    End Sub

    ''' <summary>
    ''' The window is never closed this way, only hidden, so it keeps its project.
    ''' </summary>
    Private Sub BeamAiming_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _BeamAimingWindow.FormClosing
        ' Cancel is set first, so every return below leaves the window open unless it is hidden.
        e.Cancel = True
        Dim closeWindow As Boolean = True
        ' With unsaved beam changes, the user is asked whether to go back and save.
        If _BeamAimingWindow.LineArrayApplication.Project.changeMade Then
            ' Only a No answer lets the window hide; Yes leaves it open.
            closeWindow = MsgBox("You have made changes to your Beam Steering that haven't been committed to working memory or a preset. Would you like to go back and save?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground, "").Equals(MsgBoxResult.No)
        End If
        ' Hiding also queues a rebuild of the preset table on a pool thread.
        If closeWindow Then
            Application.DoEvents()
            ' The cleanup re-invokes itself on the UI thread from the pool thread.
            ThreadPool.UnsafeQueueUserWorkItem(AddressOf BeamAimingWindow_Closed_Cleanup, Nothing)
            _BeamAimingWindow.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same cleanup if the window does close.
    ''' </summary>
    Private Sub _BeamAimingWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles _BeamAimingWindow.FormClosed
        Application.DoEvents()
        ThreadPool.UnsafeQueueUserWorkItem(AddressOf BeamAimingWindow_Closed_Cleanup, Nothing)
    End Sub

    ''' <summary>
    ''' Disables the Iconyx panel, clears its preset list, re-reads the presets metadata and
    ''' rebuilds the table. RebuildPresetsTable re-enables the panel at its end.
    ''' </summary>
    Private Sub BeamAimingWindow_Closed_Cleanup()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf BeamAimingWindow_Closed_Cleanup))
        Else
            Try
                ' The panel is disabled with a wait cursor while the metadata is re-read.
                BigPanel._IconyxPanel.Enabled = False
                BigPanel._IconyxPanel.Cursor = Cursors.WaitCursor
                BigPanel._IconyxPanel.PresetsView.Items.Clear()
                BigPanel._IconyxPanel.Refresh()

                Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
                ' RefreshPresetsMetaData re-reads the preset list that RebuildPresetsTable shows.
                IcxColumn.RefreshPresetsMetaData()
                Me.RebuildPresetsTable()
            Catch ex As Exception
                ' If anything throws, the panel is re-enabled here instead, since
                ' RebuildPresetsTable did not get to do it.
                BigPanel._IconyxPanel.Enabled = True
                BigPanel._IconyxPanel.Cursor = Cursors.Default
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Writes the window's current beams to the unit's working memory. Steering is held true for
    ''' the write. The project properties, the name and the MAC-derived ID go into RHArray, one
    ''' RHColumn is built per 8 drivers in DIP order, and the encoded data is kept as the file
    ''' copies before the worker runs WriteData.
    ''' </summary>
    Private Sub BeamAiming_WriteFIRClicked() Handles _BeamAimingWindow.WriteFIR_Clicked
        ' Steering is set true first and cleared at the end.
        DirectCast(myAmp, RCData.IIconyx).Steering = True
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Dim DownloadProgress As New DownUpProgress()
        DownloadProgress.Text = "Writing Beam(s) to Device..."
        IcxColumn.RHArray.Description = myAmp.Name
        ' The window's project properties are copied into the array before encoding.
        IcxColumn.RHArray.BeamWare1Properties = _BeamAimingWindow.LineArrayApplication.getProjectProperties
        ' The ID is the first MAC from its fifth character onward, read as hex: a MAC string of
        ' "0000AB12CD34" gives 0xAB12CD34.
        If myAmp.MACAddress(0) <> "" Then IcxColumn.RHArray.ID = Convert.ToUInt32(myAmp.MACAddress(0).Substring(4), 16)
        ' Hybrid arrays need a valid DIP order; otherwise the write stops with a warning.
        If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") Then
            If Not IcxColumn.DIPOrderOK Then
                MsgBox("WARNING – The cabinets in the Array '" & myAmp.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & vbCrLf & vbCrLf &
                       "Refer to the User Manual for additional information.")
                Exit Sub
            End If
        End If
        ' The worker's DoWork runs the column's WriteData.
        AddHandler DownloadProgress.worker.DoWork, AddressOf IcxColumn.WriteData
        Dim LowDrvPresetList As New List(Of BeamWare2.Objects.RHColumn)
        ' Drivers / 8 columns are built. For example, 24 drivers gives 3 columns with HardwareIDs
        ' from DIPOrder(0) to DIPOrder(2) and positions 1 to 3.
        For CurPreset As Integer = 1 To CInt(IcxColumn.Drivers / 8)
            Dim CurPresetCol As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
            CurPresetCol.Array = IcxColumn.RHArray
            CurPresetCol.HardwareID = IcxColumn.DIPOrder(CurPreset - 1)
            CurPresetCol.PosInArray = CurPreset
            LowDrvPresetList.Add(CurPresetCol)
        Next
        ' OrigValuePresetList refers to the same list object, not to a copy.
        Dim OrigValuePresetList As List(Of Objects.RHColumn) = LowDrvPresetList


        ' IsLegacy ends up True when MicroCversion is empty, cannot be parsed, or reads 4.0 or
        ' more. Only a version below 4.0 makes it False.
        Dim IsLegacy As Boolean = True
        Try
            If myAmp.MicroCversion <> "" Then
                IsLegacy = ParseDouble(myAmp.MicroCversion.Substring(1, 4)) >= 4.0
            End If

        Catch ex As Exception
        End Try
        ' Only the first column's encoding is kept as the file data.
        IcxColumn.HardwareDataFromFile = LowDrvPresetList(0).OfflineData.Encode(IsLegacy)
        IcxColumn.HardwareExtraDataFromFile = LowDrvPresetList(0).Array.EncodeExtra(IsLegacy)

        ' supportFP needs a version above 2.49, such as 2.50. Empty or unreadable versions give
        ' False.
        Dim supportFP As Boolean = False
        Try
            If myAmp.MicroCversion <> "" Then
                supportFP = (ParseDouble(myAmp.MicroCversion.Substring(1, 4)) > 2.49)
            End If

        Catch ex As Exception
        End Try
        If supportFP Then
            IcxColumn.HardwareFPDataFromFile = LowDrvPresetList(0).OfflineData.EncodeFP
        End If

        ' A live unit is written through the worker. An offline one keeps the encoded data in the
        ' model and only gets a message.
        If myAmp.Alive Then
            ' The seven-segment dots are switched on before the write starts.
            IcxColumn.EnableSevenSegmentDots()
            ' The worker gets the columns, the focus-point flag, True and the encoding flag, in
            ' that order.
            DownloadProgress.worker.RunWorkerAsync(New Object() {OrigValuePresetList, supportFP, True, IsLegacy})

            ' ShowDialog blocks until the progress form closes, so the lines below run after the
            ' write.
            DownloadProgress.ShowDialog(_BeamAimingWindow)
        Else
            ' Offline, the file copies set above are what remains of the write.
            MsgBox("Your unit is offline. This data is saved within DALROTO and can be saved to a project file for re-syncing later once the unit is back online.", MsgBoxStyle.MsgBoxSetForeground)
        End If

        ' changeMade and Steering are cleared on both the live and the offline path.
        _BeamAimingWindow.LineArrayApplication.Project.changeMade = False
        DirectCast(myAmp, RCData.IIconyx).Steering = False
    End Sub

    ''' <summary>
    ''' Saves steering into a preset slot, from the beam window or from the Iconyx panel's save
    ''' button. When the window is hidden, the array is first reloaded from the unit's working data,
    ''' so the saved beams are the ones currently on the unit.
    ''' </summary>
    Private Sub BeamAiming_WritePresetClicked() Handles BigPanel.SaveSteeringPresetButtonClicked, _BeamAimingWindow.WriteToPreset_Clicked
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        ' Hybrid arrays need a valid DIP order before anything is written.
        If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") Then
            If Not IcxColumn.DIPOrderOK Then
                MsgBox("WARNING – The cabinets in the Array '" & myAmp.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & vbCrLf & vbCrLf &
                       "Refer to the User Manual for additional information.")
                Exit Sub
            End If
        End If
        ' Steering is set true only after the DIP check.
        DirectCast(myAmp, RCData.IIconyx).Steering = True

        Dim DownloadProgress As New DownUpProgress
        DownloadProgress.Text = "Writing Preset to Device..."
        ' A missing or disposed window is replaced by a new one, without the ShowOptions hook that
        ' the beam button adds.
        If _BeamAimingWindow Is Nothing Then
            _BeamAimingWindow = New BeamAimingWindow
        ElseIf _BeamAimingWindow.IsDisposed Then
            _BeamAimingWindow = New BeamAimingWindow
        End If
        ' IsLegacy follows the same rule as in the working-memory write: True unless the version
        ' parses below 4.0.
        Dim IsLegacy As Boolean = True
        Try
            If myAmp.MicroCversion <> "" Then
                IsLegacy = ParseDouble(myAmp.MicroCversion.Substring(1, 4)) >= 4.0
            End If
        Catch ex As Exception
        End Try
        ' A visible window already holds the beams to save; a hidden one is loaded from the unit
        ' first.
        If _BeamAimingWindow.Visible = False Then
            Dim AllData As Byte() = IcxColumn.HardwareData(0)

            ' Working data that reads all 0 or all 0xFF cannot be used, and the save stops with an
            ' error.
            Dim OfflineDataAvailable As Boolean = Not AllData.All(Function(x) x = 0) And Not AllData.All(Function(x) x = 255)
            If OfflineDataAvailable Then
                Dim HardwType As Objects.RHArrayType = AllData(6) And 31
                ' Here only type 0 with bytes 29 and 126 equal counts as having no type written;
                ' BigPanel_BeamButtonClicked also accepts 12.
                If HardwType = 0 And AllData(29) = AllData(126) Then
                    'this cabinet has not had an array type defined in it's hardware yet
                    HardwType = IcxColumn.RHArray.ArrayType
                End If
                ' A type mismatch on a live unit stops the save with an error.
                If HardwType <> IcxColumn.RHArray.ArrayType And myAmp.Alive Then
                    Dim ErrorMSG As String = "Error determining steering. Please open the Beam Steering window and confirm settings."
                    MsgBox(ErrorMSG, MsgBoxStyle.MsgBoxSetForeground)
                    Exit Sub

                Else
                    ' The stored data is decoded and labelled with the unit's name.
                    Dim StoredArray As New BeamWare2.Communication.RHColumnData(AllData)
                    StoredArray.ArrayLabel = myAmp.Name
                    ' Stored data without lobes takes the project's array type.
                    If StoredArray.lobes.Count = 0 Then
                        StoredArray.ArrayType = IcxColumn.RHArray.ArrayType
                    End If

                    Dim AllFPData As Byte() = IcxColumn.HardwareFPData(0)
                    If Not AllFPData.All(Function(x) x = 0) Then
                        StoredArray.DecodeFP(AllFPData)
                    End If
                    IcxColumn.RHArray.UpdateFromHardware(StoredArray)

                    Dim ExtraData As Byte() = IcxColumn.HardwareExtraData(0)
                    If Not ExtraData.All(Function(x) x = 0) Then
                        IcxColumn.ApplyBW1ExtraData(ExtraData)
                    End If
                    IcxColumn.RHArray.Description = myAmp.Name
                    ' The window's project is set from the reloaded array, so the properties read
                    ' back below are the unit's own.
                    _BeamAimingWindow.LineArrayApplication.setProjectProperties(IcxColumn.RHArray.BeamWare1Properties)
                End If
            Else
                ' Working data that cannot be read stops the save.
                Dim ErrorMSG As String = "Error determining steering. Please open the Beam Steering window and confirm settings."
                MsgBox(ErrorMSG, MsgBoxStyle.MsgBoxSetForeground)
                Exit Sub
            End If

        End If
        ' The array takes the window's project properties, whichever way they were filled.
        IcxColumn.RHArray.BeamWare1Properties = _BeamAimingWindow.LineArrayApplication.getProjectProperties
        If myAmp.MACAddress(0) <> "" Then IcxColumn.RHArray.ID = Convert.ToUInt32(myAmp.MACAddress(0).Substring(4), 16)
        ' Nothing is written unless there is at least one lobe.
        If IcxColumn.RHArray.Lobes.Count = 0 Then
            MsgBox("Please add a beam before attempting to save.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' PresetNum is the slot digit, moved into a bank further down.
        Dim PresetNum As Byte
        ' DoWork runs the column's WritePreset.
        AddHandler DownloadProgress.worker.DoWork, AddressOf IcxColumn.WritePreset
        ' When the write finishes, BeamAiming_PostPresetWrite offers to save the DSP settings as
        ' well.
        AddHandler DownloadProgress.worker.RunWorkerCompleted, AddressOf BeamAiming_PostPresetWrite

        Dim LowDrvPresetList As New List(Of BeamWare2.Objects.RHColumn)
        For CurPreset As Integer = 1 To CInt(IcxColumn.Drivers / 8)
            Dim CurPresetCol As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
            CurPresetCol.Array = IcxColumn.RHArray
            CurPresetCol.HardwareID = IcxColumn.DIPOrder(CurPreset - 1)
            CurPresetCol.PosInArray = CurPreset
            LowDrvPresetList.Add(CurPresetCol)
        Next
        ' The slot is the last digit of whichever control is in use: the window's PresetToWrite
        ' when the window is visible and focused, otherwise the panel's SaveSteeringUpDown. For
        ' example, 23 gives 3.
        If _BeamAimingWindow.Visible And _BeamAimingWindow.ContainsFocus Then
            PresetNum = CByte(_BeamAimingWindow.PresetToWrite.Value Mod 10)
        Else
            PresetNum = CByte(BigPanel._IconyxPanel.SaveSteeringUpDown.Value Mod 10)
        End If
        Dim doLoad As Boolean = False
        Dim OrigValuePresetList As List(Of Objects.RHColumn) = LowDrvPresetList
        ' Saving over the slot last loaded offers to load it again afterwards, since the steering
        ' only changes on a load.
        If PresetNum = IcxColumn.LastPresetLoaded Then
            doLoad = MsgBox("You are about to save over the last preset loaded in this array. Steering will not change until this preset is re-loaded. Would you like to load the preset after saving?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground).Equals(MsgBoxResult.Yes)
        End If
        ' The seven-segment display shows the slot digit during the write; it is set back to its
        ' default at the end.
        IcxColumn.EnableSevenSegmentDisplay()
        IcxColumn.ChangeSevenSegmentDigit(PresetNum)
        ' ICL units with more than 8 drivers write into a higher bank.
        If myAmp.AmpModel.StartsWith("ICL") And IcxColumn.Drivers > 8 Then
            If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") Or IcxColumn.RHArray.ArrayTypeStr.Contains("LM") Then
                'Hybrid arrays will save to columns 5-8 with a channel number equal to the highest channel + the channel they are being saved to
                'For arrays that have more than 8 channels and are either a hybrid array or a LM array they will grab the highest # that you are actually saving to and add the letter that they are onto that
                PresetNum = PresetNum + CByte(40)
            Else
                ' Other ICL arrays move according to their driver count.
                Select Case IcxColumn.Drivers
                    Case 16
                        'If it is a 16 ch array just add 10 to the preset number so it will save them on the 4th drop of channels
                        PresetNum = PresetNum + CByte(10)
                    ' 24 drivers add 30, so slot 3 is written as 33. Other driver counts, 32 among
                    ' them, keep the slot number.
                    Case 24
                        PresetNum = PresetNum + CByte(30)
                End Select
            End If

        End If

        Dim supportFP As Boolean = False
        Try
            If myAmp.MicroCversion <> "" Then
                supportFP = (ParseDouble(myAmp.MicroCversion.Substring(1, 4)) > 2.49)
            End If
        Catch ex As Exception
        End Try
        ' A live unit runs the worker with the slot, the columns, the focus-point flag and the
        ' encoding flag.
        If myAmp.Alive Then
            ' The argument order here differs from WriteData's: the slot comes first.
            DownloadProgress.worker.RunWorkerAsync(New Object() {PresetNum, LowDrvPresetList, supportFP, IsLegacy})
            DownloadProgress.ShowDialog(_BeamAimingWindow)
        Else
            ' An offline unit keeps the preset in PresetsRawMetadata instead.
            Dim presetExists As Boolean = False
            'Check to see if the preset exists with data in mem
            For Each p As RCData.IIconyx.PresetData In IcxColumn.PresetsRawMetadata
                If p.MemoryLocation = PresetNum Then
                    presetExists = True
                    Exit For
                End If
            Next
            ' A missing offline preset is created with two empty FIR blocks (three when focus
            ' points are supported) and five empty DSP blocks, so the loop below has slots to
            ' fill.
            If Not presetExists Then
                Dim presetRawData As New RCData.IIconyx.PresetData
                presetRawData.MemoryLocation = PresetNum
                presetRawData.FIRMetaData = New List(Of Byte())
                presetRawData.FIRMetaData.Add(New Byte() {})
                presetRawData.FIRMetaData.Add(New Byte() {})
                If supportFP Then
                    presetRawData.FIRMetaData.Add(New Byte() {})
                End If

                presetRawData.DSPData = New List(Of Byte())
                For i As Integer = 1 To 5
                    presetRawData.DSPData.Add(New Byte() {})
                Next
                IcxColumn.PresetsRawMetadata.Add(presetRawData)

            End If
            ' The encoded steering replaces FIR blocks 0 and 1 of the matching preset, and block 2
            ' when it exists and focus points are supported.
            For Each rd As RCData.IIconyx.PresetData In IcxColumn.PresetsRawMetadata
                If rd.MemoryLocation = PresetNum Then
                    rd.FIRMetaData(0) = LowDrvPresetList(0).OfflineData.Encode(IsLegacy)
                    rd.FIRMetaData(1) = LowDrvPresetList(0).Array.EncodeExtra(IsLegacy)
                    If supportFP And rd.FIRMetaData.Count > 2 Then
                        rd.FIRMetaData(2) = LowDrvPresetList(0).OfflineData.EncodeFP
                    End If

                    ' The message is shown once, for the first matching preset, and then the loop
                    ' ends.
                    MsgBox("Your unit is offline. This data is saved within DALROTO and can be saved to a project file for re-syncing later once the unit is back online.", MsgBoxStyle.MsgBoxSetForeground)
                    Exit For

                End If
            Next

        End If
        ' changeMade and Steering are cleared whether the preset went to the unit or only into the
        ' cache.
        _BeamAimingWindow.LineArrayApplication.Project.changeMade = False
        DirectCast(myAmp, RCData.IIconyx).Steering = False
        ' The reload happens after Steering is cleared.
        If doLoad Then LoadPresetButtonClicked()
        IcxColumn.RefreshPresetsMetaData()
        Me.RebuildPresetsTable()
        ' The seven-segment display goes back to its default state.
        If IcxColumn.SevenSegDisplayDefaultOn Then
            IcxColumn.EnableSevenSegmentDisplay()
        Else
            IcxColumn.DisableSevenSegmentDisplay()
        End If
    End Sub


    ''' <summary>
    ''' Runs when the preset write finishes. A result whose text contains no "Error" offers to save
    ''' the DSP settings into the same preset. The preset number is copied into whichever save box
    ''' is visible before SaveDSPToPreset reads it.
    ''' </summary>
    Private Sub BeamAiming_PostPresetWrite(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' CStr of a Nothing result gives an empty string, which counts as success.
        If Not (CStr(e.Result).Contains("Error")) Then
            Dim ans As MsgBoxResult = MsgBox("Your Beam Steering Preset was successfully written." & vbCrLf & vbCrLf &
                                             "Would you like to also save your current DSP settings to the Preset now?", MsgBoxStyle.YesNo)
            If ans = MsgBoxResult.Yes Then
                ' The control panel's save box takes the beam window's preset number.
                If BigPanel._ControlPanel IsNot Nothing Then
                    If BigPanel._ControlPanel.Visible Then
                        BigPanel._ControlPanel.SavePresetUpDown.Value = _BeamAimingWindow.PresetToWrite.Value
                    End If
                End If
                ' On the Iconyx panel, the number comes from the beam window when it is visible,
                ' otherwise from the panel's own steering box.
                If BigPanel._IconyxPanel IsNot Nothing Then
                    If BigPanel._IconyxPanel.Visible And _BeamAimingWindow.Visible Then
                        BigPanel._IconyxPanel.SaveDSPUpDown.Value = _BeamAimingWindow.PresetToWrite.Value
                    ElseIf BigPanel._IconyxPanel.Visible And Not _BeamAimingWindow.Visible Then
                        ' The steering box's value is copied as is, including any bank digits.
                        BigPanel._IconyxPanel.SaveDSPUpDown.Value = BigPanel._IconyxPanel.SaveSteeringUpDown.Value
                    End If
                End If
                ' SaveDSPToPreset reduces the number to its last digit again.
                Me.SaveDSPToPreset()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the DSP write's result text under "Summary:" and rebuilds the preset table.
    ''' </summary>
    Private Sub PostDSPPresetWrite(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim Summary As String = ""
        Summary += "Summary:" & vbCrLf
        Summary += e.Result.ToString
        MsgBox(Summary, MsgBoxStyle.MsgBoxSetForeground, "DALROTO")
        RebuildPresetsTable()
    End Sub

#End Region


    ''' <summary>
    ''' Clears the preset table, re-reads raw preset metadata from the unit when it is live and
    ''' assigned (otherwise the cached data is used), and rebuilds the table. Any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub RefreshPresetsTableButtonClicked() Handles BigPanel.RefreshPresetTableButton_Clicked
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf RefreshPresetsTableButtonClicked))
        Else
            ' DoEvents lets pending paints finish before the panel is disabled.
            Application.DoEvents()
            Try
                BigPanel._IconyxPanel.Enabled = False
                BigPanel._IconyxPanel.Cursor = Cursors.WaitCursor
                BigPanel._IconyxPanel.PresetsView.Items.Clear()
                BigPanel._IconyxPanel.Refresh()
                ' Only a live, assigned unit is asked for its metadata.
                If myAmp.Alive And myAmp.MACAddress(0) <> "" Then
                    Dim Icx As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
                    ' True asks for a full re-read.
                    Icx.RefreshPresetsRawMetaData(True)

                End If
                ' Rebuilding re-enables the panel and restores its cursor.
                RebuildPresetsTable()
            Catch ex As Exception

            End Try


        End If
    End Sub

#Region "Iconyx presets"


    ''' <summary>
    ''' Rebuilds the Iconyx panel's preset list from PresetsMetadata, one row per string array,
    ''' keyed by its first column, and marks the active row in lime. With the seven-segment dots
    ''' off, the active row is the preset last loaded. With the dots on, a "WM" row built from the
    ''' working data is added and marked instead.
    ''' </summary>
    Private Sub RebuildPresetsTable()
        If (Me.BigPanel._IconyxPanel Is Nothing) Then
            Exit Sub
        End If
        ' The assignment converts implicitly and throws for a unit that is not an IIconyx.
        Dim Iconyx As IIconyx = Me.myAmp
        Dim items As New List(Of System.Windows.Forms.ListViewItem)
        ' Each metadata entry is a string array whose first entry is the row key.
        For Each preset As String() In Iconyx.PresetsMetadata
            Dim lvi As New System.Windows.Forms.ListViewItem(preset)
            ' The key lets the active row be found with ContainsKey below.
            lvi.Name = preset(0)
            items.Add(lvi)
        Next
        ' Rows are added in one AddRange call after the old ones are cleared.
        If Me.BigPanel._IconyxPanel.PresetsView.Items.Count <> 0 Then
            Me.BigPanel._IconyxPanel.PresetsView.Items.Clear()
        End If
        Me.BigPanel._IconyxPanel.PresetsView.Items.AddRange(items.ToArray)

        'Color the current preset cell
        If (Iconyx.SevenSegDotsOn = False) Then
            ' The preset number to mark is read from LastPresetLoaded.
            Dim tmpPresetNum As Byte = Iconyx.LastPresetLoaded
            ' A stored value of &HFF falls back to the current seven-segment digit.
            If tmpPresetNum = &HFF Then
                tmpPresetNum = CByte(Iconyx.CurrentSevenSegmentDigit)
            End If
            If Me.myAmp.UnitModel.Contains("ICL") Then
                ' ICL units add 10 per 8 drivers, so digit 4 on 24 drivers marks the row keyed
                ' "34".
                tmpPresetNum = CByte(tmpPresetNum + 10 * Iconyx.Drivers / 8)
            End If
            ' Nothing is marked when no row has that key.
            If Me.BigPanel._IconyxPanel.PresetsView.Items.ContainsKey(tmpPresetNum.ToString) Then
                Me.BigPanel._IconyxPanel.PresetsView.Items.Item(tmpPresetNum.ToString).BackColor = Color.Lime
            End If
        Else
            'If 7seg dots on use the last data written to force adjustbles on window to color the row
            Dim tmpSevSegDat As Byte() = Iconyx.HardwareData(0)
            Dim tmpSevSegExtraDat As Byte() = Iconyx.HardwareExtraData(0)
            ' The WM row's columns are: key, the change flag, the beam summary and a final "Y".
            Dim newLVart As New List(Of String)

            ' "WM" is the key used to find and mark this row.
            newLVart.Add("WM")
            'Flag the from LastLoaded variable
            If Not tmpSevSegExtraDat.All(Function(b2) b2 = 255) And Not tmpSevSegExtraDat.All(Function(b2) b2 = 0) Then
                newLVart.Add("Device is changed from last loaded preset.")
            Else
                newLVart.Add("")
            End If
            '
            'beamctr, steer, Lvl
            If Not tmpSevSegDat.All(Function(b) b = 255) And Not tmpSevSegDat.All(Function(b) b = 0) Then
                ' The working data is decoded for its lobes.
                Dim tmpData As New BeamWare2.Communication.RHColumnData(tmpSevSegDat)
                If (tmpData IsNot Nothing) Then
                    If (tmpData.lobes IsNot Nothing) Then
                        If tmpData.lobes.Count <> 0 Then
                            Dim lobeString As String = ""
                            For Each lobe As BeamWare2.Communication.RHColumnDataLobe In tmpData.lobes
                                If lobeString <> "" Then
                                    lobeString &= ", "
                                End If
                                ' BeamCenter is shown counting from 1, and each lobe lists its
                                ' centre, steering degrees, opening and relative level, separated
                                ' by commas.
                                lobeString = lobeString & "(C: " & (lobe.BeamCenter + 1).ToString & ", S: " & lobe.Degrees & "°, O: " & lobe.LobeSize & "°, " & lobe.RelativeLevel & "dB)"
                            Next
                            newLVart.Add(lobeString)
                        Else
                            newLVart.Add("No Steering.")
                        End If
                    Else
                        newLVart.Add("")
                    End If
                End If
            Else
                ' Working data that reads all 0 or all 0xFF is listed as "No Data."
                newLVart.Add("No Data.")
            End If

            ' "Y" fills the last column.
            newLVart.Add("Y")
            Dim lvi As New System.Windows.Forms.ListViewItem(newLVart.ToArray)
            lvi.Name = newLVart(0)
            Me.BigPanel._IconyxPanel.PresetsView.Items.Add(lvi)

            ' The WM row is marked, and no other row is.
            Me.BigPanel._IconyxPanel.PresetsView.Items.Item("WM").BackColor = Color.Lime
        End If
        ' The panel is usable again once the table is rebuilt.
        Me.BigPanel._IconyxPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BigPanel._IconyxPanel.Enabled = True
        Me.BigPanel.Refresh()
    End Sub

    ''' <summary>
    ''' Reads an .rpx file into an XmlDocument and passes it to ImportPresets. Any read or parse
    ''' error is ignored.
    ''' </summary>
    Private Sub ImportPresetsFromFileClicked() Handles BigPanel.ImportPresetsFromFileClicked
        Dim dlg As New System.Windows.Forms.OpenFileDialog
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.Title = "Select a project file..."
        dlg.Filter = "DALROTO Presets (rpx)|*.rpx"
        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Try
                ' Load the file to the XML reader.
                Dim xTR As New System.Xml.XmlTextReader(dlg.FileName)
                ' With XmlResolver set to Nothing the reader does not fetch external resources
                ' such as DTDs or entities.
                xTR.XmlResolver = Nothing
                ' Create a new DOC object
                Dim importDoc As New System.Xml.XmlDocument
                ' Load the reader to the DOC object.
                importDoc.Load(xTR)
                ' The parsed document goes to ImportPresets.
                Me.ImportPresets(importDoc)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes presets to the unit, either from an .rpx document or, when importDoc is Nothing, by
    ''' rewriting the unit's own cached PresetsRawMetadata. The file must match the model, the
    ''' driver count (except on ICL) and the DSP version family. Then each preset's DSP and FIR
    ''' sectors are erased on every column, and its DSP blocks and steering are written again.
    ''' </summary>
    Public Sub ImportPresets(ByRef importDoc As System.Xml.XmlDocument)
        ' One progress form is used for the whole import and closed at the end.
        Dim waitBox As New DownUpProgress
        Try
            Dim Iconyx As RCData.IIconyx = myAmp
            ' Steering is held true for the whole import.
            Iconyx.Steering = True

            Dim mainRoot As System.Xml.XmlNode = Nothing

            Dim importModel As String = String.Empty
            Dim importDrivers As Integer = 0
            Dim importDSPVers As Double = 0

            ' With a document, the model, driver count and DSP version come from attributes of the
            ' <presets> root. Without one they come from the unit itself, so the checks below
            ' pass.
            If importDoc IsNot Nothing Then
                ' importDoc.Item("presets") is the root element named presets.
                mainRoot = importDoc.Item("presets")
                importModel = Me.FetchAttribute(mainRoot, "model")
                ' CInt and CDbl throw on a missing attribute, which ends the import in the outer
                ' Catch.
                importDrivers = CInt(Me.FetchAttribute(mainRoot, "drivers"))
                importDSPVers = CDbl(Me.FetchAttribute(mainRoot, "dsp"))
            Else
                ' Without a file the unit is compared with itself.
                importModel = myAmp.AmpModel
                importDrivers = Iconyx.Drivers
                importDSPVers = CDbl(myAmp.DSPversion.Substring(1, 4))
                ' ReadModel needs the concrete CIconyx type.
                CType(Iconyx, RCData.CIconyx).ReadModel()
            End If

            'Verify the import file is for this model of Iconyx
            If Not myAmp.AmpModel = importModel Then
                ' A file for another model is refused before anything is erased.
                MsgBox("This file was not created for this model of amplifier.")
                Exit Sub
            End If
            'Verify the Iconyx has the same number of drivers as the file setup
            If Not importDrivers = Iconyx.Drivers And Not myAmp.AmpModel.Contains("ICL") Then
                ' A different driver count is refused, except on ICL models, which accept any
                ' driver count.
                MsgBox("This file was created for a different size of array.")
                Exit Sub
            End If

            'Verify the import file DSP version if the same family as the amplifier
            Dim compVers As Double = CDbl(myAmp.DSPversion.Substring(1, 4))
            ' The DSP version is read from characters 1 to 4 of DSPversion, as elsewhere.
            Dim DSPCompatable As Boolean = True
            ' Both versions must fall on the same side of each boundary: 2, 2.3, 2.4, 2.5 and 3.
            ' For example, unit 2.35 with file 2.38 passes, while unit 2.35 with file 2.45 fails
            ' at 2.4.
            If compVers < 2 And importDSPVers >= 2 Or compVers >= 2 And importDSPVers < 2 Then
                DSPCompatable = False
            ElseIf compVers < 2.3 And importDSPVers >= 2.3 Or compVers >= 2.3 And importDSPVers < 2.3 Then
                DSPCompatable = False
            ElseIf compVers < 2.4 And importDSPVers >= 2.4 Or compVers >= 2.4 And importDSPVers < 2.4 Then
                DSPCompatable = False
            ElseIf compVers < 2.5 And importDSPVers >= 2.5 Or compVers >= 2.5 And importDSPVers < 2.5 Then
                DSPCompatable = False
            ElseIf compVers < 3 And importDSPVers >= 3 Or compVers >= 3 And importDSPVers < 3 Then
                DSPCompatable = False
            End If
            ' The message shows both versions with two decimals.
            If Not DSPCompatable Then
                MsgBox("The DSP presets contained in this file (v" & importDSPVers.ToString("0.00") & ") are incompatible with the DSP version on your amplifier (v" & compVers.ToString("0.00") & ").")
                Exit Sub
            End If

            waitBox.Text = "Importing Presets..."
            waitBox.TaskLabel.Text = "Reading Presets From File..."
            ' The wait box is shown modeless, owned by this tile.
            waitBox.Show(Me)

            ' presets collects what is to be written.
            Dim presets As New List(Of RCData.IIconyx.PresetData)
            If importDoc IsNot Nothing Then
                'Read in the preset data from the file for the current iconyx
                Dim cntr As New Integer
                cntr = 1
                ' Progress counts all child nodes, but only <preset> children become presets. Each
                ' carries a location, three hwdata and five dspdata hex strings.
                For Each child As System.Xml.XmlNode In mainRoot.ChildNodes
                    ' The progress bar goes from 100 / child count up to 100.
                    waitBox.ProgressBar.Value = CInt((100 * cntr) / mainRoot.ChildNodes.Count)
                    System.Windows.Forms.Application.DoEvents()
                    ' Nodes with other names only advance the progress bar.
                    If child.Name = "preset" Then
                        Dim fullPreset As New RCData.IIconyx.PresetData
                        fullPreset.FIRMetaData = New List(Of Byte())
                        fullPreset.DSPData = New List(Of Byte())

                        ' The location is converted with CByte, so a missing value throws and ends
                        ' the import.
                        fullPreset.MemoryLocation = CByte(Me.FetchValue(child, "location"))
                        ' FetchBytes turns each hex string into a byte array; a missing element
                        ' gives an empty array.
                        fullPreset.FIRMetaData.Add(Me.FetchBytes(Me.FetchValue(child, "hwdata1")))
                        fullPreset.FIRMetaData.Add(Me.FetchBytes(Me.FetchValue(child, "hwdata2")))
                        fullPreset.FIRMetaData.Add(Me.FetchBytes(Me.FetchValue(child, "hwdata3")))

                        ' The DSP blocks are kept in file order, dspdata1 to dspdata5.
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata1")))
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata2")))
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata3")))
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata4")))
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata5")))
                        presets.Add(fullPreset)
                    End If
                    cntr += 1
                Next
            Else
                ' Without a file, the cached presets are written back as they are.
                presets = Iconyx.PresetsRawMetadata
            End If

            ' Each preset is handled in its own Try, so one failing preset does not stop the rest.
            For Each preset As RCData.IIconyx.PresetData In presets
                Try
                    'Erase the preset sector(s)
                    If preset.MemoryLocation > 9 And preset.MemoryLocation < 30 Then
                        ' Locations 10 to 29 are shown 10 higher, so 12 shows as 22.
                        waitBox.TaskLabel.Text = "Erasing Preset " & (preset.MemoryLocation + 10).ToString & " Memory..."
                    Else
                        waitBox.TaskLabel.Text = "Erasing Preset " & preset.MemoryLocation.ToString & " Memory..."
                    End If
                    waitBox.ProgressBar.Value = 0
                    System.Windows.Forms.Application.DoEvents()
                    ' Each column has its ADC disabled while its DSP and FIR sectors are erased,
                    ' and enabled again after.
                    For chIndx As Byte = 0 To CByte((Iconyx.Drivers / 8) - 1)
                        ' Column indexes run from 0 to Drivers / 8 - 1.
                        Me.myAmp.CommController.IconyxComm.DisableADC(Me.myAmp.MACAddress(0), chIndx)
                        Me.myAmp.CommController.IconyxComm.EraseDSPSector(Me.myAmp.MACAddress(0), chIndx, preset.MemoryLocation)
                        Me.myAmp.CommController.IconyxComm.EraseFIRSector(Me.myAmp.MACAddress(0), chIndx, preset.MemoryLocation, False)
                        ' Locations 10 to 29 are also erased at location + 10.
                        If preset.MemoryLocation > 9 And preset.MemoryLocation < 30 Then
                            ' Progress moves half a column for the first erase and a whole column
                            ' after the second.
                            waitBox.ProgressBar.Value = CInt((((chIndx + 0.5) / (Iconyx.Drivers / 8)) * 100))
                            System.Windows.Forms.Application.DoEvents()
                            Me.myAmp.CommController.IconyxComm.EraseDSPSector(Me.myAmp.MACAddress(0), chIndx, CByte(preset.MemoryLocation + 10))
                            Me.myAmp.CommController.IconyxComm.EraseFIRSector(Me.myAmp.MACAddress(0), chIndx, CByte(preset.MemoryLocation + 10), False)
                        End If
                        ' The ADC comes back on for each column before the next one is erased.
                        Me.myAmp.CommController.IconyxComm.EnableADC(Me.myAmp.MACAddress(0), chIndx)
                        waitBox.ProgressBar.Value = CInt((((chIndx + 1) / (Iconyx.Drivers / 8)) * 100))
                        System.Windows.Forms.Application.DoEvents()
                    Next

                    'Write the DSP data
                    If Not preset.DSPData(0).All(Function(b) b = 255) Then
                        ' A preset whose first DSP block is all 0xFF has no DSP data and is only
                        ' erased.
                        If preset.MemoryLocation > 9 And preset.MemoryLocation < 30 Then
                            waitBox.TaskLabel.Text = "Applying Preset " & (preset.MemoryLocation + 10).ToString & " DSP Data..."
                        Else
                            waitBox.TaskLabel.Text = "Applying Preset " & preset.MemoryLocation.ToString & " DSP Data..."
                        End If
                        waitBox.ProgressBar.Value = 0
                        System.Windows.Forms.Application.DoEvents()
                        ' Every DSP block is written to every column.
                        For Each dataset As Byte() In preset.DSPData
                            For chIndx As Byte = CByte(0) To CByte((Iconyx.Drivers / 8) - 1)
                                ' The block number is the block's position in DSPData, from 0 to
                                ' 4.
                                Me.myAmp.CommController.IconyxComm.WriteDSPDataBlock(Me.myAmp.MACAddress(0), chIndx, preset.MemoryLocation, CByte(preset.DSPData.IndexOf(dataset)), dataset)
                                'Convert '06h to '47h
                                If myAmp.AmpModel.Contains("ICL") And preset.MemoryLocation > 9 And preset.MemoryLocation < 30 Then
                                    ' ICL units also get a copy at location + 10 for locations 10
                                    ' to 29.
                                    Me.myAmp.CommController.IconyxComm.WriteDSPDataBlock(Me.myAmp.MACAddress(0), chIndx, CByte(preset.MemoryLocation + 10), CByte(preset.DSPData.IndexOf(dataset)), dataset)
                                End If
                                ' Progress counts blocks times columns.
                                waitBox.ProgressBar.Value = CInt((((preset.DSPData.IndexOf(dataset) * Iconyx.Drivers / 8) + chIndx + 1) / (preset.DSPData.Count * Iconyx.Drivers / 8)) * 100)
                                System.Windows.Forms.Application.DoEvents()
                            Next
                        Next
                    End If

                    'Write the FIR data
                    If Not preset.FIRMetaData(0).All(Function(b) b = 255) Then
                        ' A first FIR block of all 0xFF means no steering is stored. Otherwise the
                        ' window is created if needed, and the steering is decoded into RHArray
                        ' before WritePreset writes it per column.
                        If Me._BeamAimingWindow Is Nothing Then
                            Me._BeamAimingWindow = New BeamAimingWindow
                            AddHandler Me._BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
                            BeamWare1.LineArrayApplication.DisableCalculations = False
                        End If
                        ' A second progress form runs the preset write as a modal dialog.
                        Dim waitBox2 As New DownUpProgress
                        ' The title shows the slot digit, the location Mod 10.
                        waitBox2.Text = "Writing Preset " & (preset.MemoryLocation Mod 10).ToString & ""
                        ' DoWork runs the column's WritePreset.
                        AddHandler waitBox2.worker.DoWork, AddressOf Iconyx.WritePreset

                        'Read in existing talkback
                        Dim talkBackLobes As New BeamWare2.Communication.RHColumnData(preset.FIRMetaData(0))
                        ' The decoded data is labelled with the tile's name.
                        talkBackLobes.ArrayLabel = CType(Me.myAmp, IAdjustable).Name
                        ' A third FIR block, when present and not all 0xFF, holds the focus-point
                        ' data.
                        If preset.FIRMetaData.Count > 2 Then
                            If Not preset.FIRMetaData(2).All(Function(b) b = 255) Then
                                talkBackLobes.DecodeFP(preset.FIRMetaData(2))
                            End If
                        End If
                        ' The array takes the file's beams, then the extra data is applied.
                        Iconyx.RHArray.UpdateFromHardware(talkBackLobes)
                        Iconyx.ApplyBW1ExtraData(preset.FIRMetaData(1))
                        Iconyx.RHArray.Description = CType(Me.myAmp, IAdjustable).Name
                        ' The ID comes from the unit's first MAC, as in the other writes.
                        Iconyx.RHArray.ID = Convert.ToUInt32(Me.myAmp.MACAddress(0).Substring(4), 16)
                        ' The extra data is encoded again after the description and ID are set.
                        Iconyx.EncodeBW1ExtraData()

                        'Write the data in Firmware V205 and above
                        Dim presetColumns As New List(Of RHColumn)
                        ' One column per 8 drivers, with HardwareIDs in DIP order.
                        For indx As Integer = 1 To CInt(Iconyx.Drivers / 8)
                            Dim newColumn As New RHColumn(New RHProject)
                            newColumn.Array = Iconyx.RHArray
                            'Use the Array.Cache.Drivers, and DIP_Order dictionary to populate 'HardwareID' (ID# entered in the DipSwitches for Combiner and Class B)
                            newColumn.HardwareID = Iconyx.DIPOrder(indx - 1)
                            ' Positions count from 1.
                            newColumn.PosInArray = indx
                            presetColumns.Add(newColumn)
                        Next

                        ' Firm204or205 is the focus-point flag (version above 2.49) and
                        ' Firm3xxOrGreater the encoding flag (4.0 or above). Unreadable versions
                        ' leave both False, unlike IsLegacy in the beam handlers, which stays
                        ' True.
                        Dim Firm204or205 As Boolean = False
                        Try
                            Firm204or205 = GlobalFunctions.ParseDouble(myAmp.MicroCversion.Substring(1, 4)) > 2.49
                        Catch ex As Exception
                        End Try
                        ' Each flag is parsed in its own Try.
                        Dim Firm3xxOrGreater As Boolean = False
                        Try
                            Firm3xxOrGreater = GlobalFunctions.ParseDouble(myAmp.MicroCversion.Substring(1, 4)) >= 4
                        Catch ex As Exception
                        End Try
                        ' The worker gets the location, the columns, the two flags and False.
                        waitBox2.worker.RunWorkerAsync(New Object() {preset.MemoryLocation, presetColumns, Firm204or205, Firm3xxOrGreater, False})
                        ' ShowDialog blocks until that preset's steering is written.
                        waitBox2.ShowDialog(Me)
                    End If
                Catch ex As Exception

                End Try
            Next
            ' Steering is cleared only when every preset has been handled.
            Iconyx.Steering = False
        Catch ex As Exception

        End Try
        ' The wait box is closed on every path, including errors.
        waitBox.Close()
        ' The table is rebuilt from the unit after the import.
        RefreshPresetsTableButtonClicked()
    End Sub

    ''' <summary>
    ''' Returns the text of the first child of the named child element. A missing or empty element
    ''' gives an empty string, because the NullReferenceException is caught.
    ''' </summary>
    Private Function FetchValue(ByVal searchRoot As System.Xml.XmlNode, ByVal itemName As String) As String
        Dim rootElement As System.Xml.XmlElement = searchRoot.Item(itemName)
        Dim itemVal As String = ""
        Try
            ' FirstChild of an element is its text node.
            itemVal = rootElement.FirstChild.Value
        Catch ex As Exception
            itemVal = ""
        End Try
        Return itemVal
    End Function

    ''' <summary>
    ''' Returns the named attribute's value, read through its text child. A missing attribute gives
    ''' an empty string.
    ''' </summary>
    Private Function FetchAttribute(ByVal node As System.Xml.XmlNode, ByVal itemName As String) As String
        Dim rootElement As System.Xml.XmlAttribute = node.Attributes(itemName)
        Dim itemVal As String = ""
        Try
            ' An attribute's FirstChild is its text node.
            itemVal = rootElement.FirstChild.Value
        Catch ex As Exception
            itemVal = ""
        End Try
        Return itemVal
    End Function

    ''' <summary>
    ''' Parses a hex string two characters per byte: "0AFF10" gives {10, 255, 16}. An odd trailing
    ''' character is ignored, an empty string gives an empty array, and a pair that is not hex
    ''' throws FormatException.
    ''' </summary>
    Private Function FetchBytes(ByVal byteString As String) As Byte()
        Dim val As New List(Of Byte)
        ' The loop stops two characters from the end, so "0AF" reads only "0A".
        For indx As Integer = 0 To byteString.Length - 2 Step 2
            ' Convert.ToByte with base 16 accepts upper or lower case.
            val.Add(Convert.ToByte(byteString.Substring(indx, 2), 16))
        Next
        Return val.ToArray
    End Function


    ''' <summary>
    ''' Asks which presets to export using the checkboxes of PasteSelectMenu. If any checked preset
    ''' is not cached, all raw metadata is downloaded once. The chosen presets are then written
    ''' through ExportPresets.
    ''' </summary>
    Private Sub ExportPresetsFromFileClicked() Handles BigPanel.ExportPresetsToFileClicked
        ' The implicit conversion throws for a unit that is not an IIconyx.
        Dim Iconyx As RCData.IIconyx = Me.myAmp
        Dim dlg As New PasteSelectMenu
        ' The dialog is set up for ICL units or others.
        dlg.SetForExport(Me.myAmp.AmpModel.Contains("ICL"))
        dlg.ShowDialog()
        If dlg.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim saver As New System.Windows.Forms.SaveFileDialog()
            saver.CheckPathExists = True
            saver.DefaultExt = "rpx"
            saver.Title = "Save settings to file..."
            saver.Filter = "DALROTO Presets (rpx)|*.rpx"
            If saver.ShowDialog() = DialogResult.OK Then
                Try
                    ' The file is written as indented UTF-8 XML.
                    Dim xTW As New System.Xml.XmlTextWriter(saver.FileName, System.Text.Encoding.UTF8)
                    xTW.Formatting = System.Xml.Formatting.Indented
                    xTW.Indentation = 2

                    Dim presetsToSave As New List(Of RCData.IIconyx.PresetData)
                    ' Checkboxes are taken in TabIndex order. The For Each below converts each
                    ' control to CheckBox, so any other kind of control in that container would
                    ' throw InvalidCastException.
                    Dim allControls As List(Of System.Windows.Forms.Control) = (From c As System.Windows.Forms.Control In dlg.Iconyx.Controls.Cast(Of System.Windows.Forms.Control)() Order By c.TabIndex Ascending).ToList
                    ' newDownload becomes true as soon as one checked preset is not cached.
                    Dim newDownload As Boolean = False
                    ' The first pass looks only for presets that are not cached yet.
                    For Each iconyxCheckBox As System.Windows.Forms.CheckBox In allControls
                        If iconyxCheckBox.Checked Then
                            Dim isDataLoaded As Boolean = False
                            For Each preset As RCData.IIconyx.PresetData In Iconyx.PresetsRawMetadata
                                ' The preset number is the checkbox name from its twelfth
                                ' character on: a name of eleven letters followed by "15" gives
                                ' 15.
                                If CInt(iconyxCheckBox.Name.Substring(11)) = preset.MemoryLocation Then
                                    isDataLoaded = True
                                    Exit For
                                End If
                            Next
                            ' The first checked preset that is missing ends the search.
                            If Not isDataLoaded Then
                                newDownload = True
                                Exit For
                            End If
                        End If
                    Next
                    ' A single full re-read fetches every preset, so the second pass finds them
                    ' all.
                    If newDownload Then
                        Dim NewDownloadMsgBox As New DownUpProgress
                        NewDownloadMsgBox.Text = "Retrieving Preset Data..."
                        NewDownloadMsgBox.TaskLabel.Text = "Please wait, retrieving preset data..."
                        NewDownloadMsgBox.ProgressBar.Visible = False
                        Me.Cursor = Cursors.WaitCursor
                        NewDownloadMsgBox.Show(Me)
                        ' This re-read runs on the UI thread while the box is shown.
                        Iconyx.RefreshPresetsRawMetaData(True)
                        NewDownloadMsgBox.Close()
                        Me.Cursor = Cursors.Default
                    End If
                    For Each iconyxCheckBox As System.Windows.Forms.CheckBox In allControls
                        If iconyxCheckBox.Checked Then
                            For Each preset As RCData.IIconyx.PresetData In Iconyx.PresetsRawMetadata
                                ' x0 slots are never exported.
                                If CInt(iconyxCheckBox.Name.Substring(11)) = preset.MemoryLocation And Not CInt(iconyxCheckBox.Name.Substring(11)) Mod 10 = 0 Then
                                    ' A preset is exported only when the low five bits of byte 6
                                    ' of its first FIR block equal the project's array type.
                                    ' Otherwise a message names the preset.
                                    If (preset.FIRMetaData(0)(6) And &H1F) = Iconyx.RHArray.ArrayType Then
                                        presetsToSave.Add(preset)
                                    Else
                                        MsgBox("Preset " & iconyxCheckBox.Name.Substring(11) & " cannot be exported.")
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' ExportPresets writes the chosen presets; the writer is closed afterwards.
                    CType(Me.myAmp, RCData.IIconyx).ExportPresets(xTW, presetsToSave.ToArray())
                    xTW.Close()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Tests the mid driver. A muted MF channel (or channel 0 on a one-channel unit) blocks the
    ''' test. The tile is disabled during the blocking TestMF call.
    ''' </summary>
    Private Sub BigPanel_TestMFClicked() Handles BigPanel.TestMFClicked
        ' Mute index 1 is checked on multi-channel units and index 0 on single-channel ones.
        If (myAmp.MutesOn(1) And myAmp.Channels > 1) Or (myAmp.MutesOn(0) And myAmp.Channels = 1) Then
            MsgBox("You have muted this channel. Please Unmute and try again.", MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End If
        ' PM2LR sends mute 1 on during the test when channel 0 was unmuted.
        If myAmp.AmpModel = "PM2LR" And Not myAmp.MutesOn(0) Then myAmp.SendMute1On()
        ' Disabling the tile blocks further clicks while the test runs.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' On a pass the Supervise lights go green when that tab is shown, and the status shows
        ' limiting or, when no other driver is blown, the plain status.
        If myAmp.TestMF = True Then
            ' The Supervise lights are drawn only while the About tab is selected.
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.MFRedLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.MFGreenLight.Image = My.Resources.supervise_green
            End If
            ' A hard limiter shows red limiting and a normal one yellow.
            If myAmp.MFLimiterState = RCData.IAmp.LimiterState.Hard Then
                HardLimitMF()
            ElseIf myAmp.MFLimiterState = RCData.IAmp.LimiterState.Normal Then
                SoftLimitMF()
            Else
                ' The plain status is shown only when neither other driver is blown.
                If Not myAmp.HFBlown And Not myAmp.LFBlown Then
                    If myAmp.IPConflict Then
                        UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                    ElseIf myAmp.MACAddress(0) = "" Then
                        UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                    Else
                        UpdateStatus(Color.Lime, "OK", "OK")
                    End If
                End If
            End If
            ' The log names the driver with SpeakerNames(1).
            Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested OK for its " & myAmp.SpeakerNames(1) & " driver.")
        Else
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.MFGreenLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.MFRedLight.Image = My.Resources.supervise_red
            End If
            ' A failed test shows DRIVER OPEN and notifies.
            UpdateStatus(Color.Red, "DRIVER OPEN", "open " & myAmp.SpeakerNames(1) & " driver.")
            ' "driverblown" is the notice type passed to LogAndNotify.
            LogAndNotify("driverblown", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested open for its " & myAmp.SpeakerNames(1) & " driver.")
        End If
        ' PM2LR always sends mute 1 off after the test, even when channel 0 was muted beforehand.
        If myAmp.AmpModel = "PM2LR" Then myAmp.SendMute1Off()
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Tests the high driver on mute index 2, the same way as the MF test but without the PM2LR
    ''' mute step.
    ''' </summary>
    Private Sub BigPanel_TestHFClicked() Handles BigPanel.TestHFClicked
        ' A muted HF channel blocks the test.
        If myAmp.MutesOn(2) Then
            MsgBox("You have muted this channel. Please Unmute and try again.", MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End If
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' TestHF blocks until the result is known.
        If myAmp.TestHF() = True Then
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.HFRedLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.HFGreenLight.Image = My.Resources.supervise_green
            End If
            If myAmp.HFLimiterState = RCData.IAmp.LimiterState.Hard Then
                HardLimitHF()
            ElseIf myAmp.HFLimiterState = RCData.IAmp.LimiterState.Normal Then
                SoftLimitHF()
            Else
                ' The plain status is shown only when neither the LF nor the MF driver is blown.
                If Not myAmp.LFBlown And Not myAmp.MFBlown Then
                    If myAmp.IPConflict Then
                        UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                    ElseIf myAmp.MACAddress(0) = "" Then
                        UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                    Else
                        UpdateStatus(Color.Lime, "OK", "OK")
                    End If
                End If
            End If
            Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested OK for its " & myAmp.SpeakerNames(2) & " driver.")
        Else
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.HFGreenLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.HFRedLight.Image = My.Resources.supervise_red
            End If
            UpdateStatus(Color.Red, "DRIVER OPEN", "open " & myAmp.SpeakerNames(2) & " driver.")
            LogAndNotify("driverblown", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested open for its " & myAmp.SpeakerNames(2) & " driver.")
        End If
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each IC test button tests the column number held in its Dip box.
    ''' </summary>
    Private Sub BigPanel_TestIC1Clicked() Handles BigPanel.TestIC1Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip1.Value)
    End Sub

    Private Sub BigPanel_TestIC2Clicked() Handles BigPanel.TestIC2Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip2.Value)
    End Sub

    Private Sub BigPanel_TestIC3Clicked() Handles BigPanel.TestIC3Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip3.Value)
    End Sub

    Private Sub BigPanel_TestIC4Clicked() Handles BigPanel.TestIC4Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip4.Value)
    End Sub

    ''' <summary>
    ''' Plays a test tone on one column and polls the serial status so the open-driver results come
    ''' in. Mute all is sent for the duration and lifted afterwards only when channel 0 was unmuted
    ''' before. The whole run blocks the UI thread: about 9.25 s, or 17.75 s on DAE3 columns.
    ''' </summary>
    Private Sub TestIC(ByVal column As Byte)
        Dim TestFreq As Integer
        Dim TestLevel As Integer
        ' The implicit conversion throws for a unit that is not an IIconyx.
        Dim iconyx As RCData.IIconyx = myAmp
        ' When open-coil results cannot be trusted, the user confirms first, and No stops the
        ' test.
        If iconyx.TrustOpenCoil = False Then
            If MsgBox("DALROTO cannot determine the hardware revision of this device or this version does not support driver testing. Continuing will only audibly verify amplifier functionality." & vbCrLf & vbCrLf & "Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End If
        ' Steering is set true before the test starts.
        iconyx.Steering = True
        ' doMuteAll records whether channel 0 was unmuted before the test.
        Dim doMuteAll As Boolean = Not myAmp.MutesOn(0)
        myAmp.SendMuteAllOn()
        ' MutesOn(0) is set in the model at once, without waiting for a report.
        myAmp.MutesOn(0) = True
        ' The tone boxes and all four test buttons are disabled until the test ends.
        BigPanel._SupervisePanelIC.TestToneFrequency.Enabled = False
        BigPanel._SupervisePanelIC.TestToneLevel.Enabled = False
        BigPanel._SupervisePanelIC.TestIC1Button.Enabled = False
        BigPanel._SupervisePanelIC.TestIC2Button.Enabled = False
        BigPanel._SupervisePanelIC.TestIC3Button.Enabled = False
        BigPanel._SupervisePanelIC.TestIC4Button.Enabled = False
        BigPanel.Cursor = Cursors.WaitCursor
        ' The panel's frequency and level are the defaults.
        TestFreq = BigPanel._SupervisePanelIC.TestToneFrequency.Value
        TestLevel = BigPanel._SupervisePanelIC.TestToneLevel.Value
        ' Every Wait here blocks the UI thread.
        Wait(275)
        ' The low test uses 200 Hz at -40 dB, or -36 dB on ICR and IC16/8R, and enables the low
        ' channels of the column.
        If BigPanel._SupervisePanelIC.TestToneLow.Checked Then
            TestFreq = 200
            TestLevel = -40
            If myAmp.AmpModel = "ICR" Or myAmp.AmpModel = "IC16/8R" Then TestLevel = -36
            ' EnableTestLowChannels selects the column's low channels for the tone.
            iconyx.EnableTestLowChannels(column)
        ElseIf BigPanel._SupervisePanelIC.TestToneHigh.Checked Then
            ' The high test uses 3000 Hz at -45 dB and enables the high channels.
            TestFreq = 3000
            TestLevel = -45
            iconyx.EnableTestHighChannels(column)
        End If
        ' A visible level box overrides the level in every case.
        If BigPanel._SupervisePanelIC.TestToneLevel.Visible Then
            TestLevel = BigPanel._SupervisePanelIC.TestToneLevel.Value
        End If
        Wait(100)
        ' The tone starts on the chosen column with the chosen frequency and level.
        iconyx.StartICTestTone(column, TestFreq, TestLevel)
        ' The tone runs about 6 s, and 8.5 s more on DAE3 columns.
        Wait(6000)
        ' IsDAE3 is checked per column.
        If iconyx.IsDAE3(column) Then Wait(8500)
        ' Eight serial checks, 250 ms apart, each first signal the CIconyx AutoResetEvent when the
        ' model is a CIconyx.
        For m As Integer = 1 To 8
            Wait(250)
            ' TryCast gives Nothing for other kinds of model, and the Set is then skipped.
            Dim serialAmp As RCData.CIconyx = TryCast(myAmp, RCData.CIconyx)
            If serialAmp IsNot Nothing Then serialAmp.AutoResetEvent.Set()
            myAmp.CheckSerial()
        Next
        Wait(500)
        ' The tone stops before the mutes are lifted.
        iconyx.StopICTestTone(column)
        Wait(100)
        ' Mute all is lifted only when it was not already on before the test.
        If doMuteAll = True Then
            myAmp.SendMuteAllOff()
        End If
        Wait(275)
        BigPanel.Cursor = Cursors.Default

        ' The tone boxes and test buttons come back on.
        BigPanel._SupervisePanelIC.TestToneFrequency.Enabled = True
        BigPanel._SupervisePanelIC.TestToneLevel.Enabled = True
        BigPanel._SupervisePanelIC.TestIC1Button.Enabled = True
        BigPanel._SupervisePanelIC.TestIC2Button.Enabled = True
        BigPanel._SupervisePanelIC.TestIC3Button.Enabled = True
        BigPanel._SupervisePanelIC.TestIC4Button.Enabled = True

    End Sub

    ''' <summary>
    ''' The router output is the count plus 1, so 0 all-pass filters selects router input 1.
    ''' </summary>
    Private Sub AllPassTotalChanged(ByVal TotalAPs As Integer) Handles BigPanel.AllPass_TotalChanged
        ' OutSelect(1) is the router's single output.
        myAmp.AllPassSelect.OutSelect(1) = TotalAPs + 1
        myAmp.AllPassSelect.WriteRouter()
    End Sub

    ''' <summary>
    ''' APNum counts from 1; each change sends the filter's values.
    ''' </summary>
    Private Sub AllPassFreqChanged(ByVal APNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.AllPass_FreqChanged
        myAmp.AllPassFilters(APNum - 1).Frequency = NewFreq
        myAmp.AllPassFilters(APNum - 1).WriteValues()
    End Sub

    Private Sub AllPassQChanged(ByVal APNum As Integer, ByVal NewQ As Double) Handles BigPanel.AllPass_QChanged
        myAmp.AllPassFilters(APNum - 1).Q = NewQ
        myAmp.AllPassFilters(APNum - 1).WriteValues()

    End Sub

    ''' <summary>
    ''' The LF, MF and HF band handlers each set one value and send only that value.
    ''' </summary>
    Private Sub LFEQBandwidth_Changed(ByVal eqNum As Integer, ByVal NewBndw As Double) Handles BigPanel.LFEQBandwidthChanged
        myAmp.LFEqualizer(eqNum - 1).Bandwidth = NewBndw
        myAmp.LFEqualizer(eqNum - 1).WriteBandwidth()
    End Sub

    Private Sub LFEQFrequency_Changed(ByVal eqNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.LFEQFrequencyChanged
        myAmp.LFEqualizer(eqNum - 1).Frequency = NewFreq
        myAmp.LFEqualizer(eqNum - 1).WriteFrequency()
    End Sub

    ''' <summary>
    ''' Changing an EQ gain also un-bypasses that band before the gain is written.
    ''' </summary>
    Private Sub LFEQGain_Changed(ByVal eqNum As Integer, ByVal NewGain As Double) Handles BigPanel.LFEQGainChanged
        myAmp.LFEqualizer(eqNum - 1).Gain = NewGain
        ' Bypass is set in the model and goes out with WriteGain.
        myAmp.LFEqualizer(eqNum - 1).Bypass = False
        myAmp.LFEqualizer(eqNum - 1).WriteGain()
    End Sub

    ''' <summary>
    ''' LF high pass changes each send the whole filter through WriteFilter.
    ''' </summary>
    Private Sub LFHighPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.LFHighPassBypassClicked
        myAmp.LFHighPass.Bypass = BypassOn
        myAmp.LFHighPass.WriteFilter()
    End Sub

    Private Sub LFHighPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.LFHighPassFreqChanged
        myAmp.LFHighPass.Frequency = NewFreq
        myAmp.LFHighPass.WriteFilter()
    End Sub

    Private Sub LFHighPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.LFHighPassSlopeChanged
        myAmp.LFHighPass.Slope = NewSlope
        myAmp.LFHighPass.WriteFilter()
    End Sub

    Private Sub LFHighPassType_Changed(ByVal NewType As String) Handles BigPanel.LFHighPassTypeChanged
        myAmp.LFHighPass.Type = NewType
        myAmp.LFHighPass.WriteFilter()
    End Sub

    Private Sub LFLowPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.LFLowPassBypassClicked
        myAmp.LFLowPass.Bypass = BypassOn
        myAmp.LFLowPass.WriteFilter()
    End Sub

    Private Sub LFLowPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.LFLowPassFreqChanged
        myAmp.LFLowPass.Frequency = NewFreq
        myAmp.LFLowPass.WriteFilter()
    End Sub

    Private Sub LFLowPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.LFLowPassSlopeChanged
        myAmp.LFLowPass.Slope = NewSlope
        myAmp.LFLowPass.WriteFilter()
    End Sub

    Private Sub LFLowPassType_Changed(ByVal NewType As String) Handles BigPanel.LFLowPassTypeChanged
        myAmp.LFLowPass.Type = NewType
        myAmp.LFLowPass.WriteFilter()
    End Sub

    ''' <summary>
    ''' LF gain and polarity both go out through WriteGain.
    ''' </summary>
    Private Sub LFGain_Changed(ByVal NewGain As Double) Handles BigPanel.LFGainChanged
        myAmp.LFGain.Value = NewGain
        myAmp.LFGain.WriteGain()
    End Sub

    Private Sub LFGainPolarityInvert(ByVal Inverted As Boolean) Handles BigPanel.LFGainInvert
        myAmp.LFGain.PolarityInverted = Inverted
        myAmp.LFGain.WriteGain()
    End Sub

    ''' <summary>
    ''' The delay is stored and sent on its own.
    ''' </summary>
    Private Sub LFDelay_Changed(ByVal NewDelay As Double) Handles BigPanel.LFDelayChanged
        myAmp.LFDelay.Value = NewDelay
        myAmp.LFDelay.WriteDelay()
    End Sub

    ''' <summary>
    ''' The MF and HF handlers below mirror the LF ones, band for band.
    ''' </summary>
    Private Sub MFEQBandwidth_Changed(ByVal eqNum As Integer, ByVal NewBndw As Double) Handles BigPanel.MFEQBandwidthChanged
        myAmp.MFEqualizer(eqNum - 1).Bandwidth = NewBndw
        myAmp.MFEqualizer(eqNum - 1).WriteBandwidth()
    End Sub

    Private Sub MFEQFrequency_Changed(ByVal eqNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.MFEQFrequencyChanged
        myAmp.MFEqualizer(eqNum - 1).Frequency = NewFreq
        myAmp.MFEqualizer(eqNum - 1).WriteFrequency()
    End Sub

    ''' <summary>
    ''' As on LF, setting an MF band's gain un-bypasses it.
    ''' </summary>
    Private Sub MFEQGain_Changed(ByVal eqNum As Integer, ByVal NewGain As Double) Handles BigPanel.MFEQGainChanged
        myAmp.MFEqualizer(eqNum - 1).Gain = NewGain
        myAmp.MFEqualizer(eqNum - 1).Bypass = False
        myAmp.MFEqualizer(eqNum - 1).WriteGain()
    End Sub

    Private Sub MFHighPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.MFHighPassBypassClicked
        myAmp.MFHighPass.Bypass = BypassOn
        myAmp.MFHighPass.WriteFilter()
    End Sub

    Private Sub MFHighPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.MFHighPassFreqChanged
        myAmp.MFHighPass.Frequency = NewFreq
        myAmp.MFHighPass.WriteFilter()
    End Sub

    Private Sub MFHighPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.MFHighPassSlopeChanged
        myAmp.MFHighPass.Slope = NewSlope
        myAmp.MFHighPass.WriteFilter()
    End Sub

    Private Sub MFHighPassType_Changed(ByVal NewType As String) Handles BigPanel.MFHighPassTypeChanged
        myAmp.MFHighPass.Type = NewType
        myAmp.MFHighPass.WriteFilter()
    End Sub

    Private Sub MFLowPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.MFLowPassBypassClicked
        myAmp.MFLowPass.Bypass = BypassOn
        myAmp.MFLowPass.WriteFilter()
    End Sub

    Private Sub MFLowPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.MFLowPassFreqChanged
        myAmp.MFLowPass.Frequency = NewFreq
        myAmp.MFLowPass.WriteFilter()
    End Sub

    Private Sub MFLowPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.MFLowPassSlopeChanged
        myAmp.MFLowPass.Slope = NewSlope
        myAmp.MFLowPass.WriteFilter()
    End Sub

    Private Sub MFLowPassType_Changed(ByVal NewType As String) Handles BigPanel.MFLowPassTypeChanged
        myAmp.MFLowPass.Type = NewType
        myAmp.MFLowPass.WriteFilter()
    End Sub

    Private Sub MFGain_Changed(ByVal NewGain As Double) Handles BigPanel.MFGainChanged
        myAmp.MFGain.Value = NewGain
        myAmp.MFGain.WriteGain()
    End Sub

    Private Sub MFGainPolarityInvert(ByVal Inverted As Boolean) Handles BigPanel.MFGainInvert
        myAmp.MFGain.PolarityInverted = Inverted
        myAmp.MFGain.WriteGain()
    End Sub

    Private Sub MFDelay_Changed(ByVal NewDelay As Double) Handles BigPanel.MFDelayChanged
        myAmp.MFDelay.Value = NewDelay
        myAmp.MFDelay.WriteDelay()
    End Sub

    ''' <summary>
    ''' HF bands follow the same pattern as LF and MF.
    ''' </summary>
    Private Sub HFEQBandwidth_Changed(ByVal eqNum As Integer, ByVal NewBndw As Double) Handles BigPanel.HFEQBandwidthChanged
        myAmp.HFEqualizer(eqNum - 1).Bandwidth = NewBndw
        myAmp.HFEqualizer(eqNum - 1).WriteBandwidth()
    End Sub

    Private Sub HFEQFrequency_Changed(ByVal eqNum As Integer, ByVal NewFreq As Integer) Handles BigPanel.HFEQFrequencyChanged
        myAmp.HFEqualizer(eqNum - 1).Frequency = NewFreq
        myAmp.HFEqualizer(eqNum - 1).WriteFrequency()
    End Sub

    Private Sub HFEQGain_Changed(ByVal eqNum As Integer, ByVal NewGain As Double) Handles BigPanel.HFEQGainChanged
        myAmp.HFEqualizer(eqNum - 1).Gain = NewGain
        myAmp.HFEqualizer(eqNum - 1).Bypass = False
        myAmp.HFEqualizer(eqNum - 1).WriteGain()
    End Sub

    Private Sub HFHighPassBypass_Clicked(ByVal BypassOn As Boolean) Handles BigPanel.HFHighPassBypassClicked
        myAmp.HFHighPass.Bypass = BypassOn
        myAmp.HFHighPass.WriteFilter()
    End Sub

    Private Sub HFHighPassFreq_Changed(ByVal NewFreq As Integer) Handles BigPanel.HFHighPassFreqChanged
        myAmp.HFHighPass.Frequency = NewFreq
        myAmp.HFHighPass.WriteFilter()
    End Sub

    Private Sub HFHighPassSlope_Changed(ByVal NewSlope As Integer) Handles BigPanel.HFHighPassSlopeChanged
        myAmp.HFHighPass.Slope = NewSlope
        myAmp.HFHighPass.WriteFilter()
    End Sub

    Private Sub HFHighPassType_Changed(ByVal NewType As String) Handles BigPanel.HFHighPassTypeChanged
        myAmp.HFHighPass.Type = NewType
        myAmp.HFHighPass.WriteFilter()
    End Sub

    Private Sub HFGain_Changed(ByVal NewGain As Double) Handles BigPanel.HFGainChanged
        myAmp.HFGain.Value = NewGain
        myAmp.HFGain.WriteGain()
    End Sub

    Private Sub HFGainPolarityInvert(ByVal Inverted As Boolean) Handles BigPanel.HFGainInvert
        myAmp.HFGain.PolarityInverted = Inverted
        myAmp.HFGain.WriteGain()
    End Sub

    Private Sub HFDelay_Changed(ByVal NewDelay As Double) Handles BigPanel.HFDelayChanged
        myAmp.HFDelay.Value = NewDelay
        myAmp.HFDelay.WriteDelay()
    End Sub

    ''' <summary>
    ''' The inverse of the watts reference in SetMeterWatts: volts are the square root of P times R,
    ''' then converted to dB relative to Kv. For example, 50 W into 8 ohms is 20 V, which with Kv 1
    ''' is 26.02 dB. Without a model the function returns -100.
    ''' </summary>
    Private Function LimiterWattsToDB(ByVal LimPower As Double, ByVal channelNum As Integer) As Double
        If Not myAmp Is Nothing Then
            ' Math.Log10 of 0 is negative infinity, so 0 W returns that.
            Return 20 * Math.Log10(Math.Sqrt(LimPower * myAmp.NominalResistance(channelNum)) / myAmp.Kv(channelNum))
        Else : Return -100
        End If
    End Function

    ''' <summary>
    ''' LF excursion filter changes each send only the changed field.
    ''' </summary>
    Private Sub LFExcursion_BandwidthChanged(ByVal NewBndw As Double) Handles BigPanel.LFExcursionBandwidthChanged
        myAmp.LFExcursion.Bandwidth = NewBndw
        myAmp.LFExcursion.WriteBandwidth()
    End Sub

    Private Sub LFExcursion_FrequencyChanged(ByVal NewFreq As Integer) Handles BigPanel.LFExcursionFrequencyChanged
        myAmp.LFExcursion.Frequency = NewFreq
        myAmp.LFExcursion.WriteFrequency()
    End Sub

    Private Sub LFExcursion_GainChanged(ByVal NewGain As Double) Handles BigPanel.LFExcursionGainChanged
        myAmp.LFExcursion.Gain = NewGain
        myAmp.LFExcursion.WriteGain()
    End Sub

    ''' <summary>
    ''' The threshold is taken from the engineering panel's box by LFThermal_SetNewThreshold.
    ''' </summary>
    Private Sub LFThermal_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.LFThermalLimitChanged
        LFThermal_SetNewThreshold()
    End Sub

    ''' <summary>
    ''' Writes the threshold, reads it back from the device, and shows the read-back value.
    ''' </summary>
    Private Sub LFThermal_SetNewThreshold() Handles BigPanel.LFThermalSetNewLimit
        myAmp.LFThermal.Threshold = BigPanel._EngineeringPanel.LFThermalLimit.Value
        myAmp.LFThermal.WriteThresh()
        ' ReadThresh refreshes the model's Threshold from the device.
        myAmp.LFThermal.ReadThresh()
        ' The label is given the Double through an implicit conversion to text.
        BigPanel._EngineeringPanel.LFThermalCurrentThreshold.Text = myAmp.LFThermal.Threshold
    End Sub

    Private Sub LFThermal_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.LFThermalRatioChanged
        myAmp.LFThermal.Ratio = NewRatio
        myAmp.LFThermal.WriteRatio()
    End Sub

    Private Sub LFThermal_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.LFThermalAttackTimeChanged
        myAmp.LFThermal.AttackTime = NewAttack
        myAmp.LFThermal.WriteAttack()
    End Sub

    Private Sub LFThermal_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.LFThermalReleaseTimeChanged
        myAmp.LFThermal.ReleaseTime = NewRelease
        myAmp.LFThermal.WriteRelease()
    End Sub

    Private Sub LFThermal_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.LFThermalSoftKneeChanged
        myAmp.LFThermal.SoftKnee = NewKnee
        myAmp.LFThermal.WriteSoft()
    End Sub

    ''' <summary>
    ''' Bypass is stored and then sent with WriteBypass.
    ''' </summary>
    Private Sub LFThermal_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.LFThermalBypassChanged
        myAmp.LFThermal.Bypass = Bypass
        myAmp.LFThermal.WriteBypass()
    End Sub

    Private Sub LFPeak_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.LFPeakBypassChanged
        myAmp.LFPeak.Bypass = Bypass
        myAmp.LFPeak.WriteBypass()
    End Sub

    ''' <summary>
    ''' The peak limit, like the thermal one, is read from the engineering panel.
    ''' </summary>
    Private Sub LFPeak_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.LFPeakLimitChanged
        LFPeak_SetNewThreshold()
    End Sub

    ''' <summary>
    ''' The peak threshold is written, read back and shown the same way as the thermal threshold.
    ''' </summary>
    Private Sub LFPeak_SetNewThreshold() Handles BigPanel.LFPeakSetNewLimit
        myAmp.LFPeak.Threshold = BigPanel._EngineeringPanel.LFPeakLimit.Value
        myAmp.LFPeak.WriteThresh()
        myAmp.LFPeak.ReadThresh()
        BigPanel._EngineeringPanel.LFPeakCurrentThreshold.Text = myAmp.LFPeak.Threshold
    End Sub

    Private Sub LFPeak_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.LFPeakRatioChanged
        myAmp.LFPeak.Ratio = NewRatio
        myAmp.LFPeak.WriteRatio()
    End Sub

    Private Sub LFPeak_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.LFPeakAttackTimeChanged
        myAmp.LFPeak.AttackTime = NewAttack
        myAmp.LFPeak.WriteAttack()
    End Sub

    Private Sub LFPeak_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.LFPeakReleaseTimeChanged
        myAmp.LFPeak.ReleaseTime = NewRelease
        myAmp.LFPeak.WriteRelease()
    End Sub

    Private Sub LFPeak_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.LFPeakSoftKneeChanged
        myAmp.LFPeak.SoftKnee = NewKnee
        myAmp.LFPeak.WriteSoft()
    End Sub

    Private Sub LFLimterLowPassTypeChanged(ByVal NewType As String) Handles BigPanel.LFLimiterLowPassTypeChanged
        ' These limiter filter handlers need myAmp to be a CPx1v200; CType throws
        ' InvalidCastException for any other type. WriteAllValues sends every field of the filter
        ' after each single change.
        CType(myAmp, RCData.CPx1v200).LFLimitLowPass.Type = NewType
        CType(myAmp, RCData.CPx1v200).LFLimitLowPass.WriteAllValues()
    End Sub

    ''' <summary>
    ''' Each single change sends the whole filter.
    ''' </summary>
    Private Sub LFLimterLowPassSlopeChanged(ByVal NewSlope As Integer) Handles BigPanel.LFLimiterLowPassSlopeChanged
        CType(myAmp, RCData.CPx1v200).LFLimitLowPass.Slope = NewSlope
        CType(myAmp, RCData.CPx1v200).LFLimitLowPass.WriteAllValues()
    End Sub

    Private Sub LFLimterLowPassFreqChanged(ByVal NewFreq As Integer) Handles BigPanel.LFLimiterLowPassFrequencyChanged
        CType(myAmp, RCData.CPx1v200).LFLimitLowPass.Frequency = NewFreq
        CType(myAmp, RCData.CPx1v200).LFLimitLowPass.WriteAllValues()
    End Sub

    Private Sub LFLimterLowPassBypassClicked(ByVal NewBypass As Boolean) Handles BigPanel.LFLimiterLowPassBypassClicked
        CType(myAmp, RCData.CPx1v200).LFLimitLowPass.Bypass = NewBypass
        CType(myAmp, RCData.CPx1v200).LFLimitLowPass.WriteAllValues()
    End Sub

    ''' <summary>
    ''' On CIconyxv250 units the MF and HF excursion filters are kept equal: each MF change is
    ''' repeated on HF.
    ''' </summary>
    Private Sub MFExcursion_BandwidthChanged(ByVal NewBndw As Double) Handles BigPanel.MFExcursionBandwidthChanged
        myAmp.MFExcursion.Bandwidth = NewBndw
        myAmp.MFExcursion.WriteBandwidth()
        ' The HF handler is called directly, so it writes as well.
        If TypeOf myAmp Is RCData.CIconyxv250 Then HFExcursion_BandwidthChanged(NewBndw)
    End Sub

    Private Sub MFExcursion_FrequencyChanged(ByVal NewFreq As Integer) Handles BigPanel.MFExcursionFrequencyChanged
        myAmp.MFExcursion.Frequency = NewFreq
        myAmp.MFExcursion.WriteFrequency()
        If TypeOf myAmp Is RCData.CIconyxv250 Then HFExcursion_FrequencyChanged(NewFreq)
    End Sub

    Private Sub MFExcursion_GainChanged(ByVal NewGain As Double) Handles BigPanel.MFExcursionGainChanged
        myAmp.MFExcursion.Gain = NewGain
        myAmp.MFExcursion.WriteGain()
        If TypeOf myAmp Is RCData.CIconyxv250 Then HFExcursion_GainChanged(NewGain)
    End Sub

    Private Sub MFThermal_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.MFThermalBypassChanged
        myAmp.MFThermal.Bypass = Bypass
        myAmp.MFThermal.WriteBypass()
    End Sub

    ''' <summary>
    ''' The MF limits follow the LF pattern.
    ''' </summary>
    Private Sub MFThermal_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.MFThermalLimitChanged
        MFThermal_SetNewThreshold()
    End Sub

    Private Sub MFThermal_SetNewThreshold() Handles BigPanel.MFThermalSetNewLimit
        myAmp.MFThermal.Threshold = BigPanel._EngineeringPanel.MFThermalLimit.Value
        myAmp.MFThermal.WriteThresh()
        myAmp.MFThermal.ReadThresh()
        BigPanel._EngineeringPanel.MFThermalCurrentThreshold.Text = myAmp.MFThermal.Threshold
    End Sub

    Private Sub MFThermal_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.MFThermalRatioChanged
        myAmp.MFThermal.Ratio = NewRatio
        myAmp.MFThermal.WriteRatio()
    End Sub

    Private Sub MFThermal_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.MFThermalAttackTimeChanged
        myAmp.MFThermal.AttackTime = NewAttack
        myAmp.MFThermal.WriteAttack()
    End Sub

    Private Sub MFThermal_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.MFThermalReleaseTimeChanged
        myAmp.MFThermal.ReleaseTime = NewRelease
        myAmp.MFThermal.WriteRelease()
    End Sub

    Private Sub MFThermal_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.MFThermalSoftKneeChanged
        myAmp.MFThermal.SoftKnee = NewKnee
        myAmp.MFThermal.WriteSoft()
    End Sub

    Private Sub MFPeak_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.MFPeakBypassChanged
        myAmp.MFPeak.Bypass = Bypass
        myAmp.MFPeak.WriteBypass()
    End Sub

    Private Sub MFPeak_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.MFPeakLimitChanged
        MFPeak_SetNewThreshold()
    End Sub

    ''' <summary>
    ''' The MF peak threshold is written, read back and shown.
    ''' </summary>
    Private Sub MFPeak_SetNewThreshold() Handles BigPanel.MFPeakSetNewLimit
        myAmp.MFPeak.Threshold = BigPanel._EngineeringPanel.MFPeakLimit.Value
        myAmp.MFPeak.WriteThresh()
        myAmp.MFPeak.ReadThresh()
        BigPanel._EngineeringPanel.MFPeakCurrentThreshold.Text = myAmp.MFPeak.Threshold
    End Sub

    Private Sub MFPeak_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.MFPeakRatioChanged
        myAmp.MFPeak.Ratio = NewRatio
        myAmp.MFPeak.WriteRatio()
    End Sub

    Private Sub MFPeak_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.MFPeakAttackTimeChanged
        myAmp.MFPeak.AttackTime = NewAttack
        myAmp.MFPeak.WriteAttack()
    End Sub

    Private Sub MFPeak_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.MFPeakReleaseTimeChanged
        myAmp.MFPeak.ReleaseTime = NewRelease
        myAmp.MFPeak.WriteRelease()
    End Sub

    Private Sub MFPeak_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.MFPeakSoftKneeChanged
        myAmp.MFPeak.SoftKnee = NewKnee
        myAmp.MFPeak.WriteSoft()
    End Sub

    Private Sub MFLimterHighPassTypeChanged(ByVal NewType As String) Handles BigPanel.MFLimiterHighPassTypeChanged
        ' Cast to CPx1v200 as in the LF limiter low-pass handlers; any other amp type throws.
        CType(myAmp, RCData.CPx1v200).MFLimitHighPass.Type = NewType
        CType(myAmp, RCData.CPx1v200).MFLimitHighPass.WriteAllValues()
    End Sub

    Private Sub MFLimterHighPassSlopeChanged(ByVal NewSlope As Integer) Handles BigPanel.MFLimiterHighPassSlopeChanged
        CType(myAmp, RCData.CPx1v200).MFLimitHighPass.Slope = NewSlope
        CType(myAmp, RCData.CPx1v200).MFLimitHighPass.WriteAllValues()
    End Sub

    Private Sub MFLimterHighPassFreqChanged(ByVal NewFreq As Integer) Handles BigPanel.MFLimiterHighPassFrequencyChanged
        CType(myAmp, RCData.CPx1v200).MFLimitHighPass.Frequency = NewFreq
        CType(myAmp, RCData.CPx1v200).MFLimitHighPass.WriteAllValues()
    End Sub

    Private Sub MFLimterHighPassBypassClicked(ByVal NewBypass As Boolean) Handles BigPanel.MFLimiterHighPassBypassClicked
        CType(myAmp, RCData.CPx1v200).MFLimitHighPass.Bypass = NewBypass
        CType(myAmp, RCData.CPx1v200).MFLimitHighPass.WriteAllValues()
    End Sub

    ''' <summary>
    ''' HF excursion changes also arrive here from the MF handlers on CIconyxv250 units.
    ''' </summary>
    Private Sub HFExcursion_BandwidthChanged(ByVal NewBndw As Double) Handles BigPanel.HFExcursionBandwidthChanged
        myAmp.HFExcursion.Bandwidth = NewBndw
        myAmp.HFExcursion.WriteBandwidth()
    End Sub

    Private Sub HFExcursion_FrequencyChanged(ByVal NewFreq As Integer) Handles BigPanel.HFExcursionFrequencyChanged
        myAmp.HFExcursion.Frequency = NewFreq
        myAmp.HFExcursion.WriteFrequency()
    End Sub

    Private Sub HFExcursion_GainChanged(ByVal NewGain As Double) Handles BigPanel.HFExcursionGainChanged
        myAmp.HFExcursion.Gain = NewGain
        myAmp.HFExcursion.WriteGain()
    End Sub

    Private Sub HFThermal_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.HFThermalBypassChanged
        myAmp.HFThermal.Bypass = Bypass
        myAmp.HFThermal.WriteBypass()
    End Sub

    Private Sub HFThermal_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.HFThermalLimitChanged
        HFThermal_SetNewThreshold()
    End Sub

    Private Sub HFThermal_SetNewThreshold() Handles BigPanel.HFThermalSetNewLimit
        myAmp.HFThermal.Threshold = BigPanel._EngineeringPanel.HFThermalLimit.Value
        myAmp.HFThermal.WriteThresh()
        myAmp.HFThermal.ReadThresh()
        BigPanel._EngineeringPanel.HFThermalCurrentThreshold.Text = myAmp.HFThermal.Threshold
    End Sub

    Private Sub HFThermal_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.HFThermalRatioChanged
        myAmp.HFThermal.Ratio = NewRatio
        myAmp.HFThermal.WriteRatio()
    End Sub

    Private Sub HFThermal_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.HFThermalAttackTimeChanged
        myAmp.HFThermal.AttackTime = NewAttack
        myAmp.HFThermal.WriteAttack()
    End Sub

    Private Sub HFThermal_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.HFThermalReleaseTimeChanged
        myAmp.HFThermal.ReleaseTime = NewRelease
        myAmp.HFThermal.WriteRelease()
    End Sub

    Private Sub HFThermal_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.HFThermalSoftKneeChanged
        myAmp.HFThermal.SoftKnee = NewKnee
        myAmp.HFThermal.WriteSoft()
    End Sub

    Private Sub HFPeak_BypassChanged(ByVal Bypass As Boolean) Handles BigPanel.HFPeakBypassChanged
        myAmp.HFPeak.Bypass = Bypass
        myAmp.HFPeak.WriteBypass()
    End Sub

    Private Sub HFPeak_LimitChanged(ByVal NewLimit As Double) Handles BigPanel.HFPeakLimitChanged
        HFPeak_SetNewThreshold()
    End Sub

#Region "Member Variables"

#End Region

#Region "Events"
#End Region

#Region "Properties"

#End Region

    ''' <summary>
    ''' The panel value is converted to Double for the model.
    ''' </summary>
    Private Sub HFPeak_SetNewThreshold() Handles BigPanel.HFPeakSetNewLimit
        myAmp.HFPeak.Threshold = CType(BigPanel._EngineeringPanel.HFPeakLimit.Value, Double)
        myAmp.HFPeak.WriteThresh()
        myAmp.HFPeak.ReadThresh()
        BigPanel._EngineeringPanel.HFPeakCurrentThreshold.Text = myAmp.HFPeak.Threshold
    End Sub

    Private Sub HFPeak_RatioChanged(ByVal NewRatio As Integer) Handles BigPanel.HFPeakRatioChanged
        ' The integer ratio is stored as a Double.
        myAmp.HFPeak.Ratio = CType(NewRatio, Double)
        myAmp.HFPeak.WriteRatio()
    End Sub

    Private Sub HFPeak_AttackTimeChanged(ByVal NewAttack As Double) Handles BigPanel.HFPeakAttackTimeChanged
        myAmp.HFPeak.AttackTime = NewAttack
        myAmp.HFPeak.WriteAttack()
    End Sub

    Private Sub HFPeak_ReleaseTimeChanged(ByVal NewRelease As Double) Handles BigPanel.HFPeakReleaseTimeChanged
        myAmp.HFPeak.ReleaseTime = NewRelease
        myAmp.HFPeak.WriteRelease()
    End Sub

    Private Sub HFPeak_SoftKneeChanged(ByVal NewKnee As Double) Handles BigPanel.HFPeakSoftKneeChanged
        myAmp.HFPeak.SoftKnee = NewKnee
        myAmp.HFPeak.WriteSoft()
    End Sub

    ''' <summary>
    ''' The order is DSP to flash, then CalriLix to flash, then the file. Each step stops at the
    ''' first failure, so the file only holds settings the device has already stored. Only
    ''' StatusCode 1 counts as success.
    ''' </summary>
    Private Sub PullBinFile() Handles BigPanel.PullBinButtonClick
        Dim save As SaveFileDialog = New SaveFileDialog()
        ' The dialog opens on the desktop folder.
        save.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        save.Filter = "Bin files (*.bin)|*.bin|All files (*.*)|*.*"
        save.AddExtension = True
        ' Cancelling the dialog does nothing.
        If (save.ShowDialog() = DialogResult.OK) Then
            Me.Cursor = Cursors.WaitCursor
            ' Refresh paints the wait cursor before the blocking steps.
            Me.Refresh()
            BigPanel._EngineeringPanel.SaveStatusLabel.Text = "Saving current settings to DSP..."
            ' Each status line is repainted before its step runs, since the steps block the UI
            ' thread.
            BigPanel._EngineeringPanel.SaveStatusLabel.Refresh()
            ' SaveToDSP(False) returns its job status directly; False passes showError as False,
            ' so the save's own completion handler shows no message box.
            Dim status As RCData.FirmwareJobProgress = myAmp.SaveToDSP(False)
            ' Only StatusCode 1 counts as success.
            If status.StatusCode <> 1 Then
                MsgBox("There was an error saving DSP data to Flash.", MsgBoxStyle.MsgBoxSetForeground)
                BigPanel._EngineeringPanel.SaveStatusLabel.Text = ""
                Me.Cursor = Cursors.Default
            Else
                BigPanel._EngineeringPanel.SaveStatusLabel.Text = "Saving Calrilix Settings to flash..."
                ' ForceCNFlashWrite returns False on failure.
                If Not myAmp.ForceCNFlashWrite() Then
                    MsgBox("There was an error saving Calrilix settings to Flash.", MsgBoxStyle.MsgBoxSetForeground)
                    BigPanel._EngineeringPanel.SaveStatusLabel.Text = ""
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                BigPanel._EngineeringPanel.SaveStatusLabel.Text = "Retrieving device data to save to file..."
                BigPanel._EngineeringPanel.SaveStatusLabel.Refresh()
                ' PullBinFile returns whether the file was written.
                Dim res = myAmp.PullBinFile(save.FileName)
                If Not res Then
                    MsgBox("There was an error saving device data to file.", MsgBoxStyle.MsgBoxSetForeground)
                    BigPanel._EngineeringPanel.SaveStatusLabel.Text = ""
                    Me.Cursor = Cursors.Default
                Else
                    MsgBox("Saving device data to file was successful!", MsgBoxStyle.MsgBoxSetForeground)
                    BigPanel._EngineeringPanel.SaveStatusLabel.Text = ""
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub


 ''' <summary>
 ''' Closes the big view. An unlocked, assigned unit with unsaved DSP changes prompts a save, which
 ''' runs on a pool thread while the save button is turned off at once. The tile then shrinks to
 ''' tiny (openingTab above 0) or routing (openingTab 0), open parent groups shift their children
 ''' back, and ItemClosed is raised.
 ''' </summary>
 Private Sub SizeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.SizeButtonClick
  ' The prompt needs the save button enabled and visible, no password, and an assigned unit.
  If BigPanel.saveToDSPButton.Enabled And BigPanel.saveToDSPButton.Visible And myAmp.Password = "" And myAmp.MACAddress(0) <> "" Then
   ' Answering No leaves the changes unsaved and still closes the view.
   If MsgBox("Speaker '" & myAmp.Name & "' has DSP variable changes that have not been saved to its flash. If power is lost, those settings will be erased. Would you like to save the DSP settings now?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
    Me.Cursor = Cursors.WaitCursor
    ' amptemp holds the unit as it was at the click, so the pool thread saves that unit even if
    ' myAmp is later replaced.
    Dim amptemp As RCData.IAmp = Me.myAmp
    ' The save result comes back through the SaveComplete event.
    ThreadPool.UnsafeQueueUserWorkItem(Sub(state) amptemp.SaveToDSP(False), Nothing)

    ' The button is turned off without waiting for the save to finish.
    BigPanel.saveToDSPButton.Enabled = False
    Me.Cursor = Cursors.Default
   End If
  End If

  ' openingTab above 0 closes to the tiny view, and 0 to the routing view.
  If openingTab > 0 Then
   SetForTiny()
  Else
   SetForRouting()
  End If

  'This code retracts all the parents of the amp (if they are open).
  Dim tempParent As RCData.IGroup = myAmp.Parent
  Dim tempItem As SystemGroupItem
  ' Walks up the IGroup chain to, but not including, the top group, the one whose Parent is
  ' Nothing. Each group tile is found by name among this tile's siblings.
  While tempParent.Parent IsNot Nothing
   ' The control is converted implicitly to SystemGroupItem.
   tempItem = Me.Parent.Controls.Item(tempParent.name)
   ' Only open groups shift their children.
   If CType(tempItem, Group).GroupOpen Then
    CType(tempItem, Group).ShiftKids()
   End If
   ' The walk moves one level up on each pass.
   tempParent = tempParent.Parent
  End While
  ' ItemClosed is raised after the shrink and the shifts.
  RaiseEvent ItemClosed(Me)

 End Sub

#Region "Amp Display Configuration"
 ''' <summary>
 ''' Small and tiny are the same view.
 ''' </summary>
 Public Overrides Sub SetForSmall()
  SetForTiny()
 End Sub

 ''' <summary>
 ''' Shows only the tiny panel and sizes the tile to it. Units outside a CICArray stop the big-view
 ''' polling (meters, LEDs and compressor), return to limiter polling, and have MaxBlown set to 3.
 ''' Members of an array leave their polling to the array.
 ''' </summary>
 Public Overrides Sub SetForTiny()
  ' The big panel is hidden first.
  BigPanel.Visible = False
  TinyPanel.Location = New Point(0, 0)
  ' The tile takes exactly the tiny panel's size.
  Me.Size = TinyPanel.Size
  TinyPanel.Visible = True


  'start stop controls
  If Not (myAmp.Parent Is Nothing) AndAlso TypeOf myAmp.Parent Is RCData.CICArray Then
  Else
   ' The empty Then branch above means array members skip this block.
   myAmp.StopMeters()
   myAmp.StopLEDs()
   myAmp.StopCompressor()
   myAmp.StartLimiters()
   ' MaxBlown is 3 in the small views and 45 in the big view.
   myAmp.MaxBlown = 3
   ' The IO page refresh is stopped only here, not in SetForRouting.
   IOPageTimer.Stop()
  End If
 End Sub

 ''' <summary>
 ''' Shows only the routing panel, with the same polling changes as SetForTiny except that the IO
 ''' timer is left running.
 ''' </summary>
 Public Sub SetForRouting()
  TinyPanel.Visible = False
  BigPanel.Visible = False
  RoutingPanel.Location = New Point(0, 0)
  Me.Size = RoutingPanel.Size
  RoutingPanel.Visible = True


  'start stop controls
  If Not myAmp.Parent Is Nothing AndAlso TypeOf myAmp.Parent Is RCData.CICArray Then
  Else
   ' Array members skip these calls, as in SetForTiny.
   myAmp.StopMeters()
   myAmp.StopLEDs()
   myAmp.StopCompressor()
   myAmp.StartLimiters()
   myAmp.MaxBlown = 3
  End If

 End Sub

 ''' <summary>
 ''' Opens the big view on openingTab. The tab is selected, the side data resynced and the tab logic
 ''' triggered. LEDs start for tab 0 and the compressor for tab 1, MaxBlown is raised to 45, and
 ''' limiter polling is swapped for meter polling.
 ''' </summary>
 Public Overrides Sub SetForBig()
  ' Bringing the tile to the front keeps the large view above its neighbours.
  Me.BringToFront()

  ' The tab is changed only when it differs from openingTab.
  If openingTab <> BigPanel.MainTabs.SelectedIndex Then BigPanel.MainTabs.SelectedIndex = openingTab

  ' SyncSideData fills the side panel before it is shown.
  SyncSideData()
  ' TriggerTabSelect runs the selected tab's setup.
  BigPanel.TriggerTabSelect()

  ' LEDs and compressor polling start only for their own tabs.
  If openingTab = 0 Then myAmp.StartLEDs()
  If openingTab = 1 Then myAmp.StartCompressor()
  ' MaxBlown is 45 while the big view is open.
  myAmp.MaxBlown = 45

  TinyPanel.Visible = False
  RoutingPanel.Visible = False

  ' The tile takes the big panel's size.
  Me.Size = BigPanel.Size
  BigPanel.Visible = True

  ' Limiters stop and meters start, the reverse of SetForTiny.
  myAmp.StopLimiters()
  myAmp.StartMeters()

  ' The listener state is redrawn when the About tab is open.
  EnterAboutMePage()

 End Sub

 ''' <summary>
 ''' LEDs run only on the IO tab and the compressor only on the Filters tab. Every tab change
 ''' resyncs the panel and then runs that tab's own refresh.
 ''' </summary>
 Private Sub MainTabs_TabSelected() Handles BigPanel.MainTabs_TabSelected
  ' Leaving the IO tab stops the LEDs.
  If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabIO) Then
   myAmp.StartLEDs()
  Else
   myAmp.StopLEDs()
  End If

  If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) Then
   myAmp.StartCompressor()
  Else
   myAmp.StopCompressor()
  End If

  ' SyncPanelToAmp runs for every tab.
  BigPanel.SyncPanelToAmp(myAmp)

  ' The Filters tab redraws the Bypass All button.
  If BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabFilters) Then
   CheckBypassAll()
  ElseIf BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabSuperviseIC) Then
   ' The IC Supervise tab redraws the temperature and the column lights.
   ChangeTheTemp()
   ICOpenDriverDataReady()
  ElseIf BigPanel.MainTabs.SelectedTab.Equals(BigPanel.TabAbout) Then
   EnterAboutMePage()
  End If

 End Sub

 ''' <summary>
 ''' Shows the listen-to-me state on the Supervise tab: lit when this item is the listenee, with the
 ''' listener's gain, and the listener box checked when this item is the listener. It does nothing
 ''' while another tab is selected or the tile is not on the canvas.
 ''' </summary>
 Private Sub EnterAboutMePage()
  ' The listener and listenee are read from the canvas this tile sits on.
  If Not BigPanel.MainTabs.SelectedTab Is BigPanel.TabAbout OrElse BigPanel._SupervisePanel Is Nothing OrElse Not TypeOf MyBase.Parent Is SystemGroupCustomContainerControl Then Exit Sub
  ' A listenee or listener that is not an Amp would throw on this conversion.
  Dim amp_listenee As Amp = CType(MyBase.Parent, SystemGroupCustomContainerControl).ListeneeItem
  Dim amp_listener As Amp = CType(MyBase.Parent, SystemGroupCustomContainerControl).ListenerItem

  ' The listen button lights only on the listenee's own tile.
  If Equals(amp_listenee, Me) Then
   BigPanel._SupervisePanel.ListenToMeButton.BackgroundImage = My.Resources.listen_on
   ' The gain comes from the listener's model.
   Dim gain As Double = amp_listener.myAmp.UserGain.Value
   If Not (Equals(amp_listenee.BigPanel._SupervisePanel, Nothing)) Then
    ' The slider covers 0 down to -51: a gain from -51 (exclusive) to 0 is shown as is, and any
    ' other gain pins the slider at -51. For example, -20 shows -20 and +3 shows -51.
    If (gain <= 0 And gain > -51) Then
     BigPanel._SupervisePanel.ListenerGainSlider.Value = CInt(amp_listener.myAmp.UserGain.Value)
    Else
     BigPanel._SupervisePanel.ListenerGainSlider.Value = -51
    End If
    ' The box shows the exact gain either way.
    BigPanel._SupervisePanel.ListenerGainUpDown.Value = amp_listener.myAmp.UserGain.Value
   End If

  End If
  ' The listener box is checked only on the listener's own tile.
  BigPanel._SupervisePanel.ListenerCheck.Checked = Equals(amp_listener, Me)
 End Sub
#End Region

 ''' <summary>
 ''' Accepts an IAmp, a network tree node, or an ArrayList of wrapped tree nodes whose first node is
 ''' an amp under "Network". Tree nodes are detached and removed from the tree. The dropped unit is
 ''' then brought online and compared with this tile's model, and the user chooses which settings to
 ''' keep.
 ''' </summary>
 Private Sub SystemAmpItem_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RoutingPanel.DragDrop, TinyPanel.DragDrop
  Dim goodToGo As Boolean = False
  ' The top-level form has to be a SpeakerNetForm.
  Dim conTitle As SpeakerNetForm = CType(Me.TopLevelControl, SpeakerNetForm)
  Dim tempAmp As RCData.IAmp = Nothing
  Dim tempNode As CSpeakerTreeNode = Nothing
  ' A dropped IAmp is taken as is.
  If e.Data.GetDataPresent(GetType(RCData.IAmp)) Then
   tempAmp = e.Data.GetData(GetType(RCData.IAmp))
   goodToGo = True
  ElseIf e.Data.GetDataPresent(GetType(CSpeakerTreeNode)) Then
   ' A tree node must be an amp node directly under the "Network" node.
   tempNode = e.Data.GetData(GetType(CSpeakerTreeNode))
   ' And evaluates both sides, so Parent is read even for other node types.
   If tempNode.Type = CSpeakerTreeNode.NodeType.AmpNode And tempNode.Parent.Equals(conTitle.SystemView.Nodes("Network")) Then
    tempAmp = tempNode.MyObject
    ' The node gives up its object before it is removed.
    tempNode.MyObject = Nothing
    tempNode.Remove()
    goodToGo = True
   End If
  ElseIf e.Data.GetDataPresent(GetType(ArrayList)) Then
   ' In an ArrayList drop only the first wrapped node is used.
   tempNode = CType(CType(CType(e.Data.GetData(GetType(System.Collections.ArrayList).ToString, True), ArrayList)(0), MWControlSuite.MWTreeNodeWrapper).Node, CSpeakerTreeNode)
   If tempNode.Type = CSpeakerTreeNode.NodeType.AmpNode And tempNode.Parent.Equals(conTitle.SystemView.Nodes("Network")) Then
    tempAmp = tempNode.MyObject
    tempNode.MyObject = Nothing
    tempNode.Remove()
    goodToGo = True
   End If
  End If
  ' Nothing happens unless one of the three forms matched.
  If goodToGo Then
   TopLevelControl.Cursor = System.Windows.Forms.Cursors.WaitCursor
   ' For IIconyx units the dropped unit's slaves are found first.
   If TypeOf tempAmp Is RCData.IIconyx Then
    CType(tempAmp, RCData.IIconyx).FindSlaves()
    ' The real and virtual arrays must have the same number of 8-driver columns; otherwise the
    ' drop is refused.
    If CType(tempAmp, RCData.IIconyx).Drivers / 8 <> CType(myAmp, RCData.IIconyx).Drivers / 8 Then
     MsgBox("The size of the real array is different than the virtual one. Assignment cannot continue.")
     TopLevelControl.Cursor = System.Windows.Forms.Cursors.Default
     Exit Sub
    End If
   End If
   ' The dropped unit is marked alive and not killed before its values are pulled.
   tempAmp.alive = True
   tempAmp.Killed = False
   Dim tempIconyx As RCData.CIconyx = TryCast(tempAmp, RCData.CIconyx)
   ' A CIconyx has its AutoResetEvent signalled.
   If tempIconyx IsNot Nothing Then tempIconyx.AutoResetEvent.Set()
   ' Values are pulled only when there is no IP conflict.
   If Not tempAmp.IPConflict Then
    tempAmp.pullAllValues(Nothing)
   End If
   ' When the settings differ, the user picks. Equal settings adopt the dropped unit's object.
   If Not myAmp.DSPEquals(tempAmp) Then
    ' The dialog returns Yes or No.
    Dim dataMissResult As MsgBoxResult = DataMismatchDialog.ShowDialog
    ' Yes keeps this tile's model and moves the dropped unit's address, latency, rate and comm
    ' controller onto it, then starts pushing the model's values to the unit.
    If dataMissResult = MsgBoxResult.Yes Then
     ' Only the first MAC entry is copied.
     myAmp.MACAddress(0) = tempAmp.MACAddress(0)
     myAmp.IPAddress = tempAmp.IPAddress
     myAmp.Latency = tempAmp.Latency
     myAmp.SampleRate = tempAmp.SampleRate
     ' The model takes over the dropped unit's comm controller.
     myAmp.CommController = tempAmp.CommController
     ' The serial object is destroyed under the dropped unit's MAC and then created again under
     ' the same MAC, now for myAmp.
     tempAmp.CommController.DestroySerialObject(tempAmp.MACAddress(0))

     ' CreateSerialObject uses myAmp's MAC, which was just copied.
     myAmp.CommController.CreateSerialObject(myAmp.MACAddress(0))

     myAmp.alive = True
     myAmp.Killed = False
     ' The push thread sends the kept model's values to the unit.
     myAmp.StartPushThread()
    ElseIf dataMissResult = MsgBoxResult.No Then
     ' No replaces the model with the dropped unit's own object.
     tempAmp.CommController.DestroySerialObject(tempAmp.MACAddress(0))
     ' ReplaceAmp passes the myAmp field ByRef, so a handler could reassign it before the line
     ' below.
     RaiseEvent ReplaceAmp(myAmp, tempAmp)
     ' Assigning myAmp moves every Handles myAmp clause to the new object.
     myAmp = tempAmp
     myAmp.CommController.CreateSerialObject(myAmp.MACAddress(0))
    End If
   Else
    ' With equal settings the dropped unit's object is adopted the same way.
    tempAmp.CommController.DestroySerialObject(tempAmp.MACAddress(0))
    RaiseEvent ReplaceAmp(myAmp, tempAmp)
    myAmp.CommController.CreateSerialObject(myAmp.MACAddress(0))
    ' Here myAmp is replaced after the serial object is created.
    myAmp = tempAmp
   End If

   TopLevelControl.Cursor = System.Windows.Forms.Cursors.Default
   Invalidate()
   ' DraggedAddition sets up and resyncs the tile for whichever model is now in use.
   DraggedAddition()

  End If

 End Sub

 ''' <summary>
 ''' Only an unassigned tile accepts a drop, and only of a unit with the same UnitModel. The tile is
 ''' selected as soon as the drag enters.
 ''' </summary>
 Private Sub SystemAmpItem_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RoutingPanel.DragEnter, TinyPanel.DragEnter
  ' SetSelected runs for every drag, whatever it carries.
  SetSelected()
  Dim tempAmp As RCData.IAmp = Nothing
  ' The MAC check is repeated in each test, so an assigned tile finds no candidate.
  If myAmp.MACAddress(0) = "" And e.Data.GetDataPresent(GetType(RCData.IAmp)) Then
   tempAmp = e.Data.GetData(GetType(RCData.IAmp))
  ElseIf myAmp.MACAddress(0) = "" And e.Data.GetDataPresent(GetType(CSpeakerTreeNode)) Then
   tempAmp = CType(e.Data.GetData(GetType(CSpeakerTreeNode)), CSpeakerTreeNode).MyObject
  ElseIf myAmp.MACAddress(0) = "" And e.Data.GetDataPresent(GetType(ArrayList)) Then
   Dim nodeList As ArrayList = e.Data.GetData(GetType(System.Collections.ArrayList).ToString, True)
   ' An ArrayList drag is accepted only when it holds exactly one node.
   If nodeList.Count = 1 Then tempAmp = CType(CType(nodeList(0), MWControlSuite.MWTreeNodeWrapper).Node, CSpeakerTreeNode).MyObject
  End If
  If Not Equals(tempAmp, Nothing) Then
   ' Move is allowed only for a matching unit model.
   If myAmp.UnitModel = tempAmp.UnitModel Then
    e.Effect = DragDropEffects.Move
   Else
    e.Effect = DragDropEffects.None
   End If
  Else
   e.Effect = DragDropEffects.None
  End If
 End Sub

 ''' <summary>
 ''' Leaving the tile drops the selection that DragEnter set.
 ''' </summary>
 Private Sub SystemAmpItem_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.DragLeave, TinyPanel.DragLeave
  Selected = False
 End Sub

#Region "RoutingContextMenuHooks"

    ''' <summary>
    ''' Starts LED polling while the routing menu is open; it is stopped when the menu closes. In
    ''' each CN input menu all checks are cleared. Then the input's first IO assignment, when its
    ''' receiver is 1 or 2 and its channel 1 to 8, is checked in that menu and disabled in the other
    ''' input's menu.
    ''' </summary>
    Private Sub ContextMenuOpening() Handles RoutingPanel.ContextMenuOpening

        ' LEDs keep the status colours current while the menu is open.
        myAmp.StartLEDs()

        ' F is the CN input, 1 or 2.
        For F As Integer = 1 To 2
            Dim MyMenuItem As System.Windows.Forms.ToolStripMenuItem = CType(RoutingPanel.RoutingContextMenuStrip.Items("CalrilixInputMenu" & F), System.Windows.Forms.ToolStripMenuItem)
            Dim OtherMenuItem As System.Windows.Forms.ToolStripMenuItem = CType(RoutingPanel.RoutingContextMenuStrip.Items("CalrilixInputMenu" & (F Mod 2 + 1)), System.Windows.Forms.ToolStripMenuItem)
            For Each item As System.Windows.Forms.ToolStripItem In MyMenuItem.DropDownItems
                If TypeOf item Is System.Windows.Forms.ToolStripMenuItem Then
                    Dim M As System.Windows.Forms.ToolStripMenuItem = CType(item, System.Windows.Forms.ToolStripMenuItem)
                    M.Checked = False
                End If
            Next
            If myAmp.RxBundles.IOAssignments(F).Count > 0 Then
                Dim CN As New Integer
                Dim R As New Integer
                R = myAmp.RxBundles.IOAssignments(F).Item(0).Transceiver
                CN = myAmp.RxBundles.IOAssignments(F).Item(0).Channel
                If (R > 0 And R <= 2) And (CN > 0 And CN <= 8) Then
                    CType(MyMenuItem.DropDownItems.Item("CN" & F & "R" & R & "Ch" & CN), System.Windows.Forms.ToolStripMenuItem).Checked = True
                    CType(OtherMenuItem.DropDownItems.Item("CN" & (F Mod 2 + 1) & "R" & R & "Ch" & CN), System.Windows.Forms.ToolStripMenuItem).Enabled = False
                End If
            End If
        Next

        RoutingPanel.RoutingContextMenuStrip.CN1R1Title.Text = "Receiver 1 - Bundle " & myAmp.RxBundles.BundleNum(1)
        RoutingPanel.RoutingContextMenuStrip.CN2R1Title.Text = "Receiver 1 - Bundle " & myAmp.RxBundles.BundleNum(1)
        RoutingPanel.RoutingContextMenuStrip.CN1R2Title.Text = "Receiver 2 - Bundle " & myAmp.RxBundles.BundleNum(2)
        RoutingPanel.RoutingContextMenuStrip.CN2R2Title.Text = "Receiver 2 - Bundle " & myAmp.RxBundles.BundleNum(2)
    End Sub

    Private Sub ContextMenuClosing() Handles RoutingPanel.ContextMenuClosing
        myAmp.StopLEDs()
    End Sub

    Private Sub NewSampleRateSetting(ByVal NewRate As Integer) Handles RoutingPanel.NewSampleRateSelect

        If (NewRate = 96000) Or (NewRate = 48000) Then
            myAmp.SampleRate = NewRate
            If myAmp.SetModeRate(True) Then
                MsgBox("New Sample Rate set. Please restart your DALROTO device for setting to take effect.", MsgBoxStyle.MsgBoxSetForeground)
            Else
                MsgBox("Error setting new Sample Rate.", MsgBoxStyle.MsgBoxSetForeground)
            End If
        End If
    End Sub

    Private Sub NewLatencySetting(ByVal NewLatency As RCData.IAmp.LatencyType) Handles RoutingPanel.NewLatencySelect
        If Not NewLatency.Equals(Nothing) Then

            Dim results As Boolean = True
            Me.TopLevelControl.Cursor = System.Windows.Forms.Cursors.WaitCursor
            If BigPanel.saveToDSPButton.Enabled Then
                Dim result As MsgBoxResult = MsgBox("Changing the Latency will involve resetting your device. You have made changes that will be lost upon reset. Would you like to save your changes to the DSP now?", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.YesNo)
                If result = MsgBoxResult.Yes Then
                    BigPanel.saveToDSPButton.Enabled = False
                    myAmp.SaveToDSP(False)
                Else
                    results = False
                End If
            End If


            myAmp.Latency = NewLatency

            If myAmp.SetModeRate(True) Then
                SetDirty.Invoke()
                If Not results Then
                    Dim tempIconyx As RCData.CIconyx = TryCast(myAmp, RCData.CIconyx)
                    If tempIconyx IsNot Nothing Then tempIconyx.AutoResetEvent.Set()
                    myAmp.PullAllValues(Nothing)

                    SyncAmpControls()
                End If
                MsgBox("New Latency set.", MsgBoxStyle.MsgBoxSetForeground)
            Else

                SyncAmpControls()

                MsgBox("Error setting new Latency.", MsgBoxStyle.MsgBoxSetForeground)
            End If

            Me.TopLevelControl.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub NewRxChannel(ByVal RxNum As Integer, ByVal NewChannelNum As Integer) Handles RoutingPanel.NewRxChannelChosen

    End Sub

    Private Sub NewRxBundle(ByVal RxNum As Integer, ByVal NewBundleNum As Integer) Handles RoutingPanel.NewRxBundleChosen, BigPanel.CNRxBundleChanged

        If Not myAmp.RxBundles.SetBundle(RxNum, NewBundleNum) Then
            MsgBox("Error setting Receiver " & RxNum & " to Bundle " & NewBundleNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        Else
            If RxNum = 1 Then
                RoutingPanel.RxContextMenuStrip1.NewBundleItem.Text = NewBundleNum
            End If
            If RxNum = 2 Then
                RoutingPanel.RxContextMenuStrip2.NewBundleItem.Text = NewBundleNum
            End If
        End If
    End Sub

    Private Sub DisableRx(ByVal RxNum As Integer) Handles RoutingPanel.DisableRx
        If Not myAmp.RxBundles.SetBundle(RxNum, 0) Then
            MsgBox("Error disabling Receiver " & RxNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        Else
            If RxNum = 1 Then
            End If
            If RxNum = 2 Then
            End If
            Dim temp As System.Windows.Forms.Button = CType(RoutingPanel.Controls("Rx" & RxNum), System.Windows.Forms.Button)
            temp.BackgroundImage = My.Resources.in_off
            CType(Parent, DALROTO.SystemGroupCustomContainerControl).CNCanvas.RemoveByRx(temp)
            Parent.Refresh()
        End If
    End Sub

    Private Sub NewTxResolution(ByVal TxNum As Integer, ByVal ChannelNum As Integer, ByVal NewResolution As RCData.IBundles.BitResolution) Handles BigPanel.CNTxBRChanged
        If Not myAmp.TxBundles.SetResolution(TxNum, ChannelNum, NewResolution) Then
            MsgBox("Error setting new bit resolution on Transmitter " & TxNum & ", Channel " & ChannelNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        End If
    End Sub

    Private Sub NewTxBundle(ByVal TxNum As Integer, ByVal NewBundleNum As Integer) Handles RoutingPanel.NewTxBundleChosen, BigPanel.CNTxBundleChanged

        If Not myAmp.TxBundles.SetBundle(TxNum, NewBundleNum) Then
            MsgBox("Error setting Transmitter " & TxNum & " to Bundle " & NewBundleNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        ElseIf RoutingPanel.Controls("Tx" & TxNum).BackColor <> System.Drawing.Color.Green Then
            With CType(Me.Parent, SystemGroupCustomContainerControl)
             .HideLines()
             .ClearLines()
             .ClearConnectedColors()
             .DrawLines(CType(RoutingPanel.Controls("Tx" & TxNum), System.Windows.Forms.Button), NewBundleNum)

            End With
            If TxNum = 1 Then
                RoutingPanel.TxContextMenuStrip1.NewBundleItem.Text = NewBundleNum
            End If
            If TxNum = 2 Then
                RoutingPanel.TxContextMenuStrip2.NewBundleItem.Text = NewBundleNum
            End If
        End If
    End Sub
    Private Sub NewTxMaxUnicast(ByVal TxNum As Integer, ByVal NewMaxUnicast As Integer) Handles RoutingPanel.NewTxMaxUnicastChosen
        If Not CType(myAmp.TxBundles, RCData.CTxBundles).SetMaxUnicast(TxNum, NewMaxUnicast) Then
            MsgBox("Error setting Transmitter " & TxNum & " to send a unicast bundle to up to " & NewMaxUnicast & " receivers.", MsgBoxStyle.MsgBoxSetForeground)
        End If
    End Sub

    Private Sub DisableTx(ByVal TxNum As Integer) Handles RoutingPanel.DisableTx
        If Not myAmp.TxBundles.SetBundle(TxNum, 0) Then
            MsgBox("Error disabling Transmitter " & TxNum & ".", MsgBoxStyle.MsgBoxSetForeground)
        Else
            Dim temp As System.Windows.Forms.Button = CType(RoutingPanel.Controls("Tx" & TxNum), System.Windows.Forms.Button)
            temp.BackgroundImage = My.Resources.out_off
            If TxNum = 1 Then
            End If
            If TxNum = 2 Then
            End If
            CType(Parent, DALROTO.SystemGroupCustomContainerControl).ClearLines()
            Parent.Refresh()
        End If
    End Sub


    Friend Sub ampOnline() Handles myAmp.AmpOnline
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf ampOnline))
        Else

            Cursor = Cursors.Default

            If myAmp.IPConflict Then
                UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
            Else
                If myAmp.MACAddress(0) <> "" Then
                    UpdateStatus(Color.Lime, "OK", "OK")
                Else
                    UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                End If
                SyncAmpControls()

                myAmp.StartPullThread()
                CNErrorTimer.Start()
                If Not BigPanel.Visible Then
                    myAmp.StartLimiters()
                End If
            End If
            BigPanel.nameLabel.BackColor = Color.FromArgb(156, 157, 158)
            LogAndNotify("online", Name & " (" & myAmp.MACAddress(0) & ") is online.")
        End If
    End Sub

    Friend Sub ampOffline() Handles myAmp.AmpOffline
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf ampOffline))
        Else
            Cursor = Cursors.Default
            Enabled = True
            CNErrorTimer.Stop()
            UpdateStatus(Color.Red, "Offline", "Offline")
            BigPanel.nameLabel.BackColor = Color.Red
            LogAndNotify("offline", Name & " (" & myAmp.MACAddress(0) & ") went offline.")
        End If
    End Sub
#End Region

#Region "Variable Declaration"

#End Region

#Region "Events"
#End Region

#Region "UI Methods - THREAD SAFE ENABLED"
    Private Sub UpdateTinyPanelStatLabel()
        If TinyPanel.StatLabel.InvokeRequired Then
            ' MUST USE INVOKE BECAUSE BACKCOLOR PROPERTY CANNOT BE SET FROM ANOTHER THREAD
            TinyPanel.StatLabel.Invoke(New MethodInvoker(AddressOf UpdateTinyPanelStatLabel))
        Else
            TinyPanel.StatLabel.BackColor = _panelStatLabelColor
            TinyPanel.StatLabel.Text = _panelStatLabelText
        End If
    End Sub
    Private Sub UpdateRoutingPanelStatLabel()
        If RoutingPanel.StatLabel.InvokeRequired Then
            ' MUST USE INVOKE BECAUSE BACKCOLOR PROPERTY CANNOT BE SET FROM ANOTHER THREAD
            RoutingPanel.StatLabel.Invoke(New MethodInvoker(AddressOf UpdateRoutingPanelStatLabel))
        Else
            RoutingPanel.StatLabel.BackColor = _panelStatLabelColor
            RoutingPanel.StatLabel.Text = _panelStatLabelText
        End If
    End Sub
    Public Sub UpdateStatus(ByVal TextColor As System.Drawing.Color, ByVal StatString As String, ByVal LongString As String)
        _panelStatLabelColor = TextColor
        _panelStatLabelText = StatString
        UpdateTinyPanelStatLabel()
        If myAmp.Alive And myAmp.MACAddress(0) <> "" Then
            BigPanel.NameLabel.BackColor = System.Drawing.Color.FromArgb(156, 157, 158)
        ElseIf Not myAmp.Alive And myAmp.MACAddress(0) <> "" Then
            BigPanel.NameLabel.BackColor = System.Drawing.Color.Red
        End If
        UpdateRoutingPanelStatLabel()
        If Not Me.TopLevelControl Is Nothing Then
            Dim theForm = CType(Me.TopLevelControl, SpeakerNetForm)
            theForm.StatusLabel.Text = "Amp '" & Me.Name & "' has reported '" & LongString & "'"
        End If
    End Sub
#End Region

#Region "Item Event Handlers"
    Private Sub SelectedHandler() Handles RoutingPanel.ItemSelected
        SetSelected()
    End Sub
#End Region

#Region "myAmp Event Handlers"
    Private Sub StartedUp() Handles myAmp.StartedUp
        GlobalFunctions.Log(Me.Name & " (" & myAmp.MACAddress(0) & ") started up.")
        ' The restart is acted on only when the device is online, the bootloader is idle and
        ' restarts are not ignored. Otherwise the StartedUp event only gets logged. The unit is
        ' brought back online, which raises AmpOnline and so runs ampOnline with the unit alive.
        If myAmp.CommController.DeviceOnline(myAmp.MACAddress(0)) And myAmp.BootLoaderCurMode = (IAmp.BootLoaderMode.Idle) And Not myAmp.IgnoreRestarts Then
            Wait(1000)
            myAmp.Online()
        End If

    End Sub
#End Region

#Region "Info Panel MouseEvents"

    Private Sub infopanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RoutingPanel.MouseDown, BigPanel.MouseDown, TinyPanel.MouseDown
        Me.BringToFront()
        If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
            mousePosn1 = MousePosition
            If (Not Me.Selected) Then
                Me.SetSelected()
            ElseIf My.Computer.Keyboard.CtrlKeyDown Then
                Me.SetDeselected()
            End If
            ' Need to move all the other elements in the tilegroup
            If RoutingPanel.Visible Then
                RaiseEvent ItemMouseDown()
            End If
        End If

    End Sub


    Private Sub infopanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RoutingPanel.MouseMove, BigPanel.MouseMove, TinyPanel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left And myAmp.Groups(1) = "" Then
            GlobalFunctions.SetDirty.Invoke()
            dragging = True
            Dim mousePosn2 As Point = MousePosition - mousePosn1
            mousePosn1 = MousePosition
            ' Need to move all the other elements in the tilegroup
            RaiseEvent ItemMoving(mousePosn2)
        End If
    End Sub

    Private Sub infopanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RoutingPanel.MouseUp, BigPanel.MouseUp, TinyPanel.MouseUp
        ' Only update the file if an actual drag
        ' Need to move all the other elements in the tilegroup
        If dragging Then
            dragging = False
            If RoutingPanel.Visible Then
                RaiseEvent ItemMoved()
            End If
        End If
    End Sub

    Private Sub infopanel_txrxMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.MouseEnter
        If RoutingPanel.Visible Then
            RaiseEvent ItemMoved()
        End If
    End Sub

    Private Sub infopanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutingPanel.Click, TinyPanel.Click
    End Sub

    Private Sub Location_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If Not Me.Parent Is Nothing Then
            Dim myScrollPos As Point = CType(Me.Parent, ScrollableControl).AutoScrollPosition
            Me.myAmp.FormLocation = Me.Location - myScrollPos
        Else
            Me.myAmp.FormLocation = Me.Location
        End If
    End Sub

    Private Sub smallInfoPanel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.DoubleClick, TinyPanel.DoubleClick
        If myAmp.SavingToDSP Then

        Else
            Me.SetForBig()
            CType(Me.Parent, ScrollableControl).AutoScroll = True
            CType(Me.Parent, ScrollableControl).ScrollControlIntoView(Me)
            Dim theCeiling As IGroup = Me.myAmp.Parent
            While Not theCeiling.Parent Is Nothing
                Dim aItem As Group = CType(Me.Parent.Controls(theCeiling.Name), Group)
                If aItem.GroupOpen Then
                    aItem.ShiftKids()
                End If
                theCeiling = theCeiling.Parent
            End While

        End If
    End Sub
#End Region

#Region "UI Mode Methods"
    Public Overrides Sub SetDesignerMode()
        If Me.myAmp.Password = "" Then
            TinyPanel.SetDesignerMode()
            TinyPanel.ContextMenuStrip = TinyPanelContextMenuStrip
            RoutingPanel.SetDesignerMode()
            BigPanel.SetDesignerMode()
        Else
            TinyPanel.SetOperatorMode()
            RoutingPanel.SetOperatorMode()
            BigPanel.SetOperatorMode()
        End If
    End Sub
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
    Public Overrides Sub ViewModeChanged(ByVal ModeName As String)

        Select Case ModeName
            Case "Connect"
                BigPanel.Visible = False
                RoutingPanel.Location = New Point(0, 0)
                RoutingPanel.NameLabel.Text = Me.myAmp.Name
                Me.Size = RoutingPanel.Size
                TinyPanel.Visible = False
                RoutingPanel.Visible = True
                Me.Visible = True
                openingTab = 0

            Case "Control", "Monitor"
                If Me.AmTiny Then
                    SetForTiny()
                Else
                    SetForSmall()
                End If
                RoutingPanel.Visible = False
                If ModeName = "Control" Then
                    openingTab = 1
                ElseIf ModeName = "Monitor" Then
                    If TypeOf Me.myAmp Is IIconyx Then
                        openingTab = 3
                    Else
                        openingTab = 2
                    End If
                End If
        End Select

    End Sub
#End Region

#Region "Context Menu Methods"
    Private Sub MultiSelectContextMenuStrip_GroupItemsClicked() Handles multiSelectContextMenuStrip.GroupItemsClicked
        RaiseEvent GroupItems()
    End Sub
    Private Sub MultiSelectContextMenuStrip_DeleteItemsClicked() Handles multiSelectContextMenuStrip.DeleteItemsClicked
        RaiseEvent DeleteItems()
    End Sub
    Private Sub TinyPanelContextMenuStrip_DeleteClicked() Handles RoutingPanel.DeleteClicked, TinyPanelContextMenuStrip.DeleteClicked
        RaiseEvent DeleteItem(Me)
    End Sub
    Private Sub TinyPanelContextMenuStrip_PasteSelectClicked() Handles multiSelectContextMenuStrip.PasteSelectClicked, RoutingPanel.PasteClicked, TinyPanelContextMenuStrip.PasteSelectClicked
        RaiseEvent PasteItem()
    End Sub
    Private Sub TinyPanelContextMenuStrip_CopyClicked() Handles RoutingPanel.CopyClicked, TinyPanelContextMenuStrip.CopyClicked
        ' LOAD the item to the clipboard.
        RaiseEvent CopyItem()
    End Sub
    Private Sub TinyPanelContextMenuStrip_WinkClicked() Handles TinyPanelContextMenuStrip.WinkClicked
        Me.myAmp.SendWink()
    End Sub
    Private Sub TestToneTimerFinished() Handles myAmp.TestToneFinished
        BigPanel.TestTone.BackgroundImage = My.Resources.Resources.wink_audio_off
    End Sub
    Private Sub TinyPanelContextMenuStrip_ControlInSysTuneClicked() Handles TinyPanelContextMenuStrip.ControlInSysTuneClicked
        RaiseEvent ControlInSysTune(Me, TinyPanelContextMenuStrip.ControlInSysTuneItem.Checked)
    End Sub
    Friend Sub TinyPanelContextMenuStrip_ImportFromGFBClicked() Handles multiSelectContextMenuStrip.ImportGFBClicked, TinyPanelContextMenuStrip.ImportFromGFBClicked
        If myAmp.Groups(1) <> "" Then
            MsgBox("This Speaker is grouped. Please ungroup before importing from a GFB file.", MsgBoxStyle.MsgBoxSetForeground)
        Else
            Dim OFD As OpenFileDialog = New OpenFileDialog()
            OFD.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            OFD.Filter = "EASE Generic Filter Bank (*.xgfb)|*.xgfb|All files (*.*)|*.*"

            If (OFD.ShowDialog() = DialogResult.OK) Then
                myAmp.ImportFromGFB(OFD.FileName)
                SyncAmpControls()
            End If
        End If
    End Sub

    Friend Sub TinyPanelContextMenuStrip_ExportToGFBClicked() Handles TinyPanelContextMenuStrip.ExportToGFBClicked
        Dim SFD As SaveFileDialog = New SaveFileDialog()
        SFD.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        SFD.Filter = "EASE Generic Filter Bank (*.xgfb)|*.xgfb|All files (*.*)|*.*"
        SFD.DefaultExt = "xgfb"
        SFD.AddExtension = True

        If (SFD.ShowDialog() = DialogResult.OK) Then
            myAmp.ExportToGFB(SFD.FileName)
        End If

    End Sub
    Private Sub TinyPanelContextMenuStrip_UpdateClicked() Handles TinyPanelContextMenuStrip.UpdateClicked
        If Not myAmp Is Nothing Then
            RaiseEvent UpdateAmpDSP(myAmp)
        End If

    End Sub
    Private Sub UpdateMicroClicked() Handles TinyPanelContextMenuStrip.UpdateMicroClicked
        If Not myAmp Is Nothing Then
            RaiseEvent UpdateAmpMicro(myAmp)
        End If
    End Sub
#End Region

#Region "Big Panel Stuff"

    Private Sub BigPanel_RestartButtonClicked() Handles BigPanel.RestartButtonClicked
        Me.Cursor = Cursors.WaitCursor
        myAmp.ResetDSP()
        Wait(2000)
        myAmp.Offline()
        ' Wait for restarted event
        ' New issue with 6325 in which it sends all MAC addresses back on restart. 

    End Sub
#End Region

#Region "Syncing Functions"
    Private Sub SyncingStart() Handles myAmp.SyncingValStart
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SyncingStart))
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            UpdateStatus(Color.Yellow, "SYNCING", "Syncing device values with PC")
        End If
    End Sub
    Private Sub SyncingEnd(ByVal SyncOK As Boolean) Handles myAmp.SyncingValEnd
        If Me.InvokeRequired Then
            Me.Invoke(New BooleanStatusChangedDelegate(AddressOf SyncingEnd), New Object() {SyncOK})
        Else
            If Not SyncOK Then
                MsgBox("There was an error during device sync. The values presented in the UI may not match what is currently on the device." & vbCrLf & vbCrLf & _
                       "Please try removing and re-adding this device to the project and/or restarting the device.")
            End If
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            Application.DoEvents()
            SyncAmpControls()
            If TinyPanel.StatLabel.Text = "SYNCING" Then
                If myAmp.IPConflict Then
                    UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                ElseIf myAmp.MACAddress(0) <> "" Then
                    UpdateStatus(Color.Lime, "OK", "OK")
                Else
                    UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                End If
            End If
            Me.Cursor = Cursors.Default
            ' Turn on monitoring among other devices that do a startup push
            RaiseEvent ItemPowerClicked(Me)
        End If
    End Sub
    Private Sub Wait(ByVal theTimeOut As Integer)
        If theTimeOut > 0 Then
            _waitHandle.WaitOne(theTimeOut, False)
        End If
    End Sub
#End Region

#Region "Context Menu Methods"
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

    Private Sub IC_ColumnCommProblem(ByVal col As Byte)
        If Me.InvokeRequired Then
            Me.Invoke(New ColumnChangedDelegate(AddressOf IC_ColumnCommProblem), New Object() {col})
        Else
            If BigPanel.TabSuperviseIC Is BigPanel.MainTabs.SelectedTab Then
                Dim ECLabel As AntiAliasLabel = CType(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" & CStr(col + 1)).Controls("IC" & CStr(col + 1) & "ErrorLabel"), AntiAliasLabel)
                ECLabel.Visible = True
                Dim TLabel As AntiAliasLabel = CType(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" & CStr(col + 1)).Controls("ICTemperature" & CStr(col + 1)), AntiAliasLabel)
                TLabel.Text = "--"
            End If
            UpdateStatus(Color.Orange, "COLUMN ERR", "problems communicating with column " & col.ToString & ".")
            LogAndNotify("columnerr", "Amp '" & Name & "' (" & myAmp.MACAddress(0) & ") is having problems communicating with column " & col & " via PASSBridge.")
        End If
    End Sub
    Private Sub IC_ColumnCommOK(ByVal col As Byte)
        If Me.InvokeRequired Then
            Me.Invoke(New ColumnChangedDelegate(AddressOf IC_ColumnCommOK), New Object() {col})
        Else
            If BigPanel.TabSuperviseIC Is BigPanel.MainTabs.SelectedTab Then
                Dim Problem As Label = CType(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" & CStr(col + 1)).Controls("IC" & CStr(col + 1) & "ErrorLabel"), Label)
                Problem.Visible = False
            End If
            If Not myAmp.Syncing Then
                If myAmp.LFLimiterState = IAmp.LimiterState.ManualLimit Then
                    HardLimitLF()
                ElseIf myAmp.LFLimiterState = IAmp.LimiterState.AutoLimit Then
                    SoftLimitLF()
                ElseIf myAmp.IPConflict Then
                    UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                ElseIf Not myAmp.MACAddress(0) = "" Then
                    UpdateStatus(Color.Lime, "OK", "OK")
                Else
                    UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                End If
            End If
            LogAndNotify("columnok", "Amp '" & Name & "' (" & myAmp.MACAddress(0) & ") has restored communicating with column " & col & " via PASSBridge.")
        End If
    End Sub

    Private Sub ICResetOccurred(ByVal Cause As RCData.IIconyx.ResetCause)
        Dim TheMessage As String = "Amp '" & Name & "' (" & myAmp.MACAddress(0) & ") had a reset! " & _
                              "Reason: "

        Select Case Cause
            Case IIconyx.ResetCause.PowerReset
                TheMessage += "Power Reset."
            Case IIconyx.ResetCause.MissingClock
                TheMessage += "Missing Clock."
            Case IIconyx.ResetCause.WatchdogTimeout
                TheMessage += "Watchdog Timeout."
            Case IIconyx.ResetCause.SoftwareReset
                TheMessage += "Software Reset."
            Case IIconyx.ResetCause.ComparatorReset
                TheMessage += "Comparator Reset."
            Case IIconyx.ResetCause.ConvertStartReset
                TheMessage += "Convert Start Reset."
        End Select

        GlobalFunctions.Log(TheMessage)

    End Sub

    Private Sub ICOpenDriverDataReady()
        If Me.InvokeRequired Then
            Try
                Me.Invoke(New MethodInvoker(AddressOf ICOpenDriverDataReady))
            Catch
            End Try
        Else
            Dim CurrentlySelectedColumn As Integer
            Dim myIC As RCData.IIconyx = myAmp
            Dim i As Integer
            If BigPanel.MainTabs.SelectedTab Is BigPanel.TabSuperviseIC Then
                ' One pass per column of 8 drivers, so 48 drivers gives i = 1 to 6. Each Dip holds
                ' the 0-based column that one of six status panels shows. Only the unit's own
                ' panels (one per column) are looked at: the hidden ones' Dips hold 0 as well.
                ' When several Dips match, the last one checked wins.
                Dim Dips() As NumericUpDown = {BigPanel._SupervisePanelIC.Dip1, BigPanel._SupervisePanelIC.Dip2, BigPanel._SupervisePanelIC.Dip3, BigPanel._SupervisePanelIC.Dip4, BigPanel._SupervisePanelIC.Dip5, BigPanel._SupervisePanelIC.Dip6}
                For i = 1 To myIC.Drivers / 8
                    For n As Integer = 1 To Math.Min(Dips.Length, myIC.Drivers / 8)
                        If Dips(n - 1).Value = i - 1 Then CurrentlySelectedColumn = n
                    Next
                    If CurrentlySelectedColumn Then
                        Dim myTemp As AntiAliasLabel = BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("ICTemperature" & CurrentlySelectedColumn)
                        Dim myTempLabel As AntiAliasLabel = BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("LabelTempDegIC" & CurrentlySelectedColumn)
                        If MainPreferences.Measurement = Prefs.MeausurementSystem.Metric Then
                            ' Temperatures arrive in Fahrenheit. The metric system shows Celsius,
                            ' e.g. 104 gives (72 * 5) / 9 = 40. Math.Round rounds halves to even.
                            myTemp.Text = Math.Round(((myIC.Temperatures(i - 1) - 32) * 5) / 9)
                            myTempLabel.Text = "C"
                        Else
                            myTemp.Text = myIC.Temperatures(i - 1)
                            myTempLabel.Text = "F"
                        End If
                        If myIC.LEDOn(i - 1) Then
                            BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("ToggleLEDButtonIC" & CurrentlySelectedColumn).BackgroundImage = My.Resources.wink_on_IC
                        Else
                            BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("ToggleLEDButtonIC" & CurrentlySelectedColumn).BackgroundImage = My.Resources.wink_off_IC
                        End If
                        Dim CurrentLED As Label
                        For k As Integer = 1 To 8
                            CurrentLED = BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("IC" & CurrentlySelectedColumn.ToString() & "Light" & k.ToString())
                            If Not myIC.DriverOpenStatus((i - 1) * 8 + (k - 1)) Then
                                If Not GlobalFunctions.BitMapEquals(CurrentLED.Image, My.Resources.supervise_green) Then
                                    CurrentLED.Image = My.Resources.supervise_green_IC
                                    CurrentLED.Refresh()
                                End If
                            Else
                                If Not GlobalFunctions.BitMapEquals(CurrentLED.Image, My.Resources.supervise_red) Then
                                    CurrentLED.Image = My.Resources.supervise_red_IC
                                    CurrentLED.Refresh()
                                End If
                            End If
                        Next k
                    End If
                Next

                'LockStatus
                If Not myIC.AESLock Then
                    BigPanel._SupervisePanelIC.AESLockStatus.Text = "UNLOCKED"
                Else
                    If GlobalFunctions.ParseDouble(myAmp.DSPversion.Substring(1, 4)) < 8 Then
                        BigPanel._SupervisePanelIC.AESLockStatus.Text = "LOCKED"
                    Else
                        If myIC.AESSecondary Then
                            BigPanel._SupervisePanelIC.AESLockStatus.Text = "SECONDARY"
                        Else
                            BigPanel._SupervisePanelIC.AESLockStatus.Text = "PRIMARY"
                        End If
                    End If
                End If
            End If
            Dim numDotColumns As Integer = 0
            If myAmp.AmpModel.Contains("ICL") Then
                numDotColumns = myIC.Drivers * 10 / 8
            End If
            '7 Segment drawing
            If BigPanel.MainTabs.SelectedTab Is BigPanel.TabFilters And myIC.RotaryConnected And (Not BigPanel._ControlPanel Is Nothing) Then
                BigPanel._ControlPanel.LoadPresetUpDown.Value = myIC.CurrentSevenSegmentDigit + numDotColumns
            End If

            If BigPanel.MainTabs.SelectedTab Is BigPanel.TabControlIC And (Not BigPanel._IconyxPanel Is Nothing) Then
                'Preset List
                If myIC.SevenSegDotsOn Then
                    If BigPanel._IconyxPanel.PresetsView.Items.Count > 0 And BigPanel._IconyxPanel.PresetsView.Items.Item("WM") Is Nothing Then
                        Dim myRHBeam As BeamWare2.Communication.RHColumnData
                        Dim myData() As Byte
                        Dim myDataEx() As Byte
                        Dim newRow As ListViewItem
                        Dim myIconyx As RCData.IIconyx = TryCast(myAmp, RCData.IIconyx)
                        If myIconyx IsNot Nothing Then
                            myData = myIconyx.HardwareData(0)
                            myDataEx = myIconyx.HardwareExtraData(0)
                            Dim rowArray As List(Of String) = New List(Of String)
                            rowArray.Add("WM")

                            If Not myDataEx.All(Function(curByte) curByte = 255) And Not myDataEx.All(Function(curByte) curByte = 0) Then
                                rowArray.Add("Device is changed from last loaded preset.")
                            Else
                                rowArray.Add("")
                            End If

                            If Not myData.All(Function(curByte) curByte = 255) And Not myData.All(Function(curByte) curByte = 0) Then

                                myRHBeam = New RHColumnData(myData)
                                If Not (myRHBeam Is Nothing) Then
                                    If Not (myRHBeam.lobes Is Nothing) Then
                                        If myRHBeam.lobes.Count Then
                                            Dim myString As String = ""
                                            For Each aLobe As BeamWare2.Communication.RHColumnDataLobe In myRHBeam.lobes
                                                If myString <> "" Then
                                                    myString &= ", "
                                                End If
                                                Dim centerString As String = (aLobe.BeamCenter + 1).ToString
                                                If myIconyx.RHArray.ArrayTypeStr.Contains("Squared") And Not Engineering Then
                                                    If (aLobe.BeamCenter + 1) Mod 2 = 0 Then
                                                        centerString = "HF" & ((aLobe.BeamCenter + 1) / 2).ToString
                                                    Else
                                                        centerString = "HF" & ((aLobe.BeamCenter + 2) / 2).ToString
                                                    End If
                                                End If
                                                myString &= "(C: " & centerString & ", S: " & aLobe.Degrees & "°, O: " & aLobe.LobeSize & "°, " & aLobe.RelativeLevel & "dB)"
                                            Next
                                            rowArray.Add(myString)
                                        Else
                                            rowArray.Add("No Steering.")
                                        End If
                                    Else
                                        rowArray.Add("")
                                    End If
                                End If
                            Else
                                rowArray.Add("No Data.")
                            End If
                            rowArray.Add("Y")
                            newRow = New ListViewItem(rowArray.ToArray)

                            newRow.Name = rowArray.Item(0)
                            BigPanel._IconyxPanel.PresetsView.Items.Add(newRow)
                            BigPanel._IconyxPanel.PresetsView.Items.Item("WM").BackColor = Color.Lime
                        End If
                    End If

                    For Each myRow As ListViewItem In BigPanel._IconyxPanel.PresetsView.Items
                        If myRow.BackColor <> Color.White And myRow.Name <> "WM" Then
                            myRow.BackColor = Color.White
                        Else
                            If myRow.Name = "WM" Then myRow.BackColor = Color.Lime
                        End If
                    Next
                End If

                '7 seg button
                If myIC.SevenSegDisplayOn And BigPanel._IconyxPanel.SevenSegButton.ForeColor = Color.White Then
                    BigPanel._IconyxPanel.SevenSegButton.SuspendLayout()
                    BigPanel._IconyxPanel.SevenSegButton.Text = "ON"
                    BigPanel._IconyxPanel.SevenSegButton.BackgroundImage = My.Resources.seven_seg_on
                    BigPanel._IconyxPanel.SevenSegButton.ForeColor = Color.Red
                    BigPanel._IconyxPanel.SevenSegButton.ResumeLayout()
                ElseIf Not myIC.SevenSegDisplayOn And BigPanel._IconyxPanel.SevenSegButton.ForeColor = Color.Red Then
                    BigPanel._IconyxPanel.SevenSegButton.SuspendLayout()
                    BigPanel._IconyxPanel.SevenSegButton.Text = "OFF"
                    BigPanel._IconyxPanel.SevenSegButton.BackgroundImage = My.Resources.seven_seg_off
                    BigPanel._IconyxPanel.SevenSegButton.ForeColor = Color.White
                    BigPanel._IconyxPanel.SevenSegButton.ResumeLayout()
                End If
            End If

            Dim myIconyxAmp As RCData.CIconyx = DirectCast(myAmp, RCData.CIconyx)
            If myAmp.Presence Then
                Dim myPSOutString As String = "Array '" & DirectCast(myAmp, RCData.IAdjustable).Name & "' Power Supplies: "
                For i = 0 To (myIconyxAmp.Drivers / 8 - 1)
                    If myIconyxAmp.PlusFiveVoltBad(i) = False Then
                        myPSOutString &= "Col " & i.ToString & " [" & "+5V: GOOD" & ", "
                    Else
                        myPSOutString &= "Col " & i.ToString & " [" & "+5V: BAD" & ", "
                    End If
                    If myIconyxAmp.PlusTwelveVoltBad(i) = False Then
                        myPSOutString &= "+12V: GOOD" & ", "
                    Else
                        myPSOutString &= "+12V: BAD" & ", "
                    End If
                    If myIconyxAmp.PlusOnePointEightVoltBad(i) = False Then
                        myPSOutString &= "+1.8V: GOOD" & ", "
                    Else
                        myPSOutString &= "+1.8V: BAD" & ", "
                    End If
                    If myIconyxAmp.MinusTwelveVoltBad(i) = False Then
                        myPSOutString &= "-12V: GOOD" & ", "
                    Else
                        myPSOutString &= "-12V: BAD" & ", "
                    End If
                    If myIconyxAmp.PlusThreePointThreeVoltBad(i) = False Then
                        myPSOutString &= "+3.3V: GOOD ],"
                    Else
                        myPSOutString &= "+3.3V: BAD ], "
                    End If
                Next
            End If

            If Not myIconyxAmp.Syncing Then
                GotRelayData()
            End If
        End If
    End Sub

    Private Sub ToggleLEDButtonClickIC(ByVal column As Byte, ByVal LEDOn As Boolean) Handles BigPanel.ToggleLEDButtonClickIC
        If LEDOn Then
            DirectCast(myAmp, RCData.IIconyx).SendLEDOn(column)
            If myAmp.LEDOn Then
                If Not BitMapEquals(BigPanel.ToggleLEDButton.BackgroundImage, My.Resources.wink_on) Then
                    BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on
                End If
                If Not BitMapEquals(TinyPanel.WinkButton.BackgroundImage, My.Resources.small_wink_on) Then
                    TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
                End If
                If Not BitMapEquals(RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_on) And Not Selected Then
                    RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on
                End If
                If Not BitMapEquals(RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_on_sel) And Selected Then
                    RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on_sel
                End If
            End If
        Else
            DirectCast(myAmp, RCData.IIconyx).SendLEDOff(column)
            If Not BitMapEquals(BigPanel.ToggleLEDButton.BackgroundImage, My.Resources.wink_off) Then
                BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
            End If
            If Not BitMapEquals(TinyPanel.WinkButton.BackgroundImage, My.Resources.small_wink_off) Then
                TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
            End If
            If Not BitMapEquals(RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_off) And Not Selected Then
                RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off
            End If
            If Not BitMapEquals(RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_off_sel) And Selected Then
                RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off_sel
            End If
        End If
    End Sub

    Private Sub ResetMutes()
        If Me.InvokeRequired Then
            Wait(5000)
            Try
                Me.Invoke(New MethodInvoker(AddressOf ResetMutes))
            Catch
            End Try
        Else

            BigPanel.MuteallButton.Enabled = True
            BigPanel.Mute1Button.Enabled = True
            BigPanel.Mute2Button.Enabled = True
            BigPanel.Mute3Button.Enabled = True
            TinyPanel.MuteButton.Enabled = True
            RoutingPanel.MuteButton.Enabled = True
        End If
    End Sub


    Private Sub ResetPad()
        If Me.InvokeRequired Then
            Wait(5000)
            Try
                Me.Invoke(New MethodInvoker(AddressOf ResetPad))
            Catch
            End Try
        Else
            If BigPanel._ConnectPanel IsNot Nothing Then
                BigPanel._ConnectPanel.PadButton.Enabled = True
            End If
        End If
    End Sub

    Private Sub PresetDescriptionChanged(ByVal PresetNum As Byte, ByVal newDescription As String) Handles BigPanel.PresetDescriptionChanged

        If myAmp.AmpModel.StartsWith("ICLive") And PresetNum Mod 10 < 4 And PresetNum < 30 Or PresetNum Mod 10 = 0 Then
            MsgBox("Sorry, this is a Factory Preset. It cannot be modified.")
            Exit Sub
        End If
        If myAmp.AmpModel.Contains("ICL") And PresetNum < 30 Then
            PresetNum -= 10
        End If
        Dim myIC As RCData.IIconyx = myAmp
        Dim presetData As RCData.IIconyx.PresetData = Nothing
        Dim presetindex As Integer = -1
        For Each aData As RCData.IIconyx.PresetData In myIC.PresetsRawMetadata
            If aData.MemoryLocation = PresetNum Then
                presetData = aData
                presetindex = myIC.PresetsRawMetadata.IndexOf(aData)
            End If
        Next
        If presetData.FIRMetaData(0).All(Function(curByte) curByte = 255) Then
            MsgBox("A beam must be stored in a Preset in order to give it a name.")
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Dim newMetaData As List(Of Byte) = New List(Of Byte)
        newMetaData.AddRange(presetData.FIRMetaData(1))
        newMetaData.RemoveRange(73, 55)
        Dim textConverter As System.Text.UTF8Encoding = New System.Text.UTF8Encoding
        Dim newBytes As List(Of Byte) = New List(Of Byte)
        newBytes.AddRange(textConverter.GetBytes(newDescription))
        While newBytes.Count < 51
            newBytes.Add(255)
        End While
        newMetaData.InsertRange(73, newBytes)
        newMetaData.InsertRange(124, RHColumnData.getChecksum(newMetaData.ToArray, 0, 124))
        For i As Byte = 0 To myIC.Drivers / 8 - 1
            Dim myHardwareData() As Byte = DirectCast(myAmp, RCData.IIconyx).HardwareData(i, PresetNum)
            Dim myFPData() As Byte = DirectCast(myAmp, RCData.IIconyx).HardwareFPData(i, PresetNum)
            myAmp.CommController.IconyxComm.EraseFIRSector(myAmp.MACAddress(), i, PresetNum, True)
            myAmp.CommController.IconyxComm.WriteHardwareData(myAmp.MACAddress(), i, PresetNum, myHardwareData)
            myAmp.CommController.IconyxComm.WriteHardwareExtraData(myAmp.MACAddress(), i, PresetNum, newMetaData.ToArray)
            myAmp.CommController.IconyxComm.WriteHardwareFPData(myAmp.MACAddress(), i, PresetNum, myFPData)

            If PresetNum > 9 And PresetNum < 30 Then
                Dim myHardwareDataNL() As Byte = DirectCast(myAmp, RCData.IIconyx).HardwareData(i, PresetNum + 10)
                Dim myFPDataNL() As Byte = DirectCast(myAmp, RCData.IIconyx).HardwareFPData(i, PresetNum + 10)
                myAmp.CommController.IconyxComm.EraseFIRSector(myAmp.MACAddress(), i, PresetNum + 10, True)
                myAmp.CommController.IconyxComm.WriteHardwareData(myAmp.MACAddress(), i, PresetNum + 10, myHardwareDataNL)
                myAmp.CommController.IconyxComm.WriteHardwareExtraData(myAmp.MACAddress(), i, PresetNum + 10, newMetaData.ToArray)
                myAmp.CommController.IconyxComm.WriteHardwareFPData(myAmp.MACAddress(), i, PresetNum + 10, myFPDataNL)
            End If
        Next

        If myAmp.AmpModel.Contains("ICL") And PresetNum < 30 Then
            PresetNum += 10
        End If
        For Each aLine As ListViewItem In BigPanel._IconyxPanel.PresetsView.Items
            If aLine.SubItems(0).Text = PresetNum.ToString Then
                aLine.SubItems(1).Text = newDescription
            End If
        Next
        myIC.PresetsRawMetadata.Item(presetindex).FIRMetaData(1) = newMetaData.ToArray
        myIC.PresetsMetadata.Item(presetindex)(1) = newDescription
        Cursor = Cursors.Default
    End Sub

    Private Sub myAmp_RotaryChanged() Handles myAmp.RotaryChanged
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_RotaryChanged), Nothing)
        Else
            If BigPanel.Visible Then
                If BigPanel.MainTabs.SelectedTab Is BigPanel.TabFilters And BigPanel._ControlPanel IsNot Nothing Then
                    BigPanel._ControlPanel.LoadPresetButton.Enabled = Not DirectCast(myAmp, RCData.IIconyx).RotaryConnected
                    BigPanel._ControlPanel.LoadPresetUpDown.Enabled = Not DirectCast(myAmp, RCData.IIconyx).RotaryConnected
                ElseIf BigPanel.MainTabs.SelectedTab Is BigPanel.TabControlIC And BigPanel._IconyxPanel IsNot Nothing Then
                    BigPanel._IconyxPanel.LoadPresetButton.Enabled = Not DirectCast(myAmp, RCData.IIconyx).RotaryConnected
                End If
            End If
        End If
    End Sub

    Private Sub DisableForPowerOff()
        BigPanel.DisableInput()
        BigPanel.PowerButton.Enabled = True

        TinyPanel.MuteButton.Enabled = False
        TinyPanel.WinkButton.Enabled = False
        RoutingPanel.WinkButton.Enabled = False
        RoutingPanel.MuteButton.Enabled = False

    End Sub

    Private Sub EnableForPowerOn()
        BigPanel.EnableInput()
        BigPanel.saveToDSPButton.Enabled = myAmp.Dirty

        TinyPanel.MuteButton.Enabled = True
        TinyPanel.WinkButton.Enabled = True
        RoutingPanel.WinkButton.Enabled = True
        RoutingPanel.MuteButton.Enabled = True

    End Sub

    Private Sub myAmp_MuteSent() Handles myAmp.MuteSent
        TinyPanel.MuteButton.Enabled = False
        BigPanel.MuteallButton.Enabled = False
        RoutingPanel.MuteButton.Enabled = False
    End Sub

#Region "Tile Jobs"

    ''' <summary>
    ''' The Iconyx column whose events ExtraInitialize hooked, so they can be unhooked again.
    ''' </summary>
    Private _hookedIconyx As RCData.IIconyx

    ' The handlers whose parameters differ from their events', kept so that the same delegates
    ' can be removed again.
    Private ReadOnly _icOpenDriverDataReady As RCData.IIconyx.ICOpenDriverDataReadyEventHandler = AddressOf ICOpenDriverDataReady
    Private ReadOnly _icColumnCommOK As RCData.IIconyx.ColumnCommOKEventHandler = AddressOf IC_ColumnCommOK
    Private ReadOnly _icColumnCommProblem As RCData.IIconyx.ColumnCommProblemEventHandler = AddressOf IC_ColumnCommProblem
    Private ReadOnly _icSevenSegNumChanged As RCData.IIconyx.SevenSegNumChangedEventHandler = AddressOf SevenSegNumChanged

    ''' <summary>
    ''' The listener's main input before it started listening to this item, put back when the
    ''' listening stops.
    ''' </summary>
    Private _listenerInput As Integer = -1

    Private Sub RemoveICHandlers()
        If _hookedIconyx Is Nothing Then Exit Sub
        RemoveHandler _hookedIconyx.ICOpenDriverDataReady, _icOpenDriverDataReady
        RemoveHandler _hookedIconyx.ColumnCommOK, _icColumnCommOK
        RemoveHandler _hookedIconyx.ColumnCommProblem, _icColumnCommProblem
        RemoveHandler _hookedIconyx.ResetOccurred, AddressOf ICResetOccurred
        RemoveHandler _hookedIconyx.SteeringMismatch, AddressOf SteeringMismatch
        RemoveHandler _hookedIconyx.SevenSegNumChanged, _icSevenSegNumChanged
        _hookedIconyx = Nothing
    End Sub

    ''' <summary>
    ''' Stops the polling this tile started on its device, unhooks the Iconyx events and closes the
    ''' beam steering window. Nothing is left to do when InitializeComponent never ran.
    ''' </summary>
    Private Sub Amp_Dispose()
        If IOPageTimer IsNot Nothing Then IOPageTimer.Stop()
        If CNErrorTimer IsNot Nothing Then CNErrorTimer.Stop()
        RemoveICHandlers()
        If myAmp IsNot Nothing Then
            myAmp.StopMeters()
            myAmp.StopLEDs()
            myAmp.StopCompressor()
            myAmp.StopLimiters()
        End If
        If _BeamAimingWindow IsNot Nothing Then
            _BeamAimingWindow.Dispose()
            _BeamAimingWindow = Nothing
        End If
    End Sub

    ''' <summary>
    ''' One mute button, level meter and row of limiter lights per output channel. The second and
    ''' third are shown only when the amp has that many channels, and each mute button's tooltip
    ''' names its channel and the speaker on it.
    ''' </summary>
    Private Sub SetUpChannels(ByVal ChannelNames() As String, ByVal SpeakerNames() As String)
        Dim MuteButtons() As Button = {BigPanel.Mute1Button, BigPanel.Mute2Button, BigPanel.Mute3Button}
        Dim Meters() As LevelMeter = {BigPanel.LowMeter, BigPanel.MidMeter, BigPanel.HighMeter}
        Dim LimiterPanels()() As Panel = {New Panel() {BigPanel.LFPeakPanel, BigPanel.LFThermalPanel, BigPanel.LFFailPanel}, _
                                          New Panel() {BigPanel.MFPeakPanel, BigPanel.MFThermalPanel, BigPanel.MFFailPanel}, _
                                          New Panel() {BigPanel.HFPeakPanel, BigPanel.HFThermalPanel, BigPanel.HFFailPanel}}
        For i As Integer = 0 To 2
            Dim inUse As Boolean = i < ChannelNames.Length
            MuteButtons(i).Visible = inUse
            Meters(i).Visible = inUse
            For Each LimiterPanel As Panel In LimiterPanels(i)
                LimiterPanel.Visible = inUse
            Next
            If inUse Then
                Dim tip As String = "Mute " & ChannelNames(i)
                If SpeakerNames IsNot Nothing AndAlso i < SpeakerNames.Length Then tip &= " (" & SpeakerNames(i) & ")"
                BigPanel.BPToolTip.SetToolTip(MuteButtons(i), tip)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Status for an item with no fault to report: IP conflict, Unassigned or OK.
    ''' </summary>
    Private Sub ShowPlainStatus()
        If myAmp.IPConflict Then
            UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
        ElseIf myAmp.MACAddress(0) = "" Then
            UpdateStatus(Color.Red, "Unassigned", "Unassigned")
        Else
            UpdateStatus(Color.Lime, "OK", "OK")
        End If
    End Sub

#Region "Wink"
    ''' <summary>
    ''' Turns the unit's LED on or off and shows the state on all three views; the routing view
    ''' keeps its selected look.
    ''' </summary>
    Private Sub ToggleLED_Click(ByVal LEDOn As Boolean) Handles BigPanel.ToggleLEDButtonClick, TinyPanel.WinkButtonClick
        If LEDOn Then
            myAmp.SendLEDOn()
            BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on
            TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
            If Selected Then RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on_sel Else RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on
            Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") set LED ON.")
        Else
            myAmp.SendLEDOff()
            BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
            TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
            If Selected Then RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off_sel Else RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off
            Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") set LED OFF.")
        End If
    End Sub
#End Region

#Region "Name and Location"
    ''' <summary>
    ''' A new name is taken only when it is not empty and no other item uses it; otherwise the box
    ''' shows the unit's name again. The name is written to the device.
    ''' </summary>
    Private Sub NameText_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.NameTextTextChanged
        If Object.Equals(NameInUse, Nothing) Then Exit Sub
        Dim newName As String = BigPanel.NameText.Text.Trim()
        If newName = myAmp.Name Then Exit Sub
        If Not String.IsNullOrEmpty(newName) AndAlso Not NameInUse.Invoke(newName) Then
            Dim oldName As String = Name
            Name = newName
            myAmp.Name = newName
            myAmp.WriteName()
            TinyPanel.NameLabel.Text = newName
            BigPanel.NameLabel.Text = newName
            RoutingPanel.NameLabel.Text = newName
            Log("Amp '" & oldName & "' (" & myAmp.MACAddress(0) & ") renamed to '" & newName & "'.")
            RaiseEvent WidgetNameChanged(oldName, newName)
        Else
            BigPanel.NameText.Text = myAmp.Name
        End If
    End Sub

    Private Sub LocationText_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.LocationTextTextChanged
        CType(myAmp, RCData.IAdjustable).Location = BigPanel.LocationText.Text
        myAmp.WriteLocation()
        SetLog("location", BigPanel.LocationText.Text)
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Stores the working settings in the DSP's flash. The result comes back through SaveComplete.
    ''' </summary>
    Private Sub saveToDSPButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.saveToDSPButtonClick
        Me.Cursor = Cursors.WaitCursor
        myAmp.SaveToDSP(True)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' No second save is started from the panel while one runs.
    ''' </summary>
    Private Sub myAmp_SaveBegin() Handles myAmp.SaveBegin
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_SaveBegin))
        Else
            BigPanel.saveToDSPButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs after every save, whoever started it: a save that reached status 1 turns the save
    ''' button off; a failed one keeps it on and reports only when asked to.
    ''' </summary>
    Private Sub myAmp_SaveComplete(ByVal savejob As FirmwareJobProgress, ByVal showError As Boolean) Handles myAmp.SaveComplete
        If Me.InvokeRequired Then
            Me.Invoke(New SaveComplete_Delegate(AddressOf myAmp_SaveComplete), New Object() {savejob, showError})
        Else
            If savejob IsNot Nothing AndAlso savejob.StatusCode = 1 Then
                BigPanel.saveToDSPButton.Enabled = False
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress(0) & ") saved its settings to the DSP.")
            Else
                BigPanel.saveToDSPButton.Enabled = True
                If showError Then MsgBox("There was an error saving DSP data to Flash.", MsgBoxStyle.MsgBoxSetForeground)
            End If
            RaiseEvent ItemSaveClicked(Me)
        End If
    End Sub

    ''' <summary>
    ''' The save button has just come on, so the groups holding this item show unsaved changes too.
    ''' </summary>
    Private Sub BigPanel_SaveButtonEnabled() Handles BigPanel.SaveButtonEnabled
        RaiseEvent ItemSaveClicked(Me)
    End Sub

    ''' <summary>
    ''' A user change on the big panel starts the device's autosave clock.
    ''' </summary>
    Private Sub BigPanel_ObjectDirty() Handles BigPanel.ObjectDirty
        myAmp.SetDirty()
    End Sub

    ''' <summary>
    ''' A locked unit is only run in operator mode.
    ''' </summary>
    Private Sub BigPanel_PasswordChanged() Handles BigPanel.PasswordChanged
        If Not myAmp.Password = "" Then SetOperatorMode()
    End Sub
#End Region

#Region "Test Tone"
    Private Sub PinkButton_Click() Handles BigPanel.PinkButtonClick
        BigPanel.TestToneLevelUpDown.Value = CDec(myAmp.PinkTone.Gain)
        ' The selection is only sent while the tone is playing.
        If BitMapEquals(BigPanel.TestTone.BackgroundImage, My.Resources.wink_audio_on) Then
            myAmp.StartTestTone(IAmp.TestToneType.Pink)
        End If
    End Sub

    Private Sub SineButton_Click() Handles BigPanel.SineButtonClick
        BigPanel.TestToneFreqUpDown.Value = CDec(myAmp.SineTone.Frequency)
        BigPanel.TestToneLevelUpDown.Value = CDec(myAmp.SineTone.Gain)
        If BitMapEquals(BigPanel.TestTone.BackgroundImage, My.Resources.wink_audio_on) Then
            myAmp.StartTestTone(IAmp.TestToneType.Sine)
        End If
    End Sub

    Private Sub TestTone_Click(ByVal ToneOn As Boolean) Handles BigPanel.TestToneClick
        If ToneOn Then
            If BitMapEquals(BigPanel.PinkButton.BackgroundImage, My.Resources.wink_pink_on) Then
                myAmp.StartTestTone(IAmp.TestToneType.Pink)
            ElseIf BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
                myAmp.StartTestTone(IAmp.TestToneType.Sine)
            End If
            TestLog("a test tone")
        Else
            myAmp.StopTestTone()
        End If
    End Sub

    Private Sub TestToneFrequency_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.TestToneFreqUpDownValueChanged
        ' Only the sine tone has a frequency.
        If BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
            myAmp.SineTone.Frequency = CInt(BigPanel.TestToneFreqUpDown.Value)
            myAmp.SineTone.WriteFrequency()
        End If
    End Sub

    Private Sub TestToneLevel_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.TestToneLevelUpDownValueChanged
        If BitMapEquals(BigPanel.PinkButton.BackgroundImage, My.Resources.wink_pink_on) Then
            myAmp.PinkTone.Gain = CInt(BigPanel.TestToneLevelUpDown.Value)
            myAmp.PinkTone.WriteGain()
        ElseIf BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
            myAmp.SineTone.Gain = CInt(BigPanel.TestToneLevelUpDown.Value)
            myAmp.SineTone.WriteGain()
        End If
    End Sub
#End Region

#Region "Driver Tests"
    Private Sub BigPanel_TestLFClicked() Handles BigPanel.TestLFClicked
        ' The LF driver is always on mute index 0.
        If myAmp.MutesOn(0) Then
            MsgBox("You have muted this channel. Please Unmute and try again.", MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End If
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        If myAmp.TestLF() = True Then
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.LFRedLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.LFGreenLight.Image = My.Resources.supervise_green
            End If
            If myAmp.LFLimiterState = RCData.IAmp.LimiterState.Hard Then
                HardLimitLF()
            ElseIf myAmp.LFLimiterState = RCData.IAmp.LimiterState.Normal Then
                SoftLimitLF()
            ElseIf Not myAmp.MFBlown And Not myAmp.HFBlown Then
                ShowPlainStatus()
            End If
            Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested OK for its " & myAmp.SpeakerNames(0) & " driver.")
        Else
            If BigPanel.TabAbout Is BigPanel.MainTabs.SelectedTab Then
                BigPanel._SupervisePanel.LFGreenLight.Image = My.Resources.supervise_black
                BigPanel._SupervisePanel.LFRedLight.Image = My.Resources.supervise_red
            End If
            UpdateStatus(Color.Red, "DRIVER OPEN", "open " & myAmp.SpeakerNames(0) & " driver.")
            LogAndNotify("driverblown", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") tested open for its " & myAmp.SpeakerNames(0) & " driver.")
        End If
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BigPanel_TestIC5Clicked() Handles BigPanel.TestIC5Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip5.Value)
    End Sub

    Private Sub BigPanel_TestIC6Clicked() Handles BigPanel.TestIC6Clicked
        Call TestIC(BigPanel._SupervisePanelIC.Dip6.Value)
    End Sub

    ' Limiting is shown on the tile for the driver of that band: hard limiting, and the overload
    ' reported while it lasts, in red; soft limiting in yellow.
    Private Sub HardLimitLF() Handles myAmp.LFHardLimit, myAmp.LFOverload
        ShowLimiting(0, True)
    End Sub
    Private Sub HardLimitMF() Handles myAmp.MFHardLimit, myAmp.MFOverload
        ShowLimiting(1, True)
    End Sub
    Private Sub HardLimitHF() Handles myAmp.HFHardLimit, myAmp.HFOverload
        ShowLimiting(2, True)
    End Sub
    Private Sub SoftLimitLF()
        ShowLimiting(0, False)
    End Sub
    Private Sub SoftLimitMF()
        ShowLimiting(1, False)
    End Sub
    Private Sub SoftLimitHF()
        ShowLimiting(2, False)
    End Sub

    Private Sub ShowLimiting(ByVal channel As Integer, ByVal Hard As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Integer, Boolean)(AddressOf ShowLimiting), channel, Hard)
        ElseIf Hard Then
            UpdateStatus(Color.Red, "LIMITING", "hard limiting on its " & myAmp.SpeakerNames(channel) & " driver.")
        Else
            UpdateStatus(Color.Yellow, "LIMITING", "limiting on its " & myAmp.SpeakerNames(channel) & " driver.")
        End If
    End Sub

    ''' <summary>
    ''' A band's limiter, driver or amplifier came back to normal.
    ''' </summary>
    Private Sub BandOK() Handles myAmp.LFLimitOK, myAmp.MFLimitOK, myAmp.HFLimitOK, myAmp.LFDriverOK, myAmp.MFDriverOK, myAmp.HFDriverOK, myAmp.LFAmpOK, myAmp.MFAmpOK, myAmp.HFAmpOK
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf BandOK))
        ElseIf Not myAmp.LFBlown And Not myAmp.MFBlown And Not myAmp.HFBlown Then
            ShowPlainStatus()
        End If
    End Sub

    Private Sub LFDriverBlown() Handles myAmp.LFDriverBlown
        DriverBlown(0)
    End Sub
    Private Sub MFDriverBlown() Handles myAmp.MFDriverBlown
        DriverBlown(1)
    End Sub
    Private Sub HFDriverBlown() Handles myAmp.HFDriverBlown
        DriverBlown(2)
    End Sub

    Private Sub DriverBlown(ByVal channel As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Integer)(AddressOf DriverBlown), channel)
        Else
            UpdateStatus(Color.Red, "DRIVER OPEN", "open " & myAmp.SpeakerNames(channel) & " driver.")
            LogAndNotify("driverblown", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") has an open " & myAmp.SpeakerNames(channel) & " driver.")
        End If
    End Sub

    Private Sub LFAmpFail() Handles myAmp.LFAmpFail
        AmpFail(0)
    End Sub
    Private Sub MFAmpFail() Handles myAmp.MFAmpFail
        AmpFail(1)
    End Sub
    Private Sub HFAmpFail() Handles myAmp.HFAmpFail
        AmpFail(2)
    End Sub

    Private Sub AmpFail(ByVal channel As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Integer)(AddressOf AmpFail), channel)
        Else
            UpdateStatus(Color.Red, "AMP FAIL", "a failed amplifier on its " & myAmp.SpeakerNames(channel) & " channel.")
            LogAndNotify("ampfail", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") has a failed amplifier on its " & myAmp.SpeakerNames(channel) & " channel.")
        End If
    End Sub
#End Region

#Region "Device Status"
    Private Sub myAmp_TempChanged(ByVal NewTemp As Integer) Handles myAmp.TempChanged
        _newTemp = NewTemp
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf ChangeTheTemp))
        Else
            ChangeTheTemp()
        End If
    End Sub

    ''' <summary>
    ''' Shows the last reported temperature, which arrives in Fahrenheit, on the side panel:
    ''' "--" below 55, HOT from 190 F. Going hot and cooling down again are logged.
    ''' </summary>
    Private Sub ChangeTheTemp()
        Dim tempHotThreshold As Integer = 190
        If _newTemp < 55 Then
            BigPanel.Temperature.Text = "--"
            Exit Sub
        End If

        ' The meter always counts in Fahrenheit.
        If _newTemp < (BigPanel.TempMeter.MinimumValue + 1) Then
            BigPanel.TempMeter.Peak = BigPanel.TempMeter.MinimumValue + 1
        Else
            BigPanel.TempMeter.Peak = _newTemp
        End If
        BigPanel.TempMeter.Refresh()

        Dim newDisplayTemp As Integer = _newTemp
        If MainPreferences.Measurement = Prefs.MeausurementSystem.Metric Then
            newDisplayTemp = CType(FahrenheitToCentigrade(_newTemp), Integer)
            tempHotThreshold = CType(FahrenheitToCentigrade(tempHotThreshold), Integer)
        End If
        BigPanel.Temperature.Text = newDisplayTemp.ToString

        Dim wasHot As Boolean = (BigPanel.LabelTempDeg.Text = "HOT")
        If newDisplayTemp >= tempHotThreshold Then
            BigPanel.LabelTempDeg.BackColor = Color.Red
            BigPanel.LabelTempDeg.Text = "HOT"
            If Not wasHot Then LogAndNotify("hot", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") is hot: " & BigPanel.Temperature.Text & ".")
        Else
            BigPanel.LabelTempDeg.BackColor = Color.Transparent
            BigPanel.LabelTempDeg.Text = "OK"
            If wasHot Then LogAndNotify("cool", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") has cooled down: " & BigPanel.Temperature.Text & ".")
        End If
    End Sub

    Private Sub myAmp_FaultOn() Handles myAmp.FaultOn
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_FaultOn))
        Else
            GotRelayData()
            UpdateStatus(Color.Red, "FAULT", "a fault.")
            Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") reported a fault.")
        End If
    End Sub

    Private Sub myAmp_FaultOff() Handles myAmp.FaultOff
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_FaultOff))
        Else
            GotRelayData()
            ShowPlainStatus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the fault relay on the Supervise tab.
    ''' </summary>
    Private Sub GotRelayData() Handles myAmp.GotRelayData
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf GotRelayData))
        ElseIf BigPanel._SupervisePanel IsNot Nothing AndAlso Not BigPanel._SupervisePanel.IsDisposed Then
            If myAmp.FaultRelayOnStatus Then
                BigPanel._SupervisePanel.RelayStatus.Text = "ON"
                BigPanel._SupervisePanel.RelayStatus.ForeColor = Color.Red
            Else
                BigPanel._SupervisePanel.RelayStatus.Text = "OFF"
                BigPanel._SupervisePanel.RelayStatus.ForeColor = Color.Black
            End If
        End If
    End Sub

    Private Sub myAmp_LFProtectOn() Handles myAmp.LFProtectOn
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_LFProtectOn))
        Else
            UpdateStatus(Color.Red, "LF PROTECT", "LF protection on.")
            LogAndNotify("lfprotect", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") LF protection ON.")
        End If
    End Sub

    Private Sub myAmp_LFProtectOff() Handles myAmp.LFProtectOff
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_LFProtectOff))
        Else
            LogAndNotify("lfprotect", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") LF protection OFF.")
            BandOK()
        End If
    End Sub

    Private Sub myAmp_MFHFProtectOn() Handles myAmp.MFHFProtectOn
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_MFHFProtectOn))
        Else
            UpdateStatus(Color.Red, "MF/HF PROTECT", "MF/HF protection on.")
            LogAndNotify("mfhfprotect", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") MF/HF protection ON.")
        End If
    End Sub

    Private Sub myAmp_MFHFProtectOff() Handles myAmp.MFHFProtectOff
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_MFHFProtectOff))
        Else
            LogAndNotify("mfhfprotect", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") MF/HF protection OFF.")
            BandOK()
        End If
    End Sub

    Private Sub myAmp_ADCOverload() Handles myAmp.ADCOverload
        LogAndNotify("adc", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") input is overloaded.")
    End Sub

    Private Sub myAmp_ADCOverloadStop() Handles myAmp.ADCOverloadStop
        LogAndNotify("adc", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") input is no longer overloaded.")
    End Sub

    Private Sub myAmp_AlarmLineStatus(ByVal NewStatus As IAmp.AlarmStatus) Handles myAmp.AlarmLineStatus
        If Me.InvokeRequired Then
            Me.Invoke(New AlarmLineUpdateDelegate(AddressOf myAmp_AlarmLineStatus), New Object() {NewStatus})
        Else
            LogAndNotify("alarm", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") alarm line is " & NewStatus.ToString & ".")
        End If
    End Sub

    ''' <summary>
    ''' The microcontroller version is logged once and shown on the Supervise tab.
    ''' </summary>
    Private Sub myAmp_GotMicroCversion() Handles myAmp.GotMicroCversion
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_GotMicroCversion))
        Else
            If Not loggedMicro Then
                Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") microcontroller version " & myAmp.MicroCversion & ".")
                loggedMicro = True
            End If
            If BigPanel._SupervisePanel IsNot Nothing AndAlso Not BigPanel._SupervisePanel.IsDisposed Then
                BigPanel._SupervisePanel.versionMicro.Text = myAmp.MicroCversion
            End If
        End If
    End Sub

    ''' <summary>
    ''' The ducker light on the Filters tab follows the device while the ducker is switched on.
    ''' </summary>
    Private Sub DuckerStatusChanged(ByVal Active As Boolean) Handles myAmp.DuckerStatusChanged
        If Me.InvokeRequired Then
            Me.Invoke(New BooleanStatusChangedDelegate(AddressOf DuckerStatusChanged), New Object() {Active})
        ElseIf BigPanel.MainTabs.SelectedTab Is BigPanel.TabFilters AndAlso BigPanel._ControlPanel IsNot Nothing AndAlso BigPanel._ControlPanel.DuckerOnOff.Checked Then
            If Active Then
                BigPanel._ControlPanel.DuckerStatusLED.BackColor = Color.Lime
            Else
                BigPanel._ControlPanel.DuckerStatusLED.BackColor = Color.Black
            End If
        End If
    End Sub

    ''' <summary>
    ''' While the amp is online its CalriLix inputs are checked every five seconds: a main input on
    ''' a CalriLix receiver with no carrier is shown and logged, and shown OK again when the carrier
    ''' is back.
    ''' </summary>
    Private Sub CNErrorTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles CNErrorTimer.Tick
        If Not myAmp.Alive Or myAmp.MACAddress(0) = "" Or myAmp.SavingToDSP Then Exit Sub
        myAmp.ReadAllPresence()
        Dim MainInput As Integer = myAmp.MainInputSelect.OutSelect(1)
        Dim CarrierLost As Boolean = (MainInput = 1 And Not myAmp.PresenceCN1.Presence) Or (MainInput = 2 And Not myAmp.PresenceCN2.Presence)
        If CarrierLost And TinyPanel.StatLabel.Text <> "CN ERROR" Then
            UpdateStatus(Color.Orange, "CN ERROR", "no signal on CalriLix input " & MainInput & ".")
            LogAndNotify("carrier", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") lost the carrier on CalriLix input " & MainInput & ".")
        ElseIf Not CarrierLost And TinyPanel.StatLabel.Text = "CN ERROR" Then
            ShowPlainStatus()
            LogAndNotify("carrier", "Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") has the carrier back on CalriLix input " & MainInput & ".")
        End If
    End Sub

    ''' <summary>
    ''' The I/O page indicators are refreshed twice a second while the page is shown.
    ''' </summary>
    Private Sub IOPageEnter(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.IOPageEnter
        IOPageTimer.Start()
    End Sub

    Private Sub IOPageLeave(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.IOPageLeave
        IOPageTimer.Stop()
    End Sub

    Private Sub IOPageTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles IOPageTimer.Tick
        If BigPanel._ConnectPanel IsNot Nothing AndAlso Not BigPanel._ConnectPanel.IsDisposed Then UpdateIOPageData()
    End Sub
#End Region

#Region "Listen To Me"
    ''' <summary>
    ''' The Supervise tab polls the limiters so its driver lights and the tile status follow
    ''' limiting; the rest of the big view runs the meters instead.
    ''' </summary>
    Private Sub BigPanel_AboutMeEnter() Handles BigPanel.AboutMeEnter
        myAmp.StartLimiters()
        EnterAboutMePage()
        GotRelayData()
    End Sub

    Private Sub BigPanel_AboutMeLeave() Handles BigPanel.AboutMeLeave
        myAmp.StopLimiters()
    End Sub

    ''' <summary>
    ''' Makes this item the canvas's listener, the unit that plays what a listenee sends it, or
    ''' stops it being one.
    ''' </summary>
    Private Sub ListenerCheck_Changed(ByVal MakeMeListener As Boolean) Handles BigPanel.ListenerCheck_Changed
        Dim canvas As SystemGroupCustomContainerControl = CType(Parent, SystemGroupCustomContainerControl)
        If MakeMeListener Then
            canvas.ListenerItem = Me
        ElseIf Equals(canvas.ListenerItem, Me) Then
            canvas.ListenerItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The listener unit plays this item's signal, or stops and gets its own main input back.
    ''' </summary>
    Private Sub ListenToMe_Clicked(ByVal Listen As Boolean) Handles BigPanel.ListenToMeClicked
        Dim canvas As SystemGroupCustomContainerControl = CType(Parent, SystemGroupCustomContainerControl)
        Dim listener As Amp = canvas.ListenerItem
        If Listen And (listener Is Nothing OrElse Equals(listener, Me)) Then
            MsgBox("Please choose another speaker as the listener first.", MsgBoxStyle.MsgBoxSetForeground)
            BigPanel._SupervisePanel.ListenToMeButton.BackgroundImage = My.Resources.listen_off
            Exit Sub
        End If
        If Listen Then
            _listenerInput = listener.myAmp.MainInputSelect.OutSelect(1)
            Try
                listener.myAmp.ListenToAmp(myAmp)
            Catch ex As ArgumentOutOfRangeException
                MsgBox("No CalriLix channel carries this speaker to the listener.", MsgBoxStyle.MsgBoxSetForeground)
                BigPanel._SupervisePanel.ListenToMeButton.BackgroundImage = My.Resources.listen_off
                Exit Sub
            End Try
            canvas.ListeneeItem = Me
            EnterAboutMePage()
        Else
            If listener IsNot Nothing And _listenerInput >= 0 Then
                listener.myAmp.MainInputSelect.OutSelect(1) = _listenerInput
                listener.myAmp.MainInputSelect.WriteRouter()
            End If
            If Equals(canvas.ListeneeItem, Me) Then canvas.ListeneeItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The listener gain on the Supervise tab is the listener unit's input gain.
    ''' </summary>
    Private Sub ListenerGain_Changed(ByVal NewGain As Double) Handles BigPanel.ListenerGain_Changed
        Dim listener As Amp = CType(Parent, SystemGroupCustomContainerControl).ListenerItem
        If listener Is Nothing Then Exit Sub
        listener.myAmp.UserGain.Value = NewGain
        listener.myAmp.UserGain.WriteGain()
    End Sub
#End Region

#Region "Iconyx Presets"
    Private Sub SteeringMismatch(ByVal hwDataFromFile As Byte(), ByVal hwExtraFromFile As Byte())
        Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") has steering that differs from the project's.")
    End Sub

    ''' <summary>
    ''' The cabinet order set with the column numbers on the IC Supervise tab becomes the unit's DIP
    ''' order; columns past the sixth keep theirs.
    ''' </summary>
    Private Sub BigPanel_DipsChanged() Handles BigPanel.DipsChanged
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Dim Dips() As NumericUpDown = {BigPanel._SupervisePanelIC.Dip1, BigPanel._SupervisePanelIC.Dip2, BigPanel._SupervisePanelIC.Dip3, BigPanel._SupervisePanelIC.Dip4, BigPanel._SupervisePanelIC.Dip5, BigPanel._SupervisePanelIC.Dip6}
        Dim Order() As Byte = CType(IcxColumn.DIPOrder.Clone(), Byte())
        For i As Integer = 0 To Math.Min(Order.Length, Dips.Length) - 1
            Order(i) = CByte(Dips(i).Value)
        Next
        IcxColumn.DIPOrder = Order
        ICOpenDriverDataReady()
    End Sub

    ''' <summary>
    ''' Loads the preset chosen on the visible panel (0-9), in the bank of the column's driver count
    ''' on ICL units, and shows the settings it brought.
    ''' </summary>
    Private Sub LoadPresetButtonClicked() Handles BigPanel.LoadPresetButton_Clicked
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Dim Preset As Byte = 0
        Try
            If BigPanel._ConnectPanel IsNot Nothing AndAlso BigPanel._ConnectPanel.Visible Then Preset = Convert.ToByte(BigPanel._ConnectPanel.LoadPresetUpDown.Value)
            If BigPanel._ControlPanel IsNot Nothing AndAlso BigPanel._ControlPanel.Visible Then Preset = Convert.ToByte(BigPanel._ControlPanel.LoadPresetUpDown.Value)
            If BigPanel._IconyxPanel IsNot Nothing AndAlso BigPanel._IconyxPanel.Visible Then
                If BigPanel._IconyxPanel.PresetsView.SelectedItems.Count > 0 Then
                    Preset = Convert.ToByte(Integer.Parse(BigPanel._IconyxPanel.PresetsView.SelectedItems(0).SubItems(0).Text) Mod 10)
                Else
                    Preset = Convert.ToByte(BigPanel._IconyxPanel.SaveSteeringUpDown.Value Mod 10)
                End If
            End If
        Catch ex As Exception
        End Try
        Preset = Preset Mod 10
        If myAmp.AmpModel.StartsWith("ICL") And IcxColumn.Drivers > 8 Then
            If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") Then
                Preset += CByte(40)
            Else
                Select Case IcxColumn.Drivers
                    Case 16
                        Preset += CByte(10)
                    Case 24
                        Preset += CByte(30)
                    Case 32
                        Preset += CByte(40)
                End Select
            End If
        End If

        ' Missing, all-0xFF or all-zero DSP or beam data makes the preset (partly) empty.
        Dim LoadIt As Boolean = True
        Dim hasSomeData As Boolean = False
        Dim PresetSummary As String = "This preset is partially empty." & vbCrLf & vbCrLf & "Summary:" & vbCrLf
        Dim DSPData() As Byte = IcxColumn.PresetDSPData(0, Preset, 0)
        If DSPData Is Nothing OrElse DSPData.All(Function(x) x = 255) OrElse DSPData.All(Function(x) x = 0) Then
            LoadIt = False
            PresetSummary &= "DSP data not present, "
        Else
            hasSomeData = True
            PresetSummary &= "DSP data present, "
        End If
        Dim BeamData() As Byte = IcxColumn.HardwareExtraData(0, Preset)
        If BeamData Is Nothing OrElse BeamData.All(Function(x) x = 255) OrElse BeamData.All(Function(x) x = 0) Then
            LoadIt = False
            PresetSummary &= "Beam data not present." & vbCrLf
        Else
            hasSomeData = True
            PresetSummary &= "Beam data present." & vbCrLf
        End If
        If Not LoadIt And hasSomeData Then
            LoadIt = MsgBox(PresetSummary & vbCrLf & "Only data present will be loaded if you proceed. Proceed?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxSetForeground, "DALROTO").Equals(MsgBoxResult.Yes)
        ElseIf Not LoadIt Then
            MsgBox("This preset is empty. Please select another to load.", MsgBoxStyle.MsgBoxSetForeground)
        End If
        If Not LoadIt Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Dim LoadProgress As New DownUpProgress
        LoadProgress.Text = "Loading Preset " & Preset.ToString & "..."
        AddHandler LoadProgress.worker.DoWork, Sub(sender2, e2) IcxColumn.LoadPreset(CByte(e2.Argument))
        LoadProgress.worker.RunWorkerAsync(Preset)
        LoadProgress.ShowDialog(Me)
        LoadProgress.Dispose()

        IcxColumn.LastPresetLoaded = Preset Mod 10
        ' Old boards have the two AES inputs crossed.
        If Not IcxColumn.IsNewBoard(0) Then
            If myAmp.MainInputSelect.OutSelect(1) = 4 Then
                myAmp.MainInputSelect.OutSelect(1) = 6
            ElseIf myAmp.MainInputSelect.OutSelect(1) = 6 Then
                myAmp.MainInputSelect.OutSelect(1) = 4
            End If
        End If
        If IcxColumn.SevenSegDisplayDefaultOn Then IcxColumn.EnableSevenSegmentDisplay() Else IcxColumn.DisableSevenSegmentDisplay()
        SyncAmpControls()
        BigPanel.SyncPanelToAmp(myAmp)
        RebuildPresetsTable()
        If _BeamAimingWindow IsNot Nothing AndAlso _BeamAimingWindow.Visible Then
            ' The steering window is reopened so it shows the beams just loaded.
            _BeamAimingWindow.Hide()
            BigPanel_BeamButtonClicked()
        End If
        Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") loaded preset " & Preset.ToString & ".")
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the working DSP settings into the chosen preset (0-9, in its ICL bank).
    ''' </summary>
    Private Sub SaveDSPToPreset() Handles BigPanel.SavePresetButton_Clicked
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Dim pNumAsByte As Byte = 0
        If BigPanel._ControlPanel IsNot Nothing AndAlso BigPanel._ControlPanel.Visible Then pNumAsByte = CByte(BigPanel._ControlPanel.SavePresetUpDown.Value Mod 10)
        If BigPanel._IconyxPanel IsNot Nothing AndAlso BigPanel._IconyxPanel.Visible Then pNumAsByte = CByte(BigPanel._IconyxPanel.SaveDSPUpDown.Value Mod 10)
        If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") AndAlso Not IcxColumn.DIPOrderOK Then
            MsgBox("WARNING – The cabinets in the Array '" & myAmp.Name & "' are not configured correctly. Please check the Supervise Tab and re-order the cabinets." & vbCrLf & vbCrLf & "Refer to the User Manual for additional information.")
            Exit Sub
        End If
        If myAmp.AmpModel.StartsWith("ICL") And IcxColumn.Drivers > 8 Then
            If IcxColumn.RHArray.ArrayTypeStr.Contains("Hybrid") Then
                pNumAsByte += CByte(40)
            Else
                Select Case IcxColumn.Drivers
                    Case 16
                        pNumAsByte += CByte(10)
                    Case 24
                        pNumAsByte += CByte(30)
                    Case 32
                        pNumAsByte += CByte(40)
                End Select
            End If
        End If

        Dim DownloadProgress As New DownUpProgress
        DownloadProgress.Text = "Writing Preset to Device..."
        AddHandler DownloadProgress.worker.DoWork, AddressOf IcxColumn.WriteDSPPreset
        AddHandler DownloadProgress.worker.RunWorkerCompleted, AddressOf PostDSPPresetWrite
        Me.Cursor = Cursors.WaitCursor
        IcxColumn.EnableSevenSegmentDisplay()
        IcxColumn.ChangeSevenSegmentDigit(pNumAsByte Mod 10)
        ' The 0 asks for the working DSP data, not data from a file.
        DownloadProgress.worker.RunWorkerAsync(New Object() {pNumAsByte, 0})
        DownloadProgress.ShowDialog(Me)
        DownloadProgress.Dispose()
        If IcxColumn.SevenSegDisplayDefaultOn Then IcxColumn.EnableSevenSegmentDisplay() Else IcxColumn.DisableSevenSegmentDisplay()
        If BigPanel._IconyxPanel IsNot Nothing Then
            IcxColumn.RefreshPresetsMetaData()
            RebuildPresetsTable()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The preset numbers a unit may erase: slot 0 and every x0 slot are factory presets, and so
    ''' are 1-3 of each bank on ICLive units.
    ''' </summary>
    Private Function UserPresets() As Byte()
        Dim Banks As Integer = 1
        Dim LowestDigit As Integer = 1
        If myAmp.AmpModel = "ICL-FR" Or myAmp.AmpModel = "ICLiveR" Then
            Banks = 3
            Dim cvernum As Double = 0
            If myAmp.MicroCversion.Length > 4 AndAlso TryParseDouble(myAmp.MicroCversion.Substring(1, 4), cvernum) AndAlso cvernum >= 2.45 Then Banks = 4
            If myAmp.AmpModel = "ICLiveR" Then LowestDigit = 4
        End If
        Dim Presets As New List(Of Byte)
        For Bank As Integer = 0 To Banks - 1
            For Digit As Integer = If(Bank < 3, LowestDigit, 1) To 9
                Presets.Add(CByte(Bank * 10 + Digit))
            Next
        Next
        Return Presets.ToArray
    End Function

    Private Sub EraseColumnPreset(ByVal preset As Byte)
        For col As Byte = 0 To CByte(DirectCast(myAmp, RCData.IIconyx).Drivers / 8 - 1)
            myAmp.CommController.IconyxComm.EraseDSPSector(myAmp.MACAddress(0), col, preset)
            myAmp.CommController.IconyxComm.EraseFIRSector(myAmp.MACAddress(0), col, preset, False)
        Next
    End Sub

    Private Sub SetADC(ByVal Enable As Boolean)
        For col As Byte = 0 To CByte(DirectCast(myAmp, RCData.IIconyx).Drivers / 8 - 1)
            If Enable Then myAmp.CommController.IconyxComm.EnableADC(myAmp.MACAddress(0), col) Else myAmp.CommController.IconyxComm.DisableADC(myAmp.MACAddress(0), col)
        Next
    End Sub

    Private Sub BigPanel_DeleteAllPresetsButton_Clicked() Handles BigPanel.DeleteAllPresetsButton_Clicked
        If MsgBox("Warning: This will delete all User-Stored Presets! Do you want to proceed?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, Nothing) <> MsgBoxResult.Yes Then Exit Sub
        DirectCast(myAmp, RCData.IIconyx).EnableSevenSegmentDots()
        Dim PresetsToDelete() As Byte = UserPresets()
        Dim theProgressForm As New DownUpProgress
        theProgressForm.Text = "Deleting Presets..."
        theProgressForm.TaskLabel.Text = "Deleting All User Presets"
        theProgressForm.ProgressBar.Value = 0
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        theProgressForm.Show(Me)
        Application.DoEvents()
        SetADC(False)
        For x As Integer = 0 To PresetsToDelete.Length - 1
            EraseColumnPreset(PresetsToDelete(x))
            Wait(300)
            theProgressForm.ProgressBar.Value = CInt((x + 1) / PresetsToDelete.Length * 100)
            Application.DoEvents()
        Next
        SetADC(True)
        theProgressForm.Close()
        theProgressForm.Dispose()
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") deleted all user presets.")
        RefreshPresetsTableButtonClicked()
    End Sub

    Private Sub BigPanel_DeletePresetButton_Clicked() Handles BigPanel.DeletePresetButton_Clicked
        If BigPanel._IconyxPanel.PresetsView.SelectedItems.Count = 0 Then Exit Sub
        Dim thePreset As Byte = Convert.ToByte(Integer.Parse(BigPanel._IconyxPanel.PresetsView.SelectedItems(0).SubItems(0).Text))
        ' Every x0 preset, and 1-3 below 30 on ICLive units, is a factory preset.
        If thePreset Mod 10 = 0 Or (myAmp.AmpModel.StartsWith("ICLive") And (thePreset Mod 10) < 4 And thePreset < 30) Then
            MsgBox("You are not allowed to delete this preset.", MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Dim Shown As String = thePreset.ToString
        thePreset = thePreset Mod 10
        If myAmp.AmpModel.StartsWith("ICL") And IcxColumn.Drivers > 8 Then
            Select Case IcxColumn.Drivers
                Case 16
                    thePreset += CByte(10)
                Case 24
                    thePreset += CByte(30)
                Case 32
                    thePreset += CByte(40)
            End Select
        End If
        SetADC(False)
        EraseColumnPreset(thePreset)
        SetADC(True)
        Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") deleted preset " & Shown & ".")
        MsgBox("Preset " & Shown & " has been deleted.")
        Me.Cursor = Cursors.Default
        RefreshPresetsTableButtonClicked()
    End Sub

    ''' <summary>
    ''' Erases the working settings and loads factory preset 0. Units whose microcontroller is older
    ''' than 2.3 cannot do this.
    ''' </summary>
    Private Sub BigPanel_ResetButtonButton_Clicked() Handles BigPanel.ResetButtonButton_Clicked
        Dim firmware As Double = 0
        If myAmp.MicroCversion.Length < 5 OrElse Not TryParseDouble(myAmp.MicroCversion.Substring(1, 4), firmware) OrElse firmware < 2.3 Then Exit Sub
        If MsgBox("This will reset all DSP parameters and return the device to Preset 0. No user presets will be deleted. Continue?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        IcxColumn.EraseSavedData(0)
        Dim aProgress As New DownUpProgress
        aProgress.Text = "Resetting your device..."
        aProgress.TaskLabel.Text = "Resetting..."
        aProgress.Show()
        ' The unit restarts after the erase; about 40 s are allowed for it.
        For I As Integer = 0 To 20
            Wait(2000)
            aProgress.ProgressBar.Value = I * 5
            aProgress.Refresh()
            Application.DoEvents()
        Next
        aProgress.Close()
        aProgress.Dispose()
        Dim LoadProgress As New DownUpProgress
        LoadProgress.Text = "Loading Factory Preset..."
        AddHandler LoadProgress.worker.DoWork, Sub(sender2, e2) IcxColumn.LoadPreset(0)
        LoadProgress.worker.RunWorkerAsync()
        LoadProgress.ShowDialog(Me)
        LoadProgress.Dispose()
        IcxColumn.LastPresetLoaded = 0
        If IcxColumn.SevenSegDisplayDefaultOn Then IcxColumn.EnableSevenSegmentDisplay() Else IcxColumn.DisableSevenSegmentDisplay()
        SyncAmpControls()
        If BigPanel._IconyxPanel IsNot Nothing AndAlso BigPanel._IconyxPanel.Visible Then BigPanel.SyncPanelToAmp(myAmp)
        Log("Amp '" & Me.Name & "' (" & myAmp.MACAddress(0) & ") was reset to preset 0.")
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub

    Private Sub BigPanel_LockButtonsButton_Clicked(ByVal LockButtons As Boolean) Handles BigPanel.LockButtonsButton_Clicked
        If LockButtons Then
            myAmp.SendLockButtons()
        Else
            myAmp.SendUnlockButtons()
        End If
    End Sub

    Private Sub BigPanel_SevenSegButton_Clicked(ByVal SevenSegOn As Boolean) Handles BigPanel.SevenSegButton_Clicked
        If SevenSegOn Then
            DirectCast(myAmp, RCData.IIconyx).EnableSevenSegmentDisplay()
        Else
            DirectCast(myAmp, RCData.IIconyx).DisableSevenSegmentDisplay()
        End If
    End Sub
#End Region

#Region "Paste Iconyx Presets"
    ''' <summary>
    ''' Copies one of this column's presets to the unit with the given MAC address.
    ''' </summary>
    Public Sub CopyPresetToDevice(ByVal DestinationMAC As String, ByVal preset As Byte)
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Dim theDownload As New DownUpProgress
        theDownload.Text = "Copying Preset " & (preset Mod 10).ToString & " to Device..."
        AddHandler theDownload.worker.DoWork, AddressOf IcxColumn.CopyPreset
        Me.Cursor = Cursors.WaitCursor
        ' CopyPreset reads the preset, then the destination's address.
        theDownload.worker.RunWorkerAsync(New Object() {preset, DestinationMAC})
        theDownload.ShowDialog(Me)
        RemoveHandler theDownload.worker.DoWork, AddressOf IcxColumn.CopyPreset
        theDownload.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The beam columns for this unit, one per eight drivers, in DIP order.
    ''' </summary>
    Private Function SteeringColumns() As List(Of BeamWare2.Objects.RHColumn)
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        Dim Columns As New List(Of BeamWare2.Objects.RHColumn)
        For CurColumn As Integer = 1 To CInt(IcxColumn.Drivers / 8)
            Dim Col As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
            Col.Array = IcxColumn.RHArray
            Col.HardwareID = IcxColumn.DIPOrder(CurColumn - 1)
            Col.PosInArray = CurColumn
            Columns.Add(Col)
        Next
        Return Columns
    End Function

    ''' <summary>
    ''' Takes another unit's steering (hardware, extra and focus-point data) into this unit's array
    ''' and encodes it for writing.
    ''' </summary>
    Private Sub TakeSteering(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte)
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        If _BeamAimingWindow Is Nothing Then
            _BeamAimingWindow = New BeamAimingWindow
            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf RaiseShowIconyxOptions
            BeamWare1.LineArrayApplication.DisableCalculations = False
        End If
        Dim tempData As New BeamWare2.Communication.RHColumnData(srcHwData)
        tempData.ArrayLabel = myAmp.Name
        If Not srcHwFPData.All(Function(x) x = &HFFS) Then tempData.DecodeFP(srcHwFPData)
        IcxColumn.RHArray.UpdateFromHardware(tempData)
        IcxColumn.ApplyBW1ExtraData(srcHwExtraData)
        IcxColumn.RHArray.Description = myAmp.Name
        If myAmp.MACAddress(0) <> "" Then IcxColumn.RHArray.ID = Convert.ToUInt32(myAmp.MACAddress(0).Substring(4), 16)
        IcxColumn.EncodeBW1ExtraData()
    End Sub

    Private Function SupportsFocusPoint() As Boolean
        Dim result As Double = 0
        Return myAmp.MicroCversion.Length > 4 AndAlso TryParseDouble(myAmp.MicroCversion.Substring(1, 4), result) AndAlso result > 2.49
    End Function

    Private Function ExtendedEncoding() As Boolean
        Dim result As Double = 0
        Return Not (myAmp.MicroCversion.Length > 4 AndAlso TryParseDouble(myAmp.MicroCversion.Substring(1, 4), result)) OrElse result >= 4.0
    End Function

    ''' <summary>
    ''' Writes another unit's current steering to this unit (Paste Settings, Current Steering).
    ''' </summary>
    Public Sub CopySteeringFromDevice(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte)
        If Me.InvokeRequired Then
            Me.Invoke(New CopySteeringFromDevice_Delegate(AddressOf CopySteeringFromDevice), New Object() {srcHwData, srcHwExtraData, srcHwFPData})
            Exit Sub
        End If
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        ' All-0xFF or all-0x73 data is a failed read; equal bytes 29 and 126 mark test values.
        If srcHwData.All(Function(x) x = &HFFS) Or srcHwData.All(Function(x) x = &H73S) Then
            MsgBox("There was an error retrieving the steering data. Please try again.")
            Exit Sub
        ElseIf srcHwData(29) = srcHwData(126) Then
            MsgBox("Your source amplifier currently has Test Preset values loaded. These cannot be copied between units.")
            Exit Sub
        End If
        IcxColumn.Steering = True
        TakeSteering(srcHwData, srcHwExtraData, srcHwFPData)
        Dim Columns As List(Of BeamWare2.Objects.RHColumn) = SteeringColumns()
        Dim supportFP As Boolean = SupportsFocusPoint()
        If supportFP Then IcxColumn.HardwareFPDataFromFile = Columns(0).OfflineData.EncodeFP
        Dim DownloadProgress As New DownUpProgress
        DownloadProgress.Text = "Copying Beam(s) to Device..."
        AddHandler DownloadProgress.worker.DoWork, AddressOf IcxColumn.WriteData
        DownloadProgress.worker.RunWorkerAsync(New Object() {Columns, supportFP, True, ExtendedEncoding()})
        DownloadProgress.ShowDialog(Me)
        DownloadProgress.Dispose()
        IcxColumn.Steering = False
    End Sub

    ''' <summary>
    ''' Writes another unit's steering preset into the same preset of this unit.
    ''' </summary>
    Public Sub CopySteeringPresetFromDevice(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte, ByVal preset As Byte)
        If Me.InvokeRequired Then
            Me.Invoke(New CopySteeringPresetFromDevice_Delegate(AddressOf CopySteeringPresetFromDevice), New Object() {srcHwData, srcHwExtraData, srcHwFPData, preset})
            Exit Sub
        End If
        Dim IcxColumn As RCData.IIconyx = DirectCast(myAmp, RCData.IIconyx)
        If srcHwData.All(Function(x) x = &H0S) Or srcHwData.All(Function(x) x = &HFFS) Then
            MsgBox("No FIR data present in Preset " & preset.ToString)
            Exit Sub
        End If
        IcxColumn.Steering = True
        TakeSteering(srcHwData, srcHwExtraData, srcHwFPData)
        Dim DownloadProgress As New DownUpProgress
        DownloadProgress.Text = "Copying Preset " & (preset Mod 10).ToString & " to Device..."
        AddHandler DownloadProgress.worker.DoWork, AddressOf IcxColumn.WritePreset
        DownloadProgress.worker.RunWorkerAsync(New Object() {preset, SteeringColumns(), SupportsFocusPoint(), ExtendedEncoding()})
        DownloadProgress.ShowDialog(Me)
        DownloadProgress.Dispose()
        IcxColumn.Steering = False
    End Sub
#End Region

#End Region

#Region "Events"

    ''' <summary>Update the SysConfig form when to show hide IconyxOptions button</summary>
    Public Delegate Sub ShowIconyxOptionsEventHandler()

    Public Delegate Sub UpdateAmpMicroEventHandler(ByRef AmpToUpdate As IAmp)
    Public Delegate Sub ReplaceAmpEventHandler(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp)

    ''' <summary>The IAmp has been assigned to this Amp display.</summary>
    Public Delegate Sub ItemAssignedEventHandler(ByRef NewAmp As IAmp)

    ''' <summary> The amp has been told to save the settings to the DSP.
    ''' Don't allow Systune to modify the settings anymore</summary>
    Public Delegate Sub ControlInSysTuneEventHandler(ByRef Item As SystemGroupItem, ControlThisItem As Boolean)

    ''' <summary>Updates the systune info about this amp</summary>
    ''' <param name="AmpToUpdate">The amp to update</param>
    ''' <remarks></remarks>
    Public Delegate Sub UpdateAmpDSPEventHandler(ByRef AmpToUpdate As IAmp)

    ''' <summary>Update the Systune form's info</summary>
    Public Delegate Sub UpdateSysTuneWindowEventHandler()

    Public Delegate Sub CopyItemEventHandler()
    Public Delegate Sub DeleteItemEventHandler(ByRef ItemToDelete As SystemGroupItem)
    Public Delegate Sub DeleteItemsEventHandler()
    Public Delegate Sub GroupItemsEventHandler()
    Public Delegate Sub ItemClosedEventHandler(ByRef item As SystemGroupItem)
    Public Delegate Sub ItemDoubleClickedEventHandler(ByRef item As SystemGroupItem)
    Public Delegate Sub ItemMouseDownEventHandler()
    Public Delegate Sub ItemMovedEventHandler()
    Public Delegate Sub ItemMovingEventHandler(mouseDiff As Point)
    Public Delegate Sub ItemMuteClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub ItemPowerClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub ItemSaveClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub PasteItemEventHandler()
    Public Delegate Sub WidgetNameChangedEventHandler(OldName As String, NewName As String)
#End Region

#Region "Thread Safety Helpers"

    Private Delegate Sub AlarmLineUpdateDelegate(NewStatus As IAmp.AlarmStatus)
    Private Delegate Sub BooleanStatusChangedDelegate(Active As Boolean)
    Private Delegate Sub ColumnChangedDelegate(col As Byte)
    Private Delegate Sub CopySteeringFromDevice_Delegate(srcHwData As Byte(), srcHwExtraData As Byte(), srcHwFPData As Byte())
    Private Delegate Sub CopySteeringPresetFromDevice_Delegate(srcHwData As Byte(), srcHwExtraData As Byte(), srcHwFPData As Byte(), preset As Byte)
    Private Delegate Sub GainDelegate()
    Private Delegate Sub NICStatusChangedDelegate(newNIC As Integer)
    Private Delegate Sub SaveComplete_Delegate(savejob As FirmwareJobProgress, showError As Boolean)

#End Region
#Region "IAmp DSP Notifications"

    ''' <summary>The mute status has changed</summary>
    Public Delegate Sub MuteStatusChangeDelegate(muteNum As Integer, isOn As Boolean)

#End Region

End Class
