Imports Xunit

''' <summary>
''' Update DSP Firmware and Update Microcontroller Firmware, opened on a simulated amplifier as the
''' tree's menus open them.
''' </summary>
<Collection("Device simulator")>
Public Class FirmwareTests
    Private Const AmpMAC As String = "001BDE0A1001"
    Private Const IconyxMAC As String = "001BDE0A0A21"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    ''' <summary>
    ''' An amp of the simulator as the canvas holds it once the program's serial polling has had
    ''' its status: the microcontroller's version is known. Every amp object of this process sees
    ''' each serial frame of its device, so the answer can take a while.
    ''' </summary>
    Private Function PolledAmp() As RCData.IAmp
        Dim amp As RCData.IAmp = RCData.AmpFactory.CreateUnit(AmpMAC, F.Logic.CommController)
        TileFixture.AskState(amp, 60)
        Return amp
    End Function

    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ByVal Name As String) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XSetInputFocus(ByVal Display As IntPtr, ByVal Window As IntPtr, ByVal RevertTo As Integer, ByVal Time As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(ByVal Display As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Gives the window the X input focus, as a window manager gives it to the window clicked:
    ''' with no window manager (the tests' X server) Mono takes that window as the active one.
    ''' </summary>
    Private Shared Sub GiveFocus(ByVal Window As Form)
        Dim display As IntPtr = XOpenDisplay(Nothing)
        XSetInputFocus(display, Window.Handle, 2, IntPtr.Zero)
        XCloseDisplay(display)
    End Sub

    ''' <summary>
    ''' The device's image is read, the compatible files of the firmware folder are listed, the
    ''' chosen one is sent to the device and the device is restarted.
    ''' </summary>
    <Fact>
    Public Sub TheChosenDSPImageIsSentAndTheDeviceRestarted()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "daldialogs_DSP_Firmware")
        IO.Directory.CreateDirectory(folder)
        Array.ForEach(IO.Directory.GetFiles(folder), AddressOf IO.File.Delete) ' an earlier run's images would be listed too
        Dim image(4095) As Byte
        For i As Integer = 0 To image.Length - 1
            image(i) = CByte(i Mod 251)
        Next
        ' The image's boot part begins with the description of the code it holds.
        Text.Encoding.ASCII.GetBytes("RH DALROTO 48kHz PF1-200R v1.42" & ChrW(0)).CopyTo(image, 0)
        IO.File.WriteAllBytes(IO.Path.Combine(folder, "RH4PF1200Rv1.42 DALROTO.bin"), image)
        IO.File.WriteAllBytes(IO.Path.Combine(folder, "RH4PM2Rv2.20 DALROTO.bin"), image)
        Dim kept As String = MainPreferences.FirmwareFolder
        MainPreferences.FirmwareFolder = folder
        Dim amp As RCData.IAmp = PolledAmp()
        Dim before As Byte() = F.Sim.Device(AmpMAC).Tftp("s01")
        Try
            Using boxes As New MessageBoxes
                Dim update As New UpdateDSPFirmware(amp)
                amp.Updating = True
                ShowDriven(update, Sub()
                                       Assert.Equal({"PF1200R 48kHz v1.42"}, update.FirmwareBox.Items.Cast(Of String))
                                       update.FirmwareBox.SelectedIndex = 0
                                       ' The click on Download leaves the dialog the active window.
                                       GiveFocus(update)
                                       update.DownloadButton.PerformClick()
                                       Assert.False(update.DownloadButton.Enabled)
                                       update.DoneButton.PerformClick()
                                   End Sub)
                amp.Updating = False
                Assert.Equal({"New Firmware uploaded successfully. We will now restart the device to complete the update."}, boxes.Texts)
                ' The progress window went at the transfer's end.
                Assert.Empty(Application.OpenForms.OfType(Of DownUpProgress).Where(Function(p) p.Visible).Select(Function(p) p.TaskLabel.Text))
            End Using
        Finally
            ' Had the dialog to ask for the version, it left the amp polled.
            amp.StopSerial()
            MainPreferences.FirmwareFolder = kept
        End Try
        Assert.NotEqual(before, F.Sim.Device(AmpMAC).Tftp("s01"))
        Assert.Equal(image.Take(16), F.Sim.Device(AmpMAC).Tftp("s01").Take(16))
        ' Restarted, the unit reports the version its new image carries.
        Assert.Equal("v1.42", amp.DSPversion)
        F.Sim.Device(AmpMAC).Tftp("s01") = before
    End Sub

    ''' <summary>
    ''' Writes a microcontroller image of that file name into the firmware folder (made when missing):
    ''' four HEX records from 2000h, the given 16-byte text (its version) and then the bytes 16 to 63.
    ''' </summary>
    Private Shared Function MicroImage(ByVal Folder As String, ByVal Name As String, ByVal Head As String) As String
        IO.Directory.CreateDirectory(Folder)
        Dim hexFile As String = IO.Path.Combine(Folder, Name)
        Dim records As New List(Of String)
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes(Head).Concat(Enumerable.Range(16, 48).Select(Function(b) CByte(b))).ToArray()
        For n As Integer = 0 To 3
            Dim record As Byte() = New Byte() {16, &H20, CByte(16 * n), 0}.Concat(data.Skip(16 * n).Take(16)).ToArray()
            records.Add(":" & BitConverter.ToString(record).Replace("-", "") & (((256 - record.Sum(Function(b) CInt(b)) Mod 256) Mod 256)).ToString("X2"))
        Next
        records.Add(":00000001FF")
        IO.File.WriteAllLines(hexFile, records)
        Return hexFile
    End Function

    ''' <summary>
    ''' The model's files in the MicroC_Firmware folder beside the program are listed, the chosen
    ''' one goes through the device's bootloader into its flash, and the dialog then shows the
    ''' version the unit reports: the one its image carries.
    ''' </summary>
    <Fact>
    Public Sub TheChosenMicroImageIsFlashed()
        Dim folder As String = IO.Path.Combine(Application.StartupPath, "MicroC_Firmware")
        Dim made As Boolean = Not IO.Directory.Exists(folder)
        Dim hexFile As String = MicroImage(folder, "PF1200Rv1.42.hex", "PF1200R v1.42 ap")
        Dim micro = F.Sim.Device(AmpMAC).Amp
        Try
            Dim amp As RCData.IAmp = PolledAmp()
            Using boxes As New MessageBoxes
                Dim update As New UpdateMicroFirmware(amp)
                Dim shown As String = Nothing
                ShowDriven(update, Sub()
                                       Assert.Equal({"PF1200R v1.42"}, update.FirmwareBox.Items.Cast(Of String))
                                       update.FirmwareBox.SelectedIndex = 0
                                       update.DownloadButton.PerformClick()
                                       ' The progress window closes when the transfer ends.
                                       Dim showing As Func(Of Boolean) = Function() Application.OpenForms.OfType(Of DownUpProgress).Any(Function(p) p.Visible)
                                       TileFixture.Pump(Function() update.Enabled And Not showing(), 60)
                                       Assert.False(showing())
                                       TileFixture.Pump(Function() update.Firmware.Text.EndsWith("v1.42"), 30)
                                       shown = update.Firmware.Text
                                       update.DoneButton.PerformClick()
                                   End Sub)
                Assert.Empty(boxes.Texts)
                Assert.EndsWith("v1.42", shown)
            End Using
            Assert.Equal(Enumerable.Range(16, 16).Select(Function(b) CByte(b)), micro.Flash(&H2010))
            Assert.False(micro.BootLoader)
        Finally
            IO.File.Delete(hexFile)
            If made Then IO.Directory.Delete(folder)
        End Try
    End Sub

    ''' <summary>
    ''' The same on an Iconyx unit that the program polls, as it polls the units on the canvas
    ''' (each column's hardware status): the chosen image goes through the column's bootloader
    ''' into its flash, and the dialog then shows the version the column reports.
    ''' </summary>
    <Fact>
    Public Sub TheChosenMicroImageIsFlashedIntoAPolledIconyxColumn()
        Dim folder As String = IO.Path.Combine(Application.StartupPath, "MicroC_Firmware")
        Dim made As Boolean = Not IO.Directory.Exists(folder)
        Dim hexFile As String = MicroImage(folder, "ICRv6.22.hex", "ICR v6.22 microc")
        Dim column = F.Sim.Device(IconyxMAC).Columns(0)
        Try
            Dim unit As RCData.IAmp = RCData.AmpFactory.CreateUnit(IconyxMAC, F.Logic.CommController)
            unit.Alive = True
            unit.StartSerial(100)
            Using boxes As New MessageBoxes
                ' The dialog stops the poll when it closes.
                Dim update As New UpdateMicroFirmware(unit)
                Dim shown As String = Nothing
                ShowDriven(update, Sub()
                                       Assert.Equal({"ICR v6.22"}, update.FirmwareBox.Items.Cast(Of String))
                                       update.FirmwareBox.SelectedIndex = 0
                                       update.DownloadButton.PerformClick()
                                       Dim showing As Func(Of Boolean) = Function() Application.OpenForms.OfType(Of DownUpProgress).Any(Function(p) p.Visible)
                                       TileFixture.Pump(Function() update.Enabled And Not showing(), 120)
                                       Assert.False(showing())
                                       shown = update.Firmware.Text
                                       update.DoneButton.PerformClick()
                                   End Sub)
                Assert.Empty(boxes.Texts)
                Assert.Equal("ICR v6.22", shown)
            End Using
            Assert.False(column.BootLoader)
        Finally
            IO.File.Delete(hexFile)
            If made Then IO.Directory.Delete(folder)
        End Try
    End Sub
End Class
