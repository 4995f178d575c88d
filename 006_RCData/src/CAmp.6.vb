' Drives one networked amplifier over SNMP and a serial channel through the CommController. It
' reads and writes registers, goes online and offline, persists the DSP configuration, sets
' latency and sample rate, and switches inputs. Register access is gated on amIAlive being set and
' wasIKilled being clear. Many sequences queue SNMP sets and then poll SetSNMPQueueEmpty with
' Wait, so that later steps see the values already applied. SetDirty and CheckDirty start a
' background SaveToDSP after a quiet period, and _SavingToDSP keeps that autosave from starting
' while a save or mode-rate change is running.
Imports System.Threading
Imports System.Net

Partial Public MustInherit Class CAmp
    Implements IAmp
    Implements IAdjustable

#Region "Class Members"
    'Stable/File Variables
    Protected WithEvents _CommController As CommController
    ''' <summary>
    ''' Set from the device code in ReadLatencySRate; WriteModeRate uses it to choose the latency
    ''' code, the latency digits and the channel count.
    ''' </summary>
    Protected _Latency As IAmp.LatencyType
    ''' <summary>
    ''' Entry 1 is set to 1 before every save, and CheckDirty only autosaves while entry 1 equals 1.
    ''' </summary>
    Protected _AudioTestSelect As CRouter
    Protected _Offset As Double
    Protected _SerialNumber As String
    ''' <summary>
    ''' Element 0 keys the serial object and DeviceAge lookups; an empty element 0 makes SaveToDSP
    ''' skip the save and makes SetModeRate return at once.
    ''' </summary>
    Protected _MACAddress As List(Of String)
    Protected _ResourceIDMacAddress As String
    Protected _HWversion As String
    Protected _DSPversion As String
    Protected _ModelNumber As String
    Protected _MicroCversion As String
    Protected _Location As String = ""
    Protected _Name As String = "Change Me"
    Protected _ChannelGroup As Integer = 0
    ''' <summary>
    ''' When positive, SaveToDSP sends the delay chip values before each save sequence.
    ''' </summary>
    Protected _MaxDelayForChipChannel As Integer
    Protected _TiltToleranceP As Double
    Protected _AESEBU As Boolean
    ''' <summary>
    ''' While set, Online still marks the amp alive but skips variable registration and serial
    ''' object creation.
    ''' </summary>
    Protected IPConflict As Boolean

    'Status Variables
    Protected amIAlive As Boolean = False
    ''' <summary>
    ''' Cleared by Online; together with amIAlive it gates every register read and write made
    ''' through getVarReg, setVar and setVarBulkReg.
    ''' </summary>
    Protected wasIKilled As Boolean = False
    ''' <summary>
    ''' Any non-empty value makes SaveToDSP return Nothing without saving.
    ''' </summary>
    Protected _Password As String
    Protected _InitialConnection As Boolean = True
    Protected _FirstChangedIP As Boolean = False
    Protected _IPv4 As IPAddress
    ''' <summary>
    ''' If a sync is in progress when the amp goes offline, Offline raises its end.
    ''' </summary>
    Protected _syncing As Boolean
    Protected _Dirty As Boolean
    ''' <summary>
    ''' Time of the last SetDirty call; CheckDirty measures the quiet period from it.
    ''' </summary>
    Protected _DirtyTime As DateTime
    ''' <summary>
    ''' Set by SwitchAESEBU and cleared about 10 seconds later by AcceptRestarts on a pool thread.
    ''' </summary>
    Protected _ignoreRestarts As Boolean
    ''' <summary>
    ''' Set during SaveToDSP and SetModeRate so that CheckDirty does not queue an overlapping save.
    ''' </summary>
    Protected _SavingToDSP As Boolean

#End Region
#Region "Methods"
#Region "Communication"
    ''' <summary>
    ''' Returns True only when the amp is alive and the SNMP get succeeds. On any failure, including
    ''' an exception, it returns False and leaves value untouched, so ReadLocation and ReadName keep
    ''' their old field values.
    ''' </summary>
    Public Function getVarReg(ByRef value As String, ByVal SNMPadd As String) As Boolean Implements IAmp.getVarReg
        If amIAlive And Not wasIKilled Then
            Dim setREG As Boolean
            Dim tempstr As String = ""
            Try
                ' The result goes into a temporary so that value is overwritten only after a
                ' successful read.
                setREG = Me.CommController.GetSNMPString(Me.IPAddress, SNMPadd, tempstr)
                If setREG Then
                    value = tempstr
                    Return True
                ElseIf _Testing Then
                End If
            Catch
            End Try
        End If
        Return False
    End Function

    ''' <summary>
    ''' The register id is _Prefix followed by offset + 1; for example, offset "4" gives _Prefix
    ''' &amp; 5. A value that parses as a number is sent as an integer, and CType rounds any
    ''' fraction; anything else is sent as a string.
    ''' </summary>
    Public Function setVar(ByVal offset As String, ByVal value As String) As Boolean Implements IAmp.setVar
        If amIAlive And Not wasIKilled Then
            Dim bSet As Boolean = True
            Dim number As Double
            If Utils.TryParseDouble(value, number) Then
                bSet = CommController.SetSNMPInt(Me.IPAddress, _Prefix & (offset + 1), CType(value, Integer))
                Return bSet
            Else
                bSet = CommController.SetSNMPString(Me.IPAddress, _Prefix & (offset + 1), value)
                Return bSet
            End If
        Else
            If _Testing Then
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each row is {offset, value} and is rewritten to {_Prefix &amp; offset + 1, value}. The alive
    ''' check is left to setVarBulkReg, which receives the rewritten rows.
    ''' </summary>
    Public Function setVarBulk(ByVal values As Object()()) As Boolean Implements IAmp.setVarBulk
        Dim bulkList As New List(Of Object())
        For i As Integer = 0 To values.Length - 1
            bulkList.Add(New Object() {_Prefix & (values(i)(0) + 1), values(i)(1)})
        Next

        Return setVarBulkReg(bulkList.ToArray)
    End Function

    ''' <summary>
    ''' The whole array goes to the controller in one call, and its result is returned; when
    ''' offline, nothing is sent and the result is False.
    ''' </summary>
    Public Function setVarBulkReg(ByVal values As Object()()) As Boolean Implements IAmp.setVarBulkReg
        If amIAlive And Not wasIKilled Then
            Dim success As Boolean = True
            success = CommController.SetSNMPBulk(Me.IPAddress, values)
            Return success
        Else
            If _Testing Then
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' amIAlive is cleared first so register calls made during shutdown return False. The device
    ''' watch ends only if a controller exists, and an interrupted sync is closed after AmpOffline
    ''' is raised.
    ''' </summary>
    Public Overridable Sub Offline() Implements IAmp.Offline
        amIAlive = False
        If Not ReferenceEquals(Me.CommController, Nothing) Then Me.CommController.EndDeviceWatch(Me.IPAddress)
        RaiseEvent AmpOffline()
        If _syncing Then RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' AmpOnline is raised even when an IP conflict suppressed registration and serial setup.
    ''' </summary>
    Public Overridable Sub Online() _
        Implements IAmp.Online
        amIAlive = True
        wasIKilled = False
        If Not IPConflict Then
            RegisterVariables()
            If Not ReferenceEquals(Me.CommController, Nothing) Then Me.CommController.CreateSerialObject(MACAddress(0))
        End If
        RaiseEvent AmpOnline()
    End Sub

    ''' <summary>
    ''' Saves the live configuration into DSP memory. It routes the test selector, drains queued
    ''' sets, sends a DAC volume step chosen by microcontroller version, then makes up to three save
    ''' attempts. It returns the last progress object, or Nothing if the save step was skipped.
    ''' </summary>
    Public Overridable Function SaveToDSP(Optional ByVal showError As Boolean = False) As FirmwareJobProgress Implements IAmp.SaveToDSP
        If _Password <> "" Then
            Return Nothing
        End If

        RaiseEvent SaveBegin()

        _SavingToDSP = True

        ' Writing entry 1 to the router is the state that CheckDirty later requires before it will
        ' autosave.
        _AudioTestSelect(1) = 1
        _AudioTestSelect.WriteRouter()

        ' Queued sets must reach the device before saving, or the DSP would store stale values.
        While Not _CommController.SetSNMPQueueEmpty()
            Wait(50)
        End While

        'FIX FOR THE PARAMETRICS WHICH DO NOT SAVE PROPERLY
        If Not MicroCversion = "" And Not MicroCversion Is Nothing Then
            Dim ver As Double = 0
            ' The first character is dropped before parsing; for example, "v1.25" gives 1.25,
            ' which is below 1.28, so SendDACvolReq runs. Since And does not short-circuit, an
            ' unparsable version fails the test and takes the SendDACvolSave branch.
            If Utils.TryParseDouble(MicroCversion.Remove(0, 1), ver) And ver < 1.28 Then
                SendDACvolReq()
            Else
                SendDACvolSave()
            End If
        End If

        Dim prog As FirmwareJobProgress = Nothing
        Wait(25)

        If MACAddress(0) <> "" And Alive Then
            Try
                'Native steps for saving to the DSP
                If _MaxDelayForChipChannel > 0 Then SendSaveDelayChipVals()

                ' Status 0 means the save is still running and is polled every 50 ms; status 1
                ' ends the attempts, and any other status starts another attempt.
                For i As Integer = 1 To 3
                    _CommController.SaveToDSP(Me.IPAddress)
                    prog = _CommController.GetSaveProgress(Me.IPAddress)

                    While prog.StatusCode = 0
                        Wait(50)
                        prog = _CommController.GetSaveProgress(Me.IPAddress)
                    End While

                    If prog.StatusCode = 1 Then
                        Exit For
                    Else
                    End If
                Next

                ' Cleared after the loop whatever the final status was; only an exception sets the
                ' flag back to dirty.
                _Dirty = False
            Catch
                _Dirty = True
            End Try
        End If

        _SavingToDSP = False

        ' A one-second pause follows the save before SaveComplete is raised with the last progress
        ' and the caller's showError.
        Wait(1000)

        RaiseEvent SaveComplete(prog, showError)
        Return prog
    End Function

    ''' <summary>
    ''' Persistence is enforced, the flash-write register is set to 1 and the queue is drained. The
    ''' register is then read every 500 ms until it reads "0", a read fails, or about 10 seconds
    ''' pass. The result is True only if the last read gave "0".
    ''' </summary>
    Public Function ForceCNFlashWrite() As Boolean Implements IAmp.ForceCNFlashWrite
        EnforcePersistenceOn()

        Dim value As String = ""

        Me.CommController.SetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.2.8.0", 1)
        While Not Me.CommController.SetSNMPQueueEmpty
            Wait(5)
        End While

        Dim startTime As DateTime = Date.Now
        ' TimeSpan.Seconds is only the seconds component, but it equals the elapsed seconds
        ' because the loop stops near 10.
        While getVarReg(value, "1.3.6.1.4.1.2680.1.1.2.8.0") And value <> "0" And (DateTime.Now - startTime).Seconds < 10
            Wait(500)
        End While

        If value = "0" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Persistence and a flash write come before the reset so the stored settings survive it. The
    ''' result of ForceCNFlashWrite is not checked, and the four-byte serial frame's result is
    ''' returned.
    ''' </summary>
    Public Overridable Function ResetDSP() As Integer Implements IAmp.ResetDSP
        EnforcePersistenceOn()
        ForceCNFlashWrite()

        Dim CNResetCommand As Byte() = _
            {SerialProtocol.Header, _
             SerialProtocol.SendAddressResetDSP, _
             SerialProtocol.SendDataResetDSP, _
             SerialProtocol.Footer}

        Return SendSerialCommand(CNResetCommand)
    End Function

    ''' <summary>
    ''' One device code encodes both latency and sample rate, and the six known codes map in pairs
    ''' onto three latency types. An unknown code leaves _Latency as it was. Only CSource instances
    ''' take their sample rate from the code; other amps keep theirs. The DSP is then told the
    ''' current rate if it is 48000 or 96000. Exceptions are ignored.
    ''' </summary>
    Public Sub ReadLatencySRate() Implements IAmp.ReadLatencySRate
        Dim temp As Integer

        Try
            If _CommController.GetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.3.6.2.0", temp) Then
                'Set Latency
                Select Case temp
                    Case CNOIDs.StandardLatency48k
                        _Latency = IAmp.LatencyType.FiveAndOneThird

                    Case CNOIDs.StandardLatency96k
                        _Latency = IAmp.LatencyType.FiveAndOneThird

                    Case CNOIDs.LowLatency48k
                        _Latency = IAmp.LatencyType.TwoAndTwoThirds

                    Case CNOIDs.LowLatency96k
                        _Latency = IAmp.LatencyType.TwoAndTwoThirds

                    Case CNOIDs.LowestLatency48k
                        _Latency = IAmp.LatencyType.OneAndOneThird

                    Case CNOIDs.LowestLatency96k
                        _Latency = IAmp.LatencyType.OneAndOneThird

                End Select

                'Set SampleRate if Source
                If TypeOf Me Is CSource Then
                    Select Case temp
                        Case CNOIDs.StandardLatency48k, CNOIDs.LowLatency48k, CNOIDs.LowestLatency48k
                            _SampleRate = 48000

                        Case CNOIDs.StandardLatency96k, CNOIDs.LowLatency96k, CNOIDs.LowestLatency96k
                            _SampleRate = 96000
                    End Select
                End If

                'Update DSP always
                If _SampleRate = 48000 Then
                    SendSampleRate48k()

                ElseIf _SampleRate = 96000 Then
                    SendSampleRate96k()

                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Builds one bulk SNMP set holding the latency code, a format word for each transceiver
    ''' channel, and a channel count for each transceiver. It then waits for the queue to empty so
    ''' that a following ResetDSP acts on the applied values.
    ''' </summary>
    Protected Sub WriteModeRate()

        Dim filt As Integer
        Dim res As IBundles.BitResolution
        Dim channels As Integer

        Dim chunk As String
        Dim fc As Integer

        Dim mode As String = ""
        Dim latency As String = ""

        If _SampleRate = 48000 Then
            mode = "0"

        ElseIf _SampleRate = 96000 Then
            mode = "1"

        End If

        'Set Latency and Sample Rate variables
        Dim bulkSet As New List(Of Object())
        ' The latency digits double at 96 kHz: FiveAndOneThird gives "4000" or "8000",
        ' TwoAndTwoThirds gives "2000" or "4000", and OneAndOneThird gives "1000" or "2000".
        Select Case _Latency
            Case IAmp.LatencyType.FiveAndOneThird
                If _SampleRate = 48000 Then
                    bulkSet.Add(New Object() {"1.3.6.1.4.1.2680.1.1.3.6.1.0", CNOIDs.StandardLatency48k})
                    SendSampleRate48k()
                    latency = "4000"
                ElseIf _SampleRate = 96000 Then
                    bulkSet.Add(New Object() {"1.3.6.1.4.1.2680.1.1.3.6.1.0", CNOIDs.StandardLatency96k})
                    SendSampleRate96k()
                    latency = "8000"
                End If

            Case IAmp.LatencyType.TwoAndTwoThirds
                If _SampleRate = 48000 Then
                    bulkSet.Add(New Object() {"1.3.6.1.4.1.2680.1.1.3.6.1.0", CNOIDs.LowLatency48k})
                    SendSampleRate48k()
                    latency = "2000"
                ElseIf _SampleRate = 96000 Then
                    bulkSet.Add(New Object() {"1.3.6.1.4.1.2680.1.1.3.6.1.0", CNOIDs.LowLatency96k})
                    SendSampleRate96k()
                    latency = "4000"
                End If

            Case IAmp.LatencyType.OneAndOneThird
                If _SampleRate = 48000 Then
                    bulkSet.Add(New Object() {"1.3.6.1.4.1.2680.1.1.3.6.1.0", CNOIDs.LowestLatency48k})
                    SendSampleRate48k()
                    latency = "1000"
                ElseIf _SampleRate = 96000 Then
                    bulkSet.Add(New Object() {"1.3.6.1.4.1.2680.1.1.3.6.1.0", CNOIDs.LowestLatency96k})
                    SendSampleRate96k()
                    latency = "2000"
                End If
        End Select

        'Set resolution and sample rate
        For tx = 1 To TxBundles.Transceivers

            ' Tracks the highest resolution seen on this transceiver; once TwentyFourBit is set, a
            ' later TwentyBit channel does not lower it.
            Dim filtResType As IBundles.BitResolution = IBundles.BitResolution.SixteenBit

            ' If the channel count cannot be read, no per-channel words are added, but the
            ' channel-count row below is still added for this transceiver.
            If Me.CommController.GetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.7.1.1.5." & tx.ToString, channels) Then
                For filt = 1 To channels
                    res = _TxBundles.GetResolution(tx, filt)

                    Select Case res
                        Case IBundles.BitResolution.TwentyFourBit
                            chunk = "6"
                            If filtResType < IBundles.BitResolution.TwentyFourBit Then filtResType = IBundles.BitResolution.TwentyFourBit

                        Case IBundles.BitResolution.TwentyBit
                            chunk = "5"
                            If filtResType < IBundles.BitResolution.TwentyFourBit Then filtResType = IBundles.BitResolution.TwentyBit

                        Case IBundles.BitResolution.SixteenBit
                            chunk = "4"

                    End Select

                    ' Mode, chunk and latency are joined and read as hexadecimal. For example, 48
                    ' kHz "0", 16-bit "4" and "4000" give "044000", which is 278528; 96 kHz "1",
                    ' 24-bit "6" and "2000" give "162000", which is 1449984.
                    fc = Convert.ToInt32(mode & chunk & latency, 16)

                    Dim item(1) As Object
                    item(0) = "1.3.6.1.4.1.2680.1.1.7.2.1.3." & tx.ToString & "." & (filt).ToString
                    item(1) = fc

                    bulkSet.Add(item)

                Next
            End If

            If SampleRate = 48000 Then
                bulkSet.Add(New Object() {"1.3.6.1.4.1.2680.1.1.7.1.1.5." & tx.ToString, CNOIDs.ChannelCount(_Latency, filtResType)})
            ElseIf SampleRate = 96000 Then
                ' At 96 kHz the resolution passed to ChannelCount is shifted by 3.
                bulkSet.Add(New Object() {"1.3.6.1.4.1.2680.1.1.7.1.1.5." & tx.ToString, CNOIDs.ChannelCount(_Latency, filtResType + 3)})
            End If
        Next

        Me.CommController.SetSNMPBulk(Me.IPAddress, bulkSet.ToArray)
        While Not Me.CommController.SetSNMPQueueEmpty
            Wait(5)
        End While

    End Sub

    ''' <summary>
    ''' Returns True at once when the MAC is empty. With TurnOffDSP and an existing serial object,
    ''' it resets the DSP and waits 6.5 s (10 s for IIconyx). It then polls every 500 ms while
    ''' DeviceAge exceeds waitTime, and gives up after 60 s with a message and False. Every exit
    ''' path clears _SavingToDSP.
    ''' </summary>
    Public Function SetModeRate(ByVal TurnOffDSP As Boolean) As Boolean Implements IAdjustable.SetModeRate, IAmp.SetModeRate
        If MACAddress(0).Equals("") Then Return True
        Try
            _SavingToDSP = True

            WriteModeRate()

            If TurnOffDSP AndAlso CommController.SerialCreated(MACAddress(0)) Then
                ResetDSP()

                ' Marks the amp not alive so register traffic stops while the DSP restarts.
                Alive = False

                Dim waitTime As Integer = 6500
                If TypeOf Me Is IIconyx Then waitTime = 10000
                Wait(waitTime)

                Dim tempAge As TimeSpan
                Dim startTime As DateTime = Date.Now
                While Me.CommController.DeviceAge(MACAddress(0)) > waitTime
                    Wait(500)
                    tempAge = Date.Now.Subtract(startTime)
                    If tempAge.TotalSeconds > 60 Then
                        MsgBox("Connection to the DSP has timed out. Please reconnect before proceeding.", _
                               MsgBoxStyle.MsgBoxSetForeground)
                        _SavingToDSP = False
                        Return False
                    End If
                End While

                _SavingToDSP = False
                Return True
            Else
                _SavingToDSP = False
                Return True
            End If

        Catch
            _SavingToDSP = False
            Return False
        End Try
    End Function

    Public Sub ReadLocation() Implements IAmp.ReadLocation
        ' The field keeps its previous value if the amp is offline or the read fails.
        getVarReg(_Location, "1.3.6.1.2.1.1.6.0")
    End Sub

    Public Sub ReadName() Implements IAmp.ReadName
        getVarReg(_Name, "1.3.6.1.2.1.1.5.0")
    End Sub

    Public Sub WriteLocation() Implements IAmp.WriteLocation
        ' Unlike the reads, these writes are not gated on the alive flags.
        Me.CommController.SetSNMPString(Me.IPAddress, "1.3.6.1.2.1.1.6.0", _Location)
    End Sub

    Public Sub WriteName() Implements IAmp.WriteName
        Me.CommController.SetSNMPString(Me.IPAddress, "1.3.6.1.2.1.1.5.0", _Name)
    End Sub

#End Region

    ''' <summary>
    ''' Compares a fixed set of settings, returning False at the first difference: input and output
    ''' selects 1 and 2, test tones, filters, compressor, delay, shelves and eight equalizer bands
    ''' (0 to 7). Settings not listed are ignored.
    ''' </summary>
    Public Function DSPEquals(ByRef testAmp As IAmp) As Boolean Implements IAmp.DSPEquals
        If MainInputSelect(1) <> testAmp.MainInputSelect(1) Then Return False
        If MainInputSelect(2) <> testAmp.MainInputSelect(2) Then Return False
        If CNOutputSelect(1) <> testAmp.CNOutputSelect(1) Then Return False
        If CNOutputSelect(2) <> testAmp.CNOutputSelect(2) Then Return False
        If PinkTone.Gain <> testAmp.PinkTone.Gain Then Return False
        If SineTone.Frequency <> testAmp.SineTone.Frequency Then Return False
        If SineTone.Gain <> testAmp.SineTone.Gain Then Return False
        If UserHighPass.Frequency <> testAmp.UserHighPass.Frequency Then Return False
        If UserHighPass.Type <> testAmp.UserHighPass.Type Then Return False
        If UserHighPass.Slope <> testAmp.UserHighPass.Slope Then Return False
        If UserLowPass.Frequency <> testAmp.UserLowPass.Frequency Then Return False
        If UserLowPass.Type <> testAmp.UserLowPass.Type Then Return False
        If UserLowPass.Slope <> testAmp.UserLowPass.Slope Then Return False
        If UserCompressor.AttackTime <> testAmp.UserCompressor.AttackTime Then Return False
        If UserCompressor.Ratio <> testAmp.UserCompressor.Ratio Then Return False
        If UserCompressor.ReleaseTime <> testAmp.UserCompressor.ReleaseTime Then Return False
        If UserCompressor.SoftKnee <> testAmp.UserCompressor.SoftKnee Then Return False
        If UserCompressor.Threshold <> testAmp.UserCompressor.Threshold Then Return False
        If UserDelay.Value <> testAmp.UserDelay.Value Then Return False
        If UserHighShelf.Frequency <> testAmp.UserHighShelf.Frequency Then Return False
        If UserHighShelf.Gain <> testAmp.UserHighShelf.Gain Then Return False
        If UserLowShelf.Frequency <> testAmp.UserLowShelf.Frequency Then Return False
        If UserLowShelf.Gain <> testAmp.UserLowShelf.Gain Then Return False
        For eq As Integer = 0 To 7
            If UserEqualizer(eq).Bandwidth <> testAmp.UserEqualizer(eq).Bandwidth Then
                Return False
            End If
            If UserEqualizer(eq).Frequency <> testAmp.UserEqualizer(eq).Frequency Then
                Return False
            End If
            If UserEqualizer(eq).Gain <> testAmp.UserEqualizer(eq).Gain Then
                Return False
            End If
            If UserEqualizer(eq).Bypass <> testAmp.UserEqualizer(eq).Bypass Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Each call restarts the quiet period that CheckDirty measures.
    ''' </summary>
    Public Sub SetDirty() Implements IAmp.SetDirty
        _Dirty = True
        _DirtyTime = Date.Now
    End Sub

    Public Sub CheckDirty(ByVal MaxTime As Integer) Implements IAmp.CheckDirty, IAdjustable.CheckDirty
        ' And binds tighter than AndAlso, so the Nothing check on AudioTestSelect short-circuits
        ' before entry 1 is read.
        If _Dirty And _
           (Date.Now - _DirtyTime).TotalSeconds > MaxTime And _
           Not AudioTestSelect Is Nothing AndAlso _
           AudioTestSelect(1) = 1 And _
           Not _SavingToDSP Then
            ' The Nothing state reaches showError as False. _Dirty is cleared at once so later
            ' checks do not queue a second save before this one starts.
            ThreadPool.UnsafeQueueUserWorkItem(AddressOf SaveToDSP, Nothing)
            _Dirty = False
        End If
    End Sub

    Public Sub UpdateGrouping() Implements IAmp.UpdateGrouping, IAdjustable.UpdateMyGrouping, IAdjustable.UpdateGrouping
        RaiseEvent UpdateMyGrouping()
    End Sub

    ''' <summary>
    ''' Runs on a pool thread; it reopens restart handling 10 seconds after an input switch began.
    ''' </summary>
    Protected Sub AcceptRestarts()
        Wait(10000)
        _ignoreRestarts = False
    End Sub

    ''' <summary>
    ''' Restarts are ignored for about 10 seconds and all outputs are muted before switching, and
    ''' the mute is not released here. AES/EBU is selected without verification. Analog needs three
    ''' registers set to 2, 0 and 0 and read back as those values, within three tries; only then is
    ''' analog mode sent and _AESEBU cleared. Otherwise it returns False and leaves _AESEBU
    ''' unchanged.
    ''' </summary>
    Public Overridable Function SwitchAESEBU(ByVal AESEBUOn As Boolean) As Boolean Implements IAmp.SwitchAESEBU
        _ignoreRestarts = True
        ThreadPool.UnsafeQueueUserWorkItem(AddressOf AcceptRestarts, Nothing)

        SendMuteAllOn()
        Wait(250)

        If AESEBUOn Then
            SendInputModeAESEBU()
            _AESEBU = True
            Return True
        Else
            Dim changeSuccess As Boolean = False
            Dim counter As Integer = 0
            While Not changeSuccess And counter < 3
                Dim inputSelMode As Object()() = New Object(2)() _
                {New Object() {"1.3.6.1.4.1.2680.1.1.8.4.0", 2}, _
                    New Object() {"1.3.6.1.4.1.2680.1.1.8.2.0", 0}, _
                    New Object() {"1.3.6.1.4.1.2680.1.1.8.1.0", 0}}

                setVarBulkReg(inputSelMode)
                While Not Me.CommController.SetSNMPQueueEmpty()
                    Wait(5)
                End While

                Dim retrOBJ As Object()() = Nothing
                If getVarBulkReg(retrOBJ, _
                                 "1.3.6.1.4.1.2680.1.1.8.4.0", _
                                 "1.3.6.1.4.1.2680.1.1.8.2.0", _
                                 "1.3.6.1.4.1.2680.1.1.8.1.0") Then
                    If Not retrOBJ(0)(1) Is Nothing And _
                      Not retrOBJ(1)(1) Is Nothing And _
                      Not retrOBJ(2)(1) Is Nothing Then
                        ' Equals on the boxed values demands exact matches, so a read-back
                        ' differing in value or type counts as a failed try.
                        changeSuccess = retrOBJ(0)(1).Equals(2) And _
                                        retrOBJ(1)(1).Equals(0) And _
                                        retrOBJ(2)(1).Equals(0)
                    End If
                End If

                counter += 1
            End While

            If changeSuccess Then
                SendInputModeAnalog()
                _AESEBU = False
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Sub ToggleDucker(ByVal DuckerOn As Boolean) Implements IAmp.ToggleDucker
        If (DuckerOn) Then
            Ducker.Bypass = False
            Ducker.WriteBypass()

            ' DSPversion characters 1 to 4 are parsed, so it must hold at least five characters;
            ' for example, "v2.10" gives 2.1, which is below 3, so mixer input 2 is also changed
            ' along with the ducker bypass.
            If Utils.ParseDouble(DSPversion.Substring(1, 4)) < 3 Then _
                DuckerMixer.UnMuteIn(2)
        Else
            Ducker.Bypass = True
            Ducker.WriteBypass()

            If Utils.ParseDouble(DSPversion.Substring(1, 4)) < 3 Then _
                DuckerMixer.MuteIn(2)
        End If
    End Sub

    Public Sub EnforcePersistenceOn() Implements IAmp.EnforcePersistenceOn
        Dim persistence As Integer
        ' The value is written only when it differs, and nothing is written if the read fails; the
        ' two methods below follow the same pattern.
        If Me.CommController.GetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.2.7.0", persistence) Then
            If persistence <> 1 Then Me.CommController.SetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.2.7.0", 1)
        End If
    End Sub

    Public Sub EnforceSerialFormat() Implements IAmp.EnforceSerialFormat
        Dim SNMPSerialSetting As Integer
        If Me.CommController.GetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.10.1.1.0", SNMPSerialSetting) Then
            If SNMPSerialSetting <> 1 Then Me.CommController.SetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.10.1.1.0", 1)
        End If
    End Sub

    Public Sub EnforceSerialBaudRate(ByVal baudRate As Integer) Implements IAmp.EnforceSerialBaudRate
        Dim SNMPBaudSetting As Integer
        If Me.CommController.GetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.10.1.2.0", SNMPBaudSetting) Then
            If SNMPBaudSetting <> baudRate Then Me.CommController.SetSNMPInt(Me.IPAddress, "1.3.6.1.4.1.2680.1.1.10.1.2.0", baudRate)
        End If
    End Sub

    Public Sub EnforceNoiseGateNotBypassed()
        If NoiseGate.Bypass Then
            NoiseGate.Bypass = False
            NoiseGate.WriteBypass()
        End If
    End Sub

    ''' <summary>
    ''' A status of 2 is the goal, and a status of 0 or less is left alone. Otherwise processing is
    ''' switched on and the status is checked after 1 s. Above 2, the mode rate is rewritten, the
    ''' DSP is reset and the model is reread. The method then calls itself until the status is 2 or
    ''' not positive; any exception ends the attempt.
    ''' </summary>
    Public Sub EnforceDSPOn() Implements IAmp.EnforceDSPOn
        Try
            Dim memStat As Integer = GetProcStatus()
            If memStat > 0 And memStat <> 2 Then
                SetProcMode(True)
                Wait(1000)
                memStat = GetProcStatus()
                If memStat <> 2 Then
                    If Not memStat < 2 Then
                        WriteModeRate()
                        ResetDSP()
                        Wait(3000)
                        ReadModel()
                    End If

                    EnforceDSPOn()
                End If
            End If
        Catch

        End Try
    End Sub

#End Region
End Class
