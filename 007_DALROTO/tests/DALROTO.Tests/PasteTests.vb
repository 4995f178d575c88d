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

    ''' <summary>
    ''' An amp's gain pasted to a group moves the group, and its members with it, to that gain.
    ''' </summary>
    <Fact>
    Public Sub TheGainGoesFromAmpToGroup()
        OnOwnThread(AddressOf GainFromAmpToGroup)
    End Sub

    Private Sub GainFromAmpToGroup()
        Using main As New SpeakerNetForm, boxes As New MessageBoxes
            Dim copied As New Amp(RCData.AmpFactory.CreateUnit(FromMAC, F.Logic.CommController))
            Dim member As New Amp(RCData.AmpFactory.CreateUnit(ToMAC, F.Logic.CommController))
            member.myAmp.UserGain.Value = -1
            member.myAmp.UserGain.WriteGain()
            Dim stage As New RCData.CGroup("Stage")
            stage.AddToGroup(member.myAmp)
            Dim target As New Group(stage)
            For Each tile As SystemGroupItem In {copied, member, target}
                tile.Name = tile.MyObject.Name
                main.SystemGrouping.Controls.Add(tile)
            Next
            copied.myAmp.UserGain.Value = -6
            Dim paste As New PasteSelectMenu
            paste.DisableChecksAmp(copied)
            paste.DisableChecksGroup(target)
            ShowDriven(paste, Sub()
                                  paste.CheckGain.Checked = True
                                  paste.ButtonOK.PerformClick()
                              End Sub)
            paste.PasteChecked(copied, target)
            TileFixture.Pump(Function() F.Logic.CommController.SetSNMPQueueEmpty, 5)
            Assert.Equal(-6.0, stage.Gain, 1)
            Dim device As RCData.IAmp = RCData.AmpFactory.CreateUnit(ToMAC, F.Logic.CommController)
            device.UserGain.ReadAllValues()
            Assert.Equal(-7.0, device.UserGain.Value, 1)
            Assert.Empty(boxes.Texts)
        End Using
    End Sub
End Class
