Imports Xunit

''' <summary>
''' The CalriLix source item on the canvas, made for the simulated source as the main window makes
''' it: its small panel (Rx/Tx buttons and menus, latency menu) and, on a double-click, its routing
''' matrix. What it sets is read back from the device by a second connection. The windows are made
''' and driven on the fixture's window thread, as the tiles' are: made on the test's thread beside
''' that one, the test host now and then crashed in native code as they first painted.
''' </summary>
<Collection("Device simulator")>
Public Class SourceTests
    ''' <summary>
    ''' The simulated source that every test builds its tile and read-backs on. A fresh unit is made
    ''' on it for each read, so the tile's own model is never what gets checked.
    ''' </summary>
    Private Const MAC As String = "00602B0C0001"
    ''' <summary>
    ''' A second simulated unit that listens on the canvas. Tests set its receiver bundle 1 to 302
    ''' and put it back to 0 in Finally, because the simulator is shared by the whole collection.
    ''' </summary>
    Private Const AmpMAC As String = "001BDE0A1001"
    ''' <summary>
    ''' The collection's shared fixture. It gives the comm controller and the window thread that
    ''' every body runs on through OnUI.
    ''' </summary>
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    ''' <summary>
    ''' The device as a second connection reads it, once the program's queued writes have gone out.
    ''' </summary>
    Private Function Device() As RCData.IAmp
        ' Waits up to 5 s for the program's queued sets to go out. Pump does not fail on timeout,
        ' so a slow queue shows up as a stale value in the assertion that follows.
        TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty, 5)
        ' A new unit on the same controller reads the device afresh, so what is checked is what
        ' the device holds, not what the tile cached.
        Dim source As RCData.IAmp = RCData.AmpFactory.CreateUnit(MAC, F.Logic.CommController)
        source.RxBundles.ReadAllValues()
        source.TxBundles.ReadAllValues()
        ' The max-unicast values are read through the CTxBundles class, so a device on another
        ' bundles type would fail this cast.
        CType(source.TxBundles, RCData.CTxBundles).GetAllMaxUnicasts()
        ' Without this read, Latency would not reflect the device for the latency assertion.
        source.ReadLatencySRate()
        Return source
    End Function

    ''' <summary>
    ''' Types into a tool-strip text box and ends with Enter, as a user does. The bundle menus act
    ''' on Enter, not on the text change alone.
    ''' </summary>
    Private Shared Sub PressEnter(ByVal Box As ToolStripTextBox, ByVal Text As String)
        Box.Text = Text
        ' OnKeyDown is protected on ToolStripControlHost, so it is found by reflection on that
        ' type and invoked on the box, which derives from it.
        GetType(ToolStripControlHost).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Box, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' Builds a canvas filling the host and puts a source tile on it for the simulated source.
    ''' </summary>
    Private Function SourceOnCanvas(ByVal Host As Form) As Source
        Dim canvas As New SystemGroupCustomContainerControl With {.Dock = DockStyle.Fill}
        Host.Controls.Add(canvas)
        Dim tile As New Source(RCData.AmpFactory.CreateUnit(MAC, F.Logic.CommController))
        canvas.Controls.Add(tile)
        ' Without these two handlers, clicks on the tile's Tx and Rx buttons would not reach the
        ' canvas, and no bundle lines would be drawn there.
        AddHandler tile.TxSelected, AddressOf canvas.SrcTxSelected
        AddHandler tile.RxSelected, AddressOf canvas.RxSelected
        ' Showing the host and running pending messages creates the handles and lays out the
        ' controls before any click is aimed at them.
        Host.Show()
        Application.DoEvents()
        Return tile
    End Function

    ''' <summary>
    ''' Clicks the middle of a tab's header. For a tab at X=10 with Width=60, the click lands at
    ''' x=40. The assertion fails at once if the click missed, rather than later on a hidden
    ''' control.
    ''' </summary>
    Private Shared Sub ClickOnTab(ByVal Matrix As SourceConnect, ByVal Page As TabPage)
        Dim tab As Rectangle = Matrix.IOTabs.GetTabRect(Matrix.IOTabs.TabPages.IndexOf(Page))
        ClickWhereShown(Matrix.IOTabs, New Point(tab.X + tab.Width \ 2, tab.Y + tab.Height \ 2))
        Assert.Same(Page, Matrix.IOTabs.SelectedTab)
    End Sub

    <Fact>
    Public Sub TheSmallPanelSetsBundlesAndLatency()
        ' ExpectDialogs lets the message boxes through to this body, where boxes collects their
        ' texts for the assertions.
        F.OnUI(Sub()
                   Using host As New Form With {.Size = New Size(900, 800)}, boxes As New MessageBoxes
                       Dim tile As Source = SourceOnCanvas(host)
                       Dim panel As RoutingSource = tile.RoutingPanel
                       ' Receiver 2 is set to bundle 300 and transmitter 1 to 301, each through
                       ' its own context menu.
                       PressEnter(panel.RxContextMenuStrip2.NewBundleItem, "300")
                       PressEnter(panel.TxContextMenuStrip1.NewBundleItem, "301")
                       ' Each Device() call waits for the queue and reads a new unit, so every
                       ' assertion sees the device after the preceding set.
                       Assert.Equal(300, Device().RxBundles.BundleNum(2))
                       Assert.Equal(301, Device().TxBundles.BundleNum(1))

                       ' Index 2 of the combo box is read back from the device as a max unicast of
                       ' 3.
                       panel.TxContextMenuStrip1.MaxUnicastComboBox.SelectedIndex = 2
                       Assert.Equal(3, CType(Device().TxBundles, RCData.CTxBundles).MaxUnicast(1))

                       ' A transmitter armed on this device refuses its own receivers.
                       ClickOn(panel.Tx1)
                       ' Tx1 counts as armed when its image equals the out_on resource pixel for
                       ' pixel.
                       Assert.True(BitMapEquals(CType(panel.Tx1.BackgroundImage, Bitmap), DALROTO.My.Resources.out_on))
                       ClickOn(panel.Rx2)
                       ' With Tx1 armed, a click on Rx2 of the same device is refused with this
                       ' message instead of a link.
                       Assert.Equal("You cannot transmit to a receiver on the same device.", boxes.Texts.Last())

                       ' Disabling sets the bundle to 0 on the device, and the menu's text box
                       ' then shows "0".
                       panel.RxContextMenuStrip2.DisableItem.PerformClick()
                       Assert.Equal(0, Device().RxBundles.BundleNum(2))
                       Assert.Equal("0", panel.RxContextMenuStrip2.NewBundleItem.Text)

                       ' The two latency items exclude each other: picking Low leaves Standard
                       ' unchecked.
                       panel.RoutingContextMenuStrip.LowLatencyMenuItem.PerformClick()
                       Assert.Equal("New Latency set.", boxes.Texts.Last())
                       Assert.Equal(RCData.IAmp.LatencyType.Low, Device().Latency)
                       Assert.False(panel.RoutingContextMenuStrip.StandardLatencyMenuItem.Checked)
                   End Using
               End Sub, ExpectDialogs:=True)
    End Sub

    <Fact>
    Public Sub TheRoutingMatrixLinksChannelsAndSetsBundlesAndResolution()
        ' A double-click on the small panel swaps it for the routing matrix at the tile's size.
        F.OnUI(Sub()
                   Using host As New Form With {.Size = New Size(900, 800)}, boxes As New MessageBoxes
                       Dim tile As Source = SourceOnCanvas(host)
                       DoubleClickOn(tile.RoutingPanel)
                       Dim matrix As SourceConnect = tile.BigPanel
                       Assert.True(matrix.Visible)
                       Assert.Equal(matrix.Size, tile.Size)

                       ' A receiver channel is clicked first, then an input. The device then holds
                       ' exactly one assignment on input 5, from transceiver 3, channel 4.
                       ClickWhereShown(matrix.CNRx3Ch4)
                       ClickWhereShown(matrix.CNIn5)
                       Dim linked = Device().RxBundles.IOAssignments(5).Single()
                       Assert.Equal(3, linked.Transceiver)
                       Assert.Equal(4, linked.Channel)

                       ' A bundle typed and left with Tab, and typed again after a click back into it at once (within
                       ' the double-click time); a resolution set with the arrows, another typed and ended with Return,
                       ' and typed over once its text is selected by keys.
                       host.Activate()
                       ' The host is activated first so the typed keys reach the box. Leaving with
                       ' Tab commits the value to the tile's unit before any device read.
                       TypeInto(matrix.CNRx3Bundle, "123", Keys.Tab)
                       Assert.Equal(123, tile.myAmp.RxBundles.BundleNum(3))
                       ' Retyping right after a click that arrives as a double-click must still
                       ' commit, and the device then reads 9.
                       TypeInto(matrix.CNRx3Bundle, "9", Keys.Tab, WM_LBUTTONDBLCLK)
                       Assert.Equal(9, Device().RxBundles.BundleNum(3))
                       ClickOnTab(matrix, matrix.TabOutput)
                       ' Starting from "24", one step down gives 20 bits on the device.
                       matrix.CNTx2BR5.SelectedItem = "24"
                       ClickArrow(matrix.CNTx2BR5, Up:=False)
                       Assert.Equal(RCData.IBundles.BitResolution.TwentyBit, Device().TxBundles.GetResolution(2, 5))
                       ' A typed resolution ended with Return is committed as well: "16" gives
                       ' SixteenBit.
                       TypeInto(matrix.CNTx3BR1, "16", Keys.Return)
                       Assert.Equal(RCData.IBundles.BitResolution.SixteenBit, Device().TxBundles.GetResolution(3, 1))
                       ' End, then Shift+Home, selects the whole text, so "20" replaces "16"
                       ' rather than being appended to it.
                       PressKeys(matrix.CNTx3BR1.Controls.OfType(Of TextBox).Single, Keys.End, Keys.Shift Or Keys.Home, Keys.D2, Keys.D0, Keys.Return)
                       Assert.Equal(RCData.IBundles.BitResolution.TwentyBit, Device().TxBundles.GetResolution(3, 1))
                       ' As an opened project or a new start makes it, from the unit.
                       Using again As New Source(RCData.AmpFactory.CreateUnit(MAC, F.Logic.CommController))
                           ' A tile made afresh from the unit shows the resolutions read from the
                           ' device, so both read "20".
                           Assert.Equal("20", again.BigPanel.CNTx2BR5.Text)
                           Assert.Equal("20", again.BigPanel.CNTx3BR1.Text)
                       End Using

                       ' The size button goes back to the small panel. No message boxes may have
                       ' come up at any point in this test.
                       matrix.SizeButton.PerformClick()
                       Assert.True(tile.RoutingPanel.Visible)
                       Assert.Empty(boxes.Texts)
                   End Using
               End Sub, ExpectDialogs:=True)
    End Sub
    <Fact>
    Public Sub TheRoutingMatrixLinksAndUnlinksATransmitterChannelAndTheSmallPanelDisablesTheTransmitter()
        F.OnUI(Sub()
                   Using host As New Form With {.Size = New Size(900, 800)}, boxes As New MessageBoxes
                       Dim tile As Source = SourceOnCanvas(host)
                       Dim canvas As SystemGroupCustomContainerControl = CType(tile.Parent, SystemGroupCustomContainerControl)
                       ' A listener amp on the same canvas is the far end that the canvas lines
                       ' need.
                       Dim listener As New Amp(RCData.AmpFactory.CreateUnit(AmpMAC, F.Logic.CommController))
                       canvas.Controls.Add(listener)
                       Try
                           DoubleClickOn(tile.RoutingPanel)
                           Dim matrix As SourceConnect = tile.BigPanel
                           ClickOnTab(matrix, matrix.TabOutput)
                           ClickWhereShown(matrix.CNTx2Ch3)
                           ClickWhereShown(matrix.CNOut4)
                           ' Clicking a transmitter channel and then an output links them in the
                           ' matrix and on the device, as transceiver 2, channel 3, on output 4.
                           Assert.True(matrix.CNOutCanvas.HasConnection(matrix.CNOut4, matrix.CNTx2Ch3))
                           Dim linked = Device().TxBundles.IOAssignments(4).Single()
                           Assert.Equal(2, linked.Transceiver)
                           Assert.Equal(3, linked.Channel)
                           ' Clicking the same pair in reverse order removes the link, and the
                           ' device's channel assignment drops to 0.
                           ClickWhereShown(matrix.CNOut4)
                           ClickWhereShown(matrix.CNTx2Ch3)
                           Assert.Equal(0, matrix.CNOutCanvas.Connections.Count)
                           Assert.Equal(0, Device().TxBundles.ChannelAssignment(2, 3))
                           matrix.SizeButton.PerformClick()

                           ' A transmitter clicked shows a line to each receiver of another device on its bundle.
                           Dim panel As RoutingSource = tile.RoutingPanel
                           ' The listener's receiver and the source's Tx2 now share bundle 302, so
                           ' clicking Tx2 draws exactly one line on the canvas.
                           listener.myAmp.RxBundles.SetBundle(1, 302)
                           PressEnter(panel.TxContextMenuStrip2.NewBundleItem, "302")
                           ClickOn(panel.Tx2)
                           Assert.Equal(1, canvas.CNCanvas.Connections.Count)
                           ' Disabling Tx2 clears its bundle, switches its image to out_off, and
                           ' removes its canvas line.
                           panel.TxContextMenuStrip2.DisableItem.PerformClick()
                           Assert.Equal(0, Device().TxBundles.BundleNum(2))
                           Assert.True(BitMapEquals(CType(panel.Tx2.BackgroundImage, Bitmap), DALROTO.My.Resources.out_off))
                           Assert.Equal("0", panel.TxContextMenuStrip2.NewBundleItem.Text)
                           Assert.Equal(0, canvas.CNCanvas.Connections.Count)
                           Assert.Empty(boxes.Texts)
                       Finally
                           ' Puts the listener back on bundle 0 even if an assertion failed, so
                           ' later tests on the shared simulator start clean.
                           listener.myAmp.RxBundles.SetBundle(1, 0)
                       End Try
                   End Using
               End Sub, ExpectDialogs:=True)
    End Sub

    <Fact>
    Public Sub TheRoutingMatrixSyncedAgainShowsTheLinksTheSourceDroppedAsUnlinked()
        F.OnUI(Sub()
                   Using host As New Form With {.Size = New Size(900, 800)}, boxes As New MessageBoxes
                       Dim tile As Source = SourceOnCanvas(host)
                       DoubleClickOn(tile.RoutingPanel)
                       Dim matrix As SourceConnect = tile.BigPanel
                       ClickWhereShown(matrix.CNRx2Ch6)
                       ClickWhereShown(matrix.CNIn7)
                       ClickOnTab(matrix, matrix.TabOutput)
                       ClickWhereShown(matrix.CNTx4Ch1)
                       ClickWhereShown(matrix.CNOut2)
                       ' After linking, the receiver channel shows blue and the transmitter
                       ' channel green. Both go back to white once SyncToAmp finds the links gone.
                       Assert.Equal(Color.Blue, matrix.CNRx2Ch6.BackColor)
                       Assert.Equal(Color.Green, matrix.CNTx4Ch1.BackColor)
                       ' The source drops both links (through another connection); the matrix is synced again from it.
                       Device().RxBundles.SetIOAssignment(7, 0, 0)
                       ' The links are dropped through a separate connection, so the open matrix
                       ' learns of it only through SyncToAmp.
                       Device().TxBundles.SetIOAssignment(2, 0, 0)
                       Dim source As RCData.IAmp = Device()
                       Assert.Empty(source.RxBundles.IOAssignments(7))
                       Assert.Empty(source.TxBundles.IOAssignments(2))
                       ' Syncing from a unit with no assignment on input 7 or output 2 removes the
                       ' matrix's links and their colours.
                       matrix.SyncToAmp(source)
                       Assert.False(matrix.CNInCanvas.HasConnectionWithTx(matrix.CNRx2Ch6))
                       Assert.Equal(Color.White, matrix.CNRx2Ch6.BackColor)
                       Assert.Equal(Color.White, matrix.CNTx4Ch1.BackColor)
                       Assert.Empty(boxes.Texts)
                   End Using
               End Sub, ExpectDialogs:=True)
    End Sub

    <Fact>
    Public Sub ASourceMovedOnAScrolledCanvasStoresItsPlaceInTheCanvas()
        F.OnUI(Sub()
                   Using host As New Form With {.Size = New Size(900, 800)}
                       Dim tile As Source = SourceOnCanvas(host)
                       Dim canvas As SystemGroupCustomContainerControl = CType(tile.Parent, SystemGroupCustomContainerControl)
                       ' A panel at y=2000 gives the canvas a scroll range. Scrolling to 200 reads
                       ' back as (0, -200), since WinForms reports AutoScrollPosition negated.
                       canvas.AutoScroll = True
                       canvas.Controls.Add(New Panel With {.Location = New Point(0, 2000), .Size = New Size(10, 10)})
                       canvas.AutoScrollPosition = New Point(0, 200)
                       Application.DoEvents()
                       Assert.Equal(New Point(0, -200), canvas.AutoScrollPosition)
                       tile.Location = New Point(100, 50)
                       ' The stored place is in canvas coordinates: the shown y of 50 plus the 200
                       ' scrolled gives 250.
                       Assert.Equal(New Point(100, 250), tile.myAmp.FormLocation)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ACanvasLineIsRemovedWithTheDeviceOfEitherEnd()
        F.OnUI(Sub()
                   Using host As New Form With {.Size = New Size(900, 800)}, boxes As New MessageBoxes
                       Dim tile As Source = SourceOnCanvas(host)
                       Dim canvas As SystemGroupCustomContainerControl = CType(tile.Parent, SystemGroupCustomContainerControl)
                       Dim listener As New Amp(RCData.AmpFactory.CreateUnit(AmpMAC, F.Logic.CommController))
                       canvas.Controls.Add(listener)
                       Try
                           Dim panel As RoutingSource = tile.RoutingPanel
                           listener.myAmp.RxBundles.SetBundle(1, 302)
                           PressEnter(panel.TxContextMenuStrip2.NewBundleItem, "302")
                           ClickOn(panel.Tx2)
                           Assert.Equal(1, canvas.CNCanvas.Connections.Count)
                           ' A device on no line leaves the line; the listening amp takes it away.
                           canvas.CNCanvas.Connections.Remove(RCData.AmpFactory.CreateUnit("001BDE0A1002", F.Logic.CommController))
                           ' Removing a unit that is on no line leaves the one line in place.
                           Assert.Equal(1, canvas.CNCanvas.Connections.Count)
                           canvas.CNCanvas.Connections.Remove(listener.myAmp)
                           Assert.Equal(0, canvas.CNCanvas.Connections.Count)
                           ' The line is redrawn for Tx2 on bundle 302, so that removing the
                           ' source's own unit can be checked next.
                           canvas.DrawLines(panel.Tx2, 302)
                           Assert.Equal(1, canvas.CNCanvas.Connections.Count)
                           canvas.CNCanvas.Connections.Remove(tile.myAmp)
                           Assert.Equal(0, canvas.CNCanvas.Connections.Count)
                           ' A link of the source's routing matrix goes with the source only.
                           Dim matrix As SourceConnect = tile.BigPanel
                           ' A matrix link added by hand is removed only with the source's unit,
                           ' not with the listener's.
                           matrix.CNOutCanvas.Connections.Add(New CNIOConnection(matrix.CNOut4, matrix.CNTx2Ch3))
                           matrix.CNOutCanvas.Connections.Remove(listener.myAmp)
                           Assert.Equal(1, matrix.CNOutCanvas.Connections.Count)
                           matrix.CNOutCanvas.Connections.Remove(tile.myAmp)
                           Assert.Equal(0, matrix.CNOutCanvas.Connections.Count)
                           Assert.Empty(boxes.Texts)
                       Finally
                           listener.myAmp.RxBundles.SetBundle(1, 0)
                       End Try
                   End Using
               End Sub, ExpectDialogs:=True)
    End Sub
End Class
