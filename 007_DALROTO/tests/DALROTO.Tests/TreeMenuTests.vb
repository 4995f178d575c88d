Imports Xunit

''' <summary>
''' The menus of the tree's nodes, on nodes made as the main window makes them, and the canvas's
''' multi-select menu. What a menu asks for reaches the device or the tree's request events.
''' </summary>
<Collection("Device simulator")>
Public Class TreeMenuTests
    ''' <summary>
    ''' MAC of the simulated amplifier; both the amp unit and every simulator lookup in this class
    ''' use it, so the menu clicks land on that device.
    ''' </summary>
    Private Const AmpMAC As String = "001BDE0A1002"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub NodeMenusReachTheDeviceAndTheTree()
        ' The final check needs boxes.Texts to be empty, so none of these menu actions may put up
        ' a message box.
        Using boxes As New MessageBoxes
            Dim tree As New CSpeakerTreeView
            tree.LoadRootNodes()
            Dim requests As New List(Of String)
            ' Each handler appends to one list, so the final assertion checks both which requests
            ' were raised and their order.
            AddHandler tree.UpdateNodeDSP, Sub(ByRef n As CSpeakerTreeNode) requests.Add("DSP " & n.Name)
            AddHandler tree.UpdateNodeMicro, Sub(ByRef n As CSpeakerTreeNode) requests.Add("Micro " & n.Name)
            AddHandler tree.DeleteNode, Sub(ByRef n As CSpeakerTreeNode) requests.Add("Delete " & n.Name)
            AddHandler tree.ControlNodeInSysTune, Sub(ByRef n As CSpeakerTreeNode, controlled As Boolean) requests.Add("SysTune " & n.Name & " " & controlled)

            Dim amp As RCData.IAmp = RCData.AmpFactory.CreateUnit(AmpMAC, F.Logic.CommController)
            Dim scanned As New CSpeakerTreeNode(amp) With {.Type = CSpeakerTreeNode.NodeType.AmpNode}
            scanned.ContextMenuStrip = scanned._ScannedAmpContextMenuStrip
            tree.Nodes("Network").Nodes.Add(scanned)
            Dim writes As Integer = 0
            ' The pump's condition reads the count while this handler increments it, so the
            ' increment is atomic.
            Dim written As Action(Of String()) = Sub(oids) Threading.Interlocked.Increment(writes)
            AddHandler F.Sim.Device(AmpMAC).Snmp.Written, written
            Try
                With scanned._ScannedAmpContextMenuStrip
                    .LEDTestItem.PerformClick()
                    ' Waits until the LED is lit, with a limit of 5; the Assert after it catches a
                    ' wait that ran out.
                    TileFixture.Pump(Function() F.Sim.Device(AmpMAC).Amp.Led, 5)
                    Assert.True(F.Sim.Device(AmpMAC).Amp.Led)
                    ' After the LED turns on, the item's text flips, so the next click on the same
                    ' item turns it off.
                    Assert.Equal("Turn Wink LED OFF", .LEDTestItem.Text)
                    .LEDTestItem.PerformClick()
                    TileFixture.Pump(Function() Not F.Sim.Device(AmpMAC).Amp.Led, 5)
                    Assert.False(F.Sim.Device(AmpMAC).Amp.Led)
                    .PinkTestItem.PerformClick()
                    ' The pink test is only checked to cause at least one SNMP write on the
                    ' device.
                    TileFixture.Pump(Function() writes > 0, 5)
                    Assert.True(writes > 0)
                    ' These two clicks give the first two expected requests, "DSP" and "Micro".
                    .UpdateDSPItem.PerformClick()
                    .UpdateMicroItem.PerformClick()
                End With
            Finally
                ' The simulator is shared by the collection, so the handler is removed even when
                ' an assertion fails.
                RemoveHandler F.Sim.Device(AmpMAC).Snmp.Written, written
            End Try

            Dim group As New RCData.CGroup("Stage")
            Dim groupNode As New CSpeakerTreeNode(CType(group, RCData.IGroup)) With {.Type = CSpeakerTreeNode.NodeType.GroupNode}
            tree.Nodes("Speaker System").Nodes.Add(groupNode)
            Dim placed As New CSpeakerTreeNode(amp) With {.Type = CSpeakerTreeNode.NodeType.AmpNode}
            placed.ContextMenuStrip = placed._AmpOnNetworkContextMenuStrip
            groupNode.Nodes.Add(placed)
            placed._AmpOnNetworkContextMenuStrip.ControlInSysTuneItem.PerformClick()
            placed._AmpOnNetworkContextMenuStrip.DeleteItem.PerformClick()
            ' Two clicks toggle the group's control: the expected list has True and then False.
            groupNode._GroupNodeContextMenustrip.ControlInSysTuneItem.PerformClick()
            groupNode._GroupNodeContextMenustrip.ControlInSysTuneItem.PerformClick()
            groupNode._GroupNodeContextMenustrip.DeleteItem.PerformClick()

            Assert.Equal({"DSP " & amp.Name, "Micro " & amp.Name, "SysTune " & amp.Name & " True", "Delete " & amp.Name,
                          "SysTune Stage True", "SysTune Stage False", "Delete Stage"}, requests)
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub TheMultiSelectMenuAsksItsItem()
        Dim menu As New MultiSelectContextMenuStrip
        Dim asked As New List(Of String)
        AddHandler menu.DeleteItemsClicked, Sub() asked.Add("delete")
        AddHandler menu.GroupItemsClicked, Sub() asked.Add("group")
        AddHandler menu.PasteSelectClicked, Sub() asked.Add("paste")
        AddHandler menu.ImportGFBClicked, Sub() asked.Add("import")
        menu.DeleteItems.PerformClick()
        menu.GroupItems.PerformClick()
        ' While the paste item is disabled this click raises nothing, so "paste" appears only once
        ' in the expected list.
        menu.PasteItems.PerformClick()
        menu.PasteItems.Enabled = True
        menu.PasteItems.PerformClick()
        ' The import item is made visible before it is clicked, and only then does "import" reach
        ' the list.
        menu.ImportGFBItems.Visible = True
        menu.ImportGFBItems.PerformClick()
        Assert.Equal({"delete", "group", "paste", "import"}, asked)
    End Sub
End Class
