''' <summary>
''' A canvas item that stands for one amp (RCData.IAmp) and shows it as either a small routing panel
''' or a big panel, each sized to fill the control. The constructor reads bundles, max unicasts,
''' latency and sample rate from the amp and mirrors them into menus and the status label. Panel
''' events are either re-raised as this item's own events (drag, select, delete) or turned into set
''' calls on the amp's Rx and Tx bundles, with a message box when a call returns False. The amp's
''' FormLocation follows the control's position, measured without the parent's scroll offset, and
''' SmallTinyLoc holds that offset-free spot while the big panel is open.
''' </summary>
Public Class Source
    Inherits DALROTO.SystemGroupItem

    ''' <summary>
    ''' Declared WithEvents so that AmpOffline and AmpOnline below can update the status label
    ''' whenever the amp reports a change.
    ''' </summary>
    Friend WithEvents myAmp As RCData.IAmp
    Private _Assigned As Boolean = False

    Public Sub New(ByRef NewAmp As RCData.IAmp)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The item starts in the small layout, so the control takes the routing panel's size
        ' before any amp data is shown.
        Me.SetSmall()

        myAmp = NewAmp
        Me.Name = myAmp.Name
        Me.RoutingPanel.NameLabel.Text = Me.myAmp.Name
        Me.BigPanel.NameLabel.Text = Me.myAmp.Name

        'Get some basic info from the amp and put it in the RoutingSource window.
        Me.myAmp.RxBundles.ReadAllValues()
        Me.myAmp.TxBundles.ReadAllValues()
        ' GetAllMaxUnicasts is reached through the CTxBundles type, so the cast throws
        ' InvalidCastException if TxBundles is any other type.
        CType(Me.myAmp.TxBundles, RCData.CTxBundles).GetAllMaxUnicasts()

        'Fix the context menu strips
        Me.FixUpContextMenuStrips()

        'Sync the source panel stuff up to the amp
        Me.BigPanel.SyncToAmp(Me.myAmp)

        Me.myAmp.ReadLatencySRate()

        ' Only 48000 and 96000 change the menu text; any other rate leaves SRMenuItem with its
        ' designer text.
        Select Case myAmp.SampleRate
            Case 48000
                RoutingPanel.RoutingContextMenuStrip.SRMenuItem.Text = "48k Sample Rate"
            Case 96000
                RoutingPanel.RoutingContextMenuStrip.SRMenuItem.Text = "96k Sample Rate"
        End Select

        ' At most one of the three latency items is checked here; a value outside these cases
        ' checks none.
        Select Case myAmp.Latency
            Case RCData.IAmp.LatencyType.Standard
                RoutingPanel.RoutingContextMenuStrip.StandardLatencyMenuItem.Checked = True
            Case RCData.IAmp.LatencyType.Low
                RoutingPanel.RoutingContextMenuStrip.LowLatencyMenuItem.Checked = True
            Case RCData.IAmp.LatencyType.Lowest
                RoutingPanel.RoutingContextMenuStrip.LowestLatencyMenuItem.Checked = True
        End Select

        ' The label is set only when the amp is alive and its MAC is online; otherwise it keeps
        ' its designer text until AmpOnline or AmpOffline fires. An IP conflict takes precedence
        ' over OK, the same rule AmpOnline uses.
        If Me.myAmp.Alive And Me.myAmp.CommController.DeviceOnline(Me.myAmp.MACAddress) Then
            If Me.myAmp.IPConflict Then
                Me.RoutingPanel.StatLabel.Text = "IP conflict!"
                Me.RoutingPanel.StatLabel.BackColor = Color.Red
            Else
                Me.RoutingPanel.StatLabel.BackColor = Color.Lime
                Me.RoutingPanel.StatLabel.Text = "OK"
            End If

        End If

    End Sub

    Private Sub SetStyles()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint _
            Or ControlStyles.UserPaint _
            Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub
#Region "Events"

    Public Event ItemMoved()
    Public Event ItemMouseDown()
    Public Event ItemMoving(ByVal mouseDiff As System.Drawing.Point)
    Public Event ItemDoubleClicked(ByRef item As DALROTO.SystemGroupItem)
    ''' <summary>
    ''' Both selection events pass RoutingPanel as the sender, not this item, so handlers receive
    ''' the panel that owns the Rx or Tx button.
    ''' </summary>
    Public Event TxSelected(ByRef sender As RoutingSource, ByVal TxNum As Integer)
    Public Event RxSelected(ByRef sender As RoutingSource, ByVal RxNum As Integer)
    Public Event DeleteItem(ByRef ItemToDelete As DALROTO.SystemGroupItem)
    Public Event DeleteItems()

#End Region

#Region "Mouse Control"

    ''' <summary>
    ''' Screen position of the last mouse-down or move. Because it is in screen coordinates, the
    ''' drag delta is unaffected by the control moving under the cursor.
    ''' </summary>
    Private mousePosn1 As New System.Drawing.Point
    Private dragging As Boolean = False 'Flag indicates mouse is down.

    ''' <summary>
    ''' Either button records the start point. A click on an unselected item selects it, a
    ''' Ctrl-click on a selected one deselects it, and a plain click on a selected item changes
    ''' nothing. ItemMouseDown is raised only in the small layout.
    ''' </summary>
    Private Sub infopanel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RoutingPanel.MouseDown, BigPanel.MouseDown
        'Needed to make sure that item is selected if mouse button is clicked when item is under mouse cursor.
        Me.BringToFront()

        'if button is pressed down then...
        If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then '(and mouse is not moving yet...)
            'Record initial mouse position, when mouse is first clicked
            mousePosn1 = Windows.Forms.Control.MousePosition
            If Not Me.Selected Then
                Me.SetSelected()

            Else
                If My.Computer.Keyboard.CtrlKeyDown Then Me.SetDeselected()
            End If


            If Me.RoutingPanel.Visible Then RaiseEvent ItemMouseDown()
        End If

    End Sub


    ''' <summary>
    ''' Each move sends only the distance since the previous event and then resets the start point,
    ''' so deltas never add up twice. Example: start (100,100), cursor now at (105,98), so mouseDiff
    ''' is (5,-2) and mousePosn1 becomes (105,98).
    ''' </summary>
    Private Sub infopanel_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RoutingPanel.MouseMove, BigPanel.MouseMove

        'if button is pressed down and mouse is moving...
        If e.Button = Windows.Forms.MouseButtons.Left And Me.myAmp.Groups(1) = "" Then
            SetDirty()

            Me.dragging = True
            Dim mouseDiff As System.Drawing.Point = Windows.Forms.Control.MousePosition - mousePosn1
            mousePosn1 = Windows.Forms.Control.MousePosition

            'Move me!
            RaiseEvent ItemMoving(mouseDiff)


        End If

    End Sub

    Private Sub infopanel_txrxMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.MouseEnter
        'Used because mouseup event misses its chance if the link panel comes in above the me.
        If Me.RoutingPanel.Visible Then RaiseEvent ItemMoved()
    End Sub

    ''' <summary>
    ''' ItemMoved is raised only after a real drag, so a plain click does not report a move.
    ''' Clearing the flag keeps the next click from counting as a drag.
    ''' </summary>
    Private Sub infopanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BigPanel.MouseUp, RoutingPanel.MouseUp
        If Not Me.dragging Then
        Else
            Me.dragging = False
            If Me.RoutingPanel.Visible Then RaiseEvent ItemMoved()
        End If
    End Sub

    Private Sub infopanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.Click
    End Sub

    ''' <summary>
    ''' AutoScrollPosition is zero or negative when the parent is scrolled, so subtracting it stores
    ''' a scroll-independent location. Example: Location (50,30) with AutoScrollPosition (0,-200)
    ''' gives FormLocation (50,230). The cast throws if the parent is not a ScrollableControl.
    ''' </summary>
    Private Sub Location_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If Not Equals(Me.Parent, Nothing) Then
            Dim ParentPosn As Point = CType(Me.Parent, Windows.Forms.ScrollableControl).AutoScrollPosition
            myAmp.FormLocation = Me.Location - CType(ParentPosn, Size)
        Else
            myAmp.FormLocation = Me.Location
        End If
    End Sub

    ''' <summary>
    ''' Opens the routing matrix in place, as an Amp opens its big panel; its size button puts the
    ''' small panel back where it was.
    ''' </summary>
    Private Sub smallInfoPanel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.DoubleClick
        ' Saved in the same scroll-independent form. BigPanel_SizeButtonClicked adds the scroll
        ' offset current at that time, so the small panel returns to the same content spot even if
        ' the view was scrolled meanwhile.
        SmallTinyLoc = Me.Location - CType(CType(Me.Parent, ScrollableControl).AutoScrollPosition, Size)
        Me.SetForBig()
        CType(Me.Parent, ScrollableControl).AutoScroll = True
        ' The big panel can reach past the visible area, so the parent scrolls to show it.
        CType(Me.Parent, ScrollableControl).ScrollControlIntoView(Me)
    End Sub


