Imports Xunit

''' <summary>
''' Paste Settings: Copy on a tile's menu, then Paste Settings... on the menu of the selected tile,
''' as the main window joins the tiles; the choices of the dialog reach the devices. And the
''' preset export, which opens the same dialog as "Select Presets to Export".
''' </summary>
<Collection("Device simulator")>
Public Class PasteTests
    Private Const FromMAC As String = "001BDE0A1001"
    Private Const ToMAC As String = "001BDE0A1002"
    Private Const IconyxMAC As String = "001BDE0A0A21"
    Private Const LiveMAC As String = "001BDE0A0A42"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub ChosenSettingsGoFromAmpToAmp()
        F.OnUI(Sub()
                   Dim copied As Amp = Joined(F.AmpTile(FromMAC))
                   Dim target As Amp = Joined(F.AmpTile(ToMAC))
                   copied.myAmp.UserGain.Value = -7.5
                   copied.myAmp.UserGain.WriteGain()
                   target.myAmp.UserGain.Value = 0
                   target.myAmp.UserGain.WriteGain()
                   CopyAndPaste(copied, target, Sub(paste)
                                                    Assert.True(paste.CheckGain.Enabled)
                                                    paste.CheckGain.Checked = True
                                                    paste.CheckDelay.Checked = False
                                                End Sub)
                   Dim device As RCData.IAmp = TargetUnit()
                   device.UserGain.ReadAllValues()
                   Assert.Equal(-7.5, device.UserGain.Value, 1)
               End Sub, ExpectDialogs:=True)
        F.ClearCanvas()
    End Sub

    ''' <summary>
    ''' An amp's gain pasted to a group moves the group, and its members with it, to that gain.
    ''' </summary>
    <Fact>
    Public Sub TheGainGoesFromAmpToGroup()
        F.OnUI(Sub()
                   Dim copied As Amp = Joined(F.AmpTile(FromMAC))
                   Dim member As Amp = F.AmpTile(ToMAC)
                   member.myAmp.UserGain.Value = -1
                   member.myAmp.UserGain.WriteGain()
                   Dim target As Group = Joined(F.GroupTile("Stage", member))
                   copied.myAmp.UserGain.Value = -6
                   CopyAndPaste(copied, target, Sub(paste) paste.CheckGain.Checked = True)
                   Dim device As RCData.IAmp = TargetUnit()
                   Assert.Equal(-6.0, target.myGroup.Gain, 1)
                   device.UserGain.ReadAllValues()
                   Assert.Equal(-7.0, device.UserGain.Value, 1)
               End Sub, ExpectDialogs:=True)
        F.ClearCanvas()
    End Sub

    ''' <summary>
    ''' A group's EQ band that the group has taken over goes from the group's tile to an amp's tile
    ''' and reaches the amp.
    ''' </summary>
    <Fact>
    Public Sub AGroupsEQGoesToAnAmp()
        F.OnUI(Sub()
                   Dim target As Amp = Joined(F.AmpTile(ToMAC))
                   target.myAmp.UserEqualizer(0).Gain = 0
                   target.myAmp.UserEqualizer(0).WriteGain()
                   Dim copied As Group = Joined(F.GroupTile("Front"))
                   copied.myGroup.UseAttribute("EQ1")
                   copied.myGroup.SetEQGain(1, 4.5)
                   CopyAndPaste(copied, target, Sub(paste) paste.CheckEQ.Checked = True)
                   Dim device As RCData.IAmp = TargetUnit()
                   device.UserEqualizer(0).ReadAllValues()
                   Assert.Equal(4.5, device.UserEqualizer(0).Gain, 1)
               End Sub, ExpectDialogs:=True)
        F.ClearCanvas()
    End Sub

    ''' <summary>
    ''' A group's delay pasted to another group moves that group, and its members with it, to that
    ''' delay.
    ''' </summary>
    <Fact>
    Public Sub AGroupsDelayGoesToAnotherGroup()
        F.OnUI(Sub()
                   Dim member As Amp = F.AmpTile(ToMAC)
                   member.myAmp.TotalDelay = 0
                   member.myAmp.SetDelays()
                   Dim target As Group = Joined(F.GroupTile("Stage", member))
                   Dim copied As Group = Joined(F.GroupTile("Front"))
                   copied.myGroup.Delay = 3
                   CopyAndPaste(copied, target, Sub(paste) paste.CheckDelay.Checked = True)
                   Dim device As RCData.IAmp = TargetUnit()
                   Assert.Equal(3.0, target.myGroup.Delay, 1)
                   device.UserDelay.ReadAllValues()
                   Assert.Equal(3.0, device.UserDelay.Value, 1)
               End Sub, ExpectDialogs:=True)
        F.ClearCanvas()
    End Sub

    ''' <summary>
    ''' Presets and steering go only between Iconyx units of one type and driver count: from an
    ''' Iconyx column to an ICLive unit the user is told that only the basic settings can be
    ''' pasted, and the dialog offers no presets.
    ''' </summary>
    <Fact>
    Public Sub NoPresetsGoBetweenIconyxUnitsOfTwoTypes()
        F.OnUI(Sub()
                   Using boxes As New MessageBoxes
                       Dim copied As Amp = Joined(New Amp(RCData.AmpFactory.CreateUnit(IconyxMAC, F.Logic.CommController)))
                       Dim target As Amp = Joined(New Amp(RCData.AmpFactory.CreateUnit(LiveMAC, F.Logic.CommController)))
                       CopyAndPaste(copied, target, Sub(paste) Assert.False(paste.Iconyx.Visible))
                       Assert.StartsWith("You are attempting to copy/paste between two different Iconyx/ICLive units", boxes.Texts.Single())
                   End Using
               End Sub, ExpectDialogs:=True)
        F.ClearCanvas()
    End Sub

    ''' <summary>
    ''' Export on the Iconyx page of a column's tile, and of an IC array's tile: the presets chosen
    ''' in "Select Presets to Export" are read from the column and written to the file the user
    ''' names, but only those made for the array type of the tile. A column's tile and the tile of
    ''' its one-column array both export a preset saved from that array.
    ''' </summary>
    <Fact>
    Public Sub PresetsAreExportedFromAnIconyxColumnAndFromItsArray()
        Dim column As DeviceSimulator.IconyxColumn = F.Sim.Device(IconyxMAC).Columns(0)
        Try
            F.OnUI(Sub()
                       ' The column holds a preset saved from an array of the column in slot 3, and
                       ' one made for an array of 16 drivers in slot 4.
                       Dim arrayOfUnit As New RCData.CICArray("Array")
                       arrayOfUnit.AddToGroup(RCData.AmpFactory.CreateUnit(IconyxMAC, F.Logic.CommController))
                       Dim arrayPreset As String = StorePreset(column, 3, arrayOfUnit.RHArray.ArrayType)
                       StorePreset(column, 4, BeamWare2.Objects.RHArrayType.IC16)

                       Dim tile As Amp = F.AmpTile(IconyxMAC)
                       tile.SetForBig()
                       TileFixture.OpenTab(tile, tile.BigPanel.TabControlIC)
                       Dim boxes As New List(Of String)
                       Dim presets As List(Of Xml.XmlNode) = Exported(tile.BigPanel, boxes, 3, 4)
                       Assert.Equal({"3"}, presets.Select(Function(p) p("location").InnerText))
                       Assert.Equal(arrayPreset, presets(0)("hwdata1").InnerText)
                       Assert.Contains("Preset 4 cannot be exported.", boxes.Single())

                       tile.myAmp.Parent.DelFromGroup(tile.myAmp)
                       Dim model As New RCData.CICArray("Array")
                       model.AddToGroup(tile.myAmp)
                       Dim array As New Group(model)
                       F.Window.SystemGrouping.Controls.Add(array)
                       array.SetForBig()
                       TileFixture.OpenTab(array.BigPanel, array.BigPanel.TabControlIC)
                       boxes.Clear()
                       presets = Exported(array.BigPanel, boxes, 3, 4)
                       Assert.Equal({"3"}, presets.Select(Function(p) p("location").InnerText))
                       Assert.Equal(arrayPreset, presets(0)("hwdata1").InnerText)
                       Assert.Contains("Preset 4 cannot be exported.", boxes.Single())
                   End Sub, ExpectDialogs:=True)
        Finally
            For Each slot As Integer In {3, 4}
                column.HardwareData.Remove(slot)
                column.ExtraData.Remove(slot)
                column.FPData.Remove(slot)
            Next
            F.ClearCanvas()
        End Try
    End Sub

    ''' <summary>
    ''' Stores a preset in a slot of the column, made for an array of the given type (hardware data
    ''' byte 6: position 1 in the array, and the type); its hardware data as the file shows it.
    ''' </summary>
    Friend Shared Function StorePreset(ByVal Column As DeviceSimulator.IconyxColumn, ByVal Slot As Integer, ByVal Type As Integer) As String
        Dim hardware As Byte() = Enumerable.Range(Slot, 128).Select(Function(b) CByte(b)).ToArray()
        hardware(6) = CByte(32 + Type)
        Column.HardwareData(Slot) = hardware
        Column.ExtraData(Slot) = Enumerable.Repeat(CByte(7), 128).ToArray()
        Column.FPData(Slot) = Enumerable.Repeat(CByte(9), 256).ToArray()
        Return BitConverter.ToString(hardware).Replace("-", "")
    End Function

    ''' <summary>
    ''' Export on the panel's Iconyx page with the given presets chosen, to a file; the presets the
    ''' file holds. The texts of the message boxes shown meanwhile go to Boxes.
    ''' </summary>
    Friend Shared Function Exported(ByVal Panel As BigAmpPanel, ByVal Boxes As List(Of String), ParamArray Slots() As Integer) As List(Of Xml.XmlNode)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "presets-" & Guid.NewGuid.ToString("N") & ".rpx")
        Dim answers As DialogAnswerer = Nothing
        Try
            Using shown As New WhenShown(Of PasteSelectMenu)(Sub(choice)
                                                                 Assert.Equal("Select Presets to Export...", choice.Text)
                                                                 ' The file dialog that follows is given the file.
                                                                 answers = New DialogAnswerer(DialogResult.OK) With {.FileName = file}
                                                                 For Each slot As Integer In Slots
                                                                     Child(Of CheckBox)(choice.Iconyx, "CheckPreset" & slot).Checked = True
                                                                 Next
                                                                 choice.ButtonOK.PerformClick()
                                                             End Sub)
                ClickOn(Panel._IconyxPanel.ExportPresetsToFileButton)
                Assert.True(shown.Ran)
            End Using
            answers.Dispose()
            Boxes.AddRange(answers.Texts)
            Dim presets As New Xml.XmlDocument
            presets.Load(file)
            Return presets.SelectNodes("/presets/preset").Cast(Of Xml.XmlNode).ToList()
        Finally
            IO.File.Delete(file)
        End Try
    End Function

    ''' <summary>
    ''' The unit at ToMAC as the device holds it once the queued writes have gone out.
    ''' </summary>
    Private Function TargetUnit() As RCData.IAmp
        TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty, 5)
        Return RCData.AmpFactory.CreateUnit(ToMAC, F.Logic.CommController)
    End Function

    ''' <summary>
    ''' Joins a tile to the main window as the window joins a tile it adds: its copy, paste and
    ''' selection events.
    ''' </summary>
    Private Function Joined(Of T As SystemGroupItem)(ByVal Tile As T) As T
        Dim join As String = If(TypeOf Tile Is Group, "AddGroupUI", "AddAmpUI")
        GetType(SpeakerNetForm).GetMethod(join, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F.Window, New Object() {Tile, False})
        Return Tile
    End Function

    ''' <summary>
    ''' Copy on the copied tile's menu, then Paste Settings... on the target's menu; Choose ticks
    ''' the boxes of the dialog, then OK is clicked.
    ''' </summary>
    Private Shared Sub CopyAndPaste(ByVal Copied As SystemGroupItem, ByVal Target As SystemGroupItem, ByVal Choose As Action(Of PasteSelectMenu))
        Copied.SetSelected()
        MenuOf(Copied).CopyItem.PerformClick()
        Assert.Same(Copied, CType(Copied.Parent, SystemGroupCustomContainerControl).CopyItem)
        Target.SetSelected()
        Using shown As New WhenShown(Of PasteSelectMenu)(Sub(paste)
                                                             Choose(paste)
                                                             paste.ButtonOK.PerformClick()
                                                         End Sub)
            MenuOf(Target).PasteSelectItem.PerformClick()
            Assert.True(shown.Ran)
        End Using
    End Sub

    Private Shared Function MenuOf(ByVal Tile As SystemGroupItem) As AmpOnNetworkContextMenuStrip
        If TypeOf Tile Is Group Then Return CType(Tile, Group).TinyPanelContextMenuStrip
        Return CType(Tile, Amp).TinyPanelContextMenuStrip
    End Function
End Class
