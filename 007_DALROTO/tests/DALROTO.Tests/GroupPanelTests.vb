Imports Xunit
Imports Res = DALROTO.My.Resources.Resources

''' <summary>
''' The device panels of a group tile, whose members are tiles of simulated amps on the main
''' window's canvas, as the program groups them.
''' </summary>
<Collection("Device simulator")>
Public Class GroupPanelTests
    Private Const AmpMAC As String = "001BDE0A1001"
    Private Const TwoWayAmpMAC As String = "001BDE0A1002"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
        F.ClearCanvas()
    End Sub

    Private Function StageGroup() As Group
        Dim Tile As Group = F.GroupTile("Stage", F.AmpTile(AmpMAC), F.AmpTile(TwoWayAmpMAC))
        Tile.SetForBig()
        Tile.BigPanel.MainTabs.SelectedTab = Tile.BigPanel.TabFilters
        Tile.BigPanel.TriggerTabSelect()
        Return Tile
    End Function

    Private Function DeviceGain(ByVal Tile As Group, ByVal Member As Integer, ByVal Band As Integer) As String
        Dim Unit As RCData.IAmp = CType(Tile.myGroup.Item(Member), RCData.IAmp)
        TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty())
        Dim Value As String = Nothing
        Unit.getVar(Value, Unit.UserEqualizer(Band - 1).OffsetGain)
        Return Value
    End Function

    <Fact>
    Public Sub FiltersOfAGroupReachItsAmpsOnceTheBandIsInUse()
        F.OnUI(Sub()
                   Dim Tile As Group = StageGroup()
                   Dim Panel As ControlPanel = Tile.BigPanel._ControlPanel
                   ' A plain group's filter panel has the band-selection boxes on its background.
                   Assert.True(GlobalFunctions.BitMapEquals(Panel.EQPanel.BackgroundImage, Res.eq_back1))
                   ' The user ticks the band's use box, then types a gain and moves on.
                   TileFixture.Raise(Panel, "EQCheck_Changed", 4, True)
                   Panel.FocusLost = True
                   Panel.GainPEQ4.Value = 3
                   Panel.FocusLost = False
                   Assert.Equal(CInt(3 * 8388608).ToString, DeviceGain(Tile, 0, 4))
                   Assert.Equal(CInt(3 * 8388608).ToString, DeviceGain(Tile, 1, 4))
               End Sub)
    End Sub

    <Fact>
    Public Sub SysTuneEQWritesToTheAmpsOfAGroup()
        F.OnUI(Sub()
                   Dim Tile As Group = StageGroup()
                   Using Window As New SysTuneEQ
                       Window.Show()
                       Window.SetNewControl(Tile)
                       Window.EQ6Check.Focus()
                       Window.EQ6Check.Checked = True
                       Window.GainPEQ6.Focus()
                       Window.GainPEQ6.Value = -4
                       Assert.Equal(CInt(-4 * 8388608).ToString, DeviceGain(Tile, 1, 6))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub FiltersOfAGroupShowItsDelayWhenItsProjectMakeUpGainIsOutOfRange()
        F.OnUI(Sub()
                   Dim Tile As Group = StageGroup()
                   ' The group's project element holds a make-up gain above the controls' 12 dB.
                   Dim Project As Xml.XmlReader = Xml.XmlReader.Create(New IO.StringReader("<Group name=""Stage""><delay>2</delay><makeupgain>15</makeupgain></Group>"))
                   Project.ReadStartElement("Group")
                   Tile.myGroup.ReadProjectStats(Project)
                   Tile.BigPanel.TriggerTabSelect()
                   Assert.Equal(2D, Tile.BigPanel._ControlPanel.DelayUpDown.Value)
               End Sub)
    End Sub
End Class