#End Region

#Region "Context Menu Strip"
    ''' <summary>
    ''' Per-item menus are built by the routing panel from the amp. The multi-select menu is created
    ''' fresh here with paste and import hidden and grouping disabled.
    ''' </summary>
    Private Sub FixUpContextMenuStrips()
        RoutingPanel.FixUpContextMenuStrips(myAmp)

        multiSelectContextMenuStrip = New MultiSelectContextMenuStrip
        multiSelectContextMenuStrip.PasteItems.Visible = False
        multiSelectContextMenuStrip.ImportGFBItems.Visible = False
        multiSelectContextMenuStrip.GroupItems.Enabled = False
    End Sub

    ''' <summary>
    ''' Serves both the routing panel and the big panel. When SetBundle fails, only a message is
    ''' shown and the panels are not changed here.
    ''' </summary>
    Private Sub NewRxBundle(ByVal RxNum As Integer, ByVal NewBundle As Integer) Handles RoutingPanel.NewRxBundleChosen, BigPanel.CNRxBundleChanged
        If Not myAmp.RxBundles.SetBundle(RxNum, NewBundle) Then
            MsgBox("Error setting Receiver " & RxNum & " to Bundle " & NewBundle & ".")
        End If
    End Sub
    ''' <summary>
    ''' Bundle 0 is used as the disabled setting. Only after the amp accepts it are the button
    ''' image, the menu text and the canvas connections for that button cleared. The Parent casts
    ''' throw if the item is not hosted in a SystemGroupCustomContainerControl.
    ''' </summary>
    Private Sub DisableRx(ByVal RxNum As Integer) Handles RoutingPanel.DisableRx
        If Not myAmp.RxBundles.SetBundle(RxNum, 0) Then
            MsgBox("Error disabling Receiver " & RxNum & ".")
        Else
            ' The receiver buttons live on the routing panel and carry their menus, e.g. RxNum 2 is
            ' "Rx2" with RxContextMenuStrip2.
            Dim rxButton As Button = CType(RoutingPanel.Controls("Rx" & RxNum), Button)
            rxButton.BackgroundImage = My.Resources.in_off
            Dim rxMenu As RxContextMenuStrip = CType(rxButton.ContextMenuStrip, RxContextMenuStrip)
            rxMenu.NewBundleItem.Text = "0"
            rxMenu.NewBundleItem.ForeColor = Color.Black

            CType(Parent, SystemGroupCustomContainerControl).CNCanvas.RemoveByRx(rxButton)
            CType(Parent, SystemGroupCustomContainerControl).Refresh()

        End If
    End Sub
    Private Sub NewTxBundle(ByVal TxNum As Integer, ByVal NewBundle As Integer) Handles RoutingPanel.NewTxBundleChosen, BigPanel.CNTxBundleChanged
        If Not myAmp.TxBundles.SetBundle(TxNum, NewBundle) Then
            MsgBox("Error setting Transmitter " & TxNum & " to Bundle " & NewBundle & ".")
        End If
    End Sub
    Private Sub NewTxResolution(ByVal TxNum As Integer, ByVal ChannelNum As Integer, ByVal NewResolution As RCData.IBundles.BitResolution) Handles BigPanel.CNTxBRChanged
        If Not myAmp.TxBundles.SetResolution(TxNum, ChannelNum, NewResolution) Then
            MsgBox("Error setting new bit resolution on Transmitter " & TxNum & ", Channel " & ChannelNum & ".")
        End If
    End Sub
    Private Sub NewTxMaxUnicast(ByVal TxNum As Integer, ByVal NewMaxUnicast As Integer) Handles RoutingPanel.NewTxMaxUnicastChosen
        If Not CType(myAmp.TxBundles, RCData.CTxBundles).SetMaxUnicast(TxNum, NewMaxUnicast) Then
            MsgBox("Error setting Transmitter " & TxNum & " to send a unicast bundle to up to " & NewMaxUnicast & " receivers.")
        End If
    End Sub
    ''' <summary>
    ''' Unlike DisableRx, the Tx side clears every line on the container rather than only those of
    ''' this transmitter, then repaints.
    ''' </summary>
    Private Sub DisableTx(ByVal TxNum As Integer) Handles RoutingPanel.DisableTx
        If Not myAmp.TxBundles.SetBundle(TxNum, 0) Then
            MsgBox("Error disabling Transmitter " & TxNum & ".")
        Else
            Dim txMenu As TxContextMenuStrip = CType(RoutingPanel.Controls("Tx" & TxNum).ContextMenuStrip, TxContextMenuStrip)
            RoutingPanel.Controls.Item("Tx" & TxNum).BackgroundImage = My.Resources.out_off
            txMenu.NewBundleItem.Text = "0"
            txMenu.NewBundleItem.ForeColor = Color.Black

            CType(Parent, SystemGroupCustomContainerControl).ClearLines()
            CType(Parent, SystemGroupCustomContainerControl).Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Hands this item to whoever handles DeleteItem.
    ''' </summary>
    Private Sub RoutingContextMenuStrip_DeleteClicked() Handles RoutingPanel.DeleteItem
        RaiseEvent DeleteItem(Me)
    End Sub

    ''' <summary>
    ''' The latency is stored on the amp before SetModeRate(False) runs, and it is not restored when
    ''' that call returns False.
    ''' </summary>
    Private Sub NewLatencySelect(ByVal NewLatency As RCData.IAmp.LatencyType) Handles RoutingPanel.NewLatencySelect
        myAmp.Latency = NewLatency
        If Not myAmp.SetModeRate(False) Then
            MsgBox("Error setting the new latency.")
            Exit Sub
        Else
            MsgBox("New Latency set.")
        End If
    End Sub

    ''' <summary>
    ''' As with latency, the rate is stored first. After success the user is asked about a restart,
    ''' and ResetDSP is sent only on Yes.
    ''' </summary>
    Private Sub NewSRSelect(ByVal NewRate As Integer) Handles RoutingPanel.NewSampleRateSelect
        myAmp.SampleRate = NewRate
        If Not myAmp.SetModeRate(False) Then
            MsgBox("Error setting the new sample rate.")
            Exit Sub
        Else
            Dim ResetDSP As MsgBoxResult = MsgBox("New Sample Rate set. It will not take effect until you restart your device." & ControlChars.CrLf & "Would you like to send the firmware restart command? (not supported on all CalriLix devices)", MsgBoxStyle.YesNo)
            If ResetDSP = MsgBoxResult.Yes Then myAmp.ResetDSP()
            Exit Sub
        End If
    End Sub

