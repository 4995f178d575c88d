' Polls the amplifier's status over SNMP by bulk-reading eleven 32-bit words and unpacking their
' bit fields into cached fields, raising change events only when a decoded value differs from the
' cached one. It also issues device commands through _CommController.IconyxComm, and most of those
' return 0 without sending when no controller is attached. Several flags link the two paths:
' SendLEDOn/Off and SwitchAESEBU set fields that later polls overwrite, and a change in the AES or
' seven-segment-dot bits can start a pull thread. ReadModel picks the array type and offset table,
' and CalcMaxDelay supplies the per-chip limit that caps the total delay computed during polling.
Imports BeamWare2.Objects

Partial Public Class CIconyx
    Inherits CAmp

    Protected Sub FetchHardwareStatusSNMP()
        Dim oids As String() = _
        {"1.3.6.1.4.1.2680.1.3.3.3.1.2.1", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.2", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.3", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.4", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.5", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.6", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.7", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.8", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.9", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.10", _
         "1.3.6.1.4.1.2680.1.3.3.3.1.2.11"}

        Dim InfoArray As Object()() = Nothing

        ' If the bulk read fails, the method jumps to the end, so no cached state changes, no
        ' events fire and presence is not read.
        If Not getVarBulkReg(InfoArray, oids) Then
            GoTo EndOfFetchHardwareStatus
        End If

        ' Element 1 of each returned row is taken as the value. Word 0 and word 1 hold general
        ' flags, word 2 holds the two chip delays, words 3–6 hold per-column status and words 7–10
        ' hold per-column temperatures, so this layout covers at most four columns.
        Dim GenInfo(10) As UInt32

        GenInfo(0) = IntToUInt(InfoArray(0)(1))
        GenInfo(1) = IntToUInt(InfoArray(1)(1))
        GenInfo(2) = IntToUInt(InfoArray(2)(1))
        GenInfo(3) = IntToUInt(InfoArray(3)(1))
        GenInfo(4) = IntToUInt(InfoArray(4)(1))
        GenInfo(5) = IntToUInt(InfoArray(5)(1))
        GenInfo(6) = IntToUInt(InfoArray(6)(1))
        GenInfo(7) = IntToUInt(InfoArray(7)(1))
        GenInfo(8) = IntToUInt(InfoArray(8)(1))
        GenInfo(9) = IntToUInt(InfoArray(9)(1))
        GenInfo(10) = IntToUInt(InfoArray(10)(1))
        Dim GenIWVal = GenInfo


        Dim NewVal As Boolean = False

        ' Mutes (column 0)
        NewVal = BitVal(GenIWVal(0), 4)
        ' One bit sets all three mute entries at once, and only index 0 is compared to detect a
        ' change.
        If NewVal <> _Mutes(0) Then
            _Mutes(0) = NewVal
            _Mutes(1) = NewVal
            _Mutes(2) = NewVal
            RaiseMuteAllSwitch(_Mutes(0))
        End If

        'PAD
        NewVal = BitVal(GenIWVal(1), 11)
        If NewVal <> _Pad Then
            _Pad = NewVal
            RaisePadSwitch(_Pad)
        End If

        'Power
        NewVal = Not BitVal(GenIWVal(0), 2)
        ' The bit is inverted, so a cleared bit 2 means power is on.
        If NewVal <> _Power Then
            _Power = NewVal
            RaisePowerSwitch(_Power)
        End If


        'FaultDefaultSwitch
        NewVal = BitVal(GenIWVal(1), 4)
        ' The default fault polarity must be updated before the fault bit below is read, because
        ' it flips that bit's meaning.
        If _DefaultFaultOn <> NewVal Then
            _DefaultFaultOn = NewVal
        End If

        'Fault
        NewVal = BitVal(GenIWVal(0), 0)
        ' _FaultOn is effectively bit 0 XOR the default polarity: with the default on, a cleared
        ' bit reports a fault.
        If Not NewVal Then
            _FaultOn = _DefaultFaultOn
        Else
            _FaultOn = Not _DefaultFaultOn
        End If

        'LED
        For thisDriver As Integer = 0 To _LEDs.Length - 1
            ' Each LED state comes from bit 26 of that column's status word (word 3 + column). It
            ' overwrites any value set locally by SendLEDOn/SendLEDOff.
            NewVal = BitVal(GenIWVal(3 + thisDriver), 26)
            If _LEDs(thisDriver) <> NewVal Then
                _LEDs(thisDriver) = NewVal
            End If
        Next

        'Alarm status
        NewVal = BitVal(GenIWVal(1), 13)
        ' AlarmStatus is raised only on a transition between High and Low, not on every poll.
        If NewVal = True Then
            If _AlarmStatus <> IAmp.AlarmStatus.High Then
                _AlarmStatus = IAmp.AlarmStatus.High
                RaiseAlarmStatus(_AlarmStatus)
            End If
        Else
            If _AlarmStatus <> IAmp.AlarmStatus.Low Then
                _AlarmStatus = IAmp.AlarmStatus.Low
                RaiseAlarmStatus(_AlarmStatus)
            End If
        End If

        'ButtonLock
        NewVal = BitVal(GenIWVal(1), 15)
        If _buttonLock <> NewVal Then
            _buttonLock = NewVal
        End If

        ' The top byte of word 1 is reduced to one decimal digit. For example, a top byte of 23
        ' yields 3.
        Dim SevenSegNumDetected As Integer = CInt((GenIWVal(1) >> 24) Mod 10)
        If _sevenSegDisplayNum <> SevenSegNumDetected Then
            _sevenSegDisplayNum = SevenSegNumDetected
            RaiseEvent SevenSegNumChanged(_sevenSegDisplayNum)
        End If

        'InputGainSwap
        NewVal = BitVal(GenIWVal(1), 7)
        ' The polarity is updated silently; only a change in the gain value below raises the gain
        ' event.
        If _UserGain.PolarityInverted <> NewVal Then _UserGain.PolarityInverted = NewVal

        'Gain
        Dim NewGain As Double = (GenIWVal(1) >> 16 And 255)
        ' The raw byte (bits 16–23) maps to half-dB steps around 200. For example, 210 gives 5,
        ' 200 gives 0 and 0 gives -100. Raw 2 gives -99, which is snapped to -100, so both raw 0
        ' and raw 2 read as -100.
        NewGain = 0.5 * (NewGain - 200)
        If NewGain = -99 Then NewGain = -100
        If NewGain <> _UserGain.Value Then
            _UserGain.Value = NewGain
            RaiseGainEvent()
        End If

        ' Signal presence gates whether the per-column supply-voltage flags are refreshed further
        ' down.
        sigPres = BitVal(GenIWVal(1), 5)

        'AESOn
        NewVal = BitVal(GenIWVal(1), 2)
        ' When AES changes outside a sync, new boards just reread the input selector and end the
        ' sync, while older boards start the pull thread.
        If _aesOn <> NewVal Then
            _aesOn = NewVal
            If Not Syncing Then
                If IsNewBoard(0) Then
                    MainInputSelect.ReadAllValues()
                    RaiseSyncEnd()
                Else
                    StartPullThread()
                End If
            End If
        End If

        'AES_EBU_Lock
        NewVal = BitVal(GenIWVal(1), 8)
        If _aesLock <> NewVal Then
            _aesLock = NewVal
        End If

        'CalriLixSecondary
        NewVal = BitVal(GenIWVal(1), 12)
        If _aesSecondary <> NewVal Then
            _aesSecondary = NewVal
        End If

        'DelayChipRightValue
        Dim ChipRDelValue As UInt16 = 0
        ' The right chip's delay is in the high 16 bits of word 2 and the left chip's in the low
        ' 16 bits, both counted in sample ticks.
        ChipRDelValue = CUShort(GenIWVal(2) >> 16)
        'DelayChipLeftValue
        Dim ChipLDelValue As UInt16 = 0
        ChipLDelValue = CUShort(GenIWVal(2) And 65535)

        'Convert from ticks to milliseconds

        ChipRDelValue /= (SampleRate / 1000)
        ' Dividing by ticks per millisecond converts to ms, and the result is rounded back into a
        ' UInt16. At 48000 Hz, 96 ticks become 2 ms and 100 ticks become 2 ms.
        ChipLDelValue /= (SampleRate / 1000)

        If _DelayChipLeft <> ChipLDelValue Then
            _DelayChipLeft = ChipLDelValue
        End If
        If _DelayChipRight <> ChipRDelValue Then
            _DelayChipRight = ChipRDelValue
        End If

        ' Recalculate and possibly clip total delay from this setting
        If TotalDelay <> _UserDelay.Value + _DelayChipLeft + _DelayChipRight Then
            ' TotalDelay is recomputed only when the plain sum differs from it. The 1.375 offset
            ' is added whenever either chip delay is non-zero.
            TotalDelay = _UserDelay.Value + _DelayChipLeft + _DelayChipRight
            If _DelayChipLeft > 0 Or _DelayChipRight > 0 Then
                TotalDelay += 1.375
            End If
            ' The cap is the user maximum plus two full chip channels. At 48 kHz CalcMaxDelay sets
            ' the per-chip maximum to 170, so the cap is _UserDelay.Max + 340.
            If TotalDelay > _UserDelay.Max + _MaxDelayForChipChannel * 2 Then
                TotalDelay = _UserDelay.Max + _MaxDelayForChipChannel * 2
            End If
        End If


        'SevenSegDefaultOn
        NewVal = BitVal(GenIWVal(1), 1)
        If _sevenSegDefaultOn <> NewVal Then
            _sevenSegDefaultOn = NewVal
        End If

        'RotaryKnob Connected
        NewVal = BitVal(GenIWVal(1), 0)
        If _rotaryConnected <> NewVal Then
            _rotaryConnected = NewVal
            RaiseRotaryChanged()
        End If


        'Last preset loaded
        Dim LPL As Byte
        ' Masking with &HFFFF0000 and shifting by 24 leaves the same top byte used for the
        ' seven-segment digit, but here it is stored undivided (0–255).
        LPL = CByte((GenIWVal(1) And &HFFFF0000) >> 24)
        If _lastPresetLoaded <> LPL Then
            _lastPresetLoaded = LPL
        End If


        'sledON
        NewVal = BitVal(GenIWVal(1), 9)
        If NewVal <> _sevenSegDisplayOn Then
            _sevenSegDisplayOn = NewVal
        End If

        'sledDotON
        NewVal = BitVal(GenIWVal(1), 10)
        If NewVal <> _sevenSegDotsOn Then
            _sevenSegDotsOn = NewVal
            ' Turning the dots off outside a sync starts the pull thread. SwitchAESEBU and
            ' SaveToDSP turn the dots on, which arms this trigger.
            If Not _sevenSegDotsOn And Not Syncing Then
                StartPullThread()
            End If
        End If


        'Driver Status
        For Driver As Byte = 0 To (_Drivers / 8 - 1)

            'Driver Comm Err
            If Driver > 0 Then
                ' Column 0 has no comm-error bit, because bit 4 of word 0 is the mute flag. Column
                ' n uses bit 4+n, so column 1 uses bit 5.
                NewVal = BitVal(GenIWVal(0), 4 + Driver)
                If _commError(Driver) <> NewVal Then
                    _commError(Driver) = NewVal
                    If _commError(Driver) Then
                        RaiseEvent ColumnCommProblem(Driver)
                    Else
                        RaiseEvent ColumnCommOK(Driver)
                    End If
                End If
            End If

            'DriverAmpAlarms
            Dim driverStatus As UInt32 = GenIWVal(3 + Driver)
            ' Column n reads its status from word 3+n and its temperature data from word 7+n.
            Dim lineVoltageInfo As UInt32 = GenIWVal(7 + Driver)

            ' Without signal presence, the five voltage-fault flags keep their previous values
            ' instead of being cleared.
            If sigPres = True Then
                _fiveVoltBad(Driver) = BitVal(driverStatus, 16)
                _plusTwelveVoltBad(Driver) = BitVal(driverStatus, 17)
                _plusOneEightVoltBad(Driver) = BitVal(driverStatus, 18)
                _minusTwelveBad(Driver) = BitVal(driverStatus, 19)
                _plusThreePointThreeBad(Driver) = BitVal(driverStatus, 20)
            End If

            'Framing error
            _nError(Driver) = BitVal(driverStatus, 23)

            'Master-slave
            NewVal = BitVal(driverStatus, 24)
            If _masterSlavePinHigh(Driver) <> NewVal Then
                _masterSlavePinHigh(Driver) = NewVal
            End If


            'SetID
            NewVal = BitVal(driverStatus, 22)
            ' Both the new-board and DAE3 flags only latch from False to True. Once set, a later
            ' poll cannot clear them.
            If _isNewBoard(Driver) <> NewVal And Not _isNewBoard(Driver) Then
                _isNewBoard(Driver) = NewVal
            End If

            'ChipID
            NewVal = BitVal(driverStatus, 31)
            If _isDAE3(Driver) <> NewVal And Not _isDAE3(Driver) Then
                _isDAE3(Driver) = NewVal
            End If

            ' Open-coil flags are stored per driver at index column*8 + position. If open-coil
            ' readings are not trusted, all eight are cleared.
            For NumInCol As Byte = 0 To 7
                If Not TrustOpenCoil Then
                    _driverOpenStatus(Driver * 8 + NumInCol) = False
                Else
                    Dim OpenCoilOn As Boolean = False
                    ' While a test is running (_testing >= 0), only the column under test is
                    ' checked; otherwise checking depends on SomethingPresent.
                    If _testing > -1 Then
                        If CByte(_testing) = Driver Then
                            OpenCoilOn = True
                        End If
                    Else
                        OpenCoilOn = SomethingPresent
                    End If
                    ' Positions 0–4 are read only when low open coils matter, and positions 5–7
                    ' only when high ones matter. Flags for positions that are skipped keep their
                    ' earlier value.
                    If OpenCoilOn AndAlso (((NumInCol < 5) And _careOpenCoilLow) Or ((NumInCol > 4) And _careOpenCoilHigh)) Then
                        _driverOpenStatus(Driver * 8 + NumInCol) = BitVal(driverStatus, NumInCol)
                    End If
                End If
            Next


            Dim NewTemperature As Integer = 0
            Dim NewSupplyTemp As Integer = 0

            ' For Square arrays, temperature is one byte scaled by 330/256, so 255 gives 328 and
            ' never reaches the 370 limit.
            If RHArray.ArrayTypeStr.Contains("Square") Then
                Dim TempA As Byte
                Dim SupplyTempVal As Byte
                SupplyTempVal = CByte(lineVoltageInfo And 255)
                NewSupplyTemp = CInt(SupplyTempVal * 330 / 256)

                TempA = CByte(lineVoltageInfo And 255)
                NewTemperature = CInt(TempA * 330 / 256)

                If NewTemperature < 370 Then
                    _temperatures(Driver) = NewTemperature
                    _temperaturesRaw(Driver) = TempA
                End If
                If NewSupplyTemp < 370 Then
                    _supplyTemps(Driver) = NewSupplyTemp
                End If

            Else
                Dim TempA As UInt16
                Dim SupplyTempVal As UInt16
                TempA = CUShort(lineVoltageInfo >> 16)
                ' Other arrays carry two 16-bit readings in the word. Each is scaled as
                ' counts*2.4/1024 V, converted to mV, offset by 500 and divided by 10. For
                ' example, 512 counts gives (1200+500)/10 = 170.
                NewTemperature = CInt(((TempA * 2.4 / 1024) * 1000 + 500) / 10)
                SupplyTempVal = CUShort(lineVoltageInfo And 65535)
                NewSupplyTemp = CInt(((SupplyTempVal * 2.4 / 1024) * 1000 + 500) / 10)


                ' Readings of 370 or more are discarded, so the last accepted temperature stays
                ' cached.
                If NewTemperature < 370 Then
                    _temperatures(Driver) = NewTemperature
                    _temperaturesRaw(Driver) = CType(TempA, Int16)
                End If
                If NewSupplyTemp < 370 Then
                    _supplyTemps(Driver) = NewSupplyTemp
                End If
            End If
        Next

        'Highest Temp
        Dim HighestTemperature As Integer = _temperatures(0)
        ' The reported temperature is the maximum over all columns' cached readings, and
        ' TempChanged fires only when that maximum changes.
        For i = 0 To _temperatures.Length - 1
            If _temperatures(i) > HighestTemperature Then
                HighestTemperature = _temperatures(i)
            End If
        Next
        If HighestTemperature <> _Temp Then
            _Temp = HighestTemperature
            RaiseTempChanged()
        End If

        ' This runs only after a successful read, so listeners get open-driver data once per
        ' completed poll.
        ReadPresenceRaiseOpenDriverReady()

