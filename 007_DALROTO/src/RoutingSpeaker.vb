''' <summary>
''' The Connect-view tile of a speaker: name and status, mute and wink, the CalriLix receivers Rx1
''' and Rx2 and transmitters Tx1 and Tx2 with their bundle menus, and the routing menu (sample
''' rate, latency, copy, paste, delete, CalriLix input). Like RoutingSource it only raises events;
''' the Amp that holds it does the work on the device.
''' </summary>
Public Class RoutingSpeaker

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ToolTipRouting.SetToolTip(MuteButton, "Toggle Mute")
        ToolTipRouting.SetToolTip(WinkButton, "Wink")
    End Sub

    Public Event ContextMenuOpening()
    Public Event ContextMenuClosing()
    Public Event NewSampleRateSelect(ByVal NewRate As Integer)
    Public Event NewLatencySelect(ByVal NewLatency As RCData.IAmp.LatencyType)
    Public Event NewRxChannelChosen(ByVal RxNum As Integer, ByVal NewChannelNum As Integer)
    Public Event NewRxBundleChosen(ByVal RxNum As Integer, ByVal NewBundleNum As Integer)
    Public Event DisableRx(ByVal RxNum As Integer)
    Public Event NewTxBundleChosen(ByVal TxNum As Integer, ByVal NewBundle As Integer)
    Public Event NewTxMaxUnicastChosen(ByVal TxNum As Integer, ByVal NewMaxUnicast As Integer)
    Public Event DisableTx(ByVal TxNum As Integer)
    Public Event ItemSelected()
    Public Shadows Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Shadows Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Shadows Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Shadows Event MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Shadows the base events, so clicks on the name and status labels reach listeners too.
    ''' </summary>
    Public Shadows Event Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Shadows Event DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DeleteClicked()
    Public Event PasteClicked()
    Public Event CopyClicked()
    Public Event DeletePressed()
    Public Event NewCalrilixInputSelect(ByVal InputNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer)
    Public Event MuteButtonClicked(ByVal MuteOn As Boolean)

    ''' <summary>
    ''' Whether the tile shows as selected; the holder swaps the images.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)> _
    Public Property Selected() As Boolean = False

#Region "Mouse"
    Private Sub Anything_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, NameLabel.MouseDown, StatLabel.MouseDown
        ' Only left and right presses are passed on; moves and releases only for the left button.
        If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent MouseDown(sender, e)
        End If
    End Sub
    Private Sub Anything_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, NameLabel.MouseMove, StatLabel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            RaiseEvent MouseMove(sender, e)
        End If
    End Sub
    Private Sub Anything_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp, NameLabel.MouseUp, StatLabel.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            RaiseEvent MouseUp(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Entering and leaving a channel button both raise MouseEnter.
    ''' </summary>
    Private Sub Anything_MouseEnterLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tx1.MouseEnter, Tx1.MouseLeave, Tx2.MouseEnter, Tx2.MouseLeave, Rx1.MouseEnter, Rx1.MouseLeave, Rx2.MouseEnter, Rx2.MouseLeave
        RaiseEvent MouseEnter(sender, e)
    End Sub
    Private Sub NonClick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click, NameLabel.Click, StatLabel.Click
        RaiseEvent Click(sender, e)
    End Sub
    Private Sub NonClick_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick, NameLabel.DoubleClick, StatLabel.DoubleClick
        RaiseEvent DoubleClick(sender, e)
    End Sub
    ''' <summary>
    ''' Clicking a receiver or transmitter selects the tile.
    ''' </summary>
    Private Sub Channel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rx1.Click, Rx2.Click, Tx1.Click, Tx2.Click
        RaiseEvent ItemSelected()
    End Sub
    Private Sub RoutingSpeaker_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp, MuteButton.KeyUp, WinkButton.KeyUp, Rx1.KeyUp, Rx2.KeyUp, Tx1.KeyUp, Tx2.KeyUp
        If e.KeyCode = Keys.Delete Then RaiseEvent DeletePressed()
    End Sub
#End Region

#Region "Mute"
    ''' <summary>
    ''' The button image is the mute state; the holder changes it when the unit reports back.
    ''' </summary>
    Private Sub MuteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MuteButton.Click
        RaiseEvent MuteButtonClicked(GlobalFunctions.BitMapEquals(MuteButton.BackgroundImage, My.Resources.connect_mute_off) Or GlobalFunctions.BitMapEquals(MuteButton.BackgroundImage, My.Resources.connect_mute_off_sel))
    End Sub

    ''' <summary>
    ''' A disabled mute button, waiting for the unit, shows the busy version of its image.
    ''' </summary>
    Private Sub MuteButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MuteButton.EnabledChanged
        Dim Idle() As Bitmap = {My.Resources.connect_mute_on, My.Resources.connect_mute_off, My.Resources.connect_mute_on_sel, My.Resources.connect_mute_off_sel}
        Dim Busy() As Bitmap = {My.Resources.connect_mute_on_busy, My.Resources.connect_mute_off_busy, My.Resources.connect_mute_on_sel_busy, My.Resources.connect_mute_off_sel_busy}
        Dim FromImages() As Bitmap = If(MuteButton.Enabled, Busy, Idle)
        Dim ToImages() As Bitmap = If(MuteButton.Enabled, Idle, Busy)
        For i As Integer = 0 To FromImages.Length - 1
            If GlobalFunctions.BitMapEquals(MuteButton.BackgroundImage, FromImages(i)) Then
                MuteButton.BackgroundImage = ToImages(i)
                Exit For
            End If
        Next
    End Sub
#End Region

#Region "Menus"
    Private Sub RoutingContextMenuStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RoutingContextMenuStrip.Opening
        RaiseEvent ContextMenuOpening()
    End Sub
    Private Sub RoutingContextMenuStrip_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles RoutingContextMenuStrip.Closed
        RaiseEvent ContextMenuClosing()
    End Sub
    Private Sub NewSRSelect(ByVal NewRate As Integer) Handles RoutingContextMenuStrip.NewSampleRateSelect
        RaiseEvent NewSampleRateSelect(NewRate)
    End Sub
    Private Sub NewLatencySelected(ByVal NewLatency As RCData.IAmp.LatencyType) Handles RoutingContextMenuStrip.NewLatencySelect
        RaiseEvent NewLatencySelect(NewLatency)
    End Sub
    Private Sub RoutingContextMenuStrip_CopyClicked() Handles RoutingContextMenuStrip.CopyClicked
        RaiseEvent CopyClicked()
    End Sub
    Private Sub RoutingContextMenuStrip_PasteClicked() Handles RoutingContextMenuStrip.PasteClicked
        RaiseEvent PasteClicked()
    End Sub
    Private Sub RoutingContextMenuStrip_DeleteClicked() Handles RoutingContextMenuStrip.DeleteClicked
        RaiseEvent DeleteClicked()
    End Sub
    Private Sub CalrilixInputSelected(ByVal InputNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer) Handles RoutingContextMenuStrip.NewCalrilixInputSelect
        RaiseEvent NewCalrilixInputSelect(InputNum, RxNum, ChNum)
    End Sub

    ' The strip names are "RxContextMenuStrip" or "TxContextMenuStrip" followed by the number of
    ' the receiver or transmitter; both prefixes are 18 characters long.
    Private Sub NewRxBundle(ByRef RxStrip As RxContextMenuStrip, ByVal NewBundle As Integer) Handles RxContextMenuStrip1.NewRxBundleChosen, RxContextMenuStrip2.NewRxBundleChosen
        RaiseEvent NewRxBundleChosen(CInt(RxStrip.Name.Substring(18)), NewBundle)
    End Sub
    Private Sub DisableRxChosen(ByRef RxStrip As RxContextMenuStrip) Handles RxContextMenuStrip1.DisableRx, RxContextMenuStrip2.DisableRx
        RaiseEvent DisableRx(CInt(RxStrip.Name.Substring(18)))
    End Sub
    Private Sub RxChannelChosen(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles RxContextMenuStrip1.ItemClicked, RxContextMenuStrip2.ItemClicked
        ' The channel items are "ChannelItem1" to "ChannelItem8".
        If e.ClickedItem.Name.StartsWith("ChannelItem") Then
            RaiseEvent NewRxChannelChosen(CInt(CType(sender, Control).Name.Substring(18)), CInt(e.ClickedItem.Name.Substring(11)))
        End If
    End Sub
    Private Sub NewTxBundle(ByRef TxStrip As TxContextMenuStrip, ByVal NewBundle As Integer) Handles TxContextMenuStrip1.NewTxBundleChosen, TxContextMenuStrip2.NewTxBundleChosen
        RaiseEvent NewTxBundleChosen(CInt(TxStrip.Name.Substring(18)), NewBundle)
    End Sub
    Private Sub NewTxMaxUnicast(ByRef TxStrip As TxContextMenuStrip, ByVal NewMaxUnicast As Integer) Handles TxContextMenuStrip1.NewTxMaxUnicastChosen, TxContextMenuStrip2.NewTxMaxUnicastChosen
        RaiseEvent NewTxMaxUnicastChosen(CInt(TxStrip.Name.Substring(18)), NewMaxUnicast)
    End Sub
    Private Sub DisableTxChosen(ByRef TxStrip As TxContextMenuStrip) Handles TxContextMenuStrip1.DisableTx, TxContextMenuStrip2.DisableTx
        RaiseEvent DisableTx(CInt(TxStrip.Name.Substring(18)))
    End Sub
#End Region

#Region "Modes"
    Public Sub SetDesignerMode()
        MuteButton.Enabled = True
        SetRouting(True)
    End Sub

    Public Sub SetOperatorMode()
        MuteButton.Enabled = GlobalFunctions.OperatorDetails.Mutes
        SetRouting(GlobalFunctions.OperatorDetails.CNRouting)
    End Sub

    Public Sub SetSupervisorMode()
        MuteButton.Enabled = GlobalFunctions.SupervisorDetails.Mutes
        SetRouting(GlobalFunctions.SupervisorDetails.CNRouting)
    End Sub

    ''' <summary>
    ''' Without the CalriLix routing right the bundle and routing menus are not offered.
    ''' </summary>
    Private Sub SetRouting(ByVal Allowed As Boolean)
        Rx1.ContextMenuStrip = If(Allowed, RxContextMenuStrip1, Nothing)
        Rx2.ContextMenuStrip = If(Allowed, RxContextMenuStrip2, Nothing)
        Tx1.ContextMenuStrip = If(Allowed, TxContextMenuStrip1, Nothing)
        Tx2.ContextMenuStrip = If(Allowed, TxContextMenuStrip2, Nothing)
        Me.ContextMenuStrip = If(Allowed, RoutingContextMenuStrip, Nothing)
    End Sub
#End Region

End Class