#End Region

#Region "Sizing"
    ''' <summary>
    ''' Shows only the routing panel, placed at the control's origin, with the control shrunk to fit
    ''' it.
    ''' </summary>
    Public Sub SetSmall()
        'Set visibility properties
        BigPanel.Visible = False
        'Set size, location and z-ordering
        Me.Size = RoutingPanel.Size
        RoutingPanel.Location = New Point(0, 0)
        RoutingPanel.Visible = True
    End Sub

    ''' <summary>
    ''' Mirror of SetSmall for the big panel. The small position must already be in SmallTinyLoc,
    ''' which the double-click handler saves before calling this.
    ''' </summary>
    Public Overrides Sub SetForBig()
        'Set visibility properties
        Me.RoutingPanel.Visible = False

        'Set size, location and z-ordering
        Me.Size = BigPanel.Size
        Me.BigPanel.Location = New Point(0, 0)
        Me.BigPanel.Visible = True
    End Sub
#End Region


#Region "General behaviours"
    <System.ComponentModel.DefaultValue(True)> _
    Public Property AllowSelect() As Boolean = True

    Private Sub RoutingPanel_RxSelected(ByRef sender As RoutingSource, ByVal RxNum As Integer) Handles RoutingPanel.RxSelected
        RaiseEvent RxSelected(RoutingPanel, RxNum)
    End Sub
    Private Sub RoutingPanel_TxSelected(ByRef sender As RoutingSource, ByVal TxNum As Integer) Handles RoutingPanel.TxSelected
        RaiseEvent TxSelected(RoutingPanel, TxNum)
    End Sub
