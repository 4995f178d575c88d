' Pulls firmware parts from the unit over TFTP and either packs them into one image file or writes
' one bank's parts over the other bank on the unit. It also identifies the unit model from the
' SNMP sysDescr string and loads its settings from the inventory, runs the per-band test tone and
' current checks, and starts and stops the polling timers. Model lookup runs ReadModel, then
' FetchSysDescr, then ParseUnitModel, then FindUnit. FindUnit fills the per-band test arrays that
' TestLF, TestMF and TestHF read at indexes 0, 1 and 2. Each test saves the DSP settings it
' changes, routes the sine generator through, reads the current meters and then puts the saved
' settings back.
Imports TFTP
Partial Public MustInherit Class CAmp
#Region "BinaryPull"
    ''' <summary>
    ''' Builds a 1 MiB image from the parts. For each of the two pairs of banks, the bank whose
    ''' first 32 bytes are not all 0xFF supplies the data. Returns False and clears the temp folder
    ''' if any download is missing or if both or neither bank of a pair hold data. Returns True only
    ''' after NewBinFileName has been written.
    ''' </summary>
    Public Function PullBinFile(ByVal NewBinFileName As String) As Boolean Implements IAmp.PullBinFile
        'use tftp
        Dim t As New TFTPClient(IPAddress)
        'now get all the files
        Dim dir As String = IO.Path.Combine(Application.StartupPath, "temp") & IO.Path.DirectorySeparatorChar
        ' CreateDirectory does nothing if the folder already exists, so repeated pulls reuse the
        ' same temp folder.
        IO.Directory.CreateDirectory(dir)
        Dim index As Integer
        Dim fn As String
        For index = 0 To partNums.Length - 1
            fn = dir & partNums(index) & ".bin"
            ' A failed transfer is detected only by the missing local file checked below, not by a
            ' return value.
            t.Get(partNums(index), fn)
            If Not IO.File.Exists(fn) Then
                CleanTempArea()
                Return False
            Else
                'make the file normal not readonly
                IO.File.SetAttributes(dir & partNums(index) & ".bin", IO.FileAttributes.Normal)
            End If
        Next index
        'init the file
        Dim fw(2 ^ 20 - 1) As Byte
        ' The image is 2^20 = 1,048,576 bytes, and every byte starts as 0xFF, so any range no part
        ' covers is written out as 0xFF.
        For index = 0 To fw.Length - 1
            fw(index) = &HFF
        Next
        'raw bytes
        Dim s1() As Byte = IO.File.ReadAllBytes(dir & "s01.bin")
        Dim s2() As Byte = IO.File.ReadAllBytes(dir & "s02.bin")
        Dim s3() As Byte = IO.File.ReadAllBytes(dir & "s03.bin")
        'v1 bank 1
        Dim s12() As Byte = IO.File.ReadAllBytes(dir & "s12.bin")
        Dim s13() As Byte = IO.File.ReadAllBytes(dir & "s13.bin")
        'v1 bank 2
        Dim s14() As Byte = IO.File.ReadAllBytes(dir & "s14.bin")
        Dim s15() As Byte = IO.File.ReadAllBytes(dir & "s15.bin")
        'v2 bank 1
        Dim s16() As Byte = IO.File.ReadAllBytes(dir & "s16.bin")
        Dim s17() As Byte = IO.File.ReadAllBytes(dir & "s17.bin")
        'v2 bank 2
        Dim s18() As Byte = IO.File.ReadAllBytes(dir & "s18.bin")
        Dim s19() As Byte = IO.File.ReadAllBytes(dir & "s19.bin")

        'copy into the file
        Array.Copy(s1, 0, fw, 0, s1.Length)
        ' Offsets are parsed from hex: 0x4000 = 16384 and 0x6000 = 24576. Copies run in order, so
        ' if s1 is longer than 16384 bytes, s2 overwrites its tail.
        Array.Copy(s2, 0, fw, Convert.ToInt32("4000", 16), s2.Length)
        Array.Copy(s3, 0, fw, Convert.ToInt32("6000", 16), s3.Length)
        ' Each flag becomes True when that bank's first 32 bytes hold any byte other than 0xFF.
        Dim Check1 As Object
        Dim Check2 As Object
        Check1 = False
        Check2 = False
        For i = 0 To 31
            ' A bank file shorter than 32 bytes leaves its flag False, so it is treated as blank.
            If s12.Length < 32 Then
                Exit For
            End If
            If s12(i) <> &HFF Then
                Check1 = True
                Exit For
            End If
        Next

        For i = 0 To 31
            If s14.Length < 32 Then
                Exit For
            End If
            If s14(i) <> &HFF Then
                Check2 = True
                Exit For
            End If
        Next

        ' Exactly one bank must hold data. Example: s12 starts with 0x12 and s14 is all 0xFF, so
        ' s12 goes to 0x80000 (524288) and s13 to 0xA0000 (655360). If both banks have data, the
        ' method fails.
        If Check1 And Not Check2 Then
            Array.Copy(s12, 0, fw, Convert.ToInt32("80000", 16), s12.Length)
            Array.Copy(s13, 0, fw, Convert.ToInt32("a0000", 16), s13.Length)
        ElseIf Not Check1 And Check2 Then
            Array.Copy(s14, 0, fw, Convert.ToInt32("80000", 16), s14.Length)
            Array.Copy(s15, 0, fw, Convert.ToInt32("a0000", 16), s15.Length)
        Else
            CleanTempArea()
            Return False
        End If

        ' The second pair is checked the same way. Its chosen bank goes to 0xC0000 (786432) and
        ' 0xE0000 (917504), which fills the top quarter of the image.
        Check1 = False
        Check2 = False
        For i = 0 To 31
            If s16.Length < 32 Then
                Exit For
            End If
            If s16(i) <> &HFF Then
                Check1 = True
                Exit For
            End If
        Next

        For i = 0 To 31
            If s18.Length < 32 Then
                Exit For
            End If
            If s18(i) <> &HFF Then
                Check2 = True
                Exit For
            End If
        Next

        If Check1 And Not Check2 Then
            Array.Copy(s16, 0, fw, Convert.ToInt32("c0000", 16), s16.Length)
            Array.Copy(s17, 0, fw, Convert.ToInt32("e0000", 16), s17.Length)
        ElseIf Not Check1 And Check2 Then
            Array.Copy(s18, 0, fw, Convert.ToInt32("c0000", 16), s18.Length)
            Array.Copy(s19, 0, fw, Convert.ToInt32("e0000", 16), s19.Length)
        Else
            CleanTempArea()
            Return False
        End If

        ' The image is written only after both bank pairs have resolved, so a False return never
        ' leaves a partial output file.
        IO.File.WriteAllBytes(NewBinFileName, fw)
        CleanTempArea()
        Return True
    End Function

    ''' <summary>
    ''' Downloads the dspPartNums files and, for each pair of banks, uploads the files of the bank
    ''' that holds data under the remote names of the other bank. The same 32-byte 0xFF test picks
    ''' the bank. Returns False on a missing download or on an ambiguous pair.
    ''' </summary>
    Private Function PullBinSave() As Boolean
        'use tftp
        Dim t As New TFTPClient(IPAddress)
        'now get all the files
        Dim dir As String = IO.Path.Combine(Application.StartupPath, "temp") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        Dim index As Integer
        Dim fn As String
        ' The s12 to s19 files read below must be among these downloads, because only the
        ' dspPartNums loop fetches them here.
        For index = 0 To dspPartNums.Length - 1
            fn = dir & dspPartNums(index) & ".bin"
            t.Get(dspPartNums(index), fn)
            If Not IO.File.Exists(fn) Then
                CleanTempArea()
                Return False
            Else
                'make the file normal not readonly
                IO.File.SetAttributes(dir & dspPartNums(index) & ".bin", IO.FileAttributes.Normal)
            End If
        Next index

        'v1 bank 1
        Dim s12() As Byte = IO.File.ReadAllBytes(dir & "s12.bin")
        Dim s13() As Byte = IO.File.ReadAllBytes(dir & "s13.bin")
        'v1 bank 2
        Dim s14() As Byte = IO.File.ReadAllBytes(dir & "s14.bin")
        Dim s15() As Byte = IO.File.ReadAllBytes(dir & "s15.bin")
        'v2 bank 1
        Dim s16() As Byte = IO.File.ReadAllBytes(dir & "s16.bin")
        Dim s17() As Byte = IO.File.ReadAllBytes(dir & "s17.bin")
        'v2 bank 2
        Dim s18() As Byte = IO.File.ReadAllBytes(dir & "s18.bin")
        Dim s19() As Byte = IO.File.ReadAllBytes(dir & "s19.bin")

        Dim Check1 As Object
        Dim Check2 As Object
        Check1 = False
        Check2 = False
        For i = 0 To 31
            If s12.Length < 32 Then
                Exit For
            End If
            If s12(i) <> &HFF Then
                Check1 = True
                Exit For
            End If
        Next

        For i = 0 To 31
            If s14.Length < 32 Then
                Exit For
            End If
            If s14(i) <> &HFF Then
                Check2 = True
                Exit For
            End If
        Next


        ' The Put calls pair list index i with index i + 2. Example: if only s12 holds data, local
        ' dspPartNums(0) and (1) are uploaded under the names dspPartNums(2) and (3). If only s14
        ' holds data, the direction is reversed.
        If Check1 And Not Check2 Then
            For i = 0 To 1
                t.Put(dspPartNums(i + 2), dir & dspPartNums(i) & ".bin")
            Next
        ElseIf Not Check1 And Check2 Then
            For i = 0 To 1
                t.Put(dspPartNums(i), dir & dspPartNums(i + 2) & ".bin")
            Next
        Else
            CleanTempArea()
            Return False
        End If

        ' By this point the first pair's uploads have already gone to the unit, so a False return
        ' from the second pair does not undo them.
        Check1 = False
        Check2 = False
        For i = 0 To 31
            If s16.Length < 32 Then
                Exit For
            End If
            If s16(i) <> &HFF Then
                Check1 = True
                Exit For
            End If
        Next

        For i = 0 To 31
            If s18.Length < 32 Then
                Exit For
            End If
            If s18(i) <> &HFF Then
                Check2 = True
                Exit For
            End If
        Next

        If Check1 And Not Check2 Then
            ' The second pair pairs index 4 with 6 and index 5 with 7, in the same direction rules
            ' as the first pair.
            For i = 4 To 5
                t.Put(dspPartNums(i + 2), dir & dspPartNums(i) & ".bin")
            Next
        ElseIf Not Check1 And Check2 Then
            For i = 4 To 5
                t.Put(dspPartNums(i), dir & dspPartNums(i + 2) & ".bin")
            Next
        Else
            CleanTempArea()
            Return False
        End If
        ' The temp folder is cleared on every exit path, so the next pull starts without stale
        ' parts.
        CleanTempArea()
        Return True
    End Function
#End Region
    '=========================================================================================================
#Region "AmpID"
    ''' <summary>
    ''' Sets the model and DSP version, or the model plus a rate read from ReadLatencySRate, and
    ''' then resolves them against the inventory. Nothing changes unless the first two words match
    ''' exactly.
    ''' </summary>
    Public Overridable Sub ReadModel() Implements IAmp.ReadModel
        Dim sysDescr() As String = FetchSysDescr()
        If Not Object.Equals(sysDescr, Nothing) Then
            ' Expected word layout is "RH DALROTO [48kHz|96kHz] model dspversion". With a rate word,
            ' the model is word 3 and the DSP version word 4. Without it, the model is word 2 and
            ' the rate comes from ReadLatencySRate.
            If sysDescr(0).Equals("RH") And sysDescr(1).Equals("DALROTO") Then
                ' check if there is an extra word for the output sample rate
                If Object.Equals(sysDescr(2), "48kHz") Or Object.Equals(sysDescr(2), "96kHz") Then
                    ' Only the two exact strings are accepted as a rate word. Example: "96kHz"
                    ' gives 96000, and any other third word is taken as the model name.
                    If Object.Equals(sysDescr(2), "48kHz") Then
                        _SampleRate = 48000
                    Else
                        _SampleRate = 96000
                    End If

                    _UnitModel = sysDescr(3)
                    _DSPversion = sysDescr(4)
                Else
                    _UnitModel = sysDescr(2)
                    ReadLatencySRate()
                End If
                ' Runs for both word layouts, after the model word has been stored, because the
                ' inventory lookup matches on the model name.
                ParseUnitModel()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared form for callers without an instance. Reads the standard SNMP sysDescr object
    ''' (1.3.6.1.2.1.1.1.0) through the given controller. Returns Nothing on failure, which differs
    ''' from the instance version.
    ''' </summary>
    Public Shared Function FetchSysDescr(ByRef CommController As CommController, ByVal AmpIP As String) As String()
        Dim sysDescr As String = ""
        If CommController.GetSNMPString(AmpIP, "1.3.6.1.2.1.1.1.0", sysDescr) Then
            ' RemoveEmptyEntries stops runs of spaces from producing empty words, so the word
            ' indexes used by ReadModel stay aligned.
            Return sysDescr.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the same sysDescr object through getVarReg.
    ''' </summary>
    Public Function FetchSysDescr() As String() Implements IAmp.FetchSysDescr
        Dim sysDescr As String = ""
        If getVarReg(sysDescr, "1.3.6.1.2.1.1.1.0") Then
            Return sysDescr.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        End If
        ' On failure it returns two empty words instead of Nothing, so indexing words 0 and 1
        ' finds no match and ReadModel skips the model update.
        Return New String() {"", ""}
    End Function

    ''' <summary>
    ''' When the model is not in the inventory, it picks a fallback model from the runtime type name
    ''' or the model suffix, tells the user, and retries the lookup. It then copies Kv and Ki from
    ''' the inventory amp whose name equals the amp model.
    ''' </summary>
    Public Sub ParseUnitModel() Implements IAmp.ParseUnitModel
        Dim IA As InventoryAmp
        If Not FindUnit() Then
            ' Select Case True takes the first case that is true, so the order matters.
            ' GetType.ToString returns the namespace-qualified name, so the substring tests see
            ' the namespace as well. If no case matches, UnitModel is unchanged and the retry
            ' fails too.
            Select Case True
                Case Me.GetType.ToString.Contains("PM")
                    MsgBox("Unit Type '" & UnitModel & "' not found in inventory. It is now considered a PM3R.", MsgBoxStyle.MsgBoxSetForeground)
                    UnitModel = "PM3R"
                Case Me.GetType.ToString.Contains("PN")
                    MsgBox("Unit Type '" & UnitModel & "' not found in inventory. It is now considered a PN1R.", MsgBoxStyle.MsgBoxSetForeground)
                    UnitModel = "PN1R"
                ' Example: an unknown model "X-2R" on a type whose name holds none of the earlier
                ' substrings becomes "PF1-200R".
                Case Me.GetType.ToString.Contains("PF1200") Or UnitModel.EndsWith("-2R")
                    MsgBox("Unit Type '" & UnitModel & "' not found in inventory. It is now considered a PF1-200R.", MsgBoxStyle.MsgBoxSetForeground)
                    UnitModel = "PF1-200R"
                Case Me.GetType.ToString.Contains("PF1500") Or UnitModel.EndsWith("-5R")
                    MsgBox("Unit Type '" & UnitModel & "' not found in inventory. It is now considered a PF1-500R.", MsgBoxStyle.MsgBoxSetForeground)
                    UnitModel = "PF1-500R"
                Case Me.GetType.ToString.Contains("PF2500") Or UnitModel.EndsWith("-52R")
                    MsgBox("Unit Type '" & UnitModel & "' not found in inventory. It is now considered a PF2-500R.", MsgBoxStyle.MsgBoxSetForeground)
                    UnitModel = "PF2-500R"
                Case Me.GetType.ToString.Contains("Iconyx")
                    If UnitModel.Contains("ICL") Then
                        MsgBox("Unit Type '" & UnitModel & "' not found in inventory. It is now considered an ICLiveR.", MsgBoxStyle.MsgBoxSetForeground)
                        UnitModel = "ICLiveR"
                    Else
                        MsgBox("Unit Type '" & UnitModel & "' not found in inventory. It is now considered an IconyxR.", MsgBoxStyle.MsgBoxSetForeground)
                        UnitModel = "IconyxR"
                    End If
            End Select
            ' try again to find it
            FindUnit()
        End If
        ' else should have found it and filled in all the info
        ' now grab the Kv and Ki
        For Each IA In Inventory.InventoryAmps
            ' The loop does not exit early, so the last matching inventory amp wins. If none
            ' matches, _Kv and _Ki keep their previous values.
            If IA.AmpName = _AmpModel Then
                _Kv = IA.Kv
                _Ki = IA.Ki
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True on the first exact name match across every inventory unit and every alias it
    ''' lists, after loading that unit's data into the instance fields. Returns False with the
    ''' fields untouched.
    ''' </summary>
    Private Function FindUnit() As Boolean
        For Each IU As InventoryUnit In Inventory.InventoryUnits
            For Each unitname As String In IU.UnitName
                If unitname = UnitModel Then
                    ' load up all of the info into the new unit
                    _AmpModel = IU.AmpModel
                    _SpeakerModel = IU.SpeakerModel
                    _ChannelNames = IU.ChannelNames
                    ' The channel count comes from the channel name list and is not stored
                    ' separately in the inventory.
                    _Channels = _ChannelNames.Length
                    _SpeakerNames = IU.SpeakerNames
                    _NominalResistance = IU.Resistances
                    _TestSineFreqs = IU.TestSineFreqs
                    _TestSineGains = IU.TestSineGains
                    _TestPBypGains = IU.TestPBGains
                    _TestIMeterGains = IU.TestIMeterGains
                    _TestGoodVals = IU.TestGoodVals
                    _MinVDB = IU.OpenMinVdB
                    _closedCoilV = IU.ClosedCoilV
                    _closedCoilI = IU.ClosedCoilI
                    _closedCoilDeltaI = IU.ClosedCoilDeltaI
                    Return True
                End If
            Next
        Next
        Return False
    End Function
