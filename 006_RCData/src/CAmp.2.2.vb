' Mirrors DSP images on the unit over TFTP, identifies the unit model from its SNMP sysDescr, and
' fills in model data from the inventory. It also plays test tones, runs per-band blown-driver
' tests by temporarily rerouting the DSP and reading current meters, and starts or stops the
' timers behind meter, LED, compressor and limiter polling. It also performs one bulk meter read.
' The channel count and test arrays that FindUnit copies from the inventory drive the branching in
' the tests and in ReadAllMeterData, so ReadModel or ParseUnitModel must have resolved a model
' first. Each test saves the router and gain settings it overwrites and writes them back
' afterwards.
Imports Lextm.SharpSnmpLib
Imports System.IO
Imports Beamware2Library

Partial Public MustInherit Class CAmp

    ''' <summary>
    ''' Downloads every part named in dspPartNums into a temp folder under the startup path, then
    ''' checks the s12/s14 pair and then the s16/s18 pair. For each pair it decides which copy holds
    ''' data and uploads that copy over the blank one. An image counts as written when any of its
    ''' first 32 bytes differs from 255, and a file shorter than 32 bytes counts as blank.
    ''' CleanTempArea runs before every Return.
    ''' </summary>
    Private Function PullBinSave() As Boolean
        Dim tftpClient As New TFTP.TFTPClient(IPAddress)
        Dim ii As Integer
        Dim primaryWritten As Object
        Dim backupWritten As Object
        Dim filePath As String
        Dim s12Bytes, s13Bytes, s14Bytes, s15Bytes, s16Bytes, s17Bytes, s18Bytes, s19Bytes As Byte()
        Dim tempPath As String = System.Windows.Forms.Application.StartupPath & "\temp\"
        ' CreateDirectory does nothing when the folder already exists, so repeated saves reuse the
        ' same folder.
        Directory.CreateDirectory(tempPath)
        For ii = 0 To dspPartNums.Length - 1
            filePath = tempPath & dspPartNums(ii) & ".bin"
            tftpClient.Get(dspPartNums(ii), filePath)
            ' The result of Get is not checked; the missing local file is the only failure signal,
            ' and one missing part aborts the save before any upload.
            If Not File.Exists(filePath) Then
                CleanTempArea()
                Return False
            End If
            ' Normal clears a read-only flag, so the file can later be overwritten or deleted.
            File.SetAttributes(tempPath & dspPartNums(ii) & ".bin", FileAttributes.Normal)
        Next
        ' These fixed names must be among the downloaded parts; if one is absent from dspPartNums,
        ' ReadAllBytes throws instead of the method returning False.
        s12Bytes = File.ReadAllBytes(tempPath & "s12.bin")
        s13Bytes = File.ReadAllBytes(tempPath & "s13.bin")
        s14Bytes = File.ReadAllBytes(tempPath & "s14.bin")
        s15Bytes = File.ReadAllBytes(tempPath & "s15.bin")
        s16Bytes = File.ReadAllBytes(tempPath & "s16.bin")
        s17Bytes = File.ReadAllBytes(tempPath & "s17.bin")
        s18Bytes = File.ReadAllBytes(tempPath & "s18.bin")
        s19Bytes = File.ReadAllBytes(tempPath & "s19.bin")

        primaryWritten = False
        backupWritten = False
        ' The scan stops at the first byte other than 255; for example, bytes FF FF 00 set
        ' primaryWritten at index 2.
        For ii = 0 To 31
            If s12Bytes.Length < 32 Then
                Exit For
            End If
            If s12Bytes(ii) <> 255 Then
                primaryWritten = True
                Exit For
            End If
        Next
        For ii = 0 To 31
            If s14Bytes.Length < 32 Then
                Exit For
            End If
            If s14Bytes(ii) <> 255 Then
                backupWritten = True
                Exit For
            End If
        Next
        ' Only primary written: the local files of parts 0 and 1 are uploaded under the names of
        ' parts 2 and 3. Only backup written: the reverse. For example, an s12 of 32 bytes of 255
        ' and an s14 starting with 0x12 take the second branch.
        If primaryWritten And Not backupWritten Then
            For jj As Integer = 0 To 1
                tftpClient.Put(dspPartNums(jj + 2), tempPath & dspPartNums(jj) & ".bin")
            Next
        ElseIf Not primaryWritten And backupWritten Then
            For jj As Integer = 0 To 1
                tftpClient.Put(dspPartNums(jj), tempPath & dspPartNums(jj + 2) & ".bin")
            Next
        Else
            ' Both written or both blank gives no copy direction, so the save stops without
            ' uploading this pair.
            CleanTempArea()
            Return False
        End If

        ' The flags are reused for the second pair, so they must be reset or the first pair's
        ' result would carry over.
        primaryWritten = False
        backupWritten = False
        For ii = 0 To 31
            If s16Bytes.Length < 32 Then
                Exit For
            End If
            If s16Bytes(ii) <> 255 Then
                primaryWritten = True
                Exit For
            End If
        Next
        For ii = 0 To 31
            If s18Bytes.Length < 32 Then
                Exit For
            End If
            If s18Bytes(ii) <> 255 Then
                backupWritten = True
                Exit For
            End If
        Next
        ' Same rule for parts 4 and 5 against 6 and 7. A False return from here comes after the
        ' first pair's uploads were already sent.
        If primaryWritten And Not backupWritten Then
            For jj As Integer = 4 To 5
                tftpClient.Put(dspPartNums(jj + 2), tempPath & dspPartNums(jj) & ".bin")
            Next
        ElseIf Not primaryWritten And backupWritten Then
            For jj As Integer = 4 To 5
                tftpClient.Put(dspPartNums(jj), tempPath & dspPartNums(jj + 2) & ".bin")
            Next
        Else
            CleanTempArea()
            Return False
        End If
        CleanTempArea()
        Return True
    End Function

#Region "Properties"
#Region "Unit Type Properties"
#Region "Sys Model"
    ''' <summary>
    ''' The sysDescr tokens must start with "RH DALROTO". With fewer than three tokens after that
    ''' test, the index below throws. Any other reply leaves the model unchanged.
    ''' </summary>
    Overridable Sub ReadModel()
        ' The instance overload never returns Nothing. On SNMP failure it yields two empty tokens,
        ' which fail the token test below.
        Dim arrModel As String() = FetchSysDescr()
        If Not Equals(arrModel, Nothing) Then
            If arrModel(0).Equals("RH") And arrModel(1).Equals("DALROTO") Then
                ' When the third token is a rate, the model and DSP version follow it. For
                ' example, "RH DALROTO 96kHz X Y" gives 96000, X and Y. Otherwise the third token is
                ' the model and the rate is read separately.
                If Equals(arrModel(2), "48kHz") Or Equals(arrModel(2), "96kHz") Then
                    If Equals(arrModel(2), "48kHz") Then
                        Me._SampleRate = 48000
                    Else
                        Me._SampleRate = 96000
                    End If
                    Me._UnitModel = arrModel(3)
                    Me._DSPversion = arrModel(4)
                Else
                    ' In this branch _DSPversion keeps whatever value it had before.
                    Me._UnitModel = arrModel(2)
                    Me.ReadLatencySRate()
                End If
                ' This runs in both branches, so the model string is resolved against the
                ' inventory whichever token it came from.
                Me.ParseUnitModel()
            End If
        End If
    End Sub
    ''' <summary>
    ''' 1.3.6.1.2.1.1.1.0 is the standard SNMP sysDescr object. The reply is split on spaces with
    ''' empty entries dropped, so "A  B C" gives three tokens. On failure two empty strings come
    ''' back, so callers can index 0 and 1 without a check.
    ''' </summary>
    Public Function FetchSysDescr() As String()
        Dim str As String = ""
        If getVarReg(str, "1.3.6.1.2.1.1.1.0") Then
            Return str.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        End If
        Return New String() {"", ""}
    End Function
    ''' <summary>
    ''' Shared overload usable before any CAmp exists: it reads the same object through the given
    ''' CommController, but returns Nothing on failure, so callers must test for Nothing before
    ''' indexing.
    ''' </summary>
    Public Shared Function FetchSysDescr(ByRef CommController As CommController, ByVal AmpIP As String) As String()
        Dim str As String = ""
        If CommController.GetSNMPString(AmpIP, "1.3.6.1.2.1.1.1.0", str) Then
            Return str.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Else
            Return Nothing
        End If
    End Function
#End Region

    Public Sub ParseUnitModel()
        If Not Me.FindUnit Then
            ' Select Case True takes the first true case, so order matters: a full type name
            ' (namespace included) containing "PM" wins before any suffix test, and a model ending
            ' "-2R" on an otherwise unmatched type becomes PF1-200R. If no case matches, UnitModel
            ' is left as it is.
            Select Case True
                Case (Me.GetType.ToString.Contains("PM"))
                    MsgBox("Unit Type '" & Me.UnitModel & "' not found in inventory. It is now considered a PM3R.", MsgBoxStyle.MsgBoxSetForeground)
                    Me.UnitModel = "PM3R"
                Case (Me.GetType.ToString.Contains("PN"))
                    MsgBox("Unit Type '" & Me.UnitModel & "' not found in inventory. It is now considered a PN1R.", MsgBoxStyle.MsgBoxSetForeground)
                    Me.UnitModel = "PN1R"
                Case (Me.GetType.ToString.Contains("PF1200") Or Me.UnitModel.EndsWith("-2R"))
                    MsgBox("Unit Type '" & Me.UnitModel & "' not found in inventory. It is now considered a PF1-200R.", MsgBoxStyle.MsgBoxSetForeground)
                    Me.UnitModel = "PF1-200R"
                Case (Me.GetType.ToString.Contains("PF1500") Or UnitModel.EndsWith("-5R"))
                    MsgBox("Unit Type '" & Me.UnitModel & "' not found in inventory. It is now considered a PF1-500R.", MsgBoxStyle.MsgBoxSetForeground)
                    Me.UnitModel = "PF1-500R"
                Case (Me.GetType.ToString.Contains("PF2500") Or UnitModel.EndsWith("-52R"))
                    MsgBox("Unit Type '" & Me.UnitModel & "' not found in inventory. It is now considered a PF2-500R.", MsgBoxStyle.MsgBoxSetForeground)
                    Me.UnitModel = "PF2-500R"
                Case Me.GetType.ToString.Contains("Iconyx")
                    If Me.UnitModel.Contains("ICL") Then
                        MsgBox("Unit Type '" & Me.UnitModel & "' not found in inventory. It is now considered an ICLiveR.", MsgBoxStyle.MsgBoxSetForeground)
                        Me.UnitModel = "ICLiveR"
                    Else
                        MsgBox("Unit Type '" & Me.UnitModel & "' not found in inventory. It is now considered an IconyxR.", MsgBoxStyle.MsgBoxSetForeground)
                        Me.UnitModel = "IconyxR"
                    End If
            End Select
            ' The retry's result is not checked. If the fallback name is also absent, the unit
            ' fields keep their earlier values.
            Me.FindUnit()
        End If
        ' Kv and Ki come from the inventory amp whose name equals the _AmpModel set by FindUnit.
        ' The loop does not stop at a match, so with duplicate names the last match wins, and with
        ' no match the old values stay.
        For Each Amp As InventoryAmp In Inventory.InventoryAmps
            If Amp.AmpName = Me._AmpModel Then
                Me._Kv = Amp.Kv
                Me._Ki = Amp.Ki
            End If
        Next
    End Sub

    ''' <summary>
    ''' Linear search in which each inventory unit may list several accepted names; the first exact
    ''' match copies that unit's data and returns True. _Channels is derived from the channel-name
    ''' count, for example three names give 3, and that count drives the meter loops and test
    ''' branches. On no match every field is left untouched.
    ''' </summary>
    Private Function FindUnit() As Boolean
        For Each Model As InventoryUnit In Inventory.InventoryUnits
            For Each Unit As String In Model.UnitName
                If Unit = Me.UnitModel Then
                    Me._AmpModel = Model.AmpModel
                    Me._SpeakerModel = Model.SpeakerModel
                    Me._ChannelNames = Model.ChannelNames
                    Me._Channels = Me._ChannelNames.Length
                    Me._SpeakerNames = Model.SpeakerNames
                    Me._NominalResistance = Model.Resistances
                    Me._TestSineFreqs = Model.TestSineFreqs
                    Me._TestSineGains = Model.TestSineGains
                    Me._TestPBypGains = Model.TestPBGains
                    Me._TestIMeterGains = Model.TestIMeterGains
                    Me._TestGoodVals = Model.TestGoodVals
                    Me._MinVDB = Model.OpenMinVdB
                    Me._closedCoilV = Model.ClosedCoilV
                    Me._closedCoilI = Model.ClosedCoilI
                    Me._closedCoilDeltaI = Model.ClosedCoilDeltaI
                    Return True
                End If
            Next
        Next
        Return False
    End Function
#End Region
#Region "Test Functions"

#Region "Test Tone"
    ''' <summary>
    ''' Positions of selector input 1 used in this file: 3 pink, 2 sine, 1 the StopTestTone
    ''' position, 0 the gap in PlayThirdKind. For ThirdKind the sequence blocks until it ends and
    ''' leaves the selector at 1, so the final write re-sends 1.
    ''' </summary>
    Public Sub StartTestTone(ByVal TestTone As IAmp.TestToneType) Implements IAmp.StartTestTone
        Select Case TestTone
            Case IAmp.TestToneType.Pink
                Me.AudioTestSelect(1) = 3
            Case IAmp.TestToneType.Sine
                Me.AudioTestSelect(1) = 2
            Case IAmp.TestToneType.ThirdKind
                PlayThirdKind()
        End Select
        Me.AudioTestSelect.WriteRouter()
    End Sub

    Public Sub StopTestTone() Implements IAmp.StopTestTone
        Me.AudioTestSelect(1) = 1
        Me.AudioTestSelect.WriteRouter()
    End Sub

    ''' <summary>
    ''' Plays five sine notes in turn: 233, 262, 208, 104 and 156 Hz. Each lasts 1000 ms except the
    ''' last, which lasts 2000 ms, so the call blocks the caller for about 6075 ms plus write time.
    ''' Before each retune the selector goes to 0 and waits 15 ms, so the sine is off the path while
    ''' its frequency is rewritten. At the end the saved frequency is written back and the selector
    ''' is left at 1.
    ''' </summary>
    Private Sub PlayThirdKind()
        Dim sineToneFreq As Integer = Me.SineTone.Frequency
        Dim toneLengthMilliseconds As Integer = 1000
        Dim silenceLengthMilliseconds As Integer = 15
        Me.AudioTestSelect(1) = 0
        Me.AudioTestSelect.WriteRouter()
        Me.SineTone.Frequency = 233
        Me.SineTone.WriteFrequency()
        Wait(silenceLengthMilliseconds)
        Me.AudioTestSelect(1) = 2
        Me.AudioTestSelect.WriteRouter()
        Wait(toneLengthMilliseconds)
        Me.AudioTestSelect(1) = 0
        Me.AudioTestSelect.WriteRouter()
        Me.SineTone.Frequency = 262
        Me.SineTone.WriteFrequency()
        Wait(silenceLengthMilliseconds)
        Me.AudioTestSelect(1) = 2
        Me.AudioTestSelect.WriteRouter()
        Wait(toneLengthMilliseconds)
        Me.AudioTestSelect(1) = 0
        Me.AudioTestSelect.WriteRouter()
        Me.SineTone.Frequency = 208
        Me.SineTone.WriteFrequency()
        Wait(silenceLengthMilliseconds)
        Me.AudioTestSelect(1) = 2
        Me.AudioTestSelect.WriteRouter()
        Wait(toneLengthMilliseconds)
        Me.AudioTestSelect(1) = 0
        Me.AudioTestSelect.WriteRouter()
        Me.SineTone.Frequency = 104
        Me.SineTone.WriteFrequency()
        Wait(silenceLengthMilliseconds)
        Me.AudioTestSelect(1) = 2
        Me.AudioTestSelect.WriteRouter()
        Wait(toneLengthMilliseconds)
        Me.AudioTestSelect(1) = 0
        Me.AudioTestSelect.WriteRouter()
        Me.SineTone.Frequency = 156
        Me.SineTone.WriteFrequency()
        Wait(silenceLengthMilliseconds)
        Me.AudioTestSelect(1) = 2
        Me.AudioTestSelect.WriteRouter()
        Wait(toneLengthMilliseconds * 2)
        Me.AudioTestSelect(1) = 1
        Me.AudioTestSelect.WriteRouter()
        Me.SineTone.Frequency = sineToneFreq
        Me.SineTone.WriteFrequency()

    End Sub

#End Region
    ''' <summary>
    ''' Drives the LF band with the model's first test sine and gain settings and reads one current
    ''' meter. The settings saved in the next lines are written back afterwards, whatever the
    ''' reading.
    ''' </summary>
    Public Function TestLF() As Boolean Implements IAmp.TestLF
        Dim vLF_I_GainBefore As Double = Me.LFFeedbackGainI.Value
        Dim iSineToneSrcBefore As Integer = Me.SineTone.Frequency
        Dim iSineToneGainBefore As Double = Me.SineTone.Gain
        Dim iAllPassSelectBefore As Integer = Me.AllPassSelect(1)
        Dim iMainSourceBefore As Integer = Me.MainInputSelect(2)
        Dim vLF_Feedback As Double
        Dim blnDuckerBypassState As Boolean = Me.Ducker.Bypass
        Me.LFFeedbackGainI.Value = _TestIMeterGains(0)
        Me.LFFeedbackGainI.WriteGain()
        Me.SineTone.Frequency = _TestSineFreqs(0)
        Me.SineTone.WriteFrequency()
        Me.SineTone.Gain = _TestSineGains(0)
        Me.SineTone.WriteGain()
        Me.PostBypassGain.Value = _TestPBypGains(0)
        Me.PostBypassGain.WriteGain()
        ' For the measurement, main input 2 is routed to 0, the ducker is bypassed and its mixer
        ' input 2 is muted. The ducker's earlier bypass flag is saved, so the unmute below happens
        ' only if the ducker was active before.
        Me.MainInputSelect(2) = 0
        Me.MainInputSelect.WriteRouter()
        Me.Ducker.Bypass = True
        Me.Ducker.WriteBypass()
        Me.DuckerMixer.MuteIn(2)
        Me.AudioTestSelect(1) = 2
        Me.AudioTestSelect.WriteRouter()
        Me.BypassFilterSelect(1) = 2
        Me.BypassFilterSelect.WriteRouter()
        Me.AllPassSelect(1) = 1
        Me.AllPassSelect.WriteRouter()
        ' ManualBlownTestWait gives the sine time to settle. ReadMeters is asked for one meter,
        ' and index 0 is taken.
        Wait(ManualBlownTestWait)
        Me.CurrentMeters.ReadMeters(1)
        vLF_Feedback = Me.CurrentMeters.RMSValues(0) 'pick off low frequency current for fail check 
        Me.BypassFilterSelect(1) = 1
        Me.BypassFilterSelect.WriteRouter()
        Me.Ducker.Bypass = blnDuckerBypassState
        Me.Ducker.WriteBypass()
        If Not Me.Ducker.Bypass Then
            Me.DuckerMixer.UnMuteIn(2)
        End If
        Me.MainInputSelect(2) = iMainSourceBefore
        Me.MainInputSelect.WriteRouter()
        Me.AudioTestSelect(1) = 1
        Me.AudioTestSelect.WriteRouter()
        ' Waits 350 ms after the test source is switched back, before the all-pass selection is
        ' restored.
        Wait(350)
        Me.AllPassSelect(1) = iAllPassSelectBefore
        Me.AllPassSelect.WriteRouter()
        Me.LFFeedbackGainI.Value = vLF_I_GainBefore
        Me.LFFeedbackGainI.WriteGain()
        Me.SineTone.Frequency = iSineToneSrcBefore
        Me.SineTone.WriteFrequency()
        Me.SineTone.Gain = iSineToneGainBefore
        Me.SineTone.WriteGain()
        ' A reading at or below -35 marks the LF driver blown. For example, -40 sets _LFBlown and
        ' returns False, while -20 returns True. _LFBlown keeps the result after the call.
        If vLF_Feedback <= -35 Then
            Me._LFBlown = True
        Else
            Me._LFBlown = False
        End If
        Return Not Me._LFBlown
    End Function

    ''' <summary>
    ''' Same sequence as TestLF using index 1 of the test arrays. A one-channel model has no MF
    ''' path, so the LF feedback gain and current meter 0 are used instead.
    ''' </summary>
    Public Function TestMF() As Boolean Implements IAmp.TestMF
        Dim vMF_I_GainBefore As Double = Me.MFFeedbackGainI.Value
        Dim vLF_I_GainBefore As Double = Me.LFFeedbackGainI.Value
        Dim iSineToneSrcBefore As Integer = Me.SineTone.Frequency
        Dim iSineToneGainBefore As Double = Me.SineTone.Gain
        Dim iAllPassSelectBefore As Integer = Me.AllPassSelect(1)
        Dim iMainSourceBefore As Integer = Me.MainInputSelect(2)
        Dim vMF_Feedback As Double
        Dim blnDuckerBypassState As Boolean = Me.Ducker.Bypass
        If Me._ChannelNames.Length > 1 Then
            Me.MFFeedbackGainI.Value = _TestIMeterGains(1)
            Me.MFFeedbackGainI.WriteGain()
        Else
            Me.LFFeedbackGainI.Value = _TestIMeterGains(1)
            Me.LFFeedbackGainI.WriteGain()
        End If
        Me.SineTone.Frequency = _TestSineFreqs(1)
        Me.SineTone.WriteFrequency()
        Me.SineTone.Gain = _TestSineGains(1)
        Me.SineTone.WriteGain()
        Me.PostBypassGain.Value = _TestPBypGains(1)
        Me.PostBypassGain.WriteGain()
        Me.MainInputSelect(2) = 0
        Me.MainInputSelect.WriteRouter()
        Me.Ducker.Bypass = True
        Me.Ducker.WriteBypass()
        Me.DuckerMixer.MuteIn(2)
        Me.AudioTestSelect(1) = 2 'Sine Source
        Me.AudioTestSelect.WriteRouter()
        Me.BypassFilterSelect(1) = 2
        Me.BypassFilterSelect.WriteRouter()
        Me.AllPassSelect(1) = 1
        Me.AllPassSelect.WriteRouter()
        Wait(ManualBlownTestWait)
        ' Two meters are read, so that index 1 exists for multi-channel models.
        Me.CurrentMeters.ReadMeters(2)
        If Me._ChannelNames.Length > 1 Then
            vMF_Feedback = Me.CurrentMeters.RMSValues(1) 'pick off mid frequency current for fail check 
        Else
            vMF_Feedback = Me.CurrentMeters.RMSValues(0)
        End If
        Me.BypassFilterSelect(1) = 1
        Me.BypassFilterSelect.WriteRouter()
        Me.Ducker.Bypass = blnDuckerBypassState
        Me.Ducker.WriteBypass()
        If Not Me.Ducker.Bypass Then
            Me.DuckerMixer.UnMuteIn(2)
        End If
        Me.MainInputSelect(2) = iMainSourceBefore
        Me.MainInputSelect.WriteRouter()
        Me.AudioTestSelect(1) = 1
        Me.AudioTestSelect.WriteRouter()
        Wait(350)
        Me.AllPassSelect(1) = iAllPassSelectBefore
        Me.AllPassSelect.WriteRouter()
        If Me._ChannelNames.Length > 1 Then
            Me.MFFeedbackGainI.Value = vMF_I_GainBefore
            Me.MFFeedbackGainI.WriteGain()
        Else
            Me.LFFeedbackGainI.Value = vLF_I_GainBefore
            Me.LFFeedbackGainI.WriteGain()
        End If
        Me.SineTone.Frequency = iSineToneSrcBefore
        Me.SineTone.WriteFrequency()
        Me.SineTone.Gain = iSineToneGainBefore
        Me.SineTone.WriteGain()
        ' A one-channel model passes only inside TestGoodVals(1) ± 2, inclusive. With a good value
        ' of -10, a reading of -11.5 passes and -12.5 fails. Multi-channel models use the fixed
        ' -35 floor, as LF and HF do.
        If Me._ChannelNames.Length = 1 Then
            Me._MFBlown = Not (vMF_Feedback <= Me._TestGoodVals(1) + 2 And vMF_Feedback >= Me._TestGoodVals(1) - 2)
        Else
            If vMF_Feedback <= -35 Then
                Me._MFBlown = True
            Else
                Me._MFBlown = False
            End If
        End If
        Return Not Me._MFBlown
    End Function

    ''' <summary>
    ''' Same sequence using index 2 of the test arrays and a third current meter, so the model must
    ''' supply at least three entries in each array.
    ''' </summary>
    Public Function TestHF() As Boolean Implements IAmp.TestHF
        Dim vHF_I_GainBefore As Double = Me.HFFeedbackGainI.Value
        Dim iSineToneSrcBefore As Integer = Me.SineTone.Frequency
        Dim iSineToneGainBefore As Double = Me.SineTone.Gain
        Dim iAllPassSelectBefore As Integer = Me.AllPassSelect(1)
        Dim iMainSourceBefore As Integer = Me.MainInputSelect(2)
        Dim vHF_Feedback As Double
        Dim blnDuckerBypassState As Boolean = Me.Ducker.Bypass
        Me.HFFeedbackGainI.Value = _TestIMeterGains(2)
        Me.HFFeedbackGainI.WriteGain()
        Me.SineTone.Frequency = _TestSineFreqs(2)
        Me.SineTone.WriteFrequency()
        Me.SineTone.Gain = _TestSineGains(2)
        Me.SineTone.WriteGain()
        Me.PostBypassGain.Value = _TestPBypGains(2)
        Me.PostBypassGain.WriteGain()
        Me.MainInputSelect(2) = 0
        Me.MainInputSelect.WriteRouter()
        Me.Ducker.Bypass = True
        Me.Ducker.WriteBypass()
        Me.DuckerMixer.MuteIn(2)
        Me.AudioTestSelect(1) = 2
        Me.AudioTestSelect.WriteRouter()
        Me.BypassFilterSelect(1) = 2
        Me.BypassFilterSelect.WriteRouter()
        Me.AllPassSelect(1) = 1
        Me.AllPassSelect.WriteRouter()
        Wait(ManualBlownTestWait)
        Me.CurrentMeters.ReadMeters(3)
        vHF_Feedback = Me.CurrentMeters.RMSValues(2) 'pick off high frequency current for fail check 
        Me.BypassFilterSelect(1) = 1
        Me.BypassFilterSelect.WriteRouter()
        Me.Ducker.Bypass = blnDuckerBypassState
        Me.Ducker.WriteBypass()
        If Not Me.Ducker.Bypass Then
            Me.DuckerMixer.UnMuteIn(2)
        End If
        Me.MainInputSelect(2) = iMainSourceBefore
        Me.MainInputSelect.WriteRouter()
        Me.AudioTestSelect(1) = 1
        Me.AudioTestSelect.WriteRouter()
        Wait(350)
        Me.AllPassSelect(1) = iAllPassSelectBefore
        Me.AllPassSelect.WriteRouter()
        Me.HFFeedbackGainI.Value = vHF_I_GainBefore
        Me.HFFeedbackGainI.WriteGain()
        Me.SineTone.Frequency = iSineToneSrcBefore
        Me.SineTone.WriteFrequency()
        Me.SineTone.Gain = iSineToneGainBefore
        Me.SineTone.WriteGain()
        If vHF_Feedback <= -35 Then
            Me._HFBlown = True
        Else
            Me._HFBlown = False
        End If
        Return Not Me._HFBlown
    End Function