#End Region

    Private Sub RoutingSource_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        ' Skipped in the designer; at run time the same offset-free location update runs as in
        ' Location_Changed.
        If Not DesignMode Then
            Location_Changed(sender, e)
        End If
    End Sub

    Private Sub RoutingSource_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If Not DesignMode Then
            If CType(Parent, SystemGroupCustomContainerControl).CNCanvas.Visible Then
            End If
        End If
    End Sub


    ''' <summary>
    ''' The control is first reset to the base small state. "Connect" clears AmTiny, "Control" and
    ''' "Monitor" set it, and any other name only triggers the final resize to the routing panel.
    ''' </summary>
    Public Overrides Sub ViewModeChanged(ByVal ModeName As String)
        'Do this regardless of view mode.
        'Put the control in a consistent state

        SetForSmall()

        Select Case ModeName
            Case "Connect"
                AmTiny = False
                RoutingPanel.ViewModeChanged(ModeName, Selected)
            Case "Control", "Monitor"
                AmTiny = True
                RoutingPanel.ViewModeChanged(ModeName, Selected)
        End Select
        'to try to get rid of the center panels view
        Me.Size = RoutingPanel.Size

    End Sub
    ''' <summary>
    ''' The label shows Offline until AmpOnline fires again.
    ''' </summary>
    Private Sub AmpOffline() Handles myAmp.AmpOffline
        Me.RoutingPanel.StatLabel.Text = "Offline"
        Me.RoutingPanel.StatLabel.BackColor = Color.Red
    End Sub
    ''' <summary>
    ''' Same status rule as the constructor, but without checking DeviceOnline, since the amp event
    ''' itself reports that it is online.
    ''' </summary>
    Private Sub AmpOnline() Handles myAmp.AmpOnline
        If Me.myAmp.IPConflict Then
            Me.RoutingPanel.StatLabel.Text = "IP conflict!"
            Me.RoutingPanel.StatLabel.BackColor = Color.Red
        Else
            Me.RoutingPanel.StatLabel.Text = "OK"
            Me.RoutingPanel.StatLabel.BackColor = Color.Lime
        End If
    End Sub

    Private Sub DeleteItems_Clicked() Handles multiSelectContextMenuStrip.DeleteItemsClicked
        RaiseEvent DeleteItems()
    End Sub

    ''' <summary>
    ''' With several items selected, the control's own menu becomes the multi-select one with
    ''' grouping disabled. Otherwise only the routing panel's menu is assigned.
    ''' </summary>
    Public Overrides Sub SetContextMenuStrip(ByVal MultiSelect As Boolean, Optional ByVal CanGroup As Boolean = True)
        If MultiSelect Then
            Me.ContextMenuStrip = Me.multiSelectContextMenuStrip
            multiSelectContextMenuStrip.GroupItems.Enabled = False
        Else
            Me.RoutingPanel.ContextMenuStrip = RoutingPanel.RoutingContextMenuStrip
        End If
    End Sub

    Private Sub BigPanel_NewCNIOConnectionRx(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer) Handles BigPanel.NewCNIOConnectionRx
        ' A connection drawn on the big panel is passed straight to the amp; no result is checked
        ' here.
        Me.myAmp.RxBundles.SetIOAssignment(InNum, RxNum, ChNum)
    End Sub

    Private Sub BigPanel_NewCNIOConnectionTx(ByVal OutNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer) Handles BigPanel.NewCNIOConnectionTx
        Me.myAmp.TxBundles.SetIOAssignment(OutNum, TxNum, ChNum)
    End Sub

    ''' <summary>
    ''' Restores the small layout. Adding the current scroll offset back to SmallTinyLoc turns it
    ''' into client coordinates, the reverse of the subtraction made on double-click.
    ''' </summary>
    Private Sub BigPanel_SizeButtonClicked() Handles BigPanel.SizeButtonClicked
        Me.SetSmall()
        Me.Location = SmallTinyLoc + CType(Me.Parent, Windows.Forms.ScrollableControl).AutoScrollPosition
    End Sub

End Class
