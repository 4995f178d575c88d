Imports System.Threading
Imports System.IO.Ports

Partial Public MustInherit Class CAmp

    ''' <summary>
    ''' Only the header and footer are checked here. Each case checks its own expected length before
    ''' indexing.
    ''' </summary>
    Private Sub ParseRecvData(ByVal bytes() As Byte)

        'make sure this data is for us
        If bytes(0) = SerialProtocol.Header And bytes(bytes.Length - 1) = SerialProtocol.Footer Then

            'get the address of the received data
            Dim a As Byte = bytes(1)

            ' Select Case True takes the first case that matches. If two address constants are
            ' ever equal, the earlier case handles the message.
            Select Case True

                'temperature
                Case a = SerialProtocol.RecvAddressTemp
                    'this is the most time critical command so this msg is straight in the buffer
                    If bytes.Length = 5 Then
                        Dim hexnum() As String = {Convert.ToString(bytes(3), 16), Convert.ToString(bytes(2), 16)}
                        If bytes(2) < 16 Then hexnum(1) = "0" & hexnum(1)
                        ' The high byte (bytes(3)) and low byte (bytes(2)) are joined as hex text.
                        ' For example, 0x01 and 0x05 give "105", which is 261. Without the zero
                        ' padding the low byte would give "15", which is 21.
                        Dim dec As Double = Convert.ToInt32(String.Join("", hexnum), 16)
                        'to gat the voltage, 9309 = dec value of 3.3 V applied to the ADC
                        'ADC = 10 bit, 1023 bins, 3.3V vref
                        Dim div As Double = 3.3
                        'if using the new CPMe V1.40 model adjust the VRef of the ADC
                        If TypeOf Me Is CPMxv140 And MicroCversion.Length > 1 Then
                            Dim cVal As Double = 0
                            If Utils.TryParseDouble(MicroCversion.Substring(1, Math.Min(4, MicroCversion.Length - 1)), cVal) Then
                                ' A microC version of 2.0 or higher switches the ADC reference
                                ' from 3.3 to 2.4. The version text is read from the second
                                ' character onward, at most four characters long.
                                If cVal >= 2.0 Then div = 2.4
                            End If
                        End If
                        'this is a direct read of the precision 2.5 V temp sensor
                        'its accudeacy is 5mV or a temp range of 1C-3C
                        'to get a degree of celcius accuracy perform the IP calculation below
                        Dim t As Integer = CInt((((dec * div / 1024) * 1000) + 500) / 10)
                        'there have been some occassions of where this value is not accurate... and it has to be thrown out
                        'this logic may need to be fine tuned or completely change out for a different option
                        If t < 370 Then
                            ' Worked example with dec = 261 and div = 3.3: 261 * 3.3 / 1024 =
                            ' 0.841 V, then (841 + 500) / 10 = 134. A result of 370 or more is
                            ' dropped, so _Temp keeps its previous value and no event is raised.
                            _Temp = t
                            RaiseEvent TempChanged(_Temp)
                        End If
                    End If

                    'decodes the data that is recieved from the serial data query following a 0x05 bootloader send
                    '74 7D 93 43 50 19   --> the response for CP 06 7D 00
                    '74 7D 93 43 46 19   --> the response for CF 06 FF
                    '74 7D 93 76 31 2e 30 physically ("t ) v(107 for 118) 1 . 6) 19 (44 46 30) (31 2e 30 = 1.0 for version)
                    '                                                      ' =48 49 44 with the old version
                    'a lot of the code calls this BootLoaderCheck or BootCheck
                    'this queures three commends after a short delay for each ack found on the microC
                Case a = SerialProtocol.RecvAddressBootCheckAck
                    If bytes.Length >= 5 Then
                        If bytes(2) = Convert.ToByte("C"c) And bytes(3) = Convert.ToByte("P"c) Then
                            BootLoaderCSAck(True)
                        ElseIf bytes(2) = Convert.ToByte("C"c) And bytes(3) = Convert.ToByte("F"c) Then
                            BootLoaderCSAck(False)
                        ElseIf bytes(2) = Convert.ToByte("v"c) Then
                            Dim index As Integer = 2
                            _MicroBLversion = ""
                            ' The version text starts at byte 2, so it includes the leading "v".
                            ' Copying stops at the footer.
                            While bytes(index) <> SerialProtocol.Footer And index < bytes.Length
                                _MicroBLversion = _MicroBLversion & Chr(bytes(index))
                                index += 1
                            End While
                            ' The flag is set before the ack is passed on, so the ack handler
                            ' already sees the version as received.
                            _GotBootloaderVersion = True
                            BootLoaderCSAck(True)
                        End If
                    End If
                'if there are any more ACKs, add the cases here
                'used when applying changes to the microC of the cpm series amplifiers
                'this is in the same format as the boot check above
                'queues up a response array based on the BC ack
                Case a = SerialProtocol.RecvAddressBootFlashAck, a = SerialProtocol.RecvAddressMuteAll
                    ' Both the flash-ack checks and the mute-all decoding run on every 5-byte
                    ' message at either of these two addresses.
                    If bytes.Length = 5 Then
                        If bytes(2) = Convert.ToByte("F"c) And bytes(3) = Convert.ToByte("P"c) Then 'find first
                            BootLoaderFlashAck(True)
                        ElseIf bytes(2) = Convert.ToByte("F"c) And bytes(3) = Convert.ToByte("F"c) Then ''fail lock
                            BootLoaderFlashAck(False)
                        ElseIf bytes(2) = Convert.ToByte("W"c) And bytes(3) = Convert.ToByte("F"c) Then
                            _MicroCversion = "--"
                            RaiseEvent GotMicroCVersion()
                        End If
                        'decode the mute all switch
                        Select Case bytes(3)
                            Case SerialProtocol.RecvDataMuteAllOn
                                For c = 0 To _Mutes.Length - 1
                                    _Mutes(c) = True
                                Next
                                RaiseEvent MuteAllSwitch(True)
                            Case SerialProtocol.RecvDataMuteAllOff
                                For c = 0 To _Mutes.Length - 1
                                    _Mutes(c) = False
                                Next
                                ' PM2R always keeps channel 1 muted, even after a mute-all off.
                                ' The status message does the same.
                                If AmpModel.Equals("PM2R") Then _Mutes(0) = True
                                RaiseEvent MuteAllSwitch(False)
                        End Select
                    End If
                'if the Select Statement finds RecvAddressStatus
                Case a = SerialProtocol.RecvAddressStatus
                    If bytes.Length >= 7 Then
                        'interpret the data
                        'recycled from CPMf Project and recoded to message server style query
                        'mute1
                        If bytes(2) = 1 Then
                            _Mutes(0) = True
                        Else
                            _Mutes(0) = False
                            If AmpModel.Equals("PM2R") Then _Mutes(0) = True
                        End If
                        'mute2
                        If bytes(3) = 1 Then _Mutes(1) = True Else _Mutes(1) = False
                        'mute3
                        If bytes(4) = 1 Then _Mutes(2) = True Else _Mutes(2) = False
                        If bytes(5) = 1 Then _Power = True Else _Power = False
                        If bytes(6) = 1 Then _Pad = True Else _Pad = False
                        _MicroCversion = ""
                        Dim indexLimit As Integer = 0
                        ' The version is taken from bytes 7 to 11 and never reaches the footer.
                        ' For example, a 7-byte message gives a limit of 5, so the loop does not
                        ' run and the version stays empty.
                        If bytes.Length - 2 < 11 Then indexLimit = bytes.Length - 2 Else indexLimit = 11
                        For idx = 7 To indexLimit
                            _MicroCversion = _MicroCversion & Chr(bytes(idx))
                        Next
                        ' The MAC is cleared only when the message is long enough to hold one. A
                        ' shorter status keeps the previous MAC, and that MAC still decides the
                        ' delay branch below.
                        If bytes.Length > 12 Then _CNMACAddress = ""
                        ' The MAC runs from byte 12 up to the footer and stops early at a 255
                        ' filler byte.
                        For idx = 12 To bytes.Length - 2
                            If bytes(idx) = 255 Then Exit For
                            _CNMACAddress = _CNMACAddress & Chr(bytes(idx))
                        Next
                        If Not _MicroCversion.Equals("") Then
                            Dim ver As Double
                            ' The first character is dropped before parsing. A version above 1.24,
                            ' such as 1.30, also requests the relay data.
                            If Utils.TryParseDouble(_MicroCversion.Remove(0, 1), ver) AndAlso ver > 1.24 Then SendFetchRelay()
                            RaiseEvent GotMicroCVersion()
                        End If
                        'fire the mute event(s)
                        For idx = 0 To _Mutes.Length - 1
                            ' Channel numbers in the event are 1-based.
                            RaiseEvent MuteSwitch(idx + 1, _Mutes(idx))
                        Next
                        'fire the pad event
                        RaiseEvent PadSwitch(_Pad)
                        'fire the power event
                        RaiseEvent PowerSwitch(_Power)
                        'adjust for the CNM MAC Address (for devices with a CNM installed)
                        '(this section of code is only to support older devices with the Delay Count before the Delay Switch
                        '   can be removed if a majority of older devices have been updated to the newer firmware
                        '   without this section I need to remove the MAC Address form the process)
                        'anyway if the CNM MAC address is present calc the delay, other wise assume userDelay scheme
                        If Not Equals(_CNMACAddress, "") And Not Equals(_CNMACAddress, Nothing) Then
                            ' With a MAC present the maximum delay is calculated. Otherwise the
                            ' total delay is just the user delay, and the chip maximum is zeroed.
                            CalcMaxDelay()
                            'if erronious info was shared, or info is missing altogether
                        Else
                            TotalDelay = _UserDelay.Value
                            _MaxDelayForChipChannel = 0
                        End If
                    End If
                'if the Select Statement finds a response triggered by a CP command
                Case a = SerialProtocol.RecvAddressPad, a = SerialProtocol.RecvAddressAlarm,
                     a = SerialProtocol.RecvAddressVolUp, a = SerialProtocol.RecvAddressFault
                    ' Five-byte messages carry a state code in byte 3. Four-byte messages carry a
                    ' volume-up in byte 2.
                    If bytes.Length = 5 Then
                        'Before the alarm status is forced a SendPadSwitch msg was sent, as the alarm is not present on Cpmd2r
                        'new code removes the necissity to send the pad switch msg in the first place
                        Select Case bytes(3)
                            Case SerialProtocol.RecvDataPadOn
                                _Pad = True
                                RaiseEvent PadSwitch(_Pad)
                            Case SerialProtocol.RecvDataPadOff
                                _Pad = False
                                RaiseEvent PadSwitch(_Pad)
                            Case SerialProtocol.RecvDataFetchAlarmNotConnected
                                _AlarmStatus = IAmp.AlarmStatus.NotConnected
                                RaiseEvent AlarmLineStatus(IAmp.AlarmStatus.NotConnected)
                            Case SerialProtocol.RecvDataAlarmHigh, SerialProtocol.RecvDataFetchAlarmHigh
                                _AlarmStatus = IAmp.AlarmStatus.High
                                RaiseEvent AlarmLineStatus(IAmp.AlarmStatus.High)
                            Case SerialProtocol.RecvDataAlarmLow, SerialProtocol.RecvDataFetchAlarmLow
                                _AlarmStatus = IAmp.AlarmStatus.Low
                                RaiseEvent AlarmLineStatus(IAmp.AlarmStatus.Low)
                            Case SerialProtocol.RecvDataFaultOn
                                _FaultOn = True
                                RaiseEvent FaultOn()
                            Case SerialProtocol.RecvDataFaultOff
                                _FaultOn = False
                                RaiseEvent FaultOff()
                            Case SerialProtocol.RecvDataLFProtectOn
                                RaiseEvent LFProtectOn()
                            Case SerialProtocol.RecvDataLFProtectOff
                                RaiseEvent LFProtectOff()
                            Case SerialProtocol.RecvDataMFHFProtectOn
                                RaiseEvent MFHFProtectOn()
                            Case SerialProtocol.RecvDataMFHFProtectOff
                                RaiseEvent MFHFProtectOff()
                        End Select
                    ElseIf bytes.Length = 4 Then
                        'if its a vol up
                        If bytes(2) = SerialProtocol.RecvDataVolUp And Testing = False AndAlso UserGain.Value < 0 Then
                            ' The gain steps 1 toward 0 only while negative. Anything still below
                            ' -50 jumps to -50, so -80 becomes -50.
                            UserGain.Value += 1
                            If UserGain.Value < -50 Then UserGain.Value = -50
                            UserGain.WriteGain()
                            RaiseEvent GainChanged()
                        End If
                    End If
                'if the Select Statement finds RecvAddressPower
                Case a = SerialProtocol.RecvAddressPower
                    If bytes.Length = 5 Then
                        'read the Power data
                        Select Case bytes(3)
                            Case SerialProtocol.RecvDataPwrOnHigh
                                _Power = True
                            Case SerialProtocol.RecvDataPwrOnLow
                                _Power = False
                        End Select
                        ' The event is raised even when byte 3 matched neither code, carrying the
                        ' unchanged power state.
                        RaiseEvent PowerSwitch(_Power)
                    End If
                ' This address is recognised but ignored, and no state changes.
                Case a = SerialProtocol.RecvAddressPowerSense
                'if the Select Statement finds RecvAddressSampleRate
                Case a = SerialProtocol.RecvAddressSampleRate
                    If bytes.Length = 5 Then
                        'read the Sample Data
                        Select Case bytes(3)
                            Case SerialProtocol.RecvDataSampleRate48k
                                _SampleRate = 48000
                                ' Both rates allow the same number of samples: 170 * 48 = 85 * 96
                                ' = 8160. Any other rate code leaves both values unchanged.
                                _MaxDelayForChipChannel = 170
                            Case SerialProtocol.RecvDataSampleRate96k
                                _SampleRate = 96000
                                _MaxDelayForChipChannel = 85
                        End Select
                    End If
                'if the Select Statement finds RecvAddressMute
                Case a = SerialProtocol.RecvAddressMute
                    If bytes.Length = 5 Then
                        'read the Mute data
                        Select Case bytes(3)
                            Case SerialProtocol.RecvDataMute1On
                                _Mutes(0) = True
                                RaiseEvent MuteSwitch(1, True)
                            Case SerialProtocol.RecvDataMute1Off
                                _Mutes(0) = False
                                RaiseEvent MuteSwitch(1, False)
                            Case SerialProtocol.RecvDataMute2On And (_Channels > 1)
                                _Mutes(1) = True
                                RaiseEvent MuteSwitch(2, True)
                            Case SerialProtocol.RecvDataMute2Off And (_Channels > 1)
                                _Mutes(1) = False
                                RaiseEvent MuteSwitch(2, False)
                            Case SerialProtocol.RecvDataMute3On And (_Channels > 2)
                                _Mutes(2) = True
                                RaiseEvent MuteSwitch(3, True)
                            Case SerialProtocol.RecvDataMute3Off And (_Channels > 2)
                                _Mutes(2) = False
                                RaiseEvent MuteSwitch(3, False)
                        End Select
                    End If
                'if the Select Statement finds RecvAddressADC
                Case a = SerialProtocol.RecvAddressADC
                    If bytes.Length = 5 Then
                        'read the ADC data
                        Select Case bytes(3)
                            Case SerialProtocol.RecvDataADCOverload
                                RaiseEvent ADCOverload()
                            Case SerialProtocol.RecvDataADCOverloadStop
                                RaiseEvent ADCOverloadStop()
                        End Select

                    End If
                Case a = SerialProtocol.RecvAddressFetchPassword, a = SerialProtocol.RecvAddressFetchSerial
                    ' A 17-byte reply is a password in bytes 2 to 15. It ends at a 0 or 1 byte.
                    If bytes.Length = 17 Then
                        Dim byteIndex As Object = 2         '{16} prev string length -> removed to switch to C# type dll compatable parser
                        Dim str As String = ""
                        While byteIndex < 16 And Not (bytes(byteIndex) = 0) And Not (bytes(byteIndex) = 1)
                            str = str & ChrW(bytes(byteIndex)).ToString
                            byteIndex += 1
                        End While
                        _Password = str
                        RaiseEvent GotPassword()
                    ElseIf bytes.Length = 13 Then
                        ' A 13-byte reply is a MAC in bytes 2 to 11. It ends at 0, 255 or 1, and
                        ' no event is raised.
                        Dim byteIndex As Object = 2         '{11} prev string length
                        Dim str As String = ""
                        While byteIndex < 12 And Not (bytes(byteIndex) = 0) And Not (bytes(byteIndex) = 255) And Not (bytes(byteIndex) = 1)
                            str = str & ChrW(bytes(byteIndex)).ToString
                            byteIndex += 1
                        End While
                        _FetchedMACAddress = str
                    End If
                'if the Select Statement finds RecvAddressDACvol
                Case a = SerialProtocol.RecvAddressDACvol, a = SerialProtocol.RecvAddressDACvolThermal
                    If bytes.Length = 4 Then
                        'read the vol value data
                        'this is an infra red correction, when fetching the DAC value lines should adjust their *main* gain
                        _DACvol = CInt(-1 * Convert.ToDouble(bytes(2)) / 2)
                        ' The DAC byte is negated and halved, so 10 becomes -5. CInt rounds halves
                        ' to even, so 5 becomes -2, not -3. The thermal address only records
                        ' _DACvol and never changes the gain.
                        If Not _DACvol = 0 And Not Testing And Temperature < 175 And Not a = SerialProtocol.RecvAddressDACvolThermal Then
                            ' If the correction would take the gain below -100, the gain is pinned
                            ' at -100 and the remainder stays in _DACvol. For example, gain -90
                            ' with DAC -20 leaves the gain at -100 and _DACvol at -10.
                            If (UserGain.Value + _DACvol) < -100 Then
                                _DACvol = _DACvol + (UserGain.Value + 100)
                                UserGain.Value = -100
                            Else
                                UserGain.Value += _DACvol
                                ' A result below -50 snaps to -100, so -45 plus -10 gives -100,
                                ' not -55. Zeroing _DACvol then makes SendDACvol write 0, which
                                ' moves the whole correction into UserGain.
                                If UserGain.Value < -50 Then UserGain.Value = -100
                                _DACvol = 0
                            End If
                            UserGain.WriteGain()
                            SendDACvol()
                            ' The new DAC value is written first, then saved after a short pause.
                            ' The save must follow the write.
                            Wait(5)
                            SendDACvolSave()
                            RaiseEvent GainChanged()
                        End If
                        If Testing Then RaiseEvent GainChanged()
                    End If
                Case a = SerialProtocol.RecvAddressDACFetch
                    If bytes.Length = 5 Then
                        ' This fetch reply carries the value in byte 3. Unlike the address above,
                        ' it has no -50 snap and no temperature check.
                        _DACvol = CInt(-1 * Convert.ToDouble(bytes(3)) / 2)
                        If Testing Then
                            RaiseEvent GainChanged()
                        ElseIf _DACvol <> 0 Then
                            If (UserGain.Value + _DACvol) < -100 Then
                                _DACvol = _DACvol + (UserGain.Value + 100)
                                UserGain.Value = -100
                            Else
                                UserGain.Value += _DACvol
                                _DACvol = 0
                            End If
                            UserGain.WriteGain()
                            SendDACvol()
                            Wait(5)
                            SendDACvolSave()
                            RaiseEvent GainChanged()
                        End If
                    End If
                Case a = SerialProtocol.RecvAddressInputMode
                    If bytes.Length = 5 Then
                        If bytes(3) = SerialProtocol.RecvDataInputModeAESEBU Then

                            'write the input mode registers and read them back until they match
                            Dim success As Boolean = False
                            Dim tr As Integer = 0
                            ' Writes the three input-mode registers and reads them back, with at
                            ' most three tries. _AESEBU is set only if all three read back as
                            ' written.
                            While Not success And tr < 3
                                setVarBulkReg(New Object()() {New Object() {"1.3.6.1.4.1.2680.1.1.8.4.0", 0},
                                                              New Object() {"1.3.6.1.4.1.2680.1.1.8.2.0", 20},
                                                              New Object() {"1.3.6.1.4.1.2680.1.1.8.1.0", 20}})
                                ' The read must wait until the queued writes have gone out, or it
                                ' could return the old values.
                                While Not CommController.SetSNMPQueueEmpty()
                                    Wait(5)
                                End While
                                Dim result As Object()() = Nothing
                                If getVarBulkReg(result, "1.3.6.1.4.1.2680.1.1.8.4.0",
                                    "1.3.6.1.4.1.2680.1.1.8.2.0", "1.3.6.1.4.1.2680.1.1.8.1.0") Then

                                    success = result(0)(1).Equals(0) And result(1)(1).Equals(20) And result(2)(1).Equals(20)

                                End If
                                tr += 1
                            End While
                            If success Then _AESEBU = True

                            'await stability
                            Wait(500)
                            ' Mute-all off is sent after the pause whether or not the registers
                            ' matched.
                            SendMuteAllOff()

                        ElseIf bytes(3) = SerialProtocol.RecvDataInputModeAnalog Then

                            'read the input mode register
                            Dim result As Integer = 123
                            CommController.GetSNMPInt(IPAddress, "1.3.6.1.4.1.2680.1.1.8.4.0", result)
                            _AESEBU = False
                            SendMuteAllOff()

                        End If

                        'ack the input mode switch via magic number
                        ForceCNFlashWrite()
                    End If
                'if a fetch delay request is made
                Case a = SerialProtocol.RecvAddressFetchDelay
                    If bytes.Length = 7 Then
                        'delay data is in samples
                        _DelayChipRight = 0
                        ' Each chip delay is a big-endian 16-bit sample count. Bytes 2 and 3 are
                        ' the right chip, bytes 4 and 5 the left chip.
                        _DelayChipRight += bytes(2)
                        _DelayChipRight <<= 8
                        _DelayChipRight += bytes(3)

                        _DelayChipLeft = 0
                        _DelayChipLeft += bytes(4)
                        _DelayChipLeft <<= 8
                        _DelayChipLeft += bytes(5)

                        'convert to milliseconds
                        _DelayChipRight = CUShort(_DelayChipRight / (SampleRate / 1000))
                        ' The count is divided by samples per millisecond, so 4800 samples at
                        ' 48000 Hz gives 100 ms.
                        _DelayChipLeft = CUShort(_DelayChipLeft / (SampleRate / 1000))
                        'add the user delay
                        If AmpModel.Contains("PM") Then
                            ' PM models count only the left chip delay.
                            TotalDelay = _DelayChipLeft + _UserDelay.Value
                        Else
                            TotalDelay = _DelayChipLeft + _DelayChipRight + _UserDelay.Value
                        End If


                        If _DelayChipLeft > 0 Or _DelayChipRight > 0 Then
                            ' A fixed 1.374 is added once whenever either chip delay is nonzero.
                            TotalDelay += 1.374
                        End If

                        ' The total is capped at twice the chip maximum plus the user maximum. At
                        ' 48 kHz this is 340 plus _UserDelay.Max.
                        If TotalDelay > (_MaxDelayForChipChannel * 2) + _UserDelay.Max Then
                            TotalDelay = (_MaxDelayForChipChannel * 2) + _UserDelay.Max
                        End If
                    End If
                'if a fetch groups request is made
                Case a = SerialProtocol.RecvAddressFetchGroups
                    ' The 67-byte layout is: header, address, group text in bytes 2 to 33, gain
                    ' text in bytes 34 to 65, footer. Each text ends at 0 or 255.
                    If bytes.Length = 67 Then

                        'Get the Group and Gain values
                        Dim group As String = ""
                        For x = 1 To 32
                            If Not bytes(x + 1) = 0 And Not bytes(x + 1) = 255 Then
                                group = group & ChrW(bytes(x + 1)).ToString
                            Else
                                Exit For
                            End If
                        Next
                        Dim gain As String = ""
                        For x = 1 To 32
                            If Not bytes(x + 33) = 0 And Not bytes(x + 33) = 255 Then
                                gain = gain & ChrW(bytes(x + 33)).ToString
                            Else
                                Exit For
                            End If
                        Next
                        Groups(1) = group
                        Groups(2) = gain
                        gotGroups1 = True
                        ' GotGroups fires only once both halves have arrived, in either order.
                        ' Both flags are then reset, so the next event needs a new pair.
                        If gotGroups2 Then
                            gotGroups1 = False
                            gotGroups2 = False
                            RaiseEvent GotGroups(Me)
                        End If
                    End If
                Case a = SerialProtocol.RecvAddressFetchGroups2
                    If bytes.Length = 67 Then
                        'Get the Group and Gain values
                        Dim group As String = ""
                        For x = 1 To 32
                            If Not bytes(x + 1) = 0 And Not bytes(x + 1) = 255 Then
                                group = group & ChrW(bytes(x + 1)).ToString
                            Else
                                Exit For
                            End If
                        Next
                        Dim gain As String = ""
                        For x = 1 To 32
                            If Not bytes(x + 33) = 0 And Not bytes(x + 33) = 255 Then
                                gain = gain & ChrW(bytes(x + 33)).ToString
                            Else
                                Exit For
                            End If
                        Next
                        Groups(3) = group
                        Groups(4) = gain
                        gotGroups2 = True
                        If gotGroups1 Then
                            gotGroups1 = False
                            gotGroups2 = False
                            RaiseEvent GotGroups(Me)
                        End If
                    End If
                Case a = SerialProtocol.RecvAddressStartedUp
                    If bytes.Length = 5 Then
                        If bytes(3) = SerialProtocol.RecvDataStartedUp Then
                            RaiseEvent StartedUp()
                        End If
                    End If
                Case a = SerialProtocol.RecvAddressFetchRelay
                    If bytes.Length = 5 Then
                        ' Byte 3 is the default relay state and byte 2 the current state. Values
                        ' other than 1 or 2 leave the matching field unchanged.
                        If bytes(3) = &H1 Then
                            _DefaultFaultOn = True
                        ElseIf bytes(3) = &H2 Then
                            _DefaultFaultOn = False
                        End If

                        If bytes(2) = &H1 Then
                            _FaultOn = True
                        ElseIf bytes(2) = &H2 Then
                            _FaultOn = False
                        End If

                        RaiseEvent GotRelayData()
                    End If
            End Select
        End If

    End Sub

