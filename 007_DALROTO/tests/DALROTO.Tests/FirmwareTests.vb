Imports Xunit

''' <summary>
''' Update DSP Firmware, opened on a simulated amplifier as the tree's menu opens it: the device's
''' image is read, the compatible files of the firmware folder are listed, the chosen one is sent
''' to the device and the device is restarted.
''' </summary>
<Collection("Device simulator")>
Public Class FirmwareTests
    Private Const AmpMAC As String = "001BDE0A1001"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub TheChosenDSPImageIsSentAndTheDeviceRestarted()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "daldialogs_DSP_Firmware")
        IO.Directory.CreateDirectory(folder)
        Dim image(4095) As Byte
        For i As Integer = 0 To image.Length - 1
            image(i) = CByte(i Mod 251)
        Next
        IO.File.WriteAllBytes(IO.Path.Combine(folder, "RH4PF1200Rv1.62 DALROTO.bin"), image)
        IO.File.WriteAllBytes(IO.Path.Combine(folder, "RH4PM2Rv2.20 DALROTO.bin"), image)
        MainPreferences.FirmwareFolder = folder
        Dim amp As RCData.IAmp = RCData.AmpFactory.CreateUnit(AmpMAC, F.Logic.CommController)
        Dim before As Byte() = F.Sim.Device(AmpMAC).Tftp("s01")
        Using boxes As New MessageBoxes
            Dim update As New UpdateDSPFirmware(amp)
            amp.Updating = True
            ShowDriven(update, Sub()
                                   Assert.Equal({"PF1200R 48kHz v1.62"}, update.FirmwareBox.Items.Cast(Of String))
                                   update.FirmwareBox.SelectedIndex = 0
                                   update.DownloadButton.PerformClick()
                                   Assert.False(update.DownloadButton.Enabled)
                                   update.DoneButton.PerformClick()
                               End Sub)
            amp.Updating = False
            Assert.Equal({"New Firmware uploaded successfully. We will now restart the device to complete the update."}, boxes.Texts)
        End Using
        Assert.NotEqual(before, F.Sim.Device(AmpMAC).Tftp("s01"))
        Assert.Equal(image.Take(16), F.Sim.Device(AmpMAC).Tftp("s01").Take(16))
    End Sub
End Class