#End Region
#End Region

#Region "Passbridge Functions"
#Region "Meter Functions"
    ''' <summary>
    ''' Does nothing without a MAC in slot 0 and a CommController; VB's And evaluates both operands.
    ''' The 50 ms timer is created only once, and AutoReset False makes it fire once per Start. The
    ''' first read runs at once through GetMeterData on the caller's thread.
    ''' </summary>
    Public Sub StartMeters() Implements IAmp.StartMeters
        If Not Equals(Me.MACAddress(0), "") And Not Equals(Me._CommController, Nothing) Then
            If Equals(Me._meterTimer, Nothing) Then
                Me._meterTimer = New Timers.Timer(50)
                Me._meterTimer.AutoReset = False
            End If
            Me._metersEnabled = True
            Me.GetMeterData(Nothing, Nothing)
        End If
    End Sub

    Public Sub StopMeters() Implements IAmp.StopMeters
        Me._metersEnabled = False
        ' Clearing _metersEnabled still works when the timer was never created.
        If Not Equals(Me._meterTimer, Nothing) Then 'If the timer object doesn't exist, we have nothing to stop
            Me._meterTimer.Stop()
        End If
        Me.wasIKilled = False
    End Sub
#Region "LEDs"

    ''' <summary>
    ''' Unlike the other Start methods, this one does not check for a MAC or a CommController. The 1
    ''' s timer is created once, and the first LED read is queued on the thread pool so the caller
    ''' returns at once. UnsafeQueueUserWorkItem does not carry the caller's execution context to
    ''' the pool thread.
    ''' </summary>
    Public Sub StartLEDs() Implements RCData.IAmp.StartLEDs
        If Equals(Me._LEDTimer, Nothing) Then
            Me._LEDTimer = New System.Timers.Timer(1000)
            Me._LEDTimer.AutoReset = False
        End If
        Me._LEDEnabled = True
        Threading.ThreadPool.UnsafeQueueUserWorkItem(New Threading.WaitCallback(AddressOf GetLEDDelegate), Nothing)
    End Sub

    ''' <summary>
    ''' Adapts the one-argument WaitCallback to the two-argument GetLEDData.
    ''' </summary>
    Private Sub GetLEDDelegate(ByVal state As Object)
        Me.GetLEDData(Nothing, Nothing)
    End Sub

    Public Sub StopLEDs() Implements RCData.IAmp.StopLEDs
        Me._LEDEnabled = False
        If Not Equals(_LEDTimer, Nothing) Then
            Me._LEDTimer.Stop()
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Unlike StartMeters, no read is made here; the 150 ms timer is started, so the first tick
    ''' comes after one interval.
    ''' </summary>
    Public Sub StartCompressor() Implements RCData.IAmp.StartCompressor
        If Not Equals(Me.MACAddress(0), "") And Not Equals(Me._CommController, Nothing) Then
            If Equals(Me._compressorTimer, Nothing) Then
                Me._compressorTimer = New Timers.Timer(150)
                Me._compressorTimer.AutoReset = False
            End If
            Me._compressorEnabled = True
            Me._compressorTimer.Start()
        End If
    End Sub

    Public Sub StopCompressor() Implements IAmp.StopCompressor
        Me._compressorEnabled = False
        If Not Equals(Me._compressorTimer, Nothing) Then
            Me._compressorTimer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as StartCompressor, with a 250 ms interval.
    ''' </summary>
    Public Sub StartLimiters() Implements IAmp.StartLimiters
        If Not Equals(Me.MACAddress(0), "") And Not Equals(Me._CommController, Nothing) Then
            If Equals(Me._limiterTimer, Nothing) Then
                Me._limiterTimer = New Timers.Timer(250)
                Me._limiterTimer.AutoReset = False
            End If
            Me._limitersEnabled = True
            Me._limiterTimer.Start()
        End If
    End Sub

    Public Sub StopLimiters() Implements IAmp.StopLimiters
        Me._limitersEnabled = False
        If Not Equals(Me._limiterTimer, Nothing) Then
            Me._limiterTimer.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Builds one list of register names, reads them all in a single bulk request, then slices the
    ''' reply in the same order. The order is: input RMS/peak pairs, output pairs per channel, volt
    ''' and current entries per channel (except Iconyx), then two region entries per band. Returns
    ''' False with no meter updated and no event raised when the bulk read fails.
    ''' </summary>
    Public Function ReadAllMeterData(ByVal state As Object) As Boolean
        Dim sArr As New List(Of String)
        For ii As Integer = 0 To InputMeters.OffsetsRMS.Length - 1
            ' Register names are the offset plus one; CDbl and CStr turn offset 40 into the suffix
            ' "41".
            sArr.Add(Me._PrefixRO & CStr(CDbl(Me.InputMeters.OffsetsRMS(ii)) + 1))
            sArr.Add(Me._PrefixRO & CStr(CDbl(Me.InputMeters.OffsetsPeak(ii)) + 1))
        Next
        For ii As Integer = 0 To Me._Channels - 1
            sArr.Add(Me._PrefixRO & CStr(CDbl(Me.OutputMeters.OffsetsRMS(ii)) + 1))
            sArr.Add(Me._PrefixRO & CStr(CDbl(Me.OutputMeters.OffsetsPeak(ii)) + 1))
        Next
        ' Iconyx units skip the volt and current meters, so both the list and the reply offsets
        ' below are shorter.
        If Not TypeOf Me Is IIconyx Then
            ' Four entries per channel are interleaved: volt RMS, volt peak, current RMS, current
            ' peak. The parsing below steps by 4 to match.
            For ii As Integer = 0 To Me._Channels - 1
                sArr.Add(Me._PrefixRO & CStr(CDbl(Me.VoltMeters.OffsetsRMS(ii)) + 1))
                sArr.Add(Me._PrefixRO & CStr(CDbl(Me.VoltMeters.OffsetsPeak(ii)) + 1))
                sArr.Add(Me._PrefixRO & CStr(CDbl(Me.CurrentMeters.OffsetsRMS(ii)) + 1))
                sArr.Add(Me._PrefixRO & CStr(CDbl(Me.CurrentMeters.OffsetsPeak(ii)) + 1))
            Next
        End If
        ' The region entries come last: LF always, MF only with two or more channels, HF only with
        ' three or more.
        sArr.Add(Me._PrefixRO & CStr(CDbl(Me.LFThermal.OffsetRegion) + 1))
        sArr.Add(Me._PrefixRO & CStr(CDbl(Me.LFPeak.OffsetRegion) + 1))
        If Me._Channels > 1 Then
            sArr.Add(Me._PrefixRO & CStr(CDbl(Me.MFThermal.OffsetRegion) + 1))
            sArr.Add(Me._PrefixRO & CStr(CDbl(Me.MFPeak.OffsetRegion) + 1))
        End If
        If Me._Channels > 2 Then
            sArr.Add(Me._PrefixRO & CStr(CDbl(Me.HFThermal.OffsetRegion) + 1))
            sArr.Add(Me._PrefixRO & CStr(CDbl(Me.HFPeak.OffsetRegion) + 1))
        End If

        Dim Response As Object()() = Nothing
        ' Response(i)(1) holds the value for the i-th requested name.
        If Me.getVarBulkReg(Response, sArr.ToArray) Then
            Dim Nums As New List(Of Integer)
            Dim ii As Integer
            Dim offset As Integer = 0
            Nums.Clear()
            For ii = 0 To Me.InputMeters.OffsetsRMS.Length - 1
                Nums.Add(CInt(Response(2 * ii)(1)))
                Nums.Add(CInt(Response(2 * ii + 1)(1)))
            Next
            Me.InputMeters.ApplyReading(Nums.ToArray)


            If Me._AudioTestSelect(1) = 1 Then
                ' Only input meter 0 is shifted, and only while the test selector is at position
                ' 1.
                Me.InputMeters.RMSValues(0) -= 6 '0dB is threshold for -06dBu
                Me.InputMeters.PeakValues(0) -= 6
            End If

            Nums.Clear()
            For ii = 0 To Me._Channels - 1
                ' The output readings start after the 2 × N input entries.
                Nums.Add(CInt(Response(2 * Me.InputMeters.OffsetsRMS.Length + 2 * ii)(1)))
                Nums.Add(CInt(Response(2 * Me.InputMeters.OffsetsRMS.Length + 2 * ii + 1)(1)))
            Next
            Me.OutputMeters.ApplyReading(Nums.ToArray)

            If Not TypeOf Me Is IIconyx Then
                ' For example, 2 input meters and 3 channels give an offset of 4 + 6 = 10, so volt
                ' RMS for channel 1 is at 14 and its current RMS at 16.
                offset = 2 * Me.InputMeters.OffsetsRMS.Length + 2 * Me._Channels ' *2 for RMS/PK 
                Nums.Clear()
                For ii = 0 To Me._Channels - 1
                    Nums.Add(CInt(Response(4 * ii + offset)(1)))
                    Nums.Add(CInt(Response(4 * ii + 1 + offset)(1)))
                Next
                Me.VoltMeters.ApplyReading(Nums.ToArray)

                Nums.Clear()
                For ii = 0 To Me._Channels - 1
                    Nums.Add(CInt(Response(4 * ii + 2 + offset)(1)))
                    Nums.Add(CInt(Response(4 * ii + 3 + offset)(1)))
                Next
                Me.CurrentMeters.ApplyReading(Nums.ToArray)
            End If
            ' These events fire before the region values below are read, so handlers still see the
            ' regions from the previous call. Iconyx units get the −7 shift and
            ' OutputMeterDataReady; other types raise FeedbackMeterDataReady instead.
            RaiseEvent InputMeterDataReady()
            If TypeOf Me Is IIconyx Then
                For ii = 0 To Me._Channels - 1
                    Me._OutputMeters.RMSValues(ii) -= 7
                    Me._OutputMeters.PeakValues(ii) -= 7
                Next
                RaiseEvent OutputMeterDataReady()
            Else
                RaiseEvent FeedbackMeterDataReady()
            End If

            ' Because the regions are last and there are two per channel, counting back 2 ×
            ' channels finds LF. For example, 2 inputs and 3 non-Iconyx channels give 4+6+12+6=28
            ' names, so the offset is 22, LF is at 22–23, MF at 24–25 and HF at 26–27.
            offset = sArr.Count - Me._Channels * 2 '2 for LF region, MF region, HF region
            Me.LFThermal.Region = CInt(Response(offset)(1))
            Me.LFPeak.Region = CInt(Response(offset + 1)(1))
            If Me._Channels > 1 Then
                Me.MFThermal.Region = CInt(Response(offset + 2)(1))
                Me.MFPeak.Region = CInt(Response(offset + 3)(1))
            End If
            If Me._Channels > 2 Then
                Me.HFThermal.Region = CInt(Response(offset + 4)(1))
                Me.HFPeak.Region = CInt(Response(offset + 5)(1))
            End If
            ' These checks run only after every reading and region is in place.
            Me.CheckBlown()
            Me.CheckFail()
            Me.LimitCheck()
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Single-meter path: reads input meter 0 only and applies the same −6 shift as the bulk read.
    ''' </summary>
    Private Sub ReadInputMeters(ByVal state As Object)
        Me.InputMeters.ReadMeters(1)
        If _AudioTestSelect(1) = 1 Then
            Me.InputMeters.RMSValues(0) -= 6 '0dB is threshold for -06dBu
            Me.InputMeters.PeakValues(0) -= 6
        End If
        RaiseEvent InputMeterDataReady()
    End Sub
    ''' <summary>
    ''' Only use this as a final step of a more extensive ReadMeters function. Subs called by timers cannot call this too.
    ''' </summary>
    Protected Overridable Sub ReadOutputMeters(ByVal state As Object)
        ' Every channel's output meter is read, but only Iconyx units are shifted by 7 and get
        ' OutputMeterDataReady; other types get no event from this method.
        Me.OutputMeters.ReadMeters(Me._Channels)
        If TypeOf Me Is IIconyx Then
            For ii As Integer = 0 To Me._Channels - 1
                Me._OutputMeters.RMSValues(ii) -= 7
                Me._OutputMeters.PeakValues(ii) -= 7
            Next
            RaiseEvent OutputMeterDataReady()
        End If

    End Sub
    ''' <summary>
    ''' Only use this as a final step of a more extensive ReadMeters function. Subs called by timers cannot call this too.
    ''' </summary>
    Protected Overridable Sub ReadFeedbackMeters(ByVal state As Object)
        ' Volt and then current meters are read for every channel, and one event covers both.
        Me.VoltMeters.ReadMeters(Me._Channels)
        Me.CurrentMeters.ReadMeters(Me._Channels)
        RaiseEvent FeedbackMeterDataReady()
    End Sub
    ''' <summary>
    ''' Only use this as a final step of a more extensive ReadMeters function. Subs called by timers cannot call this too.
    ''' </summary>
    Protected Overridable Sub ReadVoltMeters(ByVal state As Object)
        ' Reads every channel's volt meter without raising an event.
        Me.VoltMeters.ReadMeters(Me._Channels)

    End Sub
    ''' <summary>
    ''' Only use this as a final step of a more extensive ReadMeters function. Subs called by timers cannot call this too.
    ''' </summary>
    Protected Overridable Sub ReadCurrentMeters(ByVal state As Object)
        ' Reads every channel's current meter without raising an event.
        Me.CurrentMeters.ReadMeters(Me._Channels)

    End Sub
#End Region

#End Region

End Class