#Region "serial data command building"

    Public Function SendStateReq() As Integer
        Dim bytes() As Byte = {SerialProtocol.Header, SerialProtocol.SendAddressFetchStatus,
                               SerialProtocol.SendDataFetchStatus, SerialProtocol.Footer}
        Return SendSerialCommand(bytes)
    End Function

    Public Function SendModelNumReq() As Integer
        Dim bytes() As Byte = {SerialProtocol.Header, SerialProtocol.SendAddressModelNum,
                               SerialProtocol.SendDataModelNum, SerialProtocol.Footer}
        Return SendSerialCommand(bytes)
    End Function

    Public Function SendGroupsReq() As Integer
        Dim bytesGF1() As Byte = {SerialProtocol.Header, SerialProtocol.SendAddressFetchGroups,
                                  SerialProtocol.SendDataFetchGroups, SerialProtocol.Footer}
        Dim bytesGF2() As Byte = {SerialProtocol.Header, SerialProtocol.SendAddressFetchGroups2,
                                  SerialProtocol.SendDataFetchGroups2, SerialProtocol.Footer}
        ' The result is the sum of the two send results.
        Return (SendSerialCommand(bytesGF1) + SendSerialCommand(bytesGF2))
    End Function


    Public Function SendGroups() As Integer
        ' The 131-byte message is pre-filled with 255 so that unused slots read as terminators.
        ' Four 32-byte fields start at offsets 2, 34, 66 and 98.
        Dim msg(130) As Byte
        For a = 0 To 130 : msg(a) = 255 : Next
        msg(0) = SerialProtocol.Header
        msg(1) = SerialProtocol.SendAddressSendGroups
        ' Each text must be at most 32 characters or it overwrites the next field. Convert.ToByte
        ' throws for character codes above 255.
        For a = 0 To _Groups(1).Length - 1
            msg(2 + a) = Convert.ToByte(_Groups(1)(a))
        Next
        For a = 0 To _Groups(2).Length - 1
            msg(34 + a) = Convert.ToByte(_Groups(2)(a))
        Next
        For a = 0 To _Groups(3).Length - 1
            msg(66 + a) = Convert.ToByte(_Groups(3)(a))
        Next
        For a = 0 To _Groups(4).Length - 1
            msg(98 + a) = Convert.ToByte(_Groups(4)(a))
        Next
        msg(130) = SerialProtocol.Footer
        Return SendSerialCommand(msg)
    End Function

    Public Function SendDACvol() As Integer
        ' Convert.ToByte throws OverflowException outside 0 to 255, so _DACvol must stay between
        ' -255 and 0 when this is called.
        Dim bytes() As Byte = {SerialProtocol.Header, SerialProtocol.SendAddressDACvol,
                               Convert.ToByte(-1 * _DACvol), SerialProtocol.Footer}
        Return SendSerialCommand(bytes)
    End Function

    Public Function SendDACvolReq() As Integer
        Dim bytes() As Byte = {SerialProtocol.Header, SerialProtocol.SendAddressFetchDACvol,
                               SerialProtocol.SendDataFetchDACvol, SerialProtocol.Footer}
        Return SendSerialCommand(bytes)
    End Function

    Public Overridable Function SendDACvolSave() As Integer
        ' This uses the same address as the fetch, with a save data byte.
        Dim bytes() As Byte = {SerialProtocol.Header, SerialProtocol.SendAddressFetchDACvol,
                               SerialProtocol.SendDataSaveDACvol, SerialProtocol.Footer}
        Return SendSerialCommand(bytes)
    End Function

#End Region

End Class