#End Region
#Region "Testing"
    ''' <summary>
    ''' Selector input 1 on AudioTestSelect takes 3 for pink and 2 for sine, and 1 after a stop. For
    ''' ThirdKind, the tone sequence finishes by setting input 1 itself, so the final WriteRouter
    ''' sends 1 again.
    ''' </summary>
    Public Sub StartTestTone(ByVal TestTone As IAmp.TestToneType) Implements IAmp.StartTestTone
        Select Case TestTone
            Case IAmp.TestToneType.Pink
                AudioTestSelect(1) = 3
            Case IAmp.TestToneType.Sine
                AudioTestSelect(1) = 2
            Case IAmp.TestToneType.ThirdKind
                PlayThirdKind()
        End Select
        AudioTestSelect.WriteRouter()
    End Sub

    Public Sub StopTestTone() Implements IAmp.StopTestTone
        AudioTestSelect(1) = 1
        AudioTestSelect.WriteRouter()
    End Sub

    ''' <summary>
    ''' Plays five tones in turn on the calling thread and blocks until done. For each tone it
    ''' switches the selector to 0, retunes the sine, waits 15, then switches to 2 and holds.
    ''' </summary>
    Private Sub PlayThirdKind()
        Dim origFreq As Integer = SineTone.Frequency
        Dim restFreq As Integer = 1000
        ' Despite their names, notesFreq and restFreq are durations passed to Wait. Total wait is
        ' 5 × 15 + 4 × 1000 + 2000 = 6075.
        Dim notesFreq As Integer = 15
        AudioTestSelect(1) = 0
        AudioTestSelect.WriteRouter()
        SineTone.Frequency = 233
        SineTone.WriteFrequency()
        Wait(notesFreq)
        AudioTestSelect(1) = 2
        AudioTestSelect.WriteRouter()
        Wait(restFreq)
        AudioTestSelect(1) = 0
        AudioTestSelect.WriteRouter()
        SineTone.Frequency = 262
        SineTone.WriteFrequency()
        Wait(notesFreq)
        AudioTestSelect(1) = 2
        AudioTestSelect.WriteRouter()
        Wait(restFreq)
        AudioTestSelect(1) = 0
        AudioTestSelect.WriteRouter()
        SineTone.Frequency = 208
        SineTone.WriteFrequency()
        Wait(notesFreq)
        AudioTestSelect(1) = 2
        AudioTestSelect.WriteRouter()
        Wait(restFreq)
        AudioTestSelect(1) = 0
        AudioTestSelect.WriteRouter()
        SineTone.Frequency = 104
        SineTone.WriteFrequency()
        Wait(notesFreq)
        AudioTestSelect(1) = 2
        AudioTestSelect.WriteRouter()
        Wait(restFreq)
        AudioTestSelect(1) = 0
        AudioTestSelect.WriteRouter()
        SineTone.Frequency = 156
        SineTone.WriteFrequency()
        Wait(notesFreq)
        AudioTestSelect(1) = 2
        AudioTestSelect.WriteRouter()
        Wait(restFreq * 2)
        ' Restores the stop setting and the sine frequency saved at entry before raising
        ' TestToneFinished, so listeners see the prior state.
        AudioTestSelect(1) = 1
        AudioTestSelect.WriteRouter()
        SineTone.Frequency = origFreq
        SineTone.WriteFrequency()
        RaiseEvent TestToneFinished()
    End Sub

    ''' <summary>
    ''' Tests band 0. It saves the settings it changes, drives the sine at the inventory test values
    ''' with input 2 muted and the ducker bypassed, reads current meter 0, and restores the
    ''' settings. Returns False (blown) when the RMS reading is -35 or lower.
    ''' </summary>
    Public Function TestLF() As Boolean Implements IAmp.TestLF
        'load up the values
        Dim temp As Double = LFFeedbackGainI.Value
        Dim tempsinefreq As Integer = SineTone.Frequency
        Dim tempSineGain As Double = SineTone.Gain
        Dim temprouter As Integer = AllPassSelect(1)
        Dim tempMainInput As Integer = MainInputSelect(2)
        Dim tempDuckBypass As Boolean = Ducker.Bypass
        'set the values
        LFFeedbackGainI.Value = _TestIMeterGains(0)
        LFFeedbackGainI.WriteGain()
        SineTone.Frequency = _TestSineFreqs(0)
        SineTone.WriteFrequency()
        SineTone.Gain = _TestSineGains(0)
        SineTone.WriteGain()
        PostBypassGain.Value = _TestPBypGains(0)
        PostBypassGain.WriteGain()
        MainInputSelect(2) = 0
        MainInputSelect.WriteRouter()
        Ducker.Bypass = True
        Ducker.WriteBypass()
        ' Input 2 is muted unconditionally here. The restore step unmutes it only when the saved
        ' ducker state was not bypassed.
        DuckerMixer.MuteIn(2)
        AudioTestSelect(1) = 2
        AudioTestSelect.WriteRouter()
        BypassFilterSelect(1) = 2
        BypassFilterSelect.WriteRouter()
        AllPassSelect(1) = 1
        AllPassSelect.WriteRouter()
        ' The wait lets the routed tone settle before the meters are read.
        Wait(ManualBlownTestWait)

        CurrentMeters.ReadMeters(1)
        Dim retValue As Double = CurrentMeters.RMSValues(0)
        'load up the old values
        BypassFilterSelect(1) = 1
        BypassFilterSelect.WriteRouter()
        Ducker.Bypass = tempDuckBypass
        Ducker.WriteBypass()
        If Not Ducker.Bypass Then
            DuckerMixer.UnMuteIn(2)
        End If
        MainInputSelect(2) = tempMainInput
        MainInputSelect.WriteRouter()
        AudioTestSelect(1) = 1
        AudioTestSelect.WriteRouter()
        ' The pause comes after the test tone is switched back to 1 and before the all-pass router
        ' is restored.
        Wait(350)
        AllPassSelect(1) = temprouter
        AllPassSelect.WriteRouter()
        LFFeedbackGainI.Value = temp
        LFFeedbackGainI.WriteGain()
        SineTone.Frequency = tempsinefreq
        SineTone.WriteFrequency()
        SineTone.Gain = tempSineGain
        SineTone.WriteGain()
        ' Example: a reading of -40 marks the band blown and returns False, while -20 returns
        ' True.
        _LFBlown = retValue <= -35
        'if is blown return false
        Return Not _LFBlown
    End Function


    ''' <summary>
    ''' Tests band 1. On single-channel units it uses the LF feedback gain and meter 0, since there
    ''' is no separate MF channel. Both gains are saved at entry so the one that was changed can be
    ''' restored.
    ''' </summary>
    Public Function TestMF() As Boolean Implements IAmp.TestMF
        'load up the values
        Dim temp As Double = MFFeedbackGainI.Value
        Dim tempLF As Double = LFFeedbackGainI.Value
        Dim tempsinefreq As Integer = SineTone.Frequency
        Dim tempSineGain As Double = SineTone.Gain
        Dim temprouter As Integer = AllPassSelect(1)
        Dim tempMainInput As Integer = MainInputSelect(2)
        Dim tempDuckBypass As Boolean = Ducker.Bypass
        'set the values
        If _ChannelNames.Length > 1 Then
            MFFeedbackGainI.Value = _TestIMeterGains(1)
            MFFeedbackGainI.WriteGain()
        Else
            LFFeedbackGainI.Value = _TestIMeterGains(1)
            LFFeedbackGainI.WriteGain()
        End If

        SineTone.Frequency = _TestSineFreqs(1)
        SineTone.WriteFrequency()
        SineTone.Gain = _TestSineGains(1)
        SineTone.WriteGain()
        PostBypassGain.Value = _TestPBypGains(1)
        PostBypassGain.WriteGain()
        MainInputSelect(2) = 0
        MainInputSelect.WriteRouter()
        Ducker.Bypass = True
        Ducker.WriteBypass()
        DuckerMixer.MuteIn(2)
        AudioTestSelect(1) = 2
        AudioTestSelect.WriteRouter()
        BypassFilterSelect(1) = 2
        BypassFilterSelect.WriteRouter()
        AllPassSelect(1) = 1
        AllPassSelect.WriteRouter()
        Wait(ManualBlownTestWait)
        CurrentMeters.ReadMeters(2)
        Dim retValue As Double
        ' The meter chosen must match the gain set above: index 1 for multi-channel units and
        ' index 0 for single-channel units.
        If _ChannelNames.Length > 1 Then
            retValue = CurrentMeters.RMSValues(1)
        Else
            retValue = CurrentMeters.RMSValues(0)
        End If

        'load up the old values
        BypassFilterSelect(1) = 1
        BypassFilterSelect.WriteRouter()
        Ducker.Bypass = tempDuckBypass
        Ducker.WriteBypass()
        If Not Ducker.Bypass Then
            DuckerMixer.UnMuteIn(2)
        End If
        MainInputSelect(2) = tempMainInput
        MainInputSelect.WriteRouter()
        AudioTestSelect(1) = 1
        AudioTestSelect.WriteRouter()
        Wait(350)
        AllPassSelect(1) = temprouter
        AllPassSelect.WriteRouter()
        If _ChannelNames.Length > 1 Then
            MFFeedbackGainI.Value = temp
            MFFeedbackGainI.WriteGain()
        Else
            LFFeedbackGainI.Value = tempLF
            LFFeedbackGainI.WriteGain()
        End If

        SineTone.Frequency = tempsinefreq
        SineTone.WriteFrequency()
        SineTone.Gain = tempSineGain
        SineTone.WriteGain()
        If _ChannelNames.Length = 1 Then
            ' Single-channel units pass only within ±2 of the inventory good value. Example: with
            ' a good value of -10, a reading of -11.5 is in [-12, -8] and passes, while -13 is
            ' marked blown.
            _MFBlown = Not (retValue <= _TestGoodVals(1) + 2 And retValue >= _TestGoodVals(1) - 2)
        Else
            _MFBlown = retValue <= -35
        End If
        'if is blown return false
        Return Not _MFBlown
    End Function


    ''' <summary>
    ''' Tests band 2 in the same way as TestLF, using the HF feedback gain, test index 2 and meter
    ''' 2, with the same -35 limit.
    ''' </summary>
    Public Function TestHF() As Boolean Implements IAmp.TestHF
        'load up the values
        Dim temp As Double = HFFeedbackGainI.Value
        Dim tempsinefreq As Integer = SineTone.Frequency
        Dim tempSineGain As Double = SineTone.Gain
        Dim temprouter As Integer = AllPassSelect(1)
        Dim tempMainInput As Integer = MainInputSelect(2)
        Dim tempDuckBypass As Boolean = Ducker.Bypass
        'set the values
        HFFeedbackGainI.Value = _TestIMeterGains(2)
        HFFeedbackGainI.WriteGain()
        SineTone.Frequency = _TestSineFreqs(2)
        SineTone.WriteFrequency()
        SineTone.Gain = _TestSineGains(2)
        SineTone.WriteGain()
        PostBypassGain.Value = _TestPBypGains(2)
        PostBypassGain.WriteGain()
        MainInputSelect(2) = 0
        MainInputSelect.WriteRouter()
        Ducker.Bypass = True
        Ducker.WriteBypass()
        DuckerMixer.MuteIn(2)
        AudioTestSelect(1) = 2
        AudioTestSelect.WriteRouter()
        BypassFilterSelect(1) = 2
        BypassFilterSelect.WriteRouter()
        AllPassSelect(1) = 1
        AllPassSelect.WriteRouter()
        Wait(ManualBlownTestWait)
        CurrentMeters.ReadMeters(3)
        Dim retValue As Double = CurrentMeters.RMSValues(2)
        'load up the old values
        BypassFilterSelect(1) = 1
        BypassFilterSelect.WriteRouter()
        Ducker.Bypass = tempDuckBypass
        Ducker.WriteBypass()
        If Not Ducker.Bypass Then
            DuckerMixer.UnMuteIn(2)
        End If
        MainInputSelect(2) = tempMainInput
        MainInputSelect.WriteRouter()
        AudioTestSelect(1) = 1
        AudioTestSelect.WriteRouter()
        Wait(350)
        AllPassSelect(1) = temprouter
        AllPassSelect.WriteRouter()
        HFFeedbackGainI.Value = temp
        HFFeedbackGainI.WriteGain()
        SineTone.Frequency = tempsinefreq
        SineTone.WriteFrequency()
        SineTone.Gain = tempSineGain
        SineTone.WriteGain()
        _HFBlown = retValue <= -35
        'if is blown return false
        Return Not _HFBlown
    End Function
#End Region
#Region "Enabling"
    ''' <summary>
    ''' Requires a non-empty first MAC entry and a comm controller. Creates the 50 ms single-shot
    ''' timer once and reuses it, then reads meter data right away on the calling thread rather than
    ''' starting the timer.
    ''' </summary>
    Public Sub StartMeters() Implements IAmp.StartMeters
        If Not Object.Equals(MACAddress(0), "") And Not Object.Equals(_CommController, Nothing) Then
            If Object.Equals(_meterTimer, Nothing) Then
                ' With AutoReset off, a System.Timers.Timer fires once per Start call.
                _meterTimer = New Timers.Timer(50)
                _meterTimer.AutoReset = False
            End If
            _metersEnabled = True
            GetMeterData(Nothing, Nothing)
        End If
    End Sub

    Public Sub StopMeters() Implements IAmp.StopMeters
        _metersEnabled = False
        If Not Object.Equals(_meterTimer, Nothing) Then
            _meterTimer.Stop()
        End If
        ' wasIKilled is cleared along with the flag, so a later StartMeters begins from a cleared
        ' state.
        wasIKilled = False
    End Sub

    ''' <summary>
    ''' Unlike the other Start methods, this one has no MAC or controller check. It queues the first
    ''' LED read on a thread pool thread, so it returns before that read runs.
    ''' </summary>
    Public Sub StartLEDs() Implements IAmp.StartLEDs
        If Object.Equals(_LEDTimer, Nothing) Then
            _LEDTimer = New Timers.Timer(1000)
            _LEDTimer.AutoReset = False
        End If
        _LEDEnabled = True
        Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf GetLEDDelegate, Nothing)
    End Sub

    ''' <summary>
    ''' Adapts GetLEDData to the single-argument callback signature the thread pool requires.
    ''' </summary>
    Private Sub GetLEDDelegate(ByVal state As Object)
        GetLEDData(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' All of the Stop methods check for Nothing because the timer is created only by the matching
    ''' Start, so Stop may run before any timer exists.
    ''' </summary>
    Public Sub StopLEDs() Implements IAmp.StopLEDs
        _LEDEnabled = False
        If Not Object.Equals(_LEDTimer, Nothing) Then
            _LEDTimer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Compressor and limiter polling start only by starting their timers, at 150 ms and 250 ms.
    ''' The first read comes after one interval, not immediately.
    ''' </summary>
    Public Sub StartCompressor() Implements IAmp.StartCompressor
        If Not Object.Equals(MACAddress(0), "") And Not Object.Equals(_CommController, Nothing) Then
            If Object.Equals(_compressorTimer, Nothing) Then
                _compressorTimer = New Timers.Timer(150)
                _compressorTimer.AutoReset = False
            End If
            _compressorEnabled = True
            _compressorTimer.Start()
        End If
    End Sub

    Public Sub StopCompressor() Implements IAmp.StopCompressor
        _compressorEnabled = False
        If Not Object.Equals(_compressorTimer, Nothing) Then
            _compressorTimer.Stop()
        End If
    End Sub

    Public Sub StartLimiters() Implements IAmp.StartLimiters
        If Not Object.Equals(MACAddress(0), "") And Not Object.Equals(_CommController, Nothing) Then
            If Object.Equals(_limiterTimer, Nothing) Then
                _limiterTimer = New Timers.Timer(250)
                _limiterTimer.AutoReset = False
            End If
            _limitersEnabled = True
            _limiterTimer.Start()
        End If
    End Sub

    Public Sub StopLimiters() Implements IAmp.StopLimiters
        _limitersEnabled = False
        If Not Object.Equals(_limiterTimer, Nothing) Then
            _limiterTimer.Stop()
        End If
    End Sub
#End Region
End Class
