' Gives the number of audio channels a CobraNet bundle carries for a sample rate, latency and bit
' resolution, and holds the single-byte command and data values for traffic in each direction
' between the UI and the board, plus retry counts. The channel-count function reads none of the
' module's fields. Every byte field is parsed from two-digit hex text with base 16 when the module
' is first used, and stays a writable shared field rather than a constant. Because the module is
' Friend, its Public members are reachable only inside this assembly.
Imports System.Convert

''' <summary>
''' Holds all the serial protocol bullshit
''' </summary>
Friend Module SerialProtocol
    ''' <summary>
    ''' Walks three nested Select Case blocks: sample rate first, then latency, then resolution only
    ''' where the count depends on it. Any combination not matched falls out of every block to the
    ''' final Return -1, so a caller must treat a negative result as unsupported. Example: 96000
    ''' with FiveAndOneThird and TwentyBit reaches the innermost case and returns 4, while 44100
    ''' matches no rate and returns -1.
    ''' </summary>
    Public Function CNChannelsPerBundle(ByVal SampleRate As Integer, ByVal Latency As IAmp.LatencyType, ByVal BitResolution As IBundles.BitResolution) As Integer
        Select Case SampleRate
            Case 48000
                Select Case Latency
                    Case IAmp.LatencyType.FiveAndOneThird
                        ' At this rate and latency the resolution matters, so a value of 0, which
                        ' BitResolution never names because SixteenBit starts at 1, matches
                        ' neither case and ends at Return -1.
                        Select Case BitResolution
                            Case IBundles.BitResolution.TwentyFourBit
                                Return 7

                            Case IBundles.BitResolution.SixteenBit, IBundles.BitResolution.TwentyBit
                                Return 8
                        End Select
                    ' These two latencies return 8 without checking the resolution, so here even a
                    ' resolution of 0 yields 8 rather than -1.
                    Case IAmp.LatencyType.TwoAndTwoThirds
                        Return 8
                    Case IAmp.LatencyType.OneAndOneThird
                        Return 8
                End Select
            Case 96000
                Select Case Latency
                    Case IAmp.LatencyType.FiveAndOneThird
                        ' Higher resolution gives fewer channels at this setting: 24-bit gives 3,
                        ' 20-bit gives 4 and 16-bit gives 5, and any other value falls through to
                        ' -1.
                        Select Case BitResolution
                            Case IBundles.BitResolution.TwentyFourBit
                                Return 3

                            Case IBundles.BitResolution.TwentyBit
                                Return 4

                            Case IBundles.BitResolution.SixteenBit
                                Return 5
                        End Select
                    Case IAmp.LatencyType.TwoAndTwoThirds
                        ' Only 24-bit drops to 7 at this latency; 16-bit and 20-bit share 8, and
                        ' any other resolution falls through to -1.
                        Select Case BitResolution
                            Case IBundles.BitResolution.TwentyFourBit
                                Return 7
                            Case IBundles.BitResolution.SixteenBit, IBundles.BitResolution.TwentyBit
                                Return 8
                        End Select
                    Case IAmp.LatencyType.OneAndOneThird
                        Return 8
                End Select
        End Select
        ' Reached for an unknown rate, an unknown latency or an unmatched resolution, since none
        ' of the Select Case blocks has a Case Else that returns.
        Return -1
    End Function

    ' general protocol bytes
    Public Header As Byte = Convert.ToByte("aa", 16)
    ''' <summary>
    ''' Convert.ToByte with base 16 throws OverflowException for text beyond two hex digits and
    ''' FormatException for non-hex text, and a throw during this module's field initialization
    ''' surfaces as a TypeInitializationException on first access to any member.
    ''' </summary>
    Public Footer As Byte = Convert.ToByte("cc", 16)
    Public HeaderBL As Byte = Convert.ToByte("55", 16)

    ' transmit (UI to Board) commands
    Public SendAddressMute As Byte = Convert.ToByte("01", 16)
    ''' <summary>
    ''' These are Public fields, not Const, so any code in the assembly can reassign one and every
    ''' later reader sees the changed value.
    ''' </summary>
    Public SendAddressWink As Byte = Convert.ToByte("02", 16)
    Public SendAddressPower As Byte = Convert.ToByte("03", 16)
    Public SendAddressSampleRate As Byte = Convert.ToByte("04", 16)
    Public SendAddressDataMode As Byte = Convert.ToByte("05", 16)
    Public SendAddressSendPassword As Byte = Convert.ToByte("06", 16)
    Public SendAddressModelNum As Byte = Convert.ToByte("07", 16)
    Public SendAddressFetchPassword As Byte = Convert.ToByte("08", 16)
    Public SendAddressFetchStatus As Byte = Convert.ToByte("09", 16)
    ''' <summary>
    ''' FetchSerial parses the same text as FetchPassword, and other names below also share values,
    ''' so a byte cannot be mapped back to a single name in this table.
    ''' </summary>
    Public SendAddressFetchSerial As Byte = Convert.ToByte("08", 16)
    Public SendAddressSendGroups As Byte = Convert.ToByte("0a", 16)
    Public SendAddressFetchGroups As Byte = Convert.ToByte("0b", 16)
    Public SendAddressFetchGroups2 As Byte = Convert.ToByte("0c", 16)
    Public SendAddressDACvol As Byte = Convert.ToByte("88", 16)
    Public SendAddressFetchDACvol As Byte = Convert.ToByte("05", 16)
    Public SendAddressXLRmode As Byte = Convert.ToByte("0d", 16)
    Public SendAddressAssignRev As Byte = Convert.ToByte("0e", 16)
    Public SendAddressPad As Byte = Convert.ToByte("07", 16)
    Public SendAddressResetDSP As Byte = Convert.ToByte("07", 16)
    Public SendAddressFetchAlarm As Byte = Convert.ToByte("02", 16)
    Public SendAddressRelay As Byte = Convert.ToByte("07", 16)
    Public SendAddressDelay As Byte = Convert.ToByte("03", 16)
    Public SendAddressFetchDelay As Byte = Convert.ToByte("08", 16)
    Public SendAddressSaveDelay As Byte = Convert.ToByte("08", 16)
    ''' <summary>
    ''' The BL-named addresses reuse values of the other commands (StartBL and SampleRate both parse
    ''' "04"), so the address byte alone does not say which command is meant.
    ''' </summary>
    Public SendAddressStartBL As Byte = Convert.ToByte("04", 16)
    Public SendAddressBLStop As Byte = Convert.ToByte("01", 16)
    Public SendAddressBLVersion As Byte = Convert.ToByte("00", 16)
    Public SendAddressBLErase As Byte = Convert.ToByte("02", 16)
    Public SendAddressBLWrite As Byte = Convert.ToByte("03", 16)
    Public SendAddressBLJumpToCode As Byte = Convert.ToByte("04", 16)

    Public SendDataMute1On As Byte = Convert.ToByte("d0", 16)
    Public SendDataMute1Off As Byte = Convert.ToByte("d1", 16)
    Public SendDataMute2On As Byte = Convert.ToByte("d2", 16)
    Public SendDataMute2Off As Byte = Convert.ToByte("d3", 16)
    Public SendDataMute3On As Byte = Convert.ToByte("d4", 16)
    Public SendDataMute3Off As Byte = Convert.ToByte("d5", 16)
    Public SendDataMuteAllOn As Byte = Convert.ToByte("d6", 16)
    Public SendDataMuteAllOff As Byte = Convert.ToByte("d7", 16)
    ''' <summary>
    ''' LEDOn parses the same text as MuteAllOff, as do later pairs such as PowerOn and LEDOff, so
    ''' an equality test on a data byte cannot tell these names apart.
    ''' </summary>
    Public SendDataLEDOn As Byte = Convert.ToByte("d7", 16)
    Public SendDataWink As Byte = Convert.ToByte("d8", 16)
    Public SendDataLEDOff As Byte = Convert.ToByte("d9", 16)
    Public SendDataPowerOn As Byte = Convert.ToByte("d9", 16)
    Public SendDataPowerOff As Byte = Convert.ToByte("da", 16)
    Public SendDataPowerOffNoFlash As Byte = Convert.ToByte("db", 16)
    Public SendDataSampleRate48 As Byte = Convert.ToByte("db", 16)
    Public SendDataSampleRate96 As Byte = Convert.ToByte("dc", 16)
    Public SendDataDMLeftJust As Byte = Convert.ToByte("dc", 16)
    Public SendDataDMi2s As Byte = Convert.ToByte("dd", 16)
    Public SendDataModelNum As Byte = Convert.ToByte("de", 16)
    Public SendDataFetchSerial As Byte = Convert.ToByte("de", 16)
    Public SendDataFetchPassword As Byte = Convert.ToByte("df", 16)
    Public SendDataFetchStatus As Byte = Convert.ToByte("e0", 16)
    Public SendDataFetchGroups As Byte = Convert.ToByte("e1", 16)
    Public SendDataFetchGroups2 As Byte = Convert.ToByte("e2", 16)
    Public SendDataFetchDACvol As Byte = Convert.ToByte("dd", 16)
    Public SendDataSaveDACvol As Byte = Convert.ToByte("de", 16)
    Public SendDataInputmodeAESEBU As Byte = Convert.ToByte("e3", 16)
    Public SendDataInputmodeAnalog As Byte = Convert.ToByte("e4", 16)
    Public SendDataTogglePad As Byte = Convert.ToByte("de", 16)
    Public SendDataResetDSP As Byte = Convert.ToByte("df", 16)
    Public SendDataFetchAlarm As Byte = Convert.ToByte("da", 16)
    Public SendDataToggleRelay As Byte = Convert.ToByte("e0", 16)
    Public SendDataFetchRelay As Byte = Convert.ToByte("e1", 16)
    Public SendDataFetchDelay As Byte = Convert.ToByte("e0", 16)
    Public SendDataSaveDelay As Byte = Convert.ToByte("e1", 16)
    Public SendDataBLStart As Byte = Convert.ToByte("dd", 16)
    Public SendDataBLEraseAll As Byte = Convert.ToByte("3a", 16)
    Public SendDataBLEraseApp As Byte = Convert.ToByte("30", 16)

    ' receive (board to UI) protocol
    Public RecvAddressTemp As Byte = Convert.ToByte("01", 16)
    Public RecvAddressPower As Byte = Convert.ToByte("02", 16)
    Public RecvAddressPowerSense As Byte = Convert.ToByte("03", 16)
    Public RecvAddressSampleRate As Byte = Convert.ToByte("04", 16)
    Public RecvAddressMute As Byte = Convert.ToByte("05", 16)
    Public RecvAddressMuteAll As Byte = Convert.ToByte("06", 16)
    Public RecvAddressADC As Byte = Convert.ToByte("07", 16)
    Public RecvAddressModelNum As Byte = Convert.ToByte("08", 16)
    Public RecvAddressFetchPassword As Byte = Convert.ToByte("09", 16)
    Public RecvAddressFetchSerial As Byte = Convert.ToByte("09", 16)
    Public RecvAddressStatus As Byte = Convert.ToByte("0a", 16)
    Public RecvAddressFetchGroups As Byte = Convert.ToByte("0b", 16)
    Public RecvAddressFetchGroups2 As Byte = Convert.ToByte("0c", 16)
    Public RecvAddressStartedUp As Byte = Convert.ToByte("0d", 16)
    Public RecvAddressDACvol As Byte = Convert.ToByte("0f", 16)
    Public RecvAddressDACFetch As Byte = Convert.ToByte("0e", 16)
    Public RecvAddressInputMode As Byte = Convert.ToByte("10", 16)
    Public RecvAddressPad As Byte = Convert.ToByte("11", 16)
    Public RecvAddressAlarm As Byte = Convert.ToByte("11", 16)
    Public RecvAddressFault As Byte = Convert.ToByte("11", 16)
    Public RecvAddressVolUp As Byte = Convert.ToByte("11", 16)
    Public RecvAddressBootCheckAck As Byte = Convert.ToByte("08", 16)
    Public RecvAddressBootFlashAck As Byte = Convert.ToByte("06", 16)
    Public RecvAddressBootVersion As Byte = Convert.ToByte("08", 16)
    Public RecvAddressFetchRelay As Byte = Convert.ToByte("12", 16)
    Public RecvAddressFetchDelay As Byte = Convert.ToByte("13", 16)
    Public RecvAddressDACvolThermal As Byte = Convert.ToByte("14", 16)

    Public RecvDataPwrOnHigh As Byte = Convert.ToByte("a0", 16)
    Public RecvDataPwrOnLow As Byte = Convert.ToByte("a1", 16)
    Public RecvDataAllMuteTogether As Byte = Convert.ToByte("a3", 16)
    Public RecvDataSampleRate48k As Byte = Convert.ToByte("a4", 16)
    Public RecvDataSampleRate96k As Byte = Convert.ToByte("a5", 16)
    Public RecvDataMute1On As Byte = Convert.ToByte("a6", 16)
    Public RecvDataMute1Off As Byte = Convert.ToByte("a9", 16)
    Public RecvDataMute2On As Byte = Convert.ToByte("a7", 16)
    Public RecvDataMute2Off As Byte = Convert.ToByte("aa", 16)
    Public RecvDataMute3On As Byte = Convert.ToByte("a8", 16)
    Public RecvDataMute3Off As Byte = Convert.ToByte("ab", 16)
    Public RecvDataMuteAllOn As Byte = Convert.ToByte("ac", 16)
    Public RecvDataMuteAllOff As Byte = Convert.ToByte("ad", 16)
    ''' <summary>
    ''' ADCOverload parses the same text as MuteAllOff just above, so the two data values are equal.
    ''' </summary>
    Public RecvDataADCOverload As Byte = Convert.ToByte("ad", 16)
    Public RecvDataADCOverloadStop As Byte = Convert.ToByte("ae", 16)
    Public RecvDataInputModeAESEBU As Byte = Convert.ToByte("b8", 16)
    Public RecvDataInputModeAnalog As Byte = Convert.ToByte("b9", 16)
    Public RecvDataPadOn As Byte = Convert.ToByte("bb", 16)
    Public RecvDataPadOff As Byte = Convert.ToByte("bc", 16)
    Public RecvDataFaultOn As Byte = Convert.ToByte("d0", 16)
    Public RecvDataFaultOff As Byte = Convert.ToByte("d1", 16)
    Public RecvDataFetchAlarmNotConnected As Byte = Convert.ToByte("d2", 16)
    Public RecvDataFetchAlarmHigh As Byte = Convert.ToByte("d3", 16)
    Public RecvDataFetchAlarmLow As Byte = Convert.ToByte("d4", 16)
    Public RecvDataAlarmHigh As Byte = Convert.ToByte("be", 16)
    Public RecvDataAlarmLow As Byte = Convert.ToByte("bd", 16)
    Public RecvDataVolUp As Byte = Convert.ToByte("dd", 16)
    Public RecvDataLFProtectOn As Byte = Convert.ToByte("d5", 16)
    Public RecvDataLFProtectOff As Byte = Convert.ToByte("d6", 16)
    Public RecvDataMFHFProtectOn As Byte = Convert.ToByte("d7", 16)
    Public RecvDataMFHFProtectOff As Byte = Convert.ToByte("d8", 16)
    Public RecvDataStartedUp As Byte = Convert.ToByte("b7", 16)

    Public Timeout As Integer = 60  'number of times to resend out the last packet in TX OBUF if we don't get a timely response back
    ''' <summary>
    ''' A count of attempts rather than a duration, held as a writable shared field like Timeout.
    ''' </summary>
    Public MaxDSPOnTries As Integer = 3

    ''' <summary>
    ''' Four spaces used in place of a tab character, so indentation built from it is four spaces
    ''' wide wherever the text is shown.
    ''' </summary>
    Public fakeTab As String = "    "
End Module
