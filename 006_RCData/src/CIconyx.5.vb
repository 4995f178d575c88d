' Manages an Iconyx amplifier's DSP presets: fetching FIR hardware data, writing, copying and
' activating presets, exporting them to XML, and probing how many columns answer. Most device
' calls are wrapped in WaitOne/Release, so only one exchange with the shared communication
' controller runs at a time. The cached _presetsRawMetadata list stands in for the live device
' when no MAC address is known or the unit is offline, and WriteDSPPreset refreshes that cache
' after a clean write. Long operations take a BackgroundWorker as sender and DoWorkEventArgs whose
' Argument is an object array, and report progress and results through them.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Xml
Imports BeamWare2.Communication
Imports GFBLib.MathTools

Partial Public Class CIconyx
    Inherits CAmp


    ''HardwareFPData
    ''Fetch hardware FIR coefficients for use with the amplifier's Save to DSP command
    Public Function HardwareFPData(ByVal columnNum As Byte, ByVal presetNum As Byte) As Byte() Implements IIconyx.HardwareFPData

        ' Filled by reference from the device read below and returned as soon as it holds anything
        ' other than all 255 bytes.
        Dim tempHardwareData() As Byte = Nothing

        ' Stays 0.0 when the version text is missing or cannot be parsed, which keeps the
        ' live-read branch below from running.
        Dim mcuFirmwareVersion As Double = 0.0
        Try
            ' Takes the four characters after the first one of this column's microcontroller
            ' version string and parses them as a number.
            mcuFirmwareVersion = Utils.ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
        Catch ex As Exception
        End Try


        ' VB's Or evaluates both sides, so Alive is read even when the MAC address is empty;
        ' either condition sends the lookup to the cache.
        If MACAddress(0) = "" Or Not Alive Then
            ' Picks the cached preset whose MemoryLocation matches and that has at least three FIR
            ' entries; the third entry is the FP data. A block of all 255 bytes counts as empty
            ' and the search goes on.
            For i As Integer = 0 To _presetsRawMetadata.Count - 1
                If _presetsRawMetadata(i).MemoryLocation = presetNum And _presetsRawMetadata(i).FIRMetaData.Count > 2 Then
                    ' A clone is returned so a caller cannot alter the cached block.
                    If Not _presetsRawMetadata(i).FIRMetaData(2).All(Function(x) x = 255) Then Return _presetsRawMetadata(i).FIRMetaData(2).Clone
                End If
            Next
        ElseIf _CommController IsNot Nothing And mcuFirmwareVersion > 2.49 Then
            ' On column 1, presets 10 to 19 are read from a location ten higher, so preset 12 is
            ' fetched as 22.
            If columnNum = 1 And presetNum >= 10 And presetNum < 20 Then
                presetNum += 10
            End If
            ' Up to three reads are tried, each under its own lock, and the first one that is not
            ' all 255 bytes is returned.
            For i As Integer = 1 To 3
                WaitOne()
                _CommController.IconyxComm.ReadHardwareFPData(MACAddress(0), columnNum, presetNum, tempHardwareData, True)
                Release()
                If Not tempHardwareData.All(Function(x) x = 255) Then Return tempHardwareData
            Next
        End If

        ' When neither the cache nor the device yields data, a 256-byte block of 255 values is
        ' returned, the same pattern this class treats as empty elsewhere.
        Return New Byte(255) {
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255,
            255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255}

    End Function

    ''WriteData
    ''Write data to the amplifier
    ''object sender - The calling object, passed from the event handler
    Public Function WriteData(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) As String Implements IIconyx.WriteData

        ' e.Argument must be an object array; a third element, when present, is converted with
        ' CBool and decides whether the summary box is shown.
        Dim arguments() = DirectCast(e.Argument, Object())
        Dim notifySuccess As Boolean = True
        If arguments.Count > 2 Then
            notifySuccess = CBool(arguments(2))
        End If
        If _CommController IsNot Nothing Then
            WaitOne()
            ' The write runs on _com under the lock and is expected to place its summary in
            ' e.Result, which is both shown and returned.
            DirectCast(_com, RHCommunicationBase).WriteData(sender, e)
            Release()

            If notifySuccess Then MsgBox("Summary:" & vbNewLine & e.Result, MsgBoxStyle.OkOnly + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.SystemModal, "DALROTO")
        End If

        ' With no controller, e.Result is returned exactly as the caller left it.
        Return e.Result

    End Function

    ''LoadPreset
    ''Set the selected DSP memory preset as active
    ''preset - The preset number to be activated
    Public Sub LoadPreset(ByVal preset As Byte) Implements IIconyx.LoadPreset

        ' Steering is True for the whole sequence of preset select, silent save and value refresh,
        ' and is reset before PresetLoaded is set.
        If _CommController IsNot Nothing Then
            Steering = True
            WaitOne()
                ' The preset is selected through column 0 of the unit addressed by the first MAC
                ' address.
                _CommController.IconyxComm.SelectPreset(MACAddress(0), 0, preset)
            Release()
            SilentSaveToDSP()
            Steering = False
            ' Values are pulled back from the device only when no IP conflict is flagged.
            If IPConflict = False Then pullAllValues(Nothing)
            PresetLoaded = True
        End If
    End Sub


    ''ExportPresets
    ''Write a series of preset(s) to file for archival purposes
    ''ByRef outfile As System.Xml.XmlWriter
    Public Sub ExportPresets(ByRef outfile As System.Xml.XmlWriter, ByVal presets() As IIconyx.PresetData) Implements IIconyx.ExportPresets

        If _CommController IsNot Nothing Then
            Steering = True
            ' Layout written: a presets root carrying model, driver count and four characters of
            ' the DSP version, then one preset element per entry with its location, hwdata1..n and
            ' dspdata1..n as BinHex; element numbering starts at 1.
            outfile.WriteStartDocument()
            outfile.WriteStartElement("presets")
            outfile.WriteAttributeString("model", AmpModel)
            outfile.WriteAttributeString("drivers", Drivers.ToString)
            ' Skips the first character of DSPversion and takes the next four, the same slice used
            ' for the MCU version above.
            outfile.WriteAttributeString("dsp", DSPversion.Substring(1, 4))
            For Each preset In presets
                outfile.WriteStartElement("preset")
                outfile.WriteElementString("location", preset.MemoryLocation.ToString)
                For i As Integer = 0 To preset.FIRMetaData.Count - 1
                    outfile.WriteStartElement("hwdata" & (i + 1).ToString)
                    outfile.WriteBinHex(preset.FIRMetaData(i), 0, preset.FIRMetaData(i).Length)
                    outfile.WriteEndElement()
                Next
                For i As Integer = 0 To preset.DSPData.Count - 1
                    outfile.WriteStartElement("dspdata" & (i + 1).ToString)
                    outfile.WriteBinHex(preset.DSPData(i), 0, preset.DSPData(i).Length)
                    outfile.WriteEndElement()
                Next
                outfile.WriteEndElement()
            Next
            outfile.WriteEndElement()
            outfile.WriteEndDocument()
            Steering = False
        End If
    End Sub
    ''' <summary>
    ''' Writes the same preset element as the loop in ExportPresets, but with no document start or
    ''' root, so the caller must already have opened those.
    ''' </summary>
    Private Sub ExportPreset(ByRef outfile As System.Xml.XmlTextWriter, ByVal preset As IIconyx.PresetData)

        outfile.WriteStartElement("preset")
        outfile.WriteElementString("location", preset.MemoryLocation.ToString)

        For i As Integer = 0 To preset.FIRMetaData.Count - 1
            outfile.WriteStartElement("hwdata" & (i + 1).ToString)
            outfile.WriteBinHex(preset.FIRMetaData(i), 0, preset.FIRMetaData(i).Length)
            outfile.WriteEndElement()
        Next
        For i As Integer = 0 To preset.DSPData.Count - 1
            outfile.WriteStartElement("dspdata" & (i + 1).ToString)
            outfile.WriteBinHex(preset.DSPData(i), 0, preset.DSPData(i).Length)
            outfile.WriteEndElement()
        Next
        outfile.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Reads DSP block 5 for the column and preset; a block of all 255 or all 0 counts as empty.
    ''' </summary>
    Private Sub TextWritePreset(ByRef outWriter As System.IO.TextWriter, ByVal column As Byte, ByVal preset As Byte)
        Dim presetData() As Byte = PresetDSPData(column, preset, 5)
        If Not (presetData.All(Function(x) x = 255) Or presetData.All(Function(x) x = 0)) Then
            For i As Byte = 0 To 5
                presetData = PresetDSPData(column, preset, i)
            Next
        End If

        Dim hardwareData() As Byte = Me.HardwareData(column, preset)
        Dim hardwareExtra() As Byte = HardwareExtraData(column, preset)
        If hardwareData.All(Function(x) x = 255) Or hardwareData.All(Function(x) x = 0) Or hardwareExtra.All(Function(x) x = 255) Or hardwareExtra.All(Function(x) x = 0) Then Exit Sub

    End Sub

    Private Function FetchValue(ByVal searchRoot As System.Xml.XmlNode, ByVal itemName As String) As String

        ' Item returns the first child element with this name; if there is none, or it has no
        ' child text, the exception is caught and an empty string is returned.
        Dim node As XmlElement = searchRoot.Item(itemName)
        Try
            ' For an element such as <location>12</location>, FirstChild is the text node and this
            ' returns "12".
            Return node.FirstChild.Value
        Catch ex As Exception

        End Try

        Return ""

    End Function
    Private Function FetchAttribute(ByVal node As System.Xml.XmlNode, ByVal itemName As String) As String
        ' An attribute's FirstChild is its text node; a missing attribute ends up in the same
        ' empty-string fallback as FetchValue.
        Dim att As XmlAttribute = node.Attributes(itemName)
        Try
            Return att.FirstChild.Value
        Catch ex As Exception

        End Try
        Return ""

    End Function
    ''' <summary>
    ''' Turns a hex string into bytes two characters at a time: "0aFF1" gives {10, 255}, because a
    ''' trailing odd character is never read. An empty string gives an empty array, and any non-hex
    ''' pair makes Convert.ToByte throw.
    ''' </summary>
    Private Function FetchBytes(ByVal byteString As String) As Byte()
        Dim byteList As New List(Of Byte)
        For i As Integer = 0 To byteString.Length - 2 Step 2
            byteList.Add(Convert.ToByte(byteString.Substring(i, 2), 16))
        Next
        Return byteList.ToArray

    End Function

    ''WriteDSPPreset
    ''Write the target column's DSP preset to the specified preset memory location
    ''object sender - The calling object, passed from the event handler
    ''DoWorkEventArgs e - The arguments, with e.Argument (passed from the event handler) supplying the Memory number
    Public Function WriteDSPPreset(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) As String Implements IIconyx.WriteDSPPreset
        ' The BackgroundWorker in sender may be Nothing; every progress report below is guarded
        ' for that.
        If _CommController IsNot Nothing Then
            Steering = True
            'For simulation, we will turn on Audio Test here
            _AudioTestSelect(1) = 1
            _AudioTestSelect.WriteRouter()
            'End of audio test code

            Dim SNMPsuccess As Boolean

            Dim BWstatus As BackgroundWorker = CType(sender, BackgroundWorker)
            Dim myMemData() As Byte = Nothing
            Dim myMemExtraData() As Byte = Nothing
            Dim myDSPCacheQueue As New Queue(Of Byte())
            Dim tempVolume() As Byte = Nothing

            ' e.Argument(0) is the preset memory number to write.
            Dim memoryNum As Byte = e.Argument(0)
            ' The lock taken here stays held through the whole per-column write loop and is
            ' released either on the error path or after the loop.
            WaitOne()
            If Not BWstatus Is Nothing Then BWstatus.ReportProgress(0, "Preparing Preset DSP Data")
            ' Prepares the preset DSP data over SNMP, passing the DSP version with its first
            ' character removed, parsed as a number.
            SNMPsuccess = _CommController.IconyxComm.ReadPresetDSPData(Me.IPAddress, _GetSNMPSema, Utils.ParseDouble(Me.DSPversion.Remove(0, 1)))
            If SNMPsuccess = False Then
                If Not BWstatus Is Nothing Then BWstatus.ReportProgress(100, "Error preparing Preset DSP Data")
                Application.DoEvents()
                Release()
                ' The lock is released before the pause and the message box, so other device calls
                ' are not blocked while the user reads it.
                Wait(1000)
                MsgBox("There was an error retrieving DSP Data for your Preset. Please try again.", MsgBoxStyle.MsgBoxSetForeground)
                Steering = False
                e.Result = "Error retrieving DSP Data for your Preset. Please try again."
                Return e.Result
            Else
                If Not BWstatus Is Nothing Then BWstatus.ReportProgress(100, "Preparing Preset DSP Data")
                Application.DoEvents()
                Wait(100)
                Dim errorCount As Integer = 0
                Dim retSendStat As String = ""

                ' pasteAddress only changes the number shown in progress text; the device calls
                ' below still use memoryNum.
                Dim pasteAddress As Integer = memoryNum
                If RHArray.ArrayTypeStr.Contains("ICLiveHybrid") Then
                    ' For ICLiveHybrid arrays only the units digit is shown, so preset 23 appears
                    ' as 3.
                    pasteAddress = pasteAddress Mod 10
                ElseIf Me.AmpModel.Contains("ICL") And memoryNum < 30 Then
                    ' Other ICL models below 30 are shown ten higher, so preset 5 appears as 15.
                    pasteAddress += 10
                End If
                ' One column per eight drivers: 16 drivers gives columns 0 and 1.
                For colNum As Integer = 0 To CInt(_Drivers / 8 - 1)
                    Dim currentColumn As Byte = System.Convert.ToByte(colNum)
                    Dim writeSuccess As Boolean = True
                    If Not BWstatus Is Nothing Then BWstatus.ReportProgress(0, "Writing Preset " & pasteAddress.ToString & " DSP Data to Column " & currentColumn.ToString & " (" & MACAddress(0) & ")")
                    Application.DoEvents()
                    _CommController.IconyxComm.WritePresetDSPData(MACAddress(0), currentColumn, CByte(memoryNum))
                    If Not BWstatus Is Nothing Then BWstatus.ReportProgress(50, "Writing Preset " & pasteAddress.ToString & " DSP Data to Column " & currentColumn.ToString & " (" & MACAddress(0) & ")")
                    Application.DoEvents()
                    Wait(100)
                    ' Each column is checked after the write; a failed check marks the column for
                    ' a retry.
                    If Not _CommController.IconyxComm.CheckPresetDSPData(MACAddress(0), currentColumn, CByte(memoryNum)) Then writeSuccess = False
                    If Me.AmpModel.Contains("Live") And Drivers = 16 Then
                        ' Live models with 16 drivers also hold a second copy ten locations
                        ' higher, and both copies must pass.
                        If Not _CommController.IconyxComm.CheckPresetDSPData(MACAddress(0), currentColumn, CByte(memoryNum + 10)) Then writeSuccess = False
                    End If

                    If Not BWstatus Is Nothing Then BWstatus.ReportProgress(100, "Writing Preset " & pasteAddress.ToString & " DSP Data to Column " & currentColumn.ToString & " (" & MACAddress(0) & ")")
                    Application.DoEvents()
                    Wait(100)
                    If Not writeSuccess Then
                        ' Lowering colNum makes the For loop's own increment land on the same
                        ' column again, so a failed column is retried. errorCount counts
                        ' consecutive failures and is reset on each success.
                        colNum -= 1
                        errorCount += 1
                    Else
                        errorCount = 0
                        retSendStat &= "Successfully wrote DSP Preset to column " & currentColumn.ToString & ". (" & MACAddress(0) & ")" & vbNewLine
                    End If
                    If errorCount.Equals(3) Then
                        retSendStat &= "Error writing DSP Preset to column " & currentColumn.ToString & ". (" & MACAddress(0) & ")" & vbNewLine
                        ' The third failure in a row gives the column up: the next one is written.
                        colNum += 1
                        errorCount = 0
                    End If
                Next
                Release()
                Steering = False
                ' Success is judged from the summary text: any "Error" line skips the cache
                ' refresh below.
                If Not retSendStat.Contains("Error") Then
                    ' Copies DSP blocks 0 to 4 from column 0 into the first cached preset with
                    ' this memory location, so later offline reads reflect what was just written.
                    For Each presetData In _presetsRawMetadata
                        If presetData.MemoryLocation = memoryNum Then
                            presetData.DSPData(0) = PresetDSPData(0, memoryNum, 0)
                            presetData.DSPData(1) = PresetDSPData(0, memoryNum, 1)
                            presetData.DSPData(2) = PresetDSPData(0, memoryNum, 2)
                            presetData.DSPData(3) = PresetDSPData(0, memoryNum, 3)
                            presetData.DSPData(4) = PresetDSPData(0, memoryNum, 4)
                            Exit For
                        End If
                    Next
                    e.Result = retSendStat
                    Return e.Result
                Else
                    e.Result = retSendStat
                    Return e.Result
                End If
            End If
        End If
        ' Reached only when there is no controller, returning e.Result unchanged.
        Return e.Result
    End Function

    Public Sub CopyPreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Implements IIconyx.CopyPreset
        If Not _CommController Is Nothing Then
            Steering = True
            Dim myMemData() As Byte
            Dim retStatus As String
            Dim pasteNum As Byte
            Dim errorCount As Integer
            Dim myDSPCacheQueue As New Queue(Of Byte())
            Dim myDSPExtraData() As Byte = Nothing
            Dim myMemExtraData() As Byte = Nothing
            Dim tempVolume() As Byte = Nothing

            Dim BWstatus As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
            ' e.Argument(0) is the source memory number and e.Argument(1) the target unit's
            ' address string.
            Dim myMemNum As Byte = e.Argument(0)
            Dim pasteNumList As New List(Of Byte)
            pasteNumList.Add(myMemNum)
            ' Source numbers above 10 are pasted to a second location ten higher as well: 12 gives
            ' the list {12, 22}.
            If myMemNum > 10 Then pasteNumList.Add(CType(myMemNum + 10, Byte))
            Dim myAddressString As String = CStr(e.Argument(1))

            errorCount = 0
            retStatus = ""

            For pColumn As Integer = 0 To CInt(_Drivers / 8 - 1)
                For Each pasteNum In pasteNumList
                    Dim pasteSuccess As Boolean = True
                    Dim currentColumn As Byte = System.Convert.ToByte(pColumn)

                    ' Only block 0 of the source is tested for content; Nothing, all 255 or all 0
                    ' means no data, and the paste is skipped with a progress message.
                    myMemData = PresetDSPData(CByte(pColumn), myMemNum, 0)
                    WaitOne()
                    If myMemData Is Nothing Then
                        ' ICL models label the preset ten higher in the progress text only.
                        If Not AmpModel.StartsWith("ICL") Then
                            If Not BWstatus Is Nothing Then BWstatus.ReportProgress(100, "No DSP data in Preset " & myMemNum.ToString & " for Column " & currentColumn.ToString)
                        Else
                            If Not BWstatus Is Nothing Then BWstatus.ReportProgress(100, "No DSP data in Preset " & (myMemNum + 10).ToString & " for Column " & currentColumn.ToString)
                        End If
                    ElseIf (myMemData.All(Function(x) x = 255) Or myMemData.All(Function(x) x = 0)) Then
                        If Not AmpModel.StartsWith("ICL") Then
                            If Not BWstatus Is Nothing Then BWstatus.ReportProgress(100, "No DSP data in Preset " & myMemNum.ToString & " for Column " & currentColumn.ToString)
                        Else
                            If Not BWstatus Is Nothing Then BWstatus.ReportProgress(100, "No DSP data in Preset " & (myMemNum + 10).ToString & " for Column " & currentColumn.ToString)
                        End If
                    Else
                        If Not AmpModel.StartsWith("ICL") Then
                            If Not BWstatus Is Nothing Then BWstatus.ReportProgress(0, "Copying DSP data in Preset " & myMemNum.ToString & " for Column " & currentColumn.ToString)
                        Else
                            If Not BWstatus Is Nothing Then BWstatus.ReportProgress(0, "Copying DSP data in Preset " & (myMemNum + 10).ToString & " for Column " & currentColumn.ToString)
                        End If
                        Dim myHWData() As Byte = Nothing
                        Dim tempVolF As Double = 0.0
                        Dim tempInverted = False
                        ' The target's current state is saved so it can be sent back after the
                        ' copy.
                        myHWData = _CommController.IconyxComm.FetchHardwareStatus(myAddressString, CByte(0))
                        ' Polarity comes from the top bit of status byte 17: 0x80 gives True, 0x7F
                        ' gives False.
                        tempInverted = CBool((myHWData(17) And 128) >> 7)
                        ' Volume is half of byte 3 minus 200: a byte of 230 gives 15.0, and 180
                        ' gives -10.0.
                        tempVolF = 0.5 * (myHWData(3) - 200)

                        Dim tempChipVolumeL As UInt16 = 0
                        ' Bytes 8 and 9 are joined high byte first into one 16-bit value: 0x01 and
                        ' 0x2C give 300. Bytes 10 and 11 are joined the same way below.
                        tempChipVolumeL = CUShort(tempChipVolumeL + myHWData(8))
                        tempChipVolumeL = CUShort(tempChipVolumeL << 8)
                        tempChipVolumeL = CUShort(tempChipVolumeL + myHWData(9))

                        Dim tempChipVolumeR As UInt16 = 0
                        tempChipVolumeR = CUShort(tempChipVolumeR + myHWData(10))
                        tempChipVolumeR = CUShort(tempChipVolumeR << 8)
                        tempChipVolumeR = CUShort(tempChipVolumeR + myHWData(11))

                        ' Converts the chip delay to samples at SampleRate: 2.0 at a SampleRate of
                        ' 48000 gives 96.
                        Dim tempChipDelayL As UInt16 = CUShort(_DelayChipLeft * (SampleRate / 1000.0))
                        Dim tempChipDelayR As UInt16 = CUShort(_DelayChipRight * (SampleRate / 1000.0))

                        ' Before the blocks are written, the target is sent the user gain and
                        ' these delays.
                        _CommController.IconyxComm.SendVolume(myAddressString, currentColumn, CInt(UserGain.Value), UserGain.PolarityInverted)
                        _CommController.IconyxComm.SendDelay(myAddressString, currentColumn, tempChipDelayL, tempChipDelayR)

                        Dim cNum As Byte
                        ' The target sector for this paste location is erased before its five
                        ' blocks are written.
                        _CommController.IconyxComm.EraseDSPSector(myAddressString, currentColumn, pasteNum)
                        For i As Integer = 0 To 4
                            cNum = System.Convert.ToByte(i)
                            myMemData = Nothing
                            myDSPExtraData = Nothing
                            ' The source block comes from the live device when it is alive and has
                            ' a MAC address. Otherwise it comes from the cached preset with a
                            ' matching location, and a later matching entry overrides an earlier
                            ' one.
                            If Me.Alive And Me.MACAddress(0) <> "" Then
                                _CommController.IconyxComm.ReadDSPPresetData(Me.MACAddress(0), currentColumn, pasteNum, cNum, myMemData, True)
                            Else
                                For j As Integer = 0 To _presetsRawMetadata.Count - 1
                                    If _presetsRawMetadata(j).MemoryLocation = pasteNum And _presetsRawMetadata(j).DSPData.Count > cNum Then
                                        If Not _presetsRawMetadata(j).DSPData(cNum).All(Function(x) x = 255) Then myMemData = _presetsRawMetadata(j).DSPData(cNum)
                                    End If
                                Next
                            End If

                            ' Each block is written and then read back from the target; any of the
                            ' 256 bytes differing marks the paste as failed.
                            _CommController.IconyxComm.WriteDSPDataBlock(myAddressString, currentColumn, pasteNum, cNum, myMemData)

                            If _CommController.IconyxComm.ReadDSPPresetData(myAddressString, currentColumn, pasteNum, cNum, myDSPExtraData, True) Then
                                For k As Integer = 0 To 255
                                    If myMemData(k) <> myDSPExtraData(k) Then pasteSuccess = False
                                Next
                            End If

                            ' Progress goes up in steps of 20, from 20 after block 0 to 100 after
                            ' block 4.
                            If Not BWstatus Is Nothing Then BWstatus.ReportProgress(CInt((cNum + 1) * 20))
                        Next
                        ' The saved volume and polarity are sent back once the blocks are in
                        ' place.
                        _CommController.IconyxComm.SendVolume(myAddressString, currentColumn, CInt(tempVolF), tempInverted)
                        _CommController.IconyxComm.SendDelay(myAddressString, currentColumn, tempChipVolumeR, tempChipVolumeL)
                        Wait(250)
                    End If
                    Release()
                    ' A failed paste lowers pColumn and raises errorCount, while a success resets
                    ' the count. At three, the message is stored (only the latest one survives),
                    ' pColumn is raised by one and the rest of the paste list is abandoned.
                    If Not pasteSuccess Then
                        pColumn -= 1
                        errorCount += 1
                    Else
                        errorCount = 0
                    End If
                    If errorCount.Equals(3) Then
                        retStatus = "Error writing to column " & currentColumn.ToString
                        pColumn += 1
                        errorCount = 0
                        Exit For
                    End If
                Next pasteNum
            Next
            ' One message box is shown at the end, and only if some column gave up.
            If Not retStatus.Equals("") Then
                MsgBox(retStatus, MsgBoxStyle.MsgBoxSetForeground, "DALROTO")
            End If
            Steering = False
            Exit Sub

        End If
    End Sub

    Public Function TotalColumns() As Integer Implements IIconyx.TotalColumns
        ' The microcontrollers are probed in order 1, 2, 3, and the first one offline sets the
        ' count: 1 and 2 online with 3 offline gives 3. Column 0 is always counted, and the lock
        ' is released on every return path.
        WaitOne()
        If _CommController.IconyxComm.CheckMicroControllerOnline(MACAddress(0), 1) Then
            If _CommController.IconyxComm.CheckMicroControllerOnline(MACAddress(0), 2) Then
                If _CommController.IconyxComm.CheckMicroControllerOnline(MACAddress(0), 3) Then
                    Release()
                    Return 4
                Else
                    Release()
                    Return 3
                End If
            Else
                Release()
                Return 2
            End If
        Else
            Release()
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Asks the unit at the first MAC address for one column's MAC bytes. An empty reply gives an
    ''' empty string.
    ''' </summary>
    Private Function FetchMACAddress(ByVal column As Byte) As String
        Dim macBytes() As Byte = _CommController.IconyxComm.FetchMACAddress(MACAddress(0), column)
        If macBytes.Length > 0 Then
            Dim retStr As String = "001bde"
            ' Only the first three bytes are used, each as two lowercase hex digits after the
            ' fixed prefix: 0x0A, 0x01, 0xFF append "0a01ff".
            For i As Integer = 0 To 2
                retStr &= Convert.ToString(macBytes(i), 16).PadLeft(2, "0"c)
            Next
            Return retStr
        Else
            Return ""
        End If
    End Function
End Class
