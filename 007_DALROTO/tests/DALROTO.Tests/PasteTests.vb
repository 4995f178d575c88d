Imports Xunit

''' <summary>
''' Edit › Paste Settings: the choices of the dialog pasted from the copied amp's tile to a selected
''' amp's tile, as the main window pastes them, and what reaches the device.
''' </summary>
<Collection("Device simulator")>
Public Class PasteTests
    Private Const FromMAC As String = "001BDE0A1001"
    Private Const ToMAC As String = "001BDE0A1002"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub ChosenSettingsGoFromAmpToAmp()
        Using host As New Form With {.Size = New Size(1000, 800)}, boxes As New MessageBoxes
            Dim canvas As New SystemGroupCustomContainerControl With {.Dock = DockStyle.Fill}
            host.Controls.Add(canvas)
            Dim copied As New Amp(RCData.AmpFactory.CreateUnit(FromMAC, F.Logic.CommController))
            Dim target As New Amp(RCData.AmpFactory.CreateUnit(ToMAC, F.Logic.CommController))
            canvas.Controls.Add(copied)
            canvas.Controls.Add(target)
            host.Show()
            copied.myAmp.UserGain.Value = -7.5
            copied.myAmp.UserGain.WriteGain()
            copied.myAmp.TotalDelay = 0.0
            target.myAmp.UserGain.Value = 0
            target.myAmp.UserGain.WriteGain()

            Dim paste As New PasteSelectMenu
            paste.DisableChecksAmp(copied)
            paste.DisableChecksAmp(target)
            Dim result = ShowDriven(paste, Sub()
                                               Assert.True(paste.CheckGain.Enabled)
                                               paste.CheckGain.Checked = True
                                               paste.CheckDelay.Checked = False
                                               paste.ButtonOK.PerformClick()
                                           End Sub)
            Assert.Equal(DialogResult.OK, result)
            paste.PasteChecked(copied, target)
            TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty, 5)
            Dim device As RCData.IAmp = RCData.AmpFactory.CreateUnit(ToMAC, F.Logic.CommController)
            device.UserGain.ReadAllValues()
            Assert.Equal(-7.5, device.UserGain.Value, 1)
            Assert.Empty(boxes.Texts)
        End Using
    End Sub
End Class
