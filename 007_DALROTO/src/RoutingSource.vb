''' <summary>
''' A user control that draws one device with four receive buttons (Rx1–Rx4) and four transmit
''' buttons (Tx1–Tx4). It passes clicks, drags and context-menu choices from its child controls up
''' to the host as its own events. Clicking a Tx button lights it and clears every Rx button, and
''' clicking an Rx button toggles its bitmap unless a Tx button on this control is already lit.
''' FixUpContextMenuStrips loads each slot's bundle and max-unicast settings from an RCData.IAmp
''' into that slot's menu, and ViewModeChanged switches between a tall layout with the buttons and a
''' compact layout without them.
''' </summary>
Public Class RoutingSource


    ''' <summary>
    ''' InitializeComponent must run before AddHandlers, because AddHandlers attaches to the labels
    ''' and to Tx1, which the designer code creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandlers()
    End Sub
    Private Sub SetStyles()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    ''' <summary>
    ''' Click and DoubleClick from both labels and from the control itself go out through the
    ''' shadowing events below, with the original sender. Tx1 also feeds Anything_MouseMove, so a
    ''' left-button drag on Tx1 raises MouseMove as well.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler Me.NameLabel.Click, AddressOf NonClick_Click
        AddHandler Me.StatLabel.Click, AddressOf NonClick_Click
        AddHandler MyBase.Click, AddressOf NonClick_Click
        AddHandler Me.NameLabel.DoubleClick, AddressOf NonClick_DoubleClick
        AddHandler Me.StatLabel.DoubleClick, AddressOf NonClick_DoubleClick
        AddHandler MyBase.DoubleClick, AddressOf NonClick_DoubleClick
        AddHandler Me.Tx1.MouseMove, AddressOf Anything_MouseMove
    End Sub

    Private Sub NonClick_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Click(sender, e)

    End Sub

    Private Sub NonClick_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent DoubleClick(sender, e)

    End Sub

    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Shadows hides the base Control events, so code holding a RoutingSource reference subscribes
    ''' to these re-raised versions.
    ''' </summary>
    Public Shadows Event Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Shadows Event DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' The sender is this control and the number is the button's 1-based slot (1–4).
    ''' </summary>
    Public Event TxSelected(ByRef sender As RoutingSource, ByVal TxNum As Integer)
    Public Event RxSelected(ByRef sender As RoutingSource, ByVal RxNum As Integer)
    Public Event DeleteItem()
    Public Event DeleteItems()
    Public Event NewRxBundleChosen(ByVal RxNum As Integer, ByVal NewBundleNum As Integer)
    Public Event DisableRx(ByVal RxNum As Integer)
    Public Event NewTxBundleChosen(ByVal TxNum As Integer, ByVal NewBundle As Integer)
    Public Event NewTxMaxUnicastChosen(ByVal TxNum As Integer, ByVal NewMaxUnicast As Integer)
    Public Event DisableTx(ByVal TxNum As Integer)
    Public Event NewLatencySelect(ByVal NewLatency As RCData.IAmp.LatencyType)


    ''' <summary>
    ''' Any button brings the control to the front, but only left or right presses are passed on.
    ''' </summary>
    Private Sub Anything_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, NameLabel.MouseDown, StatLabel.MouseDown
        Me.BringToFront()
        If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent MouseDown(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' Only moves with the left button held, so drags, are passed on.
    ''' </summary>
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
    ''' Entering and leaving any of the eight buttons both raise MouseEnter, with that button as
    ''' sender.
    ''' </summary>
    Private Sub Anything_MouseEnterLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tx1.MouseLeave, Tx1.MouseEnter, Tx2.MouseLeave, Tx2.MouseEnter, Tx3.MouseLeave, Tx3.MouseEnter, Tx4.MouseLeave, Tx4.MouseEnter, Rx1.MouseLeave, Rx1.MouseEnter, Rx2.MouseLeave, Rx2.MouseEnter, Rx3.MouseLeave, Rx3.MouseEnter, Rx4.MouseLeave, Rx4.MouseEnter
        RaiseEvent MouseEnter(sender, e)
    End Sub

    ''' <summary>
    ''' For each slot i from 1 to 4, finds the Rx and Tx buttons by name in Controls. Each button's
    ''' ContextMenuStrip must be the matching typed strip, or the CType casts throw.
    ''' </summary>
    Public Sub FixUpContextMenuStrips(ByRef myAmp As RCData.IAmp)
        For i As Integer = 1 To 4
            'Assign the newbundleid to the associated context menus
            Dim rxStrip As RxContextMenuStrip = CType(Controls("Rx" & i).ContextMenuStrip, RxContextMenuStrip)
            rxStrip.NewBundleItem.Text = myAmp.RxBundles.BundleNum(i)
            Dim txStrip As TxContextMenuStrip = CType(Controls("Tx" & i).ContextMenuStrip, TxContextMenuStrip)
            txStrip.NewBundleItem.Text = myAmp.TxBundles.BundleNum(i)
            'clear out the extra MHR dropdownitems
            For j As Integer = 1 To 4
                ' Drops the last four items of each Tx strip on every call.
                txStrip.Items.RemoveAt(txStrip.Items.Count - 1)
            Next
            'Adjust the MHR to the current setting
            Dim MaxUnicast As Integer = CType(myAmp.TxBundles, RCData.CTxBundles).MaxUnicast(i)

            ' A max unicast of 1 to 4 maps to combo index 0 to 3 (3 gives index 2). A value of 0
            ' or above 4 leaves the selection as it was. The enable test after this block accepts
            ' bundle numbers 256 through 65279 only, so 255 or 65280 disables the combo box.
            If MaxUnicast > 0 And MaxUnicast <= 4 Then
                ' CRDeviceState is set only around this programmatic selection change and cleared
                ' straight after it.
                CRDeviceState = True
                txStrip.MaxUnicastComboBox.SelectedIndex = MaxUnicast - 1
                CRDeviceState = False
            End If
            'dont allow it to enable these sub menus unless AUX bundle
            txStrip.MaxUnicastComboBox.Enabled = (myAmp.TxBundles.BundleNum(i) > 255 And myAmp.TxBundles.BundleNum(i) < 65280)
        Next
        ' dont allow the copy/paste
        Me.RoutingContextMenuStrip.CopyItem.Visible = False
        ' Hides the copy, paste and Calrilix input entries for this control.
        Me.RoutingContextMenuStrip.PasteItem.Visible = False
        Me.RoutingContextMenuStrip.ToolStripSeparator3.Visible = False
        Me.RoutingContextMenuStrip.CalrilixInputMenu1.Visible = False
        Me.RoutingContextMenuStrip.CalrilixInputMenu2.Visible = False
    End Sub

    ''' <summary>
    ''' The slot number is the text after the first 18 characters of the strip's Name, so
    ''' "RxContextMenuStrip3" gives 3. A name that does not follow that pattern makes CInt throw.
    ''' The three Tx handlers below use the same scheme.
    ''' </summary>
    Private Sub NewRxBundle(ByRef RxStrip As RxContextMenuStrip, ByVal NewBundle As Integer) Handles RxContextMenuStrip1.NewRxBundleChosen, RxContextMenuStrip2.NewRxBundleChosen, RxContextMenuStrip3.NewRxBundleChosen, RxContextMenuStrip4.NewRxBundleChosen
        Dim RxNum As Integer = CInt(RxStrip.Name.Substring(18))
        RaiseEvent NewRxBundleChosen(RxNum, NewBundle)

    End Sub
    Private Sub DisableRxChosen(ByRef RxStrip As RxContextMenuStrip) Handles RxContextMenuStrip1.DisableRx, RxContextMenuStrip2.DisableRx, RxContextMenuStrip3.DisableRx, RxContextMenuStrip4.DisableRx
        Dim RxNum As Integer = CInt(RxStrip.Name.Substring(18))
        RaiseEvent DisableRx(RxNum)

    End Sub
    Private Sub NewTxBundle(ByRef TxStrip As TxContextMenuStrip, ByVal NewBundle As Integer) Handles TxContextMenuStrip1.NewTxBundleChosen, TxContextMenuStrip2.NewTxBundleChosen, TxContextMenuStrip3.NewTxBundleChosen, TxContextMenuStrip4.NewTxBundleChosen
        Dim TxNum As Integer = CInt(TxStrip.Name.Substring(18))
        RaiseEvent NewTxBundleChosen(TxNum, NewBundle)

    End Sub
    Private Sub NewTxMaxUnicast(ByRef TxStrip As TxContextMenuStrip, ByVal NewMaxUnicast As Integer) Handles TxContextMenuStrip1.NewTxMaxUnicastChosen, TxContextMenuStrip2.NewTxMaxUnicastChosen, TxContextMenuStrip3.NewTxMaxUnicastChosen, TxContextMenuStrip4.NewTxMaxUnicastChosen
        Dim TxNum As Integer = CInt(TxStrip.Name.Substring(18))
        RaiseEvent NewTxMaxUnicastChosen(TxNum, NewMaxUnicast)

    End Sub
    Private Sub DisableTxChosen(ByRef TxStrip As TxContextMenuStrip) Handles TxContextMenuStrip1.DisableTx, TxContextMenuStrip2.DisableTx, TxContextMenuStrip3.DisableTx, TxContextMenuStrip4.DisableTx
        Dim TxNum As Integer = CInt(TxStrip.Name.Substring(18))
        RaiseEvent DisableTx(TxNum)

    End Sub

    ''' <summary>
    ''' A Delete choice on the routing menu becomes DeleteItem, with no arguments.
    ''' </summary>
    Private Sub RoutingContextMenuStrip_DeleteClicked() Handles RoutingContextMenuStrip.DeleteClicked
        RaiseEvent DeleteItem()

    End Sub

    ''' <summary>
    ''' The latency choice is passed through unchanged. The sample-rate handler below does the same
    ''' for the rate.
    ''' </summary>
    Private Sub NewLatencySelected(ByVal NewLatency As RCData.IAmp.LatencyType) Handles RoutingContextMenuStrip.NewLatencySelect
        RaiseEvent NewLatencySelect(NewLatency)
    End Sub
    Public Event NewSampleRateSelect(ByVal NewRate As Integer)
    Private Sub NewSRSelect(ByVal NewRate As Integer) Handles RoutingContextMenuStrip.NewSampleRateSelect
        RaiseEvent NewSampleRateSelect(NewRate)
    End Sub
    ''' <summary>
    ''' The DefaultValue matches the initializer, so the designer does not write the property out
    ''' while it stays True.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Property AllowSelect() As Boolean = True

    Private _Assigned As Boolean = False


    ''' <summary>
    ''' Lit Tx buttons are found by comparing each Tx button's image with out_on through
    ''' BitMapEquals. If any match, a message is shown and the Rx click is ignored.
    ''' </summary>
    Private Sub RxPanel_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rx1.Click, Rx2.Click, Rx3.Click, Rx4.Click
        'WE clicekd OUR RX selecct
        'Lets dtermine which is an input that is already connected

        If BitMapEquals(CType(Tx1.BackgroundImage, Bitmap), My.Resources.out_on) _
        Or BitMapEquals(CType(Tx2.BackgroundImage, Bitmap), My.Resources.out_on) _
        Or BitMapEquals(CType(Tx3.BackgroundImage, Bitmap), My.Resources.out_on) _
        Or BitMapEquals(CType(Tx4.BackgroundImage, Bitmap), My.Resources.out_on) Then
            'A transmitter on this device is already selected
            MsgBox("You cannot transmit to a receiver on the same device.")
            Exit Sub
        End If

        'we clicked on a valid rx, get some info and toggle the bitmap
        Dim s As Button = CType(sender, Button)
        ' The slot digit is the third character of the button's name, so "Rx3" gives 3.
        Dim MyRxNum As Integer = CInt(s.Name.Substring(2, 1))
        Dim AddConnect As Boolean = True

        ' Toggles between in_off and in_on. An image that matches neither is left as it is.
        If BitMapEquals(CType(s.BackgroundImage, Bitmap), My.Resources.in_off) Then
            s.BackgroundImage = My.Resources.in_on
        ElseIf BitMapEquals(CType(s.BackgroundImage, Bitmap), My.Resources.in_on) Then
            s.BackgroundImage = My.Resources.in_off
        End If

        ' AddConnect stays True, so RxSelected is raised after every click that gets past the Tx
        ' check.
        If AddConnect Then
            RaiseEvent RxSelected(Me, MyRxNum)
        End If

    End Sub
    ''' <summary>
    ''' Resets all four Rx buttons to in_off and marks the clicked Tx button out_on. The other Tx
    ''' images are not touched, so the Rx guard above sees this Tx as lit from now on.
    ''' </summary>
    Private Sub TxPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tx1.MouseClick, Tx2.MouseClick, Tx3.MouseClick, Tx4.MouseClick
        Rx1.BackgroundImage = My.Resources.in_off
        Rx2.BackgroundImage = My.Resources.in_off
        Rx3.BackgroundImage = My.Resources.in_off
        Rx4.BackgroundImage = My.Resources.in_off

        Dim p As Button = CType(sender, Button)
        ' As on the Rx side, "Tx2" gives slot 2.
        Dim MyTxNum As Integer = CInt(p.Name.Substring(2, 1))

        p.BackgroundImage = My.Resources.out_on

        RaiseEvent TxSelected(Me, MyTxNum)


    End Sub
    Private Sub RoutingSource_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not Me.DesignMode Then
            If CType(Me.Parent.Parent, SystemGroupCustomContainerControl).CNCanvas.Visible Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' "Connect" selects the tall layout with all eight buttons shown, and "Control" and "Monitor"
    ''' select the compact layout with them hidden. Any other name changes nothing. Selected picks
    ''' the on or off background for either layout.
    ''' </summary>
    Public Sub ViewModeChanged(ByVal ModeName As String, ByVal Selected As Boolean)
        Select Case ModeName
            Case "Connect"

                If Selected Then
                    Me.BackgroundImage = My.Resources.single_source_connect_on
                Else
                    Me.BackgroundImage = My.Resources.single_source_connect_off
                End If
                ' The control size follows the background image, so the image must be set first.
                Me.Size = Me.BackgroundImage.Size
                ' In both layouts the status label sits 8 px below the name label's bottom edge:
                ' 53 + 8 = 61 here, and 15 + 8 = 23 in the compact layout.
                NameLabel.Size = New Size(125, 53)
                StatLabel.Location = New Point(45, 61)
                Rx1.Visible = True
                Rx2.Visible = True
                Rx3.Visible = True
                Rx4.Visible = True

                Tx1.Visible = True
                Tx2.Visible = True
                Tx3.Visible = True
                Tx4.Visible = True


            Case "Control", "Monitor"

                If Selected Then
                    Me.BackgroundImage = My.Resources.single_speaker_connect_on
                Else
                    Me.BackgroundImage = My.Resources.single_speaker_connect_off
                End If
                Me.Size = Me.BackgroundImage.Size
                NameLabel.Size = New Size(125, 15)
                StatLabel.Location = New Point(45, 23)
                Rx1.Visible = False
                Rx2.Visible = False
                Rx3.Visible = False
                Rx4.Visible = False

                Tx1.Visible = False
                Tx2.Visible = False
                Tx3.Visible = False
                Tx4.Visible = False


        End Select

    End Sub

    Private Sub Tx_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tx1.MouseMove, Tx2.MouseMove, Tx3.MouseMove, Tx4.MouseMove


    End Sub

End Class
