Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The device panels of a tile's big view, on simulated devices: each job from the user's edit on
''' the panel to the value the device holds.
''' </summary>
<Collection("DALROTO devices")>
Public Class PanelTests
    Private Const AmpMAC As String = "001BDE0A1001"
    Private ReadOnly F As PanelFixture

    Public Sub New(ByVal Fixture As PanelFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub FiltersPEQGainReachesTheAmp()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(b) b.TabFilters)
        Dim Panel As ControlPanel = Tile.BigPanel._ControlPanel
        PanelFixture.UserSets(Panel.GainPEQ3, 6)
        Assert.Equal(6.0, Panel.FilterGraph.Chart.EQ(3).Gain)
        Assert.Equal(CInt(6 * 8388608).ToString, PanelFixture.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(2).OffsetGain))
    End Sub

End Class
