''' <summary>
''' Holds the byte constants for this serial protocol, plus timing and retry settings, and a lookup
''' of channels per bundle. The constants fall into groups: header and footer markers, send
''' addresses and send data bytes, bootloader commands, and receive addresses and receive data
''' bytes. Each constant is a ReadOnly field set once, when the module is first used, by parsing a
''' two-digit hex string with Convert.ToByte(text, 16). Values are not unique, within a group or
''' across groups, so a byte compared against one name also matches every other name that has the
''' same value. CNChannelsPerBundle maps a sample rate, latency and bit resolution to a channel
''' count, and returns -1 when nothing matches.
''' </summary>
Module SerialProtocol
	'These are constants that apply to data sent across the serial port.
	'They will differ from models to model, but they are descibed in the protocol spreadsheet
	'that the FW and SW teams develop.   Their values should be kept in sync with that

	Public ReadOnly Timeout As Integer = 60 'time to wait in socket layer before failing
	Public ReadOnly MaxDSPOnTries As Integer = 3 'the number of times to try initial serial hello on startup

	''' <summary>
	''' Convert.ToByte with base 16 reads the text as hex, so "aa" gives 170 and the Footer's "cc"
	''' gives 204. A string that is not valid hex would throw while the module is being initialized,
	''' which would make the first access to any member of this module fail.
	''' </summary>
	Public ReadOnly Header As Byte = Convert.ToByte("aa", 16)
	Public ReadOnly Footer As Byte = Convert.ToByte("cc", 16)
	''' <summary>
	''' A separate start byte of 85 (0x55), kept apart from Header for the bootloader names.
	''' </summary>
	Public ReadOnly HeaderBL As Byte = Convert.ToByte("55", 16)

	''' <summary>
	''' Send addresses are reused. 0x07 is ModelNum, Pad, ResetDSP and Relay, and 0x08 is
	''' FetchPassword, FetchSerial, FetchDelay and SaveDelay. FetchDACvol shares 0x05 with DataMode.
	''' </summary>
	Public ReadOnly SendAddressMute As Byte = Convert.ToByte("01", 16)
	Public ReadOnly SendAddressWink As Byte = Convert.ToByte("02", 16)
	Public ReadOnly SendAddressPower As Byte = Convert.ToByte("03", 16)
	Public ReadOnly SendAddressSampleRate As Byte = Convert.ToByte("04", 16)
	Public ReadOnly SendAddressDataMode As Byte = Convert.ToByte("05", 16)
	Public ReadOnly SendAddressSendPassword As Byte = Convert.ToByte("06", 16)
	Public ReadOnly SendAddressModelNum As Byte = Convert.ToByte("07", 16)
	Public ReadOnly SendAddressFetchPassword As Byte = Convert.ToByte("08", 16)
	Public ReadOnly SendAddressFetchStatus As Byte = Convert.ToByte("09", 16)
	Public ReadOnly SendAddressFetchSerial As Byte = Convert.ToByte("08", 16)
	Public ReadOnly SendAddressSendGroups As Byte = Convert.ToByte("0a", 16)
	Public ReadOnly SendAddressFetchGroups As Byte = Convert.ToByte("0b", 16)
	Public ReadOnly SendAddressFetchGroups2 As Byte = Convert.ToByte("0c", 16)
	''' <summary>
	''' 0x88 sits well outside the 0x01 to 0x0e run used by the other addresses in this block.
	''' </summary>
	Public ReadOnly SendAddressDACvol As Byte = Convert.ToByte("88", 16)
	Public ReadOnly SendAddressFetchDACvol As Byte = Convert.ToByte("05", 16)
	Public ReadOnly SendAddressXLRmode As Byte = Convert.ToByte("0d", 16)
	Public ReadOnly SendAddressAssignRev As Byte = Convert.ToByte("0e", 16)

	''' <summary>
	''' This block repeats values already used above, for example 0x02 as Wink and 0x03 as Power, so
	''' the same byte names different things depending on which group the caller picks.
	''' </summary>
	Public ReadOnly SendAddressPad As Byte = Convert.ToByte("07", 16)
	Public ReadOnly SendAddressResetDSP As Byte = Convert.ToByte("07", 16)
	Public ReadOnly SendAddressFetchAlarm As Byte = Convert.ToByte("02", 16)
	Public ReadOnly SendAddressRelay As Byte = Convert.ToByte("07", 16)
	Public ReadOnly SendAddressDelay As Byte = Convert.ToByte("03", 16)
	Public ReadOnly SendAddressFetchDelay As Byte = Convert.ToByte("08", 16)
	Public ReadOnly SendAddressSaveDelay As Byte = Convert.ToByte("08", 16)

	''' <summary>
	''' StartBL and BLJumpToCode are both 0x04, and BLVersion is 0x00.
	''' </summary>
	Public ReadOnly SendAddressStartBL As Byte = Convert.ToByte("04", 16)
	Public ReadOnly SendAddressBLStop As Byte = Convert.ToByte("01", 16)
	Public ReadOnly SendAddressBLVersion As Byte = Convert.ToByte("00", 16)
	Public ReadOnly SendAddressBLErase As Byte = Convert.ToByte("02", 16)
	Public ReadOnly SendAddressBLWrite As Byte = Convert.ToByte("03", 16)
	Public ReadOnly SendAddressBLJumpToCode As Byte = Convert.ToByte("04", 16)

	''' <summary>
	''' Mute on and off bytes come in adjacent pairs starting at 0xD0. From 0xD7 onward,
	''' neighbouring names share a byte: MuteAllOff and LEDOn are both 0xD7, LEDOff and PowerOn are
	''' 0xD9, PowerOffNoFlash and SampleRate48 are 0xDB, and SampleRate96 and DMLeftJust are 0xDC.
	''' </summary>
	Public ReadOnly SendDataMute1On As Byte = Convert.ToByte("d0", 16)
	Public ReadOnly SendDataMute1Off As Byte = Convert.ToByte("d1", 16)
	Public ReadOnly SendDataMute2On As Byte = Convert.ToByte("d2", 16)
	Public ReadOnly SendDataMute2Off As Byte = Convert.ToByte("d3", 16)
	Public ReadOnly SendDataMute3On As Byte = Convert.ToByte("d4", 16)
	Public ReadOnly SendDataMute3Off As Byte = Convert.ToByte("d5", 16)
	Public ReadOnly SendDataMuteAllOn As Byte = Convert.ToByte("d6", 16)
	Public ReadOnly SendDataMuteAllOff As Byte = Convert.ToByte("d7", 16)
	Public ReadOnly SendDataLEDOn As Byte = Convert.ToByte("d7", 16)
	Public ReadOnly SendDataWink As Byte = Convert.ToByte("d8", 16)
	Public ReadOnly SendDataLEDOff As Byte = Convert.ToByte("d9", 16)
	Public ReadOnly SendDataPowerOn As Byte = Convert.ToByte("d9", 16)
	Public ReadOnly SendDataPowerOff As Byte = Convert.ToByte("da", 16)
	Public ReadOnly SendDataPowerOffNoFlash As Byte = Convert.ToByte("db", 16)
	Public ReadOnly SendDataSampleRate48 As Byte = Convert.ToByte("db", 16)
	Public ReadOnly SendDataSampleRate96 As Byte = Convert.ToByte("dc", 16)
	Public ReadOnly SendDataDMLeftJust As Byte = Convert.ToByte("dc", 16)
	Public ReadOnly SendDataDMi2s As Byte = Convert.ToByte("dd", 16)
	Public ReadOnly SendDataModelNum As Byte = Convert.ToByte("de", 16)
	Public ReadOnly SendDataFetchSerial As Byte = Convert.ToByte("de", 16)
	Public ReadOnly SendDataFetchPassword As Byte = Convert.ToByte("df", 16)
	Public ReadOnly SendDataFetchStatus As Byte = Convert.ToByte("e0", 16)
	Public ReadOnly SendDataFetchGroups As Byte = Convert.ToByte("e1", 16)
	Public ReadOnly SendDataFetchGroups2 As Byte = Convert.ToByte("e2", 16)
	Public ReadOnly SendDataFetchDACvol As Byte = Convert.ToByte("dd", 16)
	Public ReadOnly SendDataSaveDACvol As Byte = Convert.ToByte("de", 16)
	Public ReadOnly SendDataInputmodeAESEBU As Byte = Convert.ToByte("e3", 16)
	Public ReadOnly SendDataInputmodeAnalog As Byte = Convert.ToByte("e4", 16)

	''' <summary>
	''' These data bytes, 0xDA and 0xDE through 0xE1, all repeat values already assigned in the
	''' block above.
	''' </summary>
	Public ReadOnly SendDataTogglePad As Byte = Convert.ToByte("de", 16)
	Public ReadOnly SendDataResetDSP As Byte = Convert.ToByte("df", 16)
	Public ReadOnly SendDataFetchAlarm As Byte = Convert.ToByte("da", 16)
	Public ReadOnly SendDataToggleRelay As Byte = Convert.ToByte("e0", 16)
	Public ReadOnly SendDataFetchRelay As Byte = Convert.ToByte("e1", 16)
	Public ReadOnly SendDataFetchDelay As Byte = Convert.ToByte("e0", 16)
	Public ReadOnly SendDataSaveDelay As Byte = Convert.ToByte("e1", 16)

	''' <summary>
	''' BLEraseAll (0x3A) and BLEraseApp (0x30) lie outside the 0xD0 range used by the other send
	''' data bytes.
	''' </summary>
	Public ReadOnly SendDataBLStart As Byte = Convert.ToByte("dd", 16)
	Public ReadOnly SendDataBLEraseAll As Byte = Convert.ToByte("3a", 16)
	Public ReadOnly SendDataBLEraseApp As Byte = Convert.ToByte("30", 16)

	'receive addresses
	Public ReadOnly RecvAddressTemp As Byte = Convert.ToByte("01", 16)
	Public ReadOnly RecvAddressPower As Byte = Convert.ToByte("02", 16)
	Public ReadOnly RecvAddressPowerSense As Byte = Convert.ToByte("03", 16)
	Public ReadOnly RecvAddressSampleRate As Byte = Convert.ToByte("04", 16)
	Public ReadOnly RecvAddressMute As Byte = Convert.ToByte("05", 16)
	Public ReadOnly RecvAddressMuteAll As Byte = Convert.ToByte("06", 16)
	Public ReadOnly RecvAddressADC As Byte = Convert.ToByte("07", 16)
	Public ReadOnly RecvAddressModelNum As Byte = Convert.ToByte("08", 16)
	Public ReadOnly RecvAddressFetchPassword As Byte = Convert.ToByte("09", 16)
	Public ReadOnly RecvAddressFetchSerial As Byte = Convert.ToByte("09", 16)
	Public ReadOnly RecvAddressStatus As Byte = Convert.ToByte("0a", 16)
	Public ReadOnly RecvAddressFetchGroups As Byte = Convert.ToByte("0b", 16)
	Public ReadOnly RecvAddressFetchGroups2 As Byte = Convert.ToByte("0c", 16)
	Public ReadOnly RecvAddressStartedUp As Byte = Convert.ToByte("0d", 16)
	Public ReadOnly RecvAddressDACvol As Byte = Convert.ToByte("0f", 16)
	Public ReadOnly RecvAddressDACFetch As Byte = Convert.ToByte("0e", 16)
	Public ReadOnly RecvAddressInputMode As Byte = Convert.ToByte("10", 16)

	''' <summary>
	''' All four of these names are 0x11, so a received 0x11 equals each of them.
	''' </summary>
	Public ReadOnly RecvAddressPad As Byte = Convert.ToByte("11", 16)
	Public ReadOnly RecvAddressAlarm As Byte = Convert.ToByte("11", 16)
	Public ReadOnly RecvAddressFault As Byte = Convert.ToByte("11", 16)
	Public ReadOnly RecvAddressVolUp As Byte = Convert.ToByte("11", 16)
	'this is the volup command sent from the 4412 in response to a switch being pressed.  This contains the groups as well.

	Public ReadOnly RecvAddressBootCheckAck As Byte = Convert.ToByte("08", 16)
	Public ReadOnly RecvAddressBootFlashAck As Byte = Convert.ToByte("06", 16)
	Public ReadOnly RecvAddressBootVersion As Byte = Convert.ToByte("08", 16)

	''' <summary>
	''' These continue the numbering after 0x11, running 0x12, 0x13 and 0x14.
	''' </summary>
	Public ReadOnly RecvAddressFetchRelay As Byte = Convert.ToByte("12", 16)
	Public ReadOnly RecvAddressFetchDelay As Byte = Convert.ToByte("13", 16)
	Public ReadOnly RecvAddressDACvolThermal As Byte = Convert.ToByte("14", 16)


	''' <summary>
	''' Unlike the send data bytes, mute on values run 0xA6 to 0xA8 and off values run 0xA9 to 0xAB,
	''' rather than alternating. MuteAllOff and ADCOverload share 0xAD.
	''' </summary>
	Public ReadOnly RecvDataPwrOnHigh As Byte = Convert.ToByte("a0", 16)
	Public ReadOnly RecvDataPwrOnLow As Byte = Convert.ToByte("a1", 16)
	Public ReadOnly RecvDataAllMuteTogether As Byte = Convert.ToByte("a3", 16)
	Public ReadOnly RecvDataSampleRate48k As Byte = Convert.ToByte("a4", 16)
	Public ReadOnly RecvDataSampleRate96k As Byte = Convert.ToByte("a5", 16)
	Public ReadOnly RecvDataMute1On As Byte = Convert.ToByte("a6", 16)
	Public ReadOnly RecvDataMute1Off As Byte = Convert.ToByte("a9", 16)
	Public ReadOnly RecvDataMute2On As Byte = Convert.ToByte("a7", 16)
	Public ReadOnly RecvDataMute2Off As Byte = Convert.ToByte("aa", 16)
	Public ReadOnly RecvDataMute3On As Byte = Convert.ToByte("a8", 16)
	Public ReadOnly RecvDataMute3Off As Byte = Convert.ToByte("ab", 16)
	Public ReadOnly RecvDataMuteAllOn As Byte = Convert.ToByte("ac", 16)
	Public ReadOnly RecvDataMuteAllOff As Byte = Convert.ToByte("ad", 16)
	Public ReadOnly RecvDataADCOverload As Byte = Convert.ToByte("ad", 16)
	Public ReadOnly RecvDataADCOverloadStop As Byte = Convert.ToByte("ae", 16)
	Public ReadOnly RecvDataInputModeAESEBU As Byte = Convert.ToByte("b8", 16)
	Public ReadOnly RecvDataInputModeAnalog As Byte = Convert.ToByte("b9", 16)
	Public ReadOnly RecvDataPadOn As Byte = Convert.ToByte("bb", 16)
	Public ReadOnly RecvDataPadOff As Byte = Convert.ToByte("bc", 16)

	''' <summary>
	''' This block reuses 0xD0 to 0xD8, the same range as the send data bytes, so these values are
	''' only distinct from those by direction.
	''' </summary>
	Public ReadOnly RecvDataFaultOn As Byte = Convert.ToByte("d0", 16)
	Public ReadOnly RecvDataFaultOff As Byte = Convert.ToByte("d1", 16)
	Public ReadOnly RecvDataFetchAlarmNotConnected As Byte = Convert.ToByte("d2", 16)
	Public ReadOnly RecvDataFetchAlarmHigh As Byte = Convert.ToByte("d3", 16)
	Public ReadOnly RecvDataFetchAlarmLow As Byte = Convert.ToByte("d4", 16)
	''' <summary>
	''' AlarmHigh (0xBE) is numerically above AlarmLow (0xBD), while FetchAlarmHigh (0xD3) is below
	''' FetchAlarmLow (0xD4).
	''' </summary>
	Public ReadOnly RecvDataAlarmHigh As Byte = Convert.ToByte("be", 16)
	Public ReadOnly RecvDataAlarmLow As Byte = Convert.ToByte("bd", 16)
	Public ReadOnly RecvDataVolUp As Byte = Convert.ToByte("dd", 16)
	Public ReadOnly RecvDataLFProtectOn As Byte = Convert.ToByte("d5", 16)
	Public ReadOnly RecvDataLFProtectOff As Byte = Convert.ToByte("d6", 16)
	Public ReadOnly RecvDataMFHFProtectOn As Byte = Convert.ToByte("d7", 16)
	Public ReadOnly RecvDataMFHFProtectOff As Byte = Convert.ToByte("d8", 16)
	Public ReadOnly RecvDataStartedUp As Byte = Convert.ToByte("b7", 16)
	''' <summary>
	''' Four spaces.
	''' </summary>
	Public ReadOnly fakeTab As String = "    "

	''' <summary>
	''' A nested Select acts as a lookup table. Sample rate is checked first, then latency, and bit
	''' resolution only where the count depends on it. For example, 96000 with FiveAndOneThird and
	''' TwentyBit returns 4, and 48000 with TwoAndTwoThirds returns 8 whatever the resolution.
	''' </summary>
	Public Function CNChannelsPerBundle(ByVal SampleRate As Integer, ByVal Latency As IAmp.LatencyType, _
										ByVal BitResolution As IBundles.BitResolution) As Integer
		' Only exactly 48000 and 96000 are matched. Any other rate, such as 44100, skips every
		' case and reaches Return -1.
		Select Case SampleRate
			Case 48000
				Select Case Latency
					Case IAmp.LatencyType.FiveAndOneThird
						' At 48 kHz, bit resolution matters only for this latency. Sixteen-bit and
						' twenty-bit both give 8, and twenty-four-bit gives 7.
						Select Case BitResolution
							Case IBundles.BitResolution.SixteenBit
								Return 8
							Case IBundles.BitResolution.TwentyBit
								Return 8
							Case IBundles.BitResolution.TwentyFourBit
								Return 7
						End Select
					' The shorter latencies at 48 kHz give 8 channels for every resolution.
					Case IAmp.LatencyType.TwoAndTwoThirds
						Return 8
					Case IAmp.LatencyType.OneAndOneThird
						Return 8
				End Select
			Case 96000
				Select Case Latency
					Case IAmp.LatencyType.FiveAndOneThird
						' At 96 kHz with the longest latency, more bits mean fewer channels:
						' 24-bit gives 3, 20-bit gives 4 and 16-bit gives 5.
						Select Case BitResolution
							Case IBundles.BitResolution.TwentyFourBit
								Return 3
							Case IBundles.BitResolution.TwentyBit
								Return 4
							Case IBundles.BitResolution.SixteenBit
								Return 5
						End Select
					Case IAmp.LatencyType.TwoAndTwoThirds
						' At this latency only twenty-four-bit is reduced, to 7. The other
						' resolutions give 8.
						Select Case BitResolution
							Case IBundles.BitResolution.TwentyFourBit
								Return 7
							Case IBundles.BitResolution.TwentyBit
								Return 8
							Case IBundles.BitResolution.SixteenBit
								Return 8
						End Select
					Case IAmp.LatencyType.OneAndOneThird
						Return 8
				End Select
		End Select
		' Reached for an unknown rate or latency, and also when a resolution matches no case
		' inside an inner Select, because the code then falls out of every Select. A caller that
		' uses the result as a count without checking for -1 gets a negative value.
		Return -1
	End Function
End Module
