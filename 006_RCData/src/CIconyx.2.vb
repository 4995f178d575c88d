' Saves and restores an Iconyx amp's project state as XML, and polls each of its driver boards for
' hardware status. WriteProjectStats nests each DSP block's Write_Stats output in a named element
' and stores the hardware blobs and presets as BinHex. ReadProjectStats and ReadProjectElement
' read that layout back, and ReadProjectElement handles the hardware and preset elements itself.
' FetchHardwareStatus holds AutoResetEvent for a whole poll and brackets each IconyxComm call with
' WaitOne and Release. It updates the shared fields, raising change events, from one status packet
' per board of eight drivers.
Imports PacketDotNet
Imports IconyxCommunication
Imports System.Threading
Imports System.Xml

Partial Public Class CIconyx
    Inherits CAmp

    ''' <summary>
    ''' Writes one Amp element that ReadProjectElement can read back. Any exception returns False
    ''' instead of propagating, and whatever was already written stays in the output.
    ''' </summary>
    Public Overrides Function WriteProjectStats(ByRef outfile As System.Xml.XmlWriter) As Boolean
        Dim x As Integer, y As Integer, z As Integer, i As Integer, j As Integer
        Dim preset As IIconyx.PresetData, bb() As Byte

        Try
            outfile.WriteStartElement("Amp")
            ' VB turns the Boolean into the text "True" for the attribute value.
            outfile.WriteAttributeString("isIC", True)
            outfile.WriteAttributeString("model", UnitModel)
            outfile.WriteAttributeString("version", DSPversion)
            outfile.WriteAttributeString("drivers", [Drivers])
            outfile.WriteElementString("MAC", MACAddress(0))
            outfile.WriteElementString("name", Name)
            outfile.WriteElementString("location", Location)
            outfile.WriteElementString("locationX", FormLocation.X)
            outfile.WriteElementString("locationY", FormLocation.Y)
            outfile.WriteStartElement("maininput")
            _MainInputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("cnoutput")
            _CNOutputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("sinetest")
            _SineTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("pinktest")
            _PinkTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("usergain")
            _UserGain.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteElementString("outvolume", _DACvol)
            outfile.WriteStartElement("userdelay")
            _UserDelay.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteElementString("delayleft", _DelayChipLeft.ToString)
            outfile.WriteElementString("delayright", _DelayChipRight.ToString)
            outfile.WriteStartElement("userducker")
            _Ducker.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userhighpass")
            _UserHighPass.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userlowpass")
            _UserLowPass.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("usercompressor")
            _UserCompressor.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("usermakeupgain")
            _PostBypassGain.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userhighshelf")
            _UserHighShelf.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userlowshelf")
            _UserLowShelf.Write_Stats(outfile)
            outfile.WriteEndElement()
            ' Writes the eight equalizer bands as userequalizer1 through userequalizer8.
            For x = 0 To 7
                outfile.WriteStartElement("userequalizer" & (x + 1).ToString)
                _UserEqualizer(x).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next
            outfile.WriteElementString("samplerate", SampleRate)
            outfile.WriteElementString("latency", CInt(Latency))
            outfile.WriteStartElement("txInfo")
            _TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("rxInfo")
            _RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteElementString("monitor", _isMonitor)

            ' Each hardware blob is written as BinHex and decoded again by FetchBytes in
            ' ReadProjectElement. A Nothing array makes bb.Length throw, so the method returns
            ' False.
            bb = HardwareDataFromFile
            outfile.WriteStartElement("hwdata1")
            outfile.WriteBinHex(bb, 0, bb.Length)
            outfile.WriteEndElement()
            bb = Nothing

            bb = HardwareExtraDataFromFile
            outfile.WriteStartElement("hwdata2")
            outfile.WriteBinHex(bb, 0, bb.Length)
            outfile.WriteEndElement()
            bb = Nothing

            bb = HardwareFPDataFromFile
            outfile.WriteStartElement("hwdata3")
            outfile.WriteBinHex(bb, 0, bb.Length)
            outfile.WriteEndElement()

            outfile.WriteStartElement("presets")
            For Each preset In _presetsRawMetadata
                ' Skips every location that is a multiple of 10. On models whose AmpModel contains
                ' "ICLive", it also skips locations below 30 that end in 1 to 3. For example, 10
                ' is always skipped, 12 is skipped on ICLive, and 14 and 32 are written. And binds
                ' tighter than Or, so the ICLive checks are grouped as one term.
                If preset.MemoryLocation Mod 10 = 0 Or (AmpModel.Contains("ICLive") And preset.MemoryLocation Mod 10 < 4 And preset.MemoryLocation < 30) Then
                    Continue For
                End If
                outfile.WriteStartElement("preset")
                outfile.WriteElementString("location", preset.MemoryLocation.ToString)
                ' Blocks are numbered from 1 in list order. ReadProjectElement matches only on the
                ' hwdata and dspdata prefixes, so the order is what keeps the lists aligned on
                ' reload.
                For x = 0 To preset.FIRMetaData.Count - 1
                    outfile.WriteStartElement("hwdata" & (x + 1).ToString)
                    outfile.WriteBinHex(preset.FIRMetaData.Item(x), 0, preset.FIRMetaData.Item(x).Length)
                    outfile.WriteEndElement()
                Next
                For x = 0 To preset.DSPData.Count - 1
                    outfile.WriteStartElement("dspdata" & (x + 1).ToString)
                    outfile.WriteBinHex(preset.DSPData.Item(x), 0, preset.DSPData.Item(x).Length)
                    outfile.WriteEndElement()
                Next
                outfile.WriteEndElement()
            Next
            outfile.WriteEndElement()

            outfile.WriteEndElement()
        Catch q As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reads back what WriteProjectStats wrote: the driver count from the Amp element, then its
    ''' children as CAmp reads them.
    ''' </summary>
    Public Overrides Function ReadProjectStats(ByRef infile As System.Xml.XmlReader) As Boolean
        Drivers = CInt(infile.GetAttribute("drivers"))
        Return MyBase.ReadProjectStats(infile)
    End Function

    ''' <summary>
    ''' Reads the hardware data and the presets into the copies kept from the project; other
    ''' elements as CAmp reads them.
    ''' </summary>
    Protected Overrides Function ReadProjectElement(ByRef infile As System.Xml.XmlReader) As Boolean
        ' A matched name returns True, meaning the element was consumed here. Any other name is
        ' passed on to CAmp.
        Select Case infile.Name
            Case "hwdata1" : _hwDataFromFile = FetchBytes(infile.ReadString)
            Case "hwdata2" : _hwExtraFromFile = FetchBytes(infile.ReadString)
            Case "hwdata3" : _hwFPFromFile = FetchBytes(infile.ReadString)
            Case "presets"
                Dim presets As New XmlDocument
                ' Once the subtree is read, infile is left on the end tag of presets.
                Using subtree As XmlReader = infile.ReadSubtree
                    presets.Load(subtree)
                End Using
                ' Clears the list before filling it, so the project's presets replace the current
                ' ones instead of adding to them.
                _presetsRawMetadata.Clear()
                For Each node As XmlNode In presets.DocumentElement.ChildNodes
                    Dim preset As New IIconyx.PresetData
                    preset.MemoryLocation = CInt(FetchValue(node, "location"))
                    preset.FIRMetaData = New List(Of Byte())
                    preset.DSPData = New List(Of Byte())
                    For Each data As XmlNode In node.ChildNodes
                        ' The same child goes to a list only when its name starts with hwdata or
                        ' dspdata. Other children, such as location, are ignored by this loop.
                        If data.Name.StartsWith("hwdata") Then preset.FIRMetaData.Add(FetchBytes(data.InnerText))
                        If data.Name.StartsWith("dspdata") Then preset.DSPData.Add(FetchBytes(data.InnerText))
                    Next
                    _presetsRawMetadata.Add(preset)
                Next
            Case Else
                Return MyBase.ReadProjectElement(infile)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' This override and the three meter readers below have empty bodies, so calls to them through
    ''' CAmp do nothing for this type.
    ''' </summary>
    Protected Overrides Sub CheckBlown()
    End Sub

    Protected Overrides Sub ReadVoltMeters(ByVal state As Object)
    End Sub


    Protected Overrides Sub ReadCurrentMeters(ByVal state As Object)
    End Sub

    Protected Overrides Sub ReadFeedbackMeters(ByVal state As Object)
    End Sub

    ''' <summary>
    ''' Accepts only a non-null packet of 37, 43 or 44 bytes with &amp;HAA at indexes 0, 6 and 13
    ''' and &amp;HCC at 5, 12 and 18. The length test comes first through AndAlso, so the index
    ''' reads never run past the end.
    ''' </summary>
    Private Function isValidHardwareStatus(ByRef status() As Byte)
        If Not status Is Nothing AndAlso (status.Length = 37 Or status.Length = 43 Or status.Length = 44) _
            AndAlso (status(0) = &HAA And status(5) = &HCC And status(6) = &HAA And status(12) = &HCC And status(13) = &HAA And status(18) = &HCC) Then
            Return True
        End If
        Return False
    End Function

    Protected Sub FetchHardwareStatus()
        Dim status() As Byte, x As Byte, power As Boolean
        Dim currGain As Double, delay As Double, delay2 As Double
        Dim faults As Byte, supTemp As Integer, channelTemp As Integer, chan As Byte, tempMax As Integer
        Dim nIndex As Integer, smallValue As Int16, smallValue2 As Int16, tempRaw As Byte
        Dim clockValue As Byte, tempValue As Byte, tempBoolVal As Boolean, defGainVal As Boolean
        Dim statusByte As Byte, bitValue As Boolean, masterSln As Boolean
        Dim i As Integer


        ' Only one poll runs at a time. The event is set again on the early exit below, at the end
        ' of the Try or in the Catch.
        Try : AutoResetEvent.WaitOne() : Catch : End Try

        ' With no controller, the poll releases the event and exits at once, so the next poll is
        ' not blocked.
        If Equals(_CommController, Nothing) Then AutoResetEvent.Set() : Exit Sub

        Try
            ' Polls one board per eight drivers, using Math.Round's round-half-to-even. For
            ' example, 16 drivers gives 1, so boards 0 and 1 are polled. 12 drivers gives 0.5,
            ' which rounds to 0, so only board 0 is polled. 20 drivers gives 1.5, which rounds to
            ' 2, so boards 0 to 2 are polled.
            For x = 0 To Math.Round(Drivers / 8 - 1)

                WaitOne()
                status = _CommController.IconyxComm.FetchHardwareStatus(MACAddress(0), x)
                Release()

                If isValidHardwareStatus(status) Then

                    bitValue = False
                    ' Only board 0's packet sets the amp-wide state: mute, pad, power, alarm,
                    ' display, gain, AES, delay and reset causes.
                    If x = 0 Then
                        statusByte = status(4)
                        ' Each mask-and-shift gives 0 or 1, and assigning it to a Boolean makes
                        ' any nonzero value True.
                        bitValue = (statusByte And &H1) >> 0
                        ' One mute bit sets all three _Mutes entries. The event is raised only
                        ' when the bit differs from the cached value.
                        If bitValue <> _Mutes(0) Then
                            _Mutes(0) = bitValue
                            _Mutes(1) = bitValue
                            _Mutes(2) = bitValue
                            RaiseMuteAllSwitch(_Mutes(0))
                        End If
                        bitValue = (statusByte And &H2) >> 1
                        If bitValue <> _Pad Then
                            _Pad = bitValue
                            RaisePadSwitch(_Pad)
                        End If
                        bitValue = (statusByte And &H4) >> 2
                        If _Power <> bitValue Then
                            _Power = bitValue
                            RaisePowerSwitch(_Power)
                        End If
                        bitValue = (statusByte And &H8) >> 3
                        If _FaultOn <> bitValue Then _FaultOn = bitValue
                        ' Bit 6 means NotConnected and takes priority. Otherwise bit 5 selects
                        ' High or Low. For example, &H20 gives High, &H60 gives NotConnected and
                        ' &H00 gives Low.
                        bitValue = (statusByte And &H40) >> 6
                        If Not bitValue Then
                            bitValue = (statusByte And &H20) >> 5
                            If bitValue Then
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
                        Else
                            If _AlarmStatus <> IAmp.AlarmStatus.NotConnected Then
                                _AlarmStatus = IAmp.AlarmStatus.NotConnected
                                RaiseAlarmStatus(_AlarmStatus)
                            End If
                        End If
                        bitValue = (statusByte And &H80) >> 7
                        If _buttonLock <> bitValue Then _buttonLock = bitValue

                        ' Only the last decimal digit is kept, so a byte of 23 shows 3.
                        nIndex = Convert.ToInt32(status(22) Mod 10)
                        If _sevenSegDisplayNum <> nIndex Then
                            _sevenSegDisplayNum = nIndex
                            RaiseEvent SevenSegNumChanged(_sevenSegDisplayNum)
                        End If

                        bitValue = (status(17) And &H80) >> 7
                        If _UserGain.PolarityInverted <> bitValue Then _UserGain.PolarityInverted = bitValue

                        ' Gain is half a step per count around 200. For example, 200 gives 0, 180
                        ' gives -10 and 2 gives -99, which is changed to -100. That makes bytes 0
                        ' and 2 read the same.
                        currGain = 0.5 * (status(3) - 200)
                        If currGain = -99 Then currGain = -100
                        If currGain <> _UserGain.Value Then
                            _UserGain.Value = currGain
                            RaiseGainEvent()
                        End If

                        ' sigPres is a field, not a local. Board 0 is polled first, so a valid
                        ' board-0 packet sets it before the other boards reach the supply check
                        ' below. Otherwise the value from an earlier poll is used.
                        sigPres = (status(17) And &H20) >> 5

                        bitValue = (status(17) And &H4) >> 2
                        statusByte = status(17)
                        If _aesOn <> bitValue Then
                            _aesOn = bitValue
                            ' A change in the AES bit starts the pull thread unless a sync is
                            ' already running.
                            If Not Syncing Then StartPullThread()
                        End If

                        ' Bytes 8-9 (right) and 10-11 (left) are big-endian sample counts, divided
                        ' by samples per millisecond. For example, at 48000 Hz the bytes &H01,&HE0
                        ' give 480 / 48 = 10.
                        delay2 = 0.0
                        delay2 += status(8)
                        delay2 = CLng(delay2) << 8
                        delay2 += status(9)

                        delay = 0.0
                        delay += status(10)
                        delay = CLng(delay) << 8
                        delay += status(11)

                        delay2 = delay2 / (SampleRate / 1000)
                        delay = delay / (SampleRate / 1000)

                        If _DelayChipLeft <> delay Then _DelayChipLeft = CUShort(delay)
                        If _DelayChipRight <> delay2 Then _DelayChipRight = CUShort(delay2)

                        ' When the sum changes, the total gets an extra 1.375 if either chip delay
                        ' is nonzero, and is capped at the user maximum plus twice the per-chip
                        ' maximum. For example, a user delay of 5 with chip delays of 10 and 0
                        ' gives 16.375.
                        If TotalDelay <> _UserDelay.Value + _DelayChipLeft + _DelayChipRight Then
                            TotalDelay = _UserDelay.Value + _DelayChipLeft + _DelayChipRight
                            If _DelayChipLeft > 0 Or _DelayChipRight > 0 Then TotalDelay += 1.375
                            If TotalDelay > _UserDelay.Max + (_MaxDelayForChipChannel * 2) Then
                                TotalDelay = _UserDelay.Max + (_MaxDelayForChipChannel * 2)
                            End If
                        End If

                        bitValue = (status(17) And &H10) >> 4
                        If _DefaultFaultOn <> bitValue Then _DefaultFaultOn = bitValue

                        bitValue = (status(17) And &H1) >> 0
                        If _rotaryConnected <> bitValue Then
                            _rotaryConnected = bitValue
                            RaiseRotaryChanged()
                        End If

                        ' Bytes 40 and 41 are read only when the packet is 43 or 44 bytes long.
                        If status.Length >= 43 Then
                            clockValue = status(40)
                            If _lastPresetLoaded <> clockValue Then
                                _lastPresetLoaded = clockValue
                            End If
                            faults = status(41)
                            bitValue = (faults And &H2) >> 1
                            If bitValue <> _sevenSegDisplayOn Then
                                _sevenSegDisplayOn = bitValue
                            End If
                            bitValue = (faults And &H4) >> 2
                            If bitValue <> _sevenSegDotsOn Then
                                _sevenSegDotsOn = bitValue
                                ' The pull thread starts only when the dots turn off and no sync
                                ' is running.
                                If Not _sevenSegDotsOn And Not Syncing Then StartPullThread()
                            End If
                        End If

                        ' Byte 42 exists only in 44-byte packets. An odd value flags a reset, and
                        ' the lowest set bit among bits 1 to 6 picks the one cause raised. For
                        ' example, &H05 raises MissingClock, while &H01 alone raises nothing.
                        If status.Length >= 44 Then
                            tempValue = status(42)
                            If tempValue Mod 2 = 1 Then
                                tempBoolVal = True
                                If tempBoolVal = CBool((tempValue And &H2) >> 1) Then
                                    RaiseEvent ResetOccurred(IIconyx.ResetCause.PowerOn)
                                ElseIf tempBoolVal = CBool((tempValue And &H4) >> 2) Then
                                    RaiseEvent ResetOccurred(IIconyx.ResetCause.MissingClock)
                                ElseIf tempBoolVal = CBool((tempValue And &H8) >> 3) Then
                                    RaiseEvent ResetOccurred(IIconyx.ResetCause.WatchDog)
                                ElseIf tempBoolVal = CBool((tempValue And &H10) >> 4) Then
                                    RaiseEvent ResetOccurred(IIconyx.ResetCause.SoftwareReset)
                                ElseIf tempBoolVal = CBool((tempValue And &H20) >> 5) Then
                                    RaiseEvent ResetOccurred(IIconyx.ResetCause.Comparator)
                                ElseIf tempBoolVal = CBool((tempValue And &H40) >> 6) Then
                                    RaiseEvent ResetOccurred(IIconyx.ResetCause.ConvertStartResetSource)
                                End If
                            End If
                        End If

                    Else
                        statusByte = status(4)
                        bitValue = (statusByte And &H1) >> 0
                        If bitValue Then
                            WaitOne()
                            _CommController.IconyxComm.ToggleMute(MACAddress(0), x)
                            Release()
                        End If
                        bitValue = (statusByte And &H2) >> 1
                        If bitValue Then
                            WaitOne()
                            _CommController.IconyxComm.ToggleInputPad(MACAddress(0), x)
                            Release()
                        End If
                    End If

                    ' From here on the code runs for every valid packet, whatever the board.
                    bitValue = (status(4) And &H10) >> 4
                    If _LEDs(x) <> bitValue Then _LEDs(x) = bitValue

                    ' Supply-fault flags come from bits 0 to 4 of byte 23 and are updated only
                    ' while sigPres is set. The error and new-board bits from the same byte are
                    ' always updated.
                    If sigPres Then
                        statusByte = status(23)
                        _fiveVoltBad(x) = (statusByte And &H1)
                        _plusTwelveVoltBad(x) = (statusByte And &H2) >> 1
                        _plusOneEightVoltBad(x) = (statusByte And &H4) >> 2
                        _minusTwelveBad(x) = (statusByte And &H8) >> 3
                        _plusThreePointThreeBad(x) = (statusByte And &H10) >> 4
                    End If

                    _nError(x) = (status(23) And &H80) >> 7
                    _isNewBoard(x) = (status(23) And &H40) >> 6

                    ' This is a single shared field, so the last valid board in the loop decides
                    ' its value.
                    defGainVal = (status(17) And &H2) >> 1
                    If _sevenSegDefaultOn <> defGainVal Then
                        _sevenSegDefaultOn = defGainVal
                    End If

                    If status.Length >= 43 Then
                        masterSln = (status(41) And &H8) >> 3
                        If _masterSlavePinHigh(x) <> masterSln Then
                            _masterSlavePinHigh(x) = masterSln
                        End If
                    End If

                    ' Each bit of byte 16 is one channel's open-coil flag, stored at index
                    ' x*8+chan. For example, &H09 marks channels 0 and 3. When TrustOpenCoil is
                    ' off, every flag is cleared. When it is on but the board or band checks fail,
                    ' the previous flag is kept.
                    statusByte = status(16)
                    For chan = 0 To 7

                        If Not TrustOpenCoil Then
                            _driverOpenStatus(x * 8 + chan) = False
                        Else
                            tempBoolVal = False
                            ' When _testing is set, only the board with that index is checked.
                            ' Otherwise every board is checked if SomethingPresent is True or the
                            ' model starts with ICSquared.
                            If _testing > -1 Then
                                If CByte(_testing) = x Then tempBoolVal = True
                            Else
                                tempBoolVal = SomethingPresent Or AmpModel.StartsWith("ICSquared")
                            End If

                            ' Channels 0 to 4 are gated by _careOpenCoilLow and channels 5 to 7 by
                            ' _careOpenCoilHigh. ICSquared models ignore both settings.
                            If tempBoolVal AndAlso ((chan < 5 And _careOpenCoilLow) Or (chan > 4 And _careOpenCoilHigh) Or AmpModel.StartsWith("ICSquared")) Then
                                _driverOpenStatus(x * 8 + chan) = ((statusByte >> (chan And 7) And 1) <> 0)
                            End If
                        End If
                    Next

                    channelTemp = 0
                    supTemp = 0

                    ' Square arrays scale single bytes by 330/256, so 128 gives 165. Other arrays
                    ' use 16-bit big-endian values in the formula (raw*2.4/1024*1000+500)/10. For
                    ' example, a raw value of 100 gives 73.4375, which is stored as 73.
                    If RHArray.ArrayTypeStr.Contains("Square") Then
                        tempValue = status(28)
                        supTemp = tempValue * 330 / 256
                        tempRaw = status(29)
                        channelTemp = tempRaw * 330 / 256
                        ' Readings of 370 or more are dropped, and the previous temperature is
                        ' kept.
                        If channelTemp < 370 Then
                            _temperatures(x) = channelTemp
                            _temperaturesRaw(x) = tempRaw
                        End If
                        If supTemp < 370 Then
                            _supplyTemps(x) = supTemp
                        End If
                    Else
                        smallValue = (CShort(status(28)) << 8) + status(29)
                        channelTemp = CInt((((CType(smallValue, Int32) * 2.4) / 1024.0 * 1000.0) + 500.0) / 10.0)
                        smallValue2 = (CShort(status(34)) << 8) + status(35)
                        supTemp = CInt((((CType(smallValue2, Int32) * 2.4) / 1024.0 * 1000.0) + 500.0) / 10.0)

                        If channelTemp < 370 Then
                            _temperatures(x) = channelTemp
                            _temperaturesRaw(x) = smallValue
                        End If
                        If supTemp < 370 Then
                            _supplyTemps(x) = supTemp
                        End If
                    End If

                    ' Any nonzero miss count, including the -30 set after a reported problem,
                    ' means the next valid packet raises ColumnCommOK.
                    If _missedStatus(x) <> 0 Then
                        _missedStatus(x) = 0
                        _commError(x) = False
                        RaiseEvent ColumnCommOK(x)
                    End If

                Else
                    ' After 30 failed polls in a row, the board is flagged and ColumnCommProblem
                    ' is raised. The counter then restarts at -30, so 60 more failures pass before
                    ' the next report. The serial format, 57600 baud, device entry and serial MACs
                    ' are then set again.
                    _missedStatus(x) += 1
                    If _missedStatus(x) >= 30 Then
                        _commError(x) = True
                        RaiseEvent ColumnCommProblem(x)
                        _missedStatus(x) = -30

                        EnforceSerialFormat()
                        EnforceSerialBaudRate(57600)

                        Me.CommController.IconyxComm.AddDevice(MACAddress(0))
                        SetSerialMACs(Me.CommController.SerialAdapterMAC)
                    End If
                End If
            Next

            ' The amp temperature is the highest stored channel temperature across all boards, and
            ' an event is raised only when it changes.
            tempMax = _temperatures(0)
            For i = 0 To _temperatures.Length - 1
                If _temperatures(i) > tempMax Then tempMax = _temperatures(i)
            Next

            If tempMax <> _Temp Then
                _Temp = tempMax
                RaiseTempChanged()
            End If

            ' Runs once per poll, after every board has been handled.
            ReadPresenceRaiseOpenDriverReady()

            AutoResetEvent.Set()
        Catch ex As Exception
            ' On any error the event and the comm lock are both released, so later polls are not
            ' left waiting. Errors raised while releasing them are ignored.
            Try
                AutoResetEvent.Set()
                Release()
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Reinterprets the Integer's bits as unsigned by formatting them as hex and parsing the hex
    ''' back. For example, -1 becomes "FFFFFFFF", which is 4294967295, and 5 stays 5.
    ''' </summary>
    Private Function IntToUInt(ByRef IntVal As Integer) As UInteger
        Dim firstByte As UInteger

        firstByte = Convert.ToUInt32(IntVal.ToString("X"), 16)

        Return firstByte
    End Function
End Class
