Imports RCData.SerialProtocol
Partial Public MustInherit Class CAmp


#Region "Recieve Parsing"
    ''' <summary>
    ''' Only frames that start with Header and end with Footer are parsed. The type in byte 1
    ''' selects a handler, and each handler checks the frame length before reading. Frames that
    ''' fail a check are dropped without an event.
    ''' </summary>
    Private Sub ParseRecvData(ByVal bytes As Byte())
        Dim AddrBt As Byte
        Dim TempRaw() As String
        Dim TempRd As Integer
        Dim Temp As Integer
        Dim iTmp As Integer
        Dim BaseTemp As Double 'convertion from adc value to temp
        '{Interrupt Header} {Type  } {Data1  } {Data2  } {Data3  } {Data4  } {Footer}
        '                    ^RecvAddress       ^RecvData

        If bytes(0) = Header And bytes(bytes.Length - 1) = Footer Then   'packet start char


            AddrBt = bytes(1)  ' type of packet                 

            Select Case AddrBt

                Case RecvAddressTemp        'amp thermistor temp  03
                    If bytes.Length = 5 Then
                        'temp is in hex and is stored as a byte witch the lsb being truncated

                        'needs to be convered to a number between 0-65536 to check with adc value
                        TempRaw = {Convert.ToString(bytes(3), 16), Convert.ToString(bytes(2), 16)}
                        ' Without the pad a low byte under 0x10 gives one hex digit and merges
                        ' into the high byte. High 0x01 with low 0x0A would read "1a" = 26
                        ' instead of "10a" = 266.
                        If bytes(2) < 16 Then    'if value is less than 10 then pad the beginning side with a zero to balance out 8 bit packet lose
                            TempRaw(1) = "0" & TempRaw(1)     'pad zero
                        End If

                        ' The joined hex string equals bytes(3) * 256 + bytes(2), so byte 3 is
                        ' the high byte and byte 2 the low byte.
                        TempRd = Convert.ToInt32(String.Join("", TempRaw), 16)

                        BaseTemp = 3.3  'default value
                        If TypeOf Me Is CPMxv140 And MicroCversion.Length > 1 Then
                            'TFB v2.4 has a 10k resistor in the temp opamp
                            'Beamware amps bootloader version number appears in the microC version number
                            Dim tfbV As Double = 0
                            ' The first character of the version is skipped and the next four
                            ' are parsed. Any value of 2 or more switches the scale to 2.4.
                            If Utils.TryParseDouble(MicroCversion.Substring(1, Math.Min(4, MicroCversion.Length - 1)), tfbV) And tfbV >= 2 Then BaseTemp = 2.4
                        End If

                        ' The reading is scaled by BaseTemp / 1024, converted to millivolts,
                        ' offset by 500 and divided by 10. Example: 266 at 3.3 gives 857.2 mV,
                        ' then 1357.2 / 10 = 135.7, which CInt rounds to 136.
                        Temp = CInt((((TempRd * BaseTemp / 1024) * 1000) + 500) / 10) 'microcontroller voltage down to an int between 0-1024

                        'sanity check
                        If Temp < 370 Then
                            ' Readings of 370 or more are dropped, so _Temp keeps its previous
                            ' value and no event is raised.
                            _Temp = Temp
                            RaiseEvent TempChanged(_Temp)
                        End If

                    End If


                Case RecvAddressBootCheckAck    'bootloader board type check ack                   57
                    If bytes.Length >= 5 Then
                        ' "CP" acknowledges with True and "CF" with False.
                        If bytes(2) = Convert.ToByte("C"c) And bytes(3) = Convert.ToByte("P"c) Then             'check if it is a PMxv6
                            BootLoaderCSAck(True)
                        ElseIf bytes(2) = Convert.ToByte("C"c) And bytes(3) = Convert.ToByte("F"c) Then        'check if it is a PMxv6
                            BootLoaderCSAck(False)
                        ElseIf bytes(2) = Convert.ToByte("v"c) Then   'microc bootloader version
                            Dim i As Integer
                            i = 2
                            _MicroBLversion = ""
                            ' The version is copied from byte 2, including the 'v', up to the
                            ' first footer byte.
                            Do While bytes(i) <> Footer And i < bytes.Length
                                _MicroBLversion &= Chr(bytes(i))
                                i += 1
                            Loop
                            _GotBootloaderVersion = True
                            BootLoaderCSAck(True)
                        End If
                    End If


                ' Both check sets run on every 5-byte frame of either type. A byte 3 that
                ' matches a mute-all code updates the mutes whichever type arrived.
                Case RecvAddressBootFlashAck, RecvAddressMuteAll     'bootloader CFLOW
                    If bytes.Length = 5 Then ''RecvAddressBootFlashAck
                        If bytes(2) = Convert.ToByte("F"c) And bytes(3) = Convert.ToByte("P"c) Then
                            BootLoaderFlashAck(True)
                        ElseIf bytes(2) = Convert.ToByte("F"c) And bytes(3) = Convert.ToByte("F"c) Then
                            BootLoaderFlashAck(False)
                        ElseIf bytes(2) = Convert.ToByte("W"c) And bytes(3) = Convert.ToByte("F"c) Then
                            ' "--" marks the version as known without a real number, so
                            ' listeners of GotMicroCVersion still run.
                            _MicroCversion = "--"    'hack until flash complete verify starts working
                            RaiseEvent GotMicroCVersion()
                        End If
                        Dim i As Integer
                        Select Case bytes(3)
                            Case RecvDataMuteAllOn     'mute all commands are weird since they triggers a mute until a non-muted file is played
                                For i = 0 To _Mutes.Length - 1
                                    _Mutes(i) = True             'write all mutes as on
                                Next
                                RaiseEvent MuteAllSwitch(True)
                            Case RecvDataMuteAllOff
                                For i = 0 To _Mutes.Length - 1
                                    _Mutes(i) = False            'write all mutes as off
                                Next
                                ' PM2R reports mute 1 as on even after mute-all off. The
                                ' status frame applies the same rule.
                                If AmpModel.Equals("PM2R") Then _Mutes(0) = True
                                RaiseEvent MuteAllSwitch(False)
                        End Select
                    End If


                Case RecvAddressStatus       'amp status               21                
                    'Mutes are flutered and stored as LSBs of 14 bytes where 1 = on and 0 = off
                    '{21},{MB1 LSB-MSB}{MB2} {MB3} {MT1} {MT2} {MT3} {Pwr} {Pad} {FDAC1 (first 12 bytes of version number ascii)} {FDAC2}

                    If bytes.Length >= 7 Then
                        ' Each status flag is on only for the value 1. Any other value means
                        ' off.
                        If bytes(2) = 1 Then   '""**"" board is muted returns 1 if muted 2 if not
                            _Mutes(0) = True
                        Else
                            _Mutes(0) = False
                            If AmpModel.Equals("PM2R") Then _Mutes(0) = True
                        End If
                        If bytes(3) = 1 Then 'drive is muted
                            _Mutes(1) = True
                        Else
                            _Mutes(1) = False
                        End If
                        If bytes(4) = 1 Then 'tweet is muted
                            _Mutes(2) = True
                        Else
                            _Mutes(2) = False
                        End If
                        If bytes(5) = 1 Then 'board powered on
                            _Power = True
                        Else
                            _Power = False
                        End If
                        If bytes(6) = 1 Then ' Pad attenuation is on
                            _Pad = True
                        Else
                            _Pad = False
                        End If

                        _MicroCversion = ""
                        Dim i As Integer
                        Dim j As Integer
                        ' Version bytes run from index 7 up to index 11 at most, and never
                        ' into the footer. A 20-byte frame reads bytes 7 to 11, while a
                        ' 10-byte frame reads bytes 7 to 8.
                        If bytes.Length - 2 < 11 Then
                            j = bytes.Length - 2
                        Else
                            j = 11
                        End If
                        For i = 7 To j   'should always be 12 if there is no dir mb
                            _MicroCversion &= Chr(bytes(i))
                        Next

                        ' Frames of 12 bytes or fewer leave the previous FPGA version in
                        ' place, because the loop below does not run for them.
                        If bytes.Length > 12 Then
                            _FPGAversion = ""
                        End If
                        For i = 12 To bytes.Length - 2
                            ' 0xFF ends the FPGA version before the footer.
                            If bytes(i) = 255 Then Exit For ' 255 = end of message
                            _FPGAversion &= Chr(bytes(i))
                        Next

                        If Not _MicroCversion.Equals("") Then

                            Dim microvnum As Double = 0
                            ' The leading character is dropped before parsing. Only versions
                            ' above 1.24 are asked for the relay state.
                            If Utils.TryParseDouble(_MicroCversion.Remove(0, 1), microvnum) Then
                                If microvnum > 1.24 Then SendFetchRelay() 'fetch the state of the relay
                            End If

                            RaiseEvent GotMicroCVersion()
                        End If


                        ' Mute events are raised for every channel on each status frame,
                        ' changed or not.
                        For i = 0 To _Mutes.Length - 1
                            RaiseEvent MuteSwitch(i + 1, _Mutes(i))
                        Next

                        RaiseEvent PadSwitch(_Pad)
                        RaiseEvent PowerSwitch(_Power)
                        ' Without an FPGA version, total delay falls back to the user delay
                        ' and the per-chip maximum is reset to 0.
                        If Not _FPGAversion = "" And Not _FPGAversion = Nothing Then
                            CalcMaxDelay()
                        Else
                            TotalDelay = _UserDelay.Value
                            _MaxDelayForChipChannel = 0
                        End If
                    End If


                Case RecvAddressPad, RecvAddressAlarm, RecvAddressVolUp, RecvAddressFault             '22 amp pad 34 alarm 02 fault
                    'falarm, volume up/down, and fault
                    '{22} {VOL/pad etc}
                    If bytes.Length = 5 Then
                        Select Case bytes(3)                                              'read and write databytes

                            Case RecvDataPadOn                                          'toggle board pad attenuation
                                _Pad = True
                                RaiseEvent PadSwitch(_Pad)

                            Case RecvDataPadOff
                                _Pad = False
                                RaiseEvent PadSwitch(_Pad)

                            Case RecvDataFetchAlarmNotConnected
                                _AlarmStatus = IAmp.AlarmStatus.NotConnected
                                RaiseEvent AlarmLineStatus(IAmp.AlarmStatus.NotConnected)                           'alarm not connected          

                            Case RecvDataAlarmHigh, RecvDataFetchAlarmHigh
                                _AlarmStatus = IAmp.AlarmStatus.High
                                RaiseEvent AlarmLineStatus(IAmp.AlarmStatus.High)

                            Case RecvDataAlarmLow, RecvDataFetchAlarmLow
                                _AlarmStatus = IAmp.AlarmStatus.Low
                                RaiseEvent AlarmLineStatus(IAmp.AlarmStatus.Low)        'alarm in: 0 - fball, 1 - high, 2 - lo

                            Case RecvDataFaultOn                                               'set board in fault mode
                                _FaultOn = True
                                RaiseEvent FaultOn()

                            Case RecvDataFaultOff                                 'take board out of fault mode
                                _FaultOn = False
                                RaiseEvent FaultOff()

                            Case RecvDataLFProtectOn            'low frequency protect
                                RaiseEvent LFProtectOn()

                            Case RecvDataLFProtectOff
                                RaiseEvent LFProtectOff()

                            Case RecvDataMFHFProtectOn        'high mid freqency protect
                                RaiseEvent MFHFProtectOn()

                            Case RecvDataMFHFProtectOff
                                RaiseEvent MFHFProtectOff()
                        End Select
                    ElseIf bytes.Length = 4 Then
                        If bytes(2) = RecvDataVolUp And Not Testing Then
                            ' Volume up raises gain by one step only while it is below 0, so
                            ' it never goes above 0.
                            If UserGain.Value < 0 Then
                                UserGain.Value += 1
                                ' A press from below -51 lands at -50. Example: -100 becomes
                                ' -99, then -50.
                                If UserGain.Value < -50 Then UserGain.Value = -50
                                UserGain.WriteGain()
                                RaiseEvent GainChanged()
                            End If
                        End If
                    End If


                Case RecvAddressPower          'power 35 read      00-powers off                                       
                    'Can be received by user or autmotically from board
                    'turning on and off power
                    '{35} {02-On, 00-Off}
                    If bytes.Length = 5 Then
                        ' Codes other than high and low leave _Power unchanged, but
                        ' PowerSwitch is still raised.
                        If bytes(3) = RecvDataPwrOnHigh Then
                            _Power = True
                        ElseIf bytes(3) = RecvDataPwrOnLow Then          'power on
                            _Power = False

                        End If
                        RaiseEvent PowerSwitch(_Power)
                    End If


                ' Frames of this type are accepted and ignored.
                Case RecvAddressPowerSense            'power supply fault sense
                    'wiped from all schematics ??and not in parser??

                Case RecvAddressSampleRate
                    If bytes.Length = 5 Then
                        ' The per-chip maximum halves when the sample rate doubles. Any other
                        ' rate code leaves both values unchanged.
                        If bytes(3) = RecvDataSampleRate48k Then
                            _SampleRate = 48000
                            _MaxDelayForChipChannel = 170
                        ElseIf bytes(3) = RecvDataSampleRate96k Then
                            _SampleRate = 96000
                            _MaxDelayForChipChannel = 85
                        End If
                    End If


                Case RecvAddressMute             'toggle individual board mute
                    If bytes.Length = 5 Then
                        Select Case bytes(3)
                            Case RecvDataMute1On
                                _Mutes(0) = True
                                RaiseEvent MuteSwitch(1, True)
                            Case RecvDataMute1Off
                                _Mutes(0) = False
                                RaiseEvent MuteSwitch(1, False)
                            Case RecvDataMute2On And (_Channels > 1)
                                _Mutes(1) = True
                                RaiseEvent MuteSwitch(2, True)
                            Case RecvDataMute2Off And (_Channels > 1)
                                _Mutes(1) = False
                                RaiseEvent MuteSwitch(2, False)
                            Case RecvDataMute3On And (_Channels > 2)
                                _Mutes(2) = True
                                RaiseEvent MuteSwitch(3, True)
                            Case RecvDataMute3Off And (_Channels > 2)
                                _Mutes(2) = False
                                RaiseEvent MuteSwitch(3, False)
                        End Select
                    End If


                Case RecvAddressADC                       'adc overload
                    If bytes.Length = 5 Then
                        Select Case bytes(3)                 'RecvData Bytes
                            Case RecvDataADCOverload
                                RaiseEvent ADCOverload()

                            Case RecvDataADCOverloadStop
                                RaiseEvent ADCOverloadStop()

                        End Select
                    End If


                Case RecvAddressFetchPassword, RecvAddressFetchSerial       ' password fetch
                    ' Password and serial frames share a type and are told apart by length. A
                    ' password is at most 14 characters, from bytes 2 to 15, and ends at 0 or
                    ' 1.
                    If bytes.Length = 17 Then             'check that byte package is the right length
                        Dim PassStr As String = ""
                        iTmp = 2               ' first two bytes are functional type bytes, so password starts at byte 2
                        Do While iTmp < 16 And bytes(iTmp) <> 0 And bytes(iTmp) <> 1
                            PassStr &= ChrW(bytes(iTmp))
                            iTmp += 1
                        Loop
                        _Password = PassStr
                        RaiseEvent GotPassword()

                    ElseIf bytes.Length = 13 Then             'check that byte package is the right length
                        Dim SerialStr As String = ""
                        iTmp = 2               ' first two bytes are functional type bytes, so serial starts at byte 2
                        ' The serial is at most 10 characters, from bytes 2 to 11, and ends at
                        ' 0, 0xFF or 1. No event is raised for it.
                        Do While iTmp < 12 And bytes(iTmp) <> 0 And bytes(iTmp) <> 255 And bytes(iTmp) <> 1
                            SerialStr &= ChrW(bytes(iTmp))
                            iTmp += 1
                        Loop
                        _SerialNumber = SerialStr
                    End If


                Case RecvAddressDACvol, RecvAddressDACvolThermal
                    If bytes.Length = 4 Then
                        'DACvol is a range of raw potentiometer dac postions 0x00 to 0x7f 
                        'so -1 * #of dbs of gain reduction = raw dac signal
                        _DACvol = CInt(-1 * Convert.ToDouble(bytes(2)) / 2)

                        'if this is the first time we've seen the dacvol, or there has been a change in the DACvol while there is a thermal protect waiting to happen
                        If Not _DACvol = 0 And Not Testing And Temperature < 175 And Not AddrBt = RecvAddressDACvolThermal Then

                            ' Folding into user gain runs only for a nonzero reduction on the
                            ' non-thermal type, outside testing, with temperature below 175.
                            ' Thermal reductions stay on the board. If the sum would fall
                            ' below -100, gain is pinned at -100 and the rest stays in _DACvol
                            ' to be sent back. Example: gain -95 with -10 leaves gain -100 and
                            ' _DACvol -5.
                            If (UserGain.Value + _DACvol < -100) Then  'boundry condition so this doesn't get to low
                                _DACvol += (UserGain.Value + 100)
                                UserGain.Value = -100
                            Else
                                UserGain.Value += _DACvol
                                ' Any folded result below -50 drops straight to -100. Example:
                                ' -45 plus -10 gives -55, which becomes -100.
                                If UserGain.Value < -50 Then UserGain.Value = -100
                                _DACvol = 0
                            End If


                            UserGain.WriteGain()

                            ' The order is write gain, then send the remaining _DACvol, then
                            ' save. The board then stops applying a reduction that is now held
                            ' in user gain.
                            SendDACvol()  'send dacvol = 0x00 so this doesn't keep adding up if you issue multiple times
                            Wait(5)
                            SendDACvolSave() 'write dacvol so it stays beween reboots

                            RaiseEvent GainChanged()
                        End If

                        If Testing Then RaiseEvent GainChanged()
                    End If


                Case RecvAddressDACFetch      'cmd 55 to DACvol fetch
                    If bytes.Length = 5 Then
                        'DACvol is a range of raw potentiometer dac postions 0x00 to 0x7f 
                        'so -1 * #of dbs of gain reduction = raw dac signal
                        _DACvol = CInt(-1 * Convert.ToDouble(bytes(3)) / 2)

                        'if this is the first time we've seen the dacvol, or there has been a change in the DACvol while there is a thermal protect waiting to happen
                        If Testing Then
                            RaiseEvent GainChanged()
                        ElseIf Not _DACvol = 0 Then
                            ' This is the same fold as the unsolicited DACvol frame, but the
                            ' value comes from byte 3. It has no temperature or thermal check
                            ' and no -50 step.
                            If (UserGain.Value + _DACvol < -100) Then  'boundry condition so this doesn't get to low
                                _DACvol += (UserGain.Value + 100)
                                UserGain.Value = -100
                            Else
                                UserGain.Value += _DACvol
                                _DACvol = 0
                            End If

                            UserGain.WriteGain()

                            SendDACvol()  'send dacvol = 0x00 so this doesn't keep adding up if you issue multiple times
                            Wait(5)
                            SendDACvolSave() 'write dacvol so it stays beween reboots

                            RaiseEvent GainChanged()
                        End If

                    End If

                Case RecvAddressInputMode     'input_mode ' typically on audio DSP boards
                    If bytes.Length = 5 Then
                        If bytes(3) = RecvDataInputModeAESEBU Then            'digital mode
                            Dim GotData As Boolean = False
                            Dim Tries As Integer = 0
                            ' Three SNMP registers are written and read back, with up to three
                            ' tries. _AESEBU is set only when all three read back as written.
                            ' Either way the amp is unmuted after 500.
                            Do Until GotData Or Tries >= 3
                                Dim varBind1(2)() As Object
                                varBind1(0) = {"1.3.6.1.4.1.2680.1.1.8.4.0", 0}                          'reg location ch 2 IS video input sense detect
                                varBind1(1) = {"1.3.6.1.4.1.2680.1.1.8.2.0", 20}                         'video detect threshold Rlow ch2
                                varBind1(2) = {"1.3.6.1.4.1.2680.1.1.8.1.0", 20}                         'video detect threshold Rhigh ch2
                                setVarBulkReg(varBind1)
                                'wait for control stuff to empty out first

                                Do Until CommController.SetSNMPQueueEmpty()
                                    ' The queue is polled until empty before reading back, so
                                    ' the read sees the written values.
                                    Wait(5)
                                Loop
                                Dim Varbind As Object()() = Nothing
                                'read back to make sure everything got set
                                If getVarBulkReg(Varbind, {"1.3.6.1.4.1.2680.1.1.8.4.0", "1.3.6.1.4.1.2680.1.1.8.2.0", "1.3.6.1.4.1.2680.1.1.8.1.0"}) Then
                                    GotData = Varbind(0)(1).Equals(0) And Varbind(1)(1).Equals(20) And Varbind(2)(1).Equals(20)
                                End If
                                Tries += 1
                            Loop
                            If GotData Then
                                _AESEBU = True
                            End If
                            Wait(500)
                            SendMuteAllOff()

                        ElseIf bytes(3) = RecvDataInputModeAnalog Then
                            Dim val As Integer = 123
                            CommController.GetSNMPInt(IPAddress, "1.3.6.1.4.1.2680.1.1.8.4.0", val)
                            _AESEBU = False
                            SendMuteAllOff()
                        End If
                        ' The flash write runs for any 5-byte input-mode frame, including
                        ' unknown mode codes.
                        ForceCNFlashWrite()
                    End If

                Case RecvAddressFetchDelay
                    If bytes.Length = 7 Then
                        ' {55} {GOT_CMD} {FETCH_DELAY} {RIGHT} {LEFT} {a} {b}
                        ' Achip=a b; M=8
                        ' Achip = LEFT << 8 + RIGHT
                        ' DELAY_SAMPLES = Achip * M
                        ' DELAY_MS = DELAY_SAMPLES / (SAMPLE_RATE / 1000)

                        _DelayChipRight = 0
                        _DelayChipRight += bytes(2)
                        _DelayChipRight <<= 8
                        _DelayChipRight += bytes(3)


                        _DelayChipLeft = 0
                        _DelayChipLeft += bytes(4)
                        _DelayChipLeft <<= 8
                        _DelayChipLeft += bytes(5)

                        _DelayChipRight = CUShort(_DelayChipRight / (SampleRate / 1000))
                        _DelayChipLeft = CUShort(_DelayChipLeft / (SampleRate / 1000))

                        ' PM models count only the left chip delay. Other models add both
                        ' chips.
                        If AmpModel.Contains("PM") Then
                            TotalDelay = _DelayChipLeft + _UserDelay.Value
                        Else
                            TotalDelay = _DelayChipLeft + _DelayChipRight + _UserDelay.Value
                        End If

                        'take into account DSP board delay
                        If _DelayChipLeft > 0 Or _DelayChipRight > 0 Then TotalDelay += 1.374

                        'Sanity Check
                        If TotalDelay > _MaxDelayForChipChannel * 2 + _UserDelay.Max Then TotalDelay = _MaxDelayForChipChannel * 2 + _UserDelay.Max

                    End If
                ' A 67-byte frame holds header, type, two 32-byte names and footer. The first
                ' name is read from bytes 2 to 33 and the second from bytes 34 to 65. Each
                ' stops at 0 or 0xFF.
                Case RecvAddressFetchGroups

                    'fetch groups has 4 bytes of header then 32 bytes per group
                    If bytes.Length = 67 Then  'need this at least so we don't fall off the end of the buffer

                        Dim Str1 As String = ""

                        For iTmp = 1 To 32
                            If Not bytes(iTmp + 1) = 0 And Not bytes(iTmp + 1) = 255 Then
                                Str1 &= ChrW(bytes(iTmp + 1))
                            Else
                                Exit For
                            End If
                        Next

                        Dim Str2 As String = ""

                        For iTmp = 1 To 32
                            If Not bytes(iTmp + 33) = 0 And Not bytes(iTmp + 33) = 255 Then
                                Str2 &= ChrW(bytes(iTmp + 33))
                            Else
                                Exit For
                            End If
                        Next
                        'assign groups
                        Groups(1) = Str1
                        Groups(2) = Str2

                        ' GotGroups fires only once both halves have arrived, in either order.
                        ' Both flags are then cleared, so a repeat of one half alone raises
                        ' nothing.
                        gotGroups1 = True

                        'we got both sets of groups if these are both true
                        If gotGroups2 Then
                            gotGroups1 = False
                            gotGroups2 = False
                            RaiseEvent GotGroups(Me)
                        End If
                    End If

                Case RecvAddressFetchGroups2

                    'fetch groups has 4 bytes of header then 32 bytes per group
                    If bytes.Length = 67 Then  'need this at least so we don't fall off the end of the buffer

                        Dim Str1 As String = ""

                        For iTmp = 1 To 32
                            If Not bytes(iTmp + 1) = 0 And Not bytes(iTmp + 1) = 255 Then
                                Str1 &= ChrW(bytes(iTmp + 1))
                            Else
                                Exit For
                            End If
                        Next

                        Dim Str2 As String = ""

                        For iTmp = 1 To 32
                            If Not bytes(iTmp + 33) = 0 And Not bytes(iTmp + 33) = 255 Then
                                Str2 &= ChrW(bytes(iTmp + 33))
                            Else
                                Exit For
                            End If
                        Next
                        'assign groups
                        Groups(3) = Str1
                        Groups(4) = Str2

                        ' This is the counterpart of the first groups frame and fills groups 3
                        ' and 4.
                        gotGroups2 = True

                        'we got both sets of groups if these are both true
                        If gotGroups1 Then
                            gotGroups1 = False
                            gotGroups2 = False
                            RaiseEvent GotGroups(Me)
                        End If
                    End If

                Case RecvAddressStartedUp
                    If bytes.Length = 5 Then
                        If bytes(3) = RecvDataStartedUp Then
                            RaiseEvent StartedUp()
                        End If
                    End If


                Case RecvAddressFetchRelay
                    If bytes.Length = 5 Then
                        ' For byte 3 (default fault) and byte 2 (current fault), 1 means on
                        ' and 2 means off. Other values keep the stored state.
                        If bytes(3) = 1 Then
                            _DefaultFaultOn = True
                        ElseIf bytes(3) = 2 Then
                            _DefaultFaultOn = False
                        End If

                        If bytes(2) = 1 Then
                            _FaultOn = True
                        ElseIf bytes(2) = 2 Then
                            _FaultOn = False
                        End If

                        RaiseEvent GotRelayData()
                    End If

            End Select  'end recvaddress
        End If  'check for frames

    End Sub


#End Region

#Region "Send Commands"
    Public Function SendStateReq() As Int32 Implements IAmp.SendStateReq        'Send to get the boards status
        Dim ToSend() As Byte = {Header, SendAddressFetchStatus, SendDataFetchStatus, Footer}

        Return SendSerialCommand(ToSend)
    End Function 'fetches amp state -- 16byte status report

    Public Function SendModelNumReq() As Integer Implements IAmp.SendModelNumReq
        Dim ToSend() As Byte = {Header, SendAddressModelNum, SendDataModelNum, Footer}

        Return SendSerialCommand(ToSend)
    End Function

    Public Function SendGroupsReq() As Integer Implements IAmp.SendGroupsReq
        Dim ToSend() As Byte = {Header, SendAddressFetchGroups, SendDataFetchGroups, Footer}
        Dim ToSend2() As Byte = {Header, SendAddressFetchGroups2, SendDataFetchGroups2, Footer}
        ' The return value is the sum of both send results.
        Return SendSerialCommand(ToSend) + SendSerialCommand(ToSend2)
    End Function

    Public Function SendGroups() As Integer Implements IAmp.SendGroups
        Dim ToSend(130) As Byte
        For Ictr As Integer = 0 To 130
            ToSend(Ictr) = &HFF
        Next
        Dim iTmp As Integer

        ToSend(0) = Header
        ToSend(1) = SendAddressSendGroups  'send list message
        For iTmp = 0 To _Groups(1).Length - 1
            ToSend(2 + iTmp) = Convert.ToByte(_Groups(1)(iTmp))
        Next

        For iTmp = 0 To _Groups(2).Length - 1
            ToSend(34 + iTmp) = Convert.ToByte(_Groups(2)(iTmp))
        Next

        For iTmp = 0 To _Groups(3).Length - 1
            ToSend(66 + iTmp) = Convert.ToByte(_Groups(3)(iTmp))
        Next

        For iTmp = 0 To _Groups(4).Length - 1
            ToSend(98 + iTmp) = Convert.ToByte(_Groups(4)(iTmp))
        Next
        ToSend(130) = Footer

        Return SendSerialCommand(ToSend)
    End Function

    Public Function SendDACvol() As Int32 Implements IAmp.SendDACvol
        ' The board takes the reduction as a positive byte, so _DACvol must lie between -255
        ' and 0. Outside that range Convert.ToByte throws an OverflowException.
        Dim ToSend() As Byte = {Header, SendAddressDACvol, Convert.ToByte(-1 * _DACvol), Footer}

        Return SendSerialCommand(ToSend)
    End Function

    Public Function SendDACvolReq() As Int32 Implements IAmp.SendDACvolReq
        Dim ToSend() As Byte = {Header, SendAddressFetchDACvol, SendDataFetchDACvol, Footer}

        Return SendSerialCommand(ToSend)
    End Function

    Public Overridable Function SendDACvolSave() As Int32 Implements IAmp.SendDACvolSave
        ' The save goes to the fetch address with the save data code.
        Dim ToSend() As Byte = {Header, SendAddressFetchDACvol, SendDataSaveDACvol, Footer}

        Return SendSerialCommand(ToSend)
    End Function

    Public Overridable Function SendTogglePad() As Int32 Implements IAmp.SendTogglePad
        Dim ToSend() As Byte = {Header, SendAddressPad, SendDataTogglePad, Footer}

        Return SendSerialCommand(ToSend)
    End Function

    Public Function SendFetchAlarmStatus() As Int32 Implements IAmp.SendFetchAlarmStatus     ' Fetch alarm status byte on board.
        Dim ToSend() As Byte = {Header, SendAddressFetchAlarm, SendDataFetchAlarm, Footer}

        Return SendSerialCommand(ToSend)
    End Function
    Public Function SendFetchRelay() As Int32 Implements IAmp.SendFetchRelay
        Dim ToSend() As Byte = {Header, SendAddressRelay, SendDataFetchRelay, Footer}

        Return SendSerialCommand(ToSend)
    End Function

    Public Overridable Function SendToggleRelay() As Int32 Implements IAmp.SendToggleRelay
        Dim ToSend() As Byte = {Header, SendAddressRelay, SendDataToggleRelay, Footer}

        Return SendSerialCommand(ToSend)
    End Function

    Public Function SendForceBootLoader() As Int32 Implements IAmp.SendForceBootLoader
        Dim ToSend() As Byte = {Header, SendAddressStartBL, SendDataBLStart, Footer}

        Return SendSerialCommand(ToSend)
    End Function

#End Region
End Class 'CAmp