EndOfFetchHardwareStatus:
    End Sub

    Private Function BitVal(ByVal IntVal As UInt32, ByVal ZeroBasedBitNum As UInt32) As Boolean
        ' Masks one bit (0 = least significant) and tests it for non-zero. For example, IntVal
        ' &H10 with bit 4 gives True.
        Return (((IntVal And (2 ^ ZeroBasedBitNum)) >> ZeroBasedBitNum) <> 0)
    End Function

    Private Sub ReadPresenceRaiseOpenDriverReady()
        ' Presence must be read before the event is raised, so that handlers see the current data.
        MyBase.ReadAllPresence()
        RaiseEvent ICOpenDriverDataReady(Me)
    End Sub


    Public Overrides Function ResetDSP() As Integer
        ' Persistence and a flash write come before the reset, so settings are stored before the
        ' boards restart.
        EnforcePersistenceOn()
        ForceCNFlashWrite()
        WaitOne()
        ' Boards 3 down to 0 are always reset under the comm lock, whatever the column count.
        For i = 3 To 0 Step -1
            _CommController.IconyxComm.BoardReset(Me.MACAddress(), CByte(i))
        Next
        Release()
        ' The return value scales with the column count: 16 drivers give 5*2 = 10.
        Return CInt(5 * _Drivers / 8)
    End Function

    Public Overrides Function SendDACvolSave() As Integer
        If _CommController Is Nothing Then Return 0

        Dim result As Integer

        WaitOne()
        result = _CommController.IconyxComm.SaveVolume(MacAddress, 0)
        Release()

        Return result
    End Function

    Public Overrides Function SendDelayChipVals() As Integer
        Dim ChipLeftTick As UInt16
        Dim ChipRightTick As UInt16
        Dim result As Integer

        ' This is the inverse of the conversion in the status poll: ms are multiplied by ticks per
        ' ms, so 2 ms at 48000 Hz sends 96 ticks.
        ChipLeftTick = CType(_DelayChipLeft * (SampleRate / 1000), UInt16)
        ChipRightTick = CType(_DelayChipRight * (SampleRate / 1000), UInt16)

        ' Both chip values go out in one call under the comm lock, with no controller check, so
        ' _CommController must be set.
        result = WithCommLock(Function() _CommController.IconyxComm.SendDelay(MacAddress, 0, ChipLeftTick, ChipRightTick))

        Return result
    End Function

    Public Overrides Function SendSampleRate48k() As Integer
        If _CommController Is Nothing Then Return 0
        Return _CommController.IconyxComm.SetCodec48k(MacAddress, 0)
    End Function

    Public Overrides Function SendSampleRate96k() As Integer
        If _CommController Is Nothing Then Return 0
        Return _CommController.IconyxComm.SetCodec96k(MacAddress, 0)
    End Function


    Public Overrides Function SendSaveDelayChipVals() As Integer
        If _CommController Is Nothing Then Return 0

        Return _CommController.IconyxComm.SaveDelay(MacAddress, 0)
    End Function

    Public Overrides Function SendPassword() As Integer
        Return SendSerialNumber()
    End Function

    Public Overrides Function SendSerialNumber() As Integer
        Return SendSerialNumber(0)
    End Function

    Public Overloads Function SendSerialNumber(ByVal col As Integer) As Integer
        ' The 64-byte payload starts as all &HFF. Bytes 0–31 carry the hardware version and the
        ' serial number, and bytes 32–63 carry the password.
        Dim SendingBytes As Byte() = New Byte(63) {}
        For j As Integer = 0 To 63
            SendingBytes(j) = &HFF
        Next

        Dim i As Integer
        Dim result As Integer

        ' This loop can write one byte past index 31 before it exits. Convert.ToByte throws for
        ' characters above 255.
        If _HWversion(col).Length > 0 Then
            For i = 0 To _HWversion(col).Length - 1
                SendingBytes(i) = Convert.ToByte(_HWversion(col)(i))
                If i > 31 Then Exit For
            Next
        End If
        ' The serial starts one byte after the hardware version, leaving that byte &HFF as a gap.
        ' With a 2-character version, the serial begins at index 3.
        If _SerialNumber(col).Length > 0 Then
            For i = 0 To _SerialNumber(col).Length - 1
                ' Serial bytes stop at index 30, so a long version leaves less room for the
                ' serial.
                If _HWversion(col).Length + 1 + i > 30 Then Exit For
                SendingBytes(_HWversion(col).Length + 1 + i) = Convert.ToByte(_SerialNumber(col)(i))
            Next
        End If
        ' At most 32 password characters are written, from index 32 onward.
        If _Password.Length > 0 Then
            For i = 0 To _Password.Length - 1
                If i > 31 Then Exit For
                SendingBytes(32 + i) = Convert.ToByte(_Password.Chars(i))
            Next
        End If

        result = _CommController.IconyxComm.SendRevisionNumber(MacAddress(), CByte(col), SendingBytes)
        Return result
    End Function

    Public Overrides Function SendTogglePad() As Integer
        If _CommController Is Nothing Then Return 0
        Return _CommController.IconyxComm.ToggleInputPad(MacAddress, 0)
    End Function

    Public Overrides Function SendToggleRelay() As Integer
        If _CommController Is Nothing Then Return 0
        Return _CommController.IconyxComm.ToggleRelay(MacAddress, 0)
    End Function

    Public Overrides Function SendLockButtons() As Integer
        If _CommController Is Nothing Then Return 0
        Return _CommController.IconyxComm.LockButtons(MacAddress, 0)
    End Function


    Public Overrides Function SendMuteAllOff() As Integer
        If _CommController Is Nothing Then Return 0
        ' The device only offers a mute toggle, so the current state is checked first. If the mute
        ' is already off, nothing is sent and the function returns its default of 0.
        If _Mutes(0) = True Then
            RaiseMuteSent()
            Return _CommController.IconyxComm.ToggleMute(MacAddress, 0)
        End If

    End Function

    Public Overrides Function SendMuteAllOn() As Integer
        If _CommController Is Nothing Then Return 0
        ' This follows the same toggle rule as SendMuteAllOff: nothing is sent, and 0 is returned,
        ' when the mute is already on.
        If _Mutes(0) = False Then
            RaiseMuteSent()
            Return _CommController.IconyxComm.ToggleMute(MacAddress, 0)
        End If
    End Function

    Public Overrides Function SendLEDOn() As Integer
        If _CommController Is Nothing Then Return 0
        Dim result As Integer = 0
        ' Sends one command per column of eight drivers and returns the sum of their results. For
        ' example, 16 drivers send to columns 0 and 1.
        For i As Byte = 0 To CByte(_Drivers / 8 - 1)
            result += SendLEDOn(i)
        Next

        Return result
    End Function

    Public Overrides Function SendLEDOff() As Integer
        If _CommController Is Nothing Then Return 0
        Dim result As Integer = 0
        For i As Byte = 0 To CByte(_Drivers / 8 - 1)
            result += SendLEDOff(i)
        Next

        Return result
    End Function

    Public Overloads Function SendLEDOn(ByVal column As Byte) As Integer Implements IIconyx.SendLEDOn
        ' The cached LED state is set before the controller check, so it changes even when nothing
        ' is sent. The next poll may overwrite it.
        _LEDs(column) = True
        If _CommController Is Nothing Then Return 0
        Return _CommController.IconyxComm.WinkLedOn(MacAddress, column)
    End Function

    Public Overloads Function SendLEDOff(ByVal column As Byte) As Integer Implements IIconyx.SendLEDOff
        _LEDs(column) = False
        If _CommController Is Nothing Then Return 0
        Return _CommController.IconyxComm.WinkLedOff(MacAddress, column)
    End Function


    Public Overrides Function SendUnlockButtons() As Integer
        If _CommController Is Nothing Then Return 0
        Return _CommController.IconyxComm.UnlockButtons(MacAddress, 0)
    End Function

    Public Overrides Function SendWink() As Integer
        If _CommController Is Nothing Then Return 0
        ' Five cycles of on and off, 250 ms each, block for about 2.5 s. The return value is the
        ' function's default of 0.
        For i = 1 To 5
            SendLEDOn()
            Wait(250)
            SendLEDOff()
            Wait(250)
        Next
    End Function


    Public Overrides Function AESEBU(Optional ByVal displayError As Boolean = False) As Boolean
        Return _aesOn
    End Function

    Public Overrides Function SwitchAESEBU(ByVal AESEBUOn As Boolean) As Boolean
        ' Without a controller only the cached flag changes, so a later poll cannot overwrite it.
        If _CommController Is Nothing Then
            _aesOn = AESEBUOn
            Return True
        End If
        EnableSevenSegmentDots()
        ' Older boards restart on the switch. Restarts are ignored until AcceptRestarts runs on a
        ' pool thread, and the caller waits 6000 ms after sending.
        If Not IsNewBoard(0) Then
            _ignoreRestarts = True
            Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf AcceptRestarts, Nothing)
        End If
        If AESEBUOn Then
            _CommController.IconyxComm.SwitchCalriLixToAES(MacAddress, 0)
        Else
            _CommController.IconyxComm.SwitchAESToCalriLix(MacAddress, 0)
        End If

        If Not IsNewBoard(0) Then
            Wait(6000)
        End If
        ' The flag is set after the switch so that the next poll, seeing no change, does not react
        ' a second time.
        _aesOn = AESEBUOn
        Return True
    End Function


    ''' <summary>
    ''' Reads the model of the amp
    ''' </summary>
    ''' <remarks>Sets the array type and the offsets.</remarks>
    Public Overrides Sub ReadModel()
        MyBase.ReadModel()
        ' Unlisted model names leave the array type as it was. Iconyx models also depend on
        ' AmpModel.
        Select Case SpeakerModel
            Case "ICLive", "ICL-F"
                _Array.ArrayType = RHArrayType.ICLive8
            Case "Iconyx", "Iconyx-II"
                Select Case AmpModel
                    Case "IC16/8R"
                        _Array.ArrayType = RHArrayType.IC168
                    Case "ICR"
                        _Array.ArrayType = RHArrayType.IC8
                End Select

            Case "ICSquare", "ICSquared"
                _Array.ArrayType = RHArrayType.ICSquared8
            Case "ICL-LM", "ICL-LM-F"
                _Array.ArrayType = RHArrayType.ICLLM8
        End Select

        ' Characters 1–4 of DSPversion are parsed, so the string must have at least five
        ' characters or Substring throws. For example, if those characters are "2.05", the full
        ' parse is 2.05, which is at least 2.0 and below 2.13, so the new ducker and digital
        ' offsets are used.
        Dim Version As Double = Utils.ParseDouble(DSPversion.Substring(1, 4))
        If Version >= 1.2 Then
            If (Utils.ParseDouble(DSPversion.Remove(0, 1)) >= 2.0) And Version < 2.13 Then
                _Ducker = New CNewDucker(Me)
                setAllDigitalOffsets()
            Else
                setOffsets()
            End If
        Else
            setLegacyOffsets()
        End If
    End Sub

    Protected Overrides Sub CalcMaxDelay()
        ' The per-chip delay limit halves as the rate doubles: 170 at 48 kHz and 85 at 96 kHz. The
        ' user delay is then reread against it.
        _MaxDelayForChipChannel = CType((170 / (SampleRate / 48000)), UInt16)
        UserDelay.ReadAllValues()
    End Sub

    Public ReadOnly Property RHArray() As RHArray Implements IIconyx.RHArray
        Get
            Return _Array
        End Get
    End Property


    Private Function SilentSaveToDSP() As FirmwareJobProgress
        ' The audio test router is set before the save, and the SNMP set queue is drained by
        ' polling every 50 ms so that pending writes reach the device first.
        _AudioTestSelect(1) = 1
        _AudioTestSelect.WriteRouter()
        While Not _CommController.SetSNMPQueueEmpty
            Wait(50)
        End While
        ' Failure to disable the dots is ignored, so the silent save still goes ahead, with errors
        ' suppressed through the False argument.
        Try

            DisableSevenSegmentDots()

        Catch
        End Try
        Return MyBase.SaveToDSP(False)
    End Function

    Public Overrides Function SaveToDSP(Optional ByVal showError As Boolean = False) As FirmwareJobProgress
        _AudioTestSelect(1) = 1
        _AudioTestSelect.WriteRouter()
        While Not _CommController.SetSNMPQueueEmpty
            Wait(50)
        End While
        Try
            ' Each column's seven-segment default is saved before the dots are enabled. Any
            ' exception here is swallowed so that the base save always runs.
            For i As Byte = 0 To CByte(_Drivers / 8 - 1)
                _CommController.IconyxComm.SaveSevenSegDefault(MacAddress(), i)
            Next
            EnableSevenSegmentDots()
        Catch
        End Try
        Return MyBase.SaveToDSP(showError)
    End Function
End Class
