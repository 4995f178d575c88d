Option Explicit On
Imports System.IO.Ports
Imports BeamWare2.Communication
Imports RCData
Partial Public Class Amp
    Inherits SystemGroupItem

    Private Sub ICOpenDriverDataReady()
        ' Device callbacks may arrive off the UI thread and are re-run there. Any exception from
        ' Invoke is swallowed.
        If Me.InvokeRequired Then
            Try
                Me.Invoke(New MethodInvoker(AddressOf ICOpenDriverDataReady))
            Catch
            End Try
        Else
            Dim CurrentlySelectedColumn As Integer
            ' Implicit conversion; it throws at run time if myAmp does not implement IIconyx.
            Dim myIC As RCData.IIconyx = myAmp
            Dim i As Integer
            If BigPanel.MainTabs.SelectedTab Is BigPanel.TabSuperviseIC Then
                ' One pass per column of 8 drivers, so 48 drivers gives i = 1 to 6. Each Dip holds
                ' the 0-based column that one of six status panels shows. When several Dips match,
                ' the last one checked wins.
                For i = 1 To myIC.Drivers / 8
                    If BigPanel._SupervisePanelIC.Dip1.Value = i - 1 Then CurrentlySelectedColumn = 1
                    If BigPanel._SupervisePanelIC.Dip2.Value = i - 1 Then CurrentlySelectedColumn = 2
                    If BigPanel._SupervisePanelIC.Dip3.Value = i - 1 Then CurrentlySelectedColumn = 3
                    If BigPanel._SupervisePanelIC.Dip4.Value = i - 1 Then CurrentlySelectedColumn = 4
                    If BigPanel._SupervisePanelIC.Dip5.Value = i - 1 Then CurrentlySelectedColumn = 5
                    If BigPanel._SupervisePanelIC.Dip6.Value = i - 1 Then CurrentlySelectedColumn = 6
                    ' Any nonzero slot number counts as True here.
                    If CurrentlySelectedColumn Then
                        Dim myTemp As AntiAliasLabel = BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("ICTemperature" & CurrentlySelectedColumn)
                        Dim myTempLabel As AntiAliasLabel = BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("LabelTempDegIC" & CurrentlySelectedColumn)
                        If MainPreferences.Measurement = 1 Then
                            ' Temperatures arrive in Fahrenheit. Measurement 1 shows Celsius, e.g.
                            ' 104 gives (72 * 5) / 9 = 40. Math.Round rounds halves to even.
                            myTemp.Text = Math.Round(((myIC.Temperatures.Item(i - 1) - 32) * 5) / 9)
                            myTempLabel.Text = "C"
                        Else
                            myTemp.Text = myIC.Temperatures.Item(i - 1)
                            myTempLabel.Text = "F"
                        End If
                        If myIC.LEDOn(i - 1) Then
                            BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("ToggleLEDButtonIC" & CurrentlySelectedColumn).BackgroundImage = My.Resources.wink_on_IC
                        Else
                            BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("ToggleLEDButtonIC" & CurrentlySelectedColumn).BackgroundImage = My.Resources.wink_off_IC
                        End If
                        Dim CurrentLED As Label
                        For k As Integer = 1 To 8
                            CurrentLED = BigPanel._SupervisePanelIC.Controls.Item("ICStatusPanel" & CurrentlySelectedColumn).Controls.Item("IC" & CurrentlySelectedColumn.ToString() & "Light" & k.ToString())
                            ' Driver index inside the whole array: column i = 2, light k = 3 gives
                            ' 8 + 2 = 10. An open driver shows red.
                            If Not myIC.DriverOpenStatus((i - 1) * 8 + (k - 1)) Then
                                If Not GlobalFunctions.BitMapEquals(CurrentLED.Image, My.Resources.supervise_green) Then
                                    CurrentLED.Image = My.Resources.supervise_green_IC
                                    CurrentLED.Refresh()
                                End If
                            Else
                                If Not GlobalFunctions.BitMapEquals(CurrentLED.Image, My.Resources.supervise_red) Then
                                    CurrentLED.Image = My.Resources.supervise_red_IC
                                    CurrentLED.Refresh()
                                End If
                            End If
                        Next k
                    End If
                Next

                'LockStatus
                If Not myIC.AESLock Then
                    BigPanel._SupervisePanelIC.AESLockStatus.Text = "UNLOCKED"
                Else
                    ' Characters 1-4 of the DSP version are parsed; Substring throws if the string
                    ' is shorter than 5. Below 8 only LOCKED is shown, and from 8 on the primary
                    ' or secondary role.
                    If GlobalFunctions.ParseDouble(myAmp.DSPversion.Substring(1, 4)) < 8 Then
                        BigPanel._SupervisePanelIC.AESLockStatus.Text = "LOCKED"
                    Else
                        If myIC.AESSecondary Then
                            BigPanel._SupervisePanelIC.AESLockStatus.Text = "SECONDARY"
                        Else
                            BigPanel._SupervisePanelIC.AESLockStatus.Text = "PRIMARY"
                        End If
                    End If
                End If
            End If
            Dim numDotColumns As Integer = 0
            If myAmp.AmpModel.Contains("ICL") Then
                ' ICL models offset the up-down value by Drivers * 10 / 8, e.g. 16 drivers gives
                ' 20. Other models add 0.
                numDotColumns = myIC.Drivers * 10 / 8
            End If
            '7 Segment drawing
            If BigPanel.MainTabs.SelectedTab Is BigPanel.TabFilters And myIC.RotaryConnected And (Not BigPanel._ControlPanel Is Nothing) Then
                ' NumericUpDown throws when Value is outside Minimum to Maximum.
                BigPanel._ControlPanel.LoadPresetUpDown.Value = myIC.CurrentSevenSegmentDigit + numDotColumns
            End If

            If BigPanel.MainTabs.SelectedTab Is BigPanel.TabControlIC And (Not BigPanel._IconyxPanel Is Nothing) Then
                'Preset List
                If myIC.SevenSegDotsOn Then
                    ' The "WM" row is added only once: the list must already have rows and no item
                    ' named "WM". The row's columns are name, change note, beam summary and "Y".
                    If BigPanel._IconyxPanel.PresetsView.Items.Count > 0 And BigPanel._IconyxPanel.PresetsView.Items.Item("WM") Is Nothing Then
                        Dim myRHBeam As BeamWare2.Communication.RHColumnData
                        Dim myData() As Byte
                        Dim myDataEx() As Byte
                        Dim newRow As ListViewItem
                        Dim myIconyx As RCData.IIconyx = TryCast(myAmp, RCData.IIconyx)
                        If myIconyx IsNot Nothing Then
                            myData = myIconyx.HardwareData(0)
                            myDataEx = myIconyx.HardwareExtraData(0)
                            Dim rowArray As List(Of String) = New List(Of String)
                            rowArray.Add("WM")

                            ' Extra data that is all 255 or all 0 counts as blank. An empty array
                            ' also counts as blank, since All is True on it.
                            If Not myDataEx.All(Function(curByte) curByte = 255) And Not myDataEx.All(Function(curByte) curByte = 0) Then
                                rowArray.Add("Device is changed from last loaded preset.")
                            Else
                                rowArray.Add("")
                            End If

                            If Not myData.All(Function(curByte) curByte = 255) And Not myData.All(Function(curByte) curByte = 0) Then

                                myRHBeam = New RHColumnData(myData)
                                If Not (myRHBeam Is Nothing) Then
                                    If Not (myRHBeam.lobes Is Nothing) Then
                                        If myRHBeam.lobes.Count Then
                                            Dim myString As String = ""
                                            For Each aLobe As BeamWare2.Communication.RHColumnDataLobe In myRHBeam.lobes
                                                If myString <> "" Then
                                                    myString &= ", "
                                                End If
                                                Dim centerString As String = (aLobe.BeamCenter + 1).ToString
                                                ' Outside Engineering, squared arrays number centers
                                                ' by HF pair. 1-based center 3 is odd, giving (3 +
                                                ' 1) / 2 = HF2, and center 4 gives 4 / 2 = HF2 as
                                                ' well.
                                                If myIconyx.RHArray.ArrayTypeStr.Contains("Squared") And Not Engineering Then
                                                    If (aLobe.BeamCenter + 1) Mod 2 = 0 Then
                                                        centerString = "HF" & ((aLobe.BeamCenter + 1) / 2).ToString
                                                    Else
                                                        centerString = "HF" & ((aLobe.BeamCenter + 2) / 2).ToString
                                                    End If
                                                End If
                                                ' Builds one entry per lobe, e.g. "(C: 5, S: 10°, O:
                                                ' 20°, -3dB)", joined by ", ".
                                                myString &= "(C: " & centerString & ", S: " & aLobe.Degrees & "°, O: " & aLobe.LobeSize & "°, " & aLobe.RelativeLevel & "dB)"
                                            Next
                                            rowArray.Add(myString)
                                        Else
                                            rowArray.Add("No Steering.")
                                        End If
                                    Else
                                        rowArray.Add("")
                                    End If
                                End If
                            Else
                                rowArray.Add("No Data.")
                            End If
                            rowArray.Add("Y")
                            newRow = New ListViewItem(rowArray.ToArray)

                            ' Naming the row "WM" lets the key lookup above find it and stops a
                            ' second copy.
                            newRow.Name = rowArray.Item(0)
                            BigPanel._IconyxPanel.PresetsView.Items.Add(newRow)
                            BigPanel._IconyxPanel.PresetsView.Items.Item("WM").BackColor = Color.Lime
                        End If
                    End If

                    ' Every other row is set back to white and the WM row is kept lime.
                    For Each myRow As ListViewItem In BigPanel._IconyxPanel.PresetsView.Items
                        If myRow.BackColor <> Color.White And myRow.Name <> "WM" Then
                            myRow.BackColor = Color.White
                        Else
                            If myRow.Name = "WM" Then myRow.BackColor = Color.Lime
                        End If
                    Next
                End If

                '7 seg button
                If myIC.SevenSegDisplayOn And BigPanel._IconyxPanel.SevenSegButton.ForeColor = Color.White Then
                    BigPanel._IconyxPanel.SevenSegButton.SuspendLayout()
                    BigPanel._IconyxPanel.SevenSegButton.Text = "ON"
                    BigPanel._IconyxPanel.SevenSegButton.BackgroundImage = My.Resources.seven_seg_on
                    BigPanel._IconyxPanel.SevenSegButton.ForeColor = Color.Red
                    BigPanel._IconyxPanel.SevenSegButton.ResumeLayout()
                ElseIf Not myIC.SevenSegDisplayOn And BigPanel._IconyxPanel.SevenSegButton.ForeColor = Color.Red Then
                    BigPanel._IconyxPanel.SevenSegButton.SuspendLayout()
                    BigPanel._IconyxPanel.SevenSegButton.Text = "OFF"
                    BigPanel._IconyxPanel.SevenSegButton.BackgroundImage = My.Resources.seven_seg_off
                    BigPanel._IconyxPanel.SevenSegButton.ForeColor = Color.White
                    BigPanel._IconyxPanel.SevenSegButton.ResumeLayout()
                End If
            End If

            ' DirectCast throws InvalidCastException if myAmp is not a CIconyx.
            Dim myIconyxAmp As RCData.CIconyx = DirectCast(myAmp, RCData.CIconyx)
            If myAmp.Presence Then
                ' Builds one bracket per column, numbered from 0, where a True flag means that
                ' rail is bad.
                Dim myPSOutString As String = "Array '" & DirectCast(myAmp, RCData.IAdjustable).Name & "' Power Supplies: "
                For i = 0 To (myIconyxAmp.Drivers / 8 - 1)
                    If myIconyxAmp.PlusFiveVoltBad.Item(i) = False Then
                        myPSOutString &= "Col " & i.ToString & " [" & "+5V: GOOD" & ", "
                    Else
                        myPSOutString &= "Col " & i.ToString & " [" & "+5V: BAD" & ", "
                    End If
                    If myIconyxAmp.PlusTwelveVoltBad.Item(i) = False Then
                        myPSOutString &= "+12V: GOOD" & ", "
                    Else
                        myPSOutString &= "+12V: BAD" & ", "
                    End If
                    If myIconyxAmp.PlusOnePointEightVoltBad.Item(i) = False Then
                        myPSOutString &= "+1.8V: GOOD" & ", "
                    Else
                        myPSOutString &= "+1.8V: BAD" & ", "
                    End If
                    If myIconyxAmp.MinusTwelveVoltBad.Item(i) = False Then
                        myPSOutString &= "-12V: GOOD" & ", "
                    Else
                        myPSOutString &= "-12V: BAD" & ", "
                    End If
                    If myIconyxAmp.PlusThreePointThreeVoltBad.Item(i) = False Then
                        myPSOutString &= "+3.3V: GOOD ],"
                    Else
                        myPSOutString &= "+3.3V: BAD ], "
                    End If
                Next
            End If

            ' Relay data is not refreshed while the device is syncing.
            If Not myIconyxAmp.Syncing Then
                GotRelayData()
            End If
        End If
    End Sub

    Private Sub ToggleLEDButtonClickIC(ByVal column As Byte, ByVal LEDOn As Boolean) Handles BigPanel.ToggleLEDButtonClickIC
        If LEDOn Then
            DirectCast(myAmp, RCData.IIconyx).SendLEDOn(column)
            ' After switching on, the images change only if the amp reports its LED on. Switching
            ' off always updates them.
            If myAmp.LEDOn Then
                If Not BitMapEquals(BigPanel.ToggleLEDButton.BackgroundImage, My.Resources.wink_on) Then
                    BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on
                End If
                If Not BitMapEquals(TinyPanel.WinkButton.BackgroundImage, My.Resources.small_wink_on) Then
                    TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
                End If
                ' The routing panel has separate images for selected and unselected states. Images
                ' are replaced only when they differ.
                If Not BitMapEquals(RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_on) And Not Selected Then
                    RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on
                End If
                If Not BitMapEquals(RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_on_sel) And Selected Then
                    RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on_sel
                End If
            End If
        Else
            DirectCast(myAmp, RCData.IIconyx).SendLEDOff(column)
            If Not BitMapEquals(BigPanel.ToggleLEDButton.BackgroundImage, My.Resources.wink_off) Then
                BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
            End If
            If Not BitMapEquals(TinyPanel.WinkButton.BackgroundImage, My.Resources.small_wink_off) Then
                TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
            End If
            If Not BitMapEquals(RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_off) And Not Selected Then
                RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off
            End If
            If Not BitMapEquals(RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_off_sel) And Selected Then
                RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off_sel
            End If
        End If
    End Sub

    Private Sub ResetMutes()
        If Me.InvokeRequired Then
            ' Off the UI thread the caller's thread waits 5 seconds before the buttons come back.
            ' A direct call on the UI thread re-enables them at once.
            Wait(5000)
            Try
                Me.Invoke(New MethodInvoker(AddressOf ResetMutes))
            Catch
            End Try
        Else

            BigPanel.MuteallButton.Enabled = True
            BigPanel.Mute1Button.Enabled = True
            BigPanel.Mute2Button.Enabled = True
            BigPanel.Mute3Button.Enabled = True
            TinyPanel.MuteButton.Enabled = True
            RoutingPanel.MuteButton.Enabled = True
        End If
    End Sub


    Private Sub ResetPad()
        If Me.InvokeRequired Then
            ' Same 5-second delay as ResetMutes before the pad button is enabled again.
            Wait(5000)
            Try
                Me.Invoke(New MethodInvoker(AddressOf ResetPad))
            Catch
            End Try
        Else
            If BigPanel._ConnectPanel IsNot Nothing Then
                BigPanel._ConnectPanel.PadButton.Enabled = True
            End If
        End If
    End Sub

    Private Sub PresetDescriptionChanged(ByVal PresetNum As Byte, ByVal newDescription As String) Handles BigPanel.PresetDescriptionChanged

        ' And binds tighter than Or, so this reads (ICLive and units digit 0-3 and below 30) or
        ' (units digit 0). Any preset number ending in 0 is refused on every model; on ICLive 12
        ' or 23 are refused too.
        If myAmp.AmpModel.StartsWith("ICLive") And PresetNum Mod 10 < 4 And PresetNum < 30 Or PresetNum Mod 10 = 0 Then
            MsgBox("Sorry, this is a Factory Preset. It cannot be modified.")
            Exit Sub
        End If
        ' On ICL models the number shown in the list is 10 above the memory location, so 14 is
        ' written to location 4. It is shifted back before the list is searched.
        If myAmp.AmpModel.Contains("ICL") And PresetNum < 30 Then
            PresetNum -= 10
        End If
        Dim myIC As RCData.IIconyx = myAmp
        Dim presetData As RCData.IIconyx.PresetData = Nothing
        Dim presetindex As Integer = -1
        For Each aData As RCData.IIconyx.PresetData In myIC.PresetsRawMetadata
            If aData.MemoryLocation = PresetNum Then
                presetData = aData
                presetindex = myIC.PresetsRawMetadata.IndexOf(aData)
            End If
        Next
        ' A first metadata block of all 255 is taken to mean no beam is stored in this preset.
        If presetData.FIRMetaData(0).All(Function(curByte) curByte = 255) Then
            MsgBox("A beam must be stored in a Preset in order to give it a name.")
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Dim newMetaData As List(Of Byte) = New List(Of Byte)
        newMetaData.AddRange(presetData.FIRMetaData(1))
        Dim beforeCount As Integer = newMetaData.Count
        ' Bytes 73 to 127 are dropped. A 51-byte name field goes back at 73 (bytes 73-123), and
        ' the checksum over bytes 0-123 is inserted right after it at 124. FIRMetaData(1) needs at
        ' least 128 bytes or RemoveRange throws.
        newMetaData.RemoveRange(73, 55)
        Dim textConverter As System.Text.UTF8Encoding = New System.Text.UTF8Encoding
        Dim newBytes As List(Of Byte) = New List(Of Byte)
        ' The name is UTF-8, so a character outside ASCII uses more than one of the 51 bytes.
        ' Unused bytes are padded with 255.
        newBytes.AddRange(textConverter.GetBytes(newDescription))
        While newBytes.Count < 51
            newBytes.Add(255)
        End While
        newMetaData.InsertRange(73, newBytes)
        newMetaData.InsertRange(124, RHColumnData.getChecksum(newMetaData.ToArray, 0, 124))
        ' Runs once per column of 8 drivers, e.g. 24 drivers gives columns 0-2. Each column is
        ' erased, then gets all three records again.
        For i As Byte = 0 To myIC.Drivers / 8 - 1
            ' Hardware and FP data are fetched before the sector erase so they can be written back
            ' beside the new metadata.
            Dim myHarewareData() As Byte = DirectCast(myAmp, RCData.IIconyx).HardwareData(, PresetNum)
            Dim myFPData() As Byte = DirectCast(myAmp, RCData.IIconyx).HardwareFPData(, PresetNum)
            myAmp.CommController.IconyxComm.EraseFIRSector(myAmp.MACAddress(), i, PresetNum, True)
            myAmp.CommController.IconyxComm.WriteHardwareData(myAmp.MACAddress(), i, PresetNum, myHarewareData)
            myAmp.CommController.IconyxComm.WriteHardwareExtraData(myAmp.MACAddress(), i, PresetNum, newMetaData.ToArray)
            myAmp.CommController.IconyxComm.WriteHardwareFPData(myAmp.MACAddress(), i, PresetNum, myFPData)

            ' Locations 10 through 29 have a companion 10 higher that is rewritten with the same
            ' new metadata.
            If PresetNum > 9 And PresetNum < 30 Then
                Dim myHarewareDataNL() As Byte = DirectCast(myAmp, RCData.IIconyx).HardwareData(, PresetNum + 10)
                Dim myFPDataNL() As Byte = DirectCast(myAmp, RCData.IIconyx).HardwareFPData(, PresetNum + 10)
                myAmp.CommController.IconyxComm.EraseFIRSector(myAmp.MACAddress(), i, PresetNum + 10, True)
                myAmp.CommController.IconyxComm.WriteHardwareData(myAmp.MACAddress(), i, PresetNum + 10, myHarewareDataNL)
                myAmp.CommController.IconyxComm.WriteHardwareExtraData(myAmp.MACAddress(), i, PresetNum + 10, newMetaData.ToArray)
                myAmp.CommController.IconyxComm.WriteHardwareFPData(myAmp.MACAddress(), i, PresetNum + 10, myFPDataNL)
            End If
        Next

        ' Restore the displayed number; list rows are matched by their first column text.
        If myAmp.AmpModel.Contains("ICL") And PresetNum < 30 Then
            PresetNum += 10
        End If
        For Each aLine As ListViewItem In BigPanel._IconyxPanel.PresetsView.Items
            If aLine.SubItems(0).Text = PresetNum.ToString Then
                aLine.SubItems(1).Text = newDescription
            End If
        Next
        ' Update the cached metadata too, so later reads show the new name.
        myIC.PresetsRawMetadata.Item(presetindex).FIRMetaData(1) = newMetaData.ToArray
        myIC.PresetsMetadata.Item(presetindex)(1) = newDescription
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' While the hardware rotary selector is connected, manual preset loading is disabled on
    ''' whichever tab is showing.
    ''' </summary>
    Private Sub myAmp_RotaryChanged() Handles myAmp.RotaryChanged
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf myAmp_RotaryChanged), Nothing)
        Else
            If BigPanel.Visible Then
                If BigPanel.MainTabs.SelectedTab Is BigPanel.TabFilters And BigPanel._ControlPanel IsNot Nothing Then
                    BigPanel._ControlPanel.LoadPresetButton.Enabled = Not DirectCast(myAmp, RCData.IIconyx).RotaryConnected
                    BigPanel._ControlPanel.LoadPresetUpDown.Enabled = Not DirectCast(myAmp, RCData.IIconyx).RotaryConnected
                ElseIf BigPanel.MainTabs.SelectedTab Is BigPanel.TabControlIC And BigPanel._IconyxPanel IsNot Nothing Then
                    BigPanel._IconyxPanel.LoadPresetButton.Enabled = Not DirectCast(myAmp, RCData.IIconyx).RotaryConnected
                End If
            End If
        End If
    End Sub

    Private Sub DisableForPowerOff()
        BigPanel.DisableInput()
        ' Power stays usable so the unit can be switched back on after every other input is
        ' disabled.
        BigPanel.PowerButton.Enabled = True

        TinyPanel.MuteButton.Enabled = False
        TinyPanel.WinkButton.Enabled = False
        RoutingPanel.WinkButton.Enabled = False
        RoutingPanel.MuteButton.Enabled = False

    End Sub

    Private Sub EnableForPowerOn()
        BigPanel.EnableInput()
        ' Save is offered only while the amp has unsaved changes.
        BigPanel.saveToDSPButton.Enabled = myAmp.Dirty

        TinyPanel.MuteButton.Enabled = True
        TinyPanel.WinkButton.Enabled = True
        RoutingPanel.WinkButton.Enabled = True
        RoutingPanel.MuteButton.Enabled = True

    End Sub

    Private Sub myAmp_MuteSent() Handles myAmp.MuteSent
        ' These stay disabled until something enables them again, such as ResetMutes.
        TinyPanel.MuteButton.Enabled = False
        BigPanel.MuteallButton.Enabled = False
        RoutingPanel.MuteButton.Enabled = False
    End Sub

End Class
