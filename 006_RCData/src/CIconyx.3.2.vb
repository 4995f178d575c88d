' Fetches a preset's hardware data blocks, writes data to amplifier flash, loads and exports
' presets, and writes a preset's DSP data to every column with read-back checks. When the
' amplifier has no MAC address or is not alive, the hardware reads answer from the cached
' _presetsRawMetadata entries; otherwise they query the device through _CommController.IconyxComm.
' Device calls are bracketed by WaitOne and Release, and longer operations hold Steering True
' until they finish. A block made entirely of &HFF counts as empty throughout: cached and device
' data are returned only when some byte differs, and an all-&HFF buffer is returned otherwise.
Imports BeamWare2.Communication

Partial Public Class CIconyx
    Inherits CAmp

#Region "Hardware Data"

    ''' <summary>
    ''' Returns the extra hardware block for a column and preset. Offline it is a copy of
    ''' FIRMetaData index 1 of the first cached preset at that memory location that holds data.
    ''' Online it is up to three device reads. If none of these yields data, the result is 128 bytes
    ''' of &amp;HFF.
    ''' </summary>
    Public Function HardwareExtraData(ByVal columnNum As Byte, ByVal presetNum As Byte) As Byte()

        ' Boolean to check the Microcontroller Version is greater than or equal to 4.0, for getting DSP3 jumper settings, if false readHardwareExtra data will return 0 for these values
        Dim getDSP3Jumpers As Boolean = False
        Try
            ' Substring(1, 4) skips the first character of the stored version string. For example,
            ' a string like "x4.10" parses to 4.1, which enables the DSP3 jumper read. A missing
            ' column entry or a short string throws, and the flag stays False.
            Dim actualMicroCVersion = Utils.ParseDouble(_MicroCversion.Item(columnNum).Substring(1, 4))
            getDSP3Jumpers = actualMicroCVersion >= 4.0
        Catch ex As Exception
        End Try
        Dim bytes() As Byte = Nothing
        If MACAddress(0) = "" Or Not Alive Then
            For i = 0 To _presetsRawMetadata.Count - 1
                ' The Count > 1 check keeps index 1 in range for cached entries that carry fewer
                ' metadata blocks.
                If _presetsRawMetadata(i).MemoryLocation = presetNum And _presetsRawMetadata(i).FIRMetaData.Count > 1 Then
                    ' Cloning hands the caller its own array, so changes to the result do not
                    ' reach the cache.
                    If Not _presetsRawMetadata(i).FIRMetaData(1).All(Function(b) b = &HFF) Then Return CType(_presetsRawMetadata(i).FIRMetaData(1).Clone, Byte())
                End If
            Next
        Else
            If Not _CommController Is Nothing Then
                For loopTries = 1 To 3
                    ' Column 1 addresses presets 10 to 19 ten slots higher, so 12 becomes 22.
                    ' Later retries see 22, which is not below 20, so the shift is applied only
                    ' once.
                    If columnNum = 1 And presetNum >= 10 And presetNum < 20 Then
                        presetNum += 10
                    End If
                    WaitOne()
                    ' bytes is read back after this call, and it is tested as the device's answer.
                    _CommController.IconyxComm.ReadHardwareExtraData(MACAddress(0), columnNum, presetNum, getDSP3Jumpers, bytes, True)
                    Release()
                    ' An all-&HFF answer counts as no data, so the read is tried again, up to
                    ' three times.
                    If Not bytes.All(Function(b) b = &HFF) Then Return bytes
                Next
            End If
        End If
        Return New Byte() {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

    End Function

    ''' <summary>
    ''' Works like HardwareExtraData but for FIRMetaData index 2, and the fallback is 256 bytes of
    ''' &amp;HFF. The device is queried only when the parsed version is above 2.49. The version
    ''' starts at 0.0, so a parse failure skips the device read entirely.
    ''' </summary>
    Public Function HardwareFPData(ByVal columnNum As Byte, ByVal presetNum As Byte) As Byte()
        Dim bytes() As Byte = Nothing
        Dim actualMicroCVersion = 0.0
        Try
            ' Same parse as in HardwareExtraData; on any exception actualMicroCVersion keeps its
            ' 0.0 default.
            actualMicroCVersion = Utils.ParseDouble(_MicroCversion.Item(columnNum).Substring(1, 4))
        Catch ex As Exception

        End Try
        If MACAddress(0) = "" Or Not Alive Then
            For i = 0 To _presetsRawMetadata.Count - 1
                If _presetsRawMetadata(i).MemoryLocation = presetNum And _presetsRawMetadata(i).FIRMetaData.Count > 2 Then
                    If Not _presetsRawMetadata(i).FIRMetaData(2).All(Function(b) b = &HFF) Then Return CType(_presetsRawMetadata(i).FIRMetaData(2).Clone, Byte())
                End If
            Next
        Else
            If Not _CommController Is Nothing And actualMicroCVersion > 2.49 Then
                ' Same column-1 shift as in HardwareExtraData, applied once before the retry loop,
                ' so 15 is sent as 25.
                If columnNum = 1 And presetNum >= 10 And presetNum < 20 Then
                    presetNum += 10
                End If
                For loopTries = 1 To 3
                    WaitOne()
                    _CommController.IconyxComm.ReadHardwareFPData(MACAddress(0), columnNum, presetNum, bytes, True)
                    Release()
                    If Not bytes.All(Function(b) b = &HFF) Then
                        Return bytes
                    End If
                Next
            End If
        End If
        Return New Byte() {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                           &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

    End Function

#End Region

    '//****************************************************************
    '// Function to Write Data into AMP Flash
    '//****************************************************************
    Public Function WriteData(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) As String

        ' e.Argument must be an Object array. A third element, when present, is read as the
        ' FirstCall flag, which defaults to True.
        Dim IO() As Object = CType(e.Argument, Object())
        Dim FirstCall As Boolean = True
        If IO.Count > 2 Then FirstCall = CType(IO(2), Boolean)

        If Not _CommController Is Nothing Then
            WaitOne()
            ' The transfer is delegated to _com viewed as RHCommunicationBase, and e.Result is
            ' read afterwards as the summary text.
            CType(_com, RHCommunicationBase).WriteData(sender, e)
            Release()
            ' The summary box appears only on a first call, so callers that pass False as the
            ' third argument get no message.
            If FirstCall Then MsgBox("Summary:" & vbNewLine & e.Result, MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.SystemModal, "DALROTO")
        End If

        Return CStr(e.Result)

    End Function

    ''' <summary>
    ''' Selects the preset on column 0 of the device, then saves silently to the DSP. Afterwards it
    ''' refreshes all values unless there is an IP conflict, and marks PresetLoaded. It does nothing
    ''' when there is no comm controller.
    ''' </summary>
    Public Sub LoadPreset(preset As Byte)

        If Not _CommController Is Nothing Then
            Steering = True 'for concurrency issues
            WaitOne()
            _CommController.IconyxComm.SelectPreset(MACAddress(0), 0, preset)
            Release()
            SilentSaveToDSP()
            Steering = False 'for concurrency issues
            If Not IPConflict Then pullAllValues(Nothing)
            PresetLoaded = True
        End If

    End Sub

    ''' <summary>
    ''' Writes one XML document with a "presets" root carrying model, drivers and dsp attributes.
    ''' Each preset becomes a "preset" element with its location, then hwdata1..N and dspdata1..N
    ''' elements whose names are 1-based. Nothing is written when there is no comm controller.
    ''' </summary>
    Public Sub ExportPresets(ByRef outfile As Xml.XmlWriter, presets() As IIconyx.PresetData)

        If Not _CommController Is Nothing Then
            Steering = True 'for concurrency issues

            outfile.WriteStartDocument()
            outfile.WriteStartElement("presets")
            outfile.WriteAttributeString("model", AmpModel)
            outfile.WriteAttributeString("drivers", Drivers.ToString)
            ' DSPversion is trimmed the same way as the microcontroller version, keeping four
            ' characters after the first.
            outfile.WriteAttributeString("dsp", DSPversion.Substring(1, 4))
            For Each preset In presets

                outfile.WriteStartElement("preset")
                outfile.WriteElementString("location", preset.MemoryLocation.ToString)

                For i = 0 To preset.FIRMetaData.Count - 1
                    outfile.WriteStartElement("hwdata" & (i + 1).ToString)
                    ' WriteBinHex stores the block as hexadecimal text, two characters per byte;
                    ' FetchBytes parses text in that pair form.
                    outfile.WriteBinHex(preset.FIRMetaData(i), 0, preset.FIRMetaData(i).Length)
                    outfile.WriteEndElement() 'hwdata
                Next

                For j = 0 To preset.DSPData.Count - 1
                    outfile.WriteStartElement("dspdata" & (j + 1).ToString)
                    outfile.WriteBinHex(preset.DSPData(j), 0, preset.DSPData(j).Length)
                    outfile.WriteEndElement() 'dspdata
                Next
                outfile.WriteEndElement() 'preset
            Next
            outfile.WriteEndElement() 'presets
            outfile.WriteEndDocument()
            Steering = False 'for concurrency issues
        End If

    End Sub

    ''' <summary>
    ''' Emits the same per-preset element layout as ExportPresets, without the document start or the
    ''' presets root, so the caller must open and close those.
    ''' </summary>
    Private Sub ExportPreset(ByRef outfile As Xml.XmlTextWriter, preset As IIconyx.PresetData)

        outfile.WriteStartElement("preset")
        outfile.WriteElementString("location", preset.MemoryLocation.ToString)

        For i = 0 To preset.FIRMetaData.Count - 1
            outfile.WriteStartElement("hwdata" & (i + 1).ToString)
            outfile.WriteBinHex(preset.FIRMetaData(i), 0, preset.FIRMetaData(i).Length)
            outfile.WriteEndElement() 'hwdata
        Next

        For j = 0 To preset.DSPData.Count - 1
            outfile.WriteStartElement("dspdata" & (j + 1).ToString)
            outfile.WriteBinHex(preset.DSPData(j), 0, preset.DSPData(j).Length)
            outfile.WriteEndElement() 'dspdata
        Next
        outfile.WriteEndElement() 'preset

    End Sub

    Private Sub TextWritePreset(ByRef outWriter As System.IO.TextWriter, column As Byte, preset As Byte)

        ' DSP block 5 is read first, and the full set of blocks 0 to 5 is read only when block 5
        ' is neither all &HFF nor all zero.
        Dim bytes() As Byte = PresetDSPData(column, preset, 5)

        If bytes.All(Function(b) b = &HFF) = True Or bytes.All(Function(b) b = 0) = True Then

        Else

            For a As Byte = 0 To 5
                bytes = PresetDSPData(column, preset, a)
            Next

        End If

        ' Both hardware blocks are read for the same column and preset, and all-&HFF or all-zero
        ' content in either is tested.
        Dim hwBytes As Byte() = HardwareData(column, preset)
        Dim hwExBytes As Byte() = HardwareExtraData(column, preset)

        If hwBytes.All(Function(b) b = &HFF) = True Or hwBytes.All(Function(b) b = 0) = True Or hwExBytes.All(Function(b) b = &HFF) = True Or hwExBytes.All(Function(b) b = 0) = True Then

        End If

    End Sub

    ''' <summary>
    ''' searchRoot(itemName) gives the first child element with that name. A missing element, or one
    ''' with no child node, throws inside the Try and yields "".
    ''' </summary>
    Private Function FetchValue(ByVal searchRoot As Xml.XmlNode, ByVal itemName As String) As String

        Dim element As Xml.XmlElement = searchRoot(itemName)
        Try
            Return element.FirstChild.Value
        Catch ex As Exception
        End Try
        Return ""

    End Function

    Private Function FetchAttribute(ByVal node As Xml.XmlNode, ByVal itemName As String) As String

        ' Node.Attributes is Nothing for nodes that are not elements, and a missing attribute
        ' gives Nothing; both end in the exception path and return "".
        Dim attribute As Xml.XmlAttribute = node.Attributes(itemName)
        Try
            Return attribute.FirstChild.Value
        Catch ex As Exception
        End Try
        Return ""

    End Function

    ''' <summary>
    ''' Parses hex text two characters at a time in base 16; a trailing odd character is dropped, so
    ''' "0AFF1" gives {&amp;H0A, &amp;HFF}. An empty string gives an empty array, and a non-hex pair
    ''' throws FormatException.
    ''' </summary>
    Private Function FetchBytes(ByVal byteString As String) As Byte()

        Dim bytes As New List(Of Byte)
        For i = 0 To byteString.Length - 2 Step 2
            bytes.Add(Convert.ToByte(byteString.Substring(i, 2), &H10))
        Next
        Return bytes.ToArray

    End Function

    ''' <summary>
    ''' Prepares the preset's DSP data on the device, then writes and checks it on each column, and
    ''' reports progress through the BackgroundWorker when one is passed. The per-column outcome
    ''' lines are collected in e.Result.
    ''' </summary>
    Public Function WriteDSPPreset(sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) As String

        If Not _CommController Is Nothing Then

            Steering = True

            ' Audio test select entry 1 is set to 1 and the router is written before any DSP
            ' transfer starts.
            _AudioTestSelect.Item(1) = 1
            _AudioTestSelect.WriteRouter()

            Dim bwLog As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
            Dim hddsp1 As Byte() = Nothing
            Dim hddsp2 As Byte() = Nothing
            Dim hddsp3 As New Queue(Of Byte())
            Dim hddsp4 As Byte() = Nothing

            'e.Argument contains presetNum to be written
            Dim presetNum As Byte = CByte(e.Argument(0))

            WaitOne()
            If bwLog IsNot Nothing Then bwLog.ReportProgress(0, "Preparing Preset DSP Data")
            ' DSPversion has its first character removed before parsing, unlike the Substring(1,
            ' 4) form used elsewhere. A failed preparation releases the lock, reports the error
            ' and returns early with Steering reset.
            If _CommController.IconyxComm.ReadPresetDSPData(IPAddress, _GetSNMPSema, Utils.ParseDouble(DSPversion.Remove(0, 1))) = False Then
                If bwLog IsNot Nothing Then bwLog.ReportProgress(100, "Error preparing Preset DSP Data")
                Application.DoEvents()
                Release()
                Wait(1000)
                MsgBox("There was an error retrieving DSP Data for your Preset. Please try again.", MsgBoxStyle.MsgBoxSetForeground)
                Steering = False
                e.Result = "Error retrieving DSP Data for your Preset. Please try again."
                Return CStr(e.Result)
            Else
                If bwLog IsNot Nothing Then bwLog.ReportProgress(100, "Preparing Preset DSP Data")
                Application.DoEvents()
                Wait(100)
            End If

            Dim responses As String
            Dim errorCount As Integer = 0

            responses = "" 'Clear Responses

            ' testPreset only labels the progress messages. On an ICLiveHybrid array 23 shows as
            ' 3, and on an ICL model preset 5 shows as 15.
            Dim testPreset As Integer = presetNum
            If RHArray.ArrayTypeStr.Contains("ICLiveHybrid") Then
                testPreset = testPreset Mod 10
            ElseIf AmpModel.Contains("ICL") And presetNum < 30 Then
                testPreset += 10
            End If

            ' The number of columns is _Drivers divided by 8, so 16 drivers give columns 0 and 1.
            For tCol = 0 To CInt((_Drivers / 8) - 1)
                Dim column As Byte = Convert.ToByte(tCol)

                Dim goodWrite As Boolean = True

                If bwLog IsNot Nothing Then bwLog.ReportProgress(0, "Writing Preset " & testPreset.ToString & " DSP Data to Column " & column.ToString & " (" & MACAddress(0) & ")")
                Application.DoEvents()
                _CommController.IconyxComm.WritePresetDSPData(MACAddress(0), column, presetNum)
                If bwLog IsNot Nothing Then bwLog.ReportProgress(50, "Writing Preset " & testPreset.ToString & " DSP Data to Column " & column.ToString & " (" & MACAddress(0) & ")")
                Application.DoEvents()
                Wait(100)

                If _CommController.IconyxComm.CheckPresetDSPData(MACAddress(0), column, presetNum) = False Then
                    goodWrite = False
                End If
                ' A Live model with 16 drivers must also pass the check at presetNum + 10 for the
                ' column to count as written.
                If AmpModel.Contains("Live") And Drivers = 16 Then
                    If _CommController.IconyxComm.CheckPresetDSPData(MACAddress(0), column, CByte(presetNum + 10)) = False Then
                        goodWrite = False
                    End If
                End If

                If bwLog IsNot Nothing Then bwLog.ReportProgress(100, "Writing Preset " & testPreset.ToString & " DSP Data to Column " & column.ToString & " (" & MACAddress(0) & ")")
                Application.DoEvents()
                Wait(100)

                ' A failed check steps the loop counter back, so the same column is retried. A
                ' success resets the consecutive-error count.
                If goodWrite = False Then
                    tCol -= 1
                    errorCount += 1
                Else
                    errorCount = 0
                    responses = responses & "Successfully wrote DSP Preset to column " & column.ToString & ". (" & MACAddress(0) & ")" & vbNewLine
                End If

                ' After three consecutive failures the column is reported as failed, and the
                ' counter moves forward again so the loop continues with the next column.
                If errorCount.Equals(3) Then
                    responses = responses & "Error writing DSP Preset to column " & column.ToString & ". (" & MACAddress(0) & ")" & vbNewLine
                    ' Give up on this column and move on to the next one
                    tCol += 1
                    errorCount = 0
                End If

            Next
            ' The lock taken before preparation is held for the whole column loop and released
            ' only here.
            Release()
            Steering = False

            If Not responses.Equals("Error") Then
                ' The first cached preset at this memory location has DSPData blocks 0 to 4
                ' reloaded from column 0.
                For Each preset In _presetsRawMetadata
                    If preset.MemoryLocation = presetNum Then
                        preset.DSPData(0) = PresetDSPData(0, presetNum, 0)
                        preset.DSPData(1) = PresetDSPData(0, presetNum, 1)
                        preset.DSPData(2) = PresetDSPData(0, presetNum, 2)
                        preset.DSPData(3) = PresetDSPData(0, presetNum, 3)
                        preset.DSPData(4) = PresetDSPData(0, presetNum, 4)
                        Exit For
                    End If
                Next
                e.Result = responses
            Else
                e.Result = responses
            End If

        End If

        Return CStr(e.Result)

    End Function

End Class
