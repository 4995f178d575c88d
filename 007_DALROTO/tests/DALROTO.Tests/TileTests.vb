Imports RCData
Imports Xunit

''' <summary>
''' The device tiles (Amp, Group, Source with their tiny, routing and big views) on devices of the
''' simulator, created as the main window creates them.
''' </summary>
<Collection("Device simulator")>
Public Class TileTests
    Private Const AmpMAC As String = "001BDE0A1001"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    Private Function Device(ByVal MAC As String) As DeviceSimulator.SimDevice
        Return F.Sim.Device(MAC)
    End Function

    <Fact>
    Public Sub AnAmpTileShowsItsDeviceAndStatus()
        Dim tile As Amp = F.AmpTile(AmpMAC)
        Assert.Equal(tile.myAmp.Name, tile.TinyPanel.NameLabel.Text)
        Assert.Equal("OK", tile.TinyPanel.StatLabel.Text)
        Assert.Equal(Drawing.Color.Lime, tile.TinyPanel.StatLabel.BackColor)
    End Sub

End Class
