''' <summary>
''' Models one networked amplifier unit as a set of signal-processing block objects (routers, gains,
''' filters, equalizers, meters and tone generators), all created with this instance as their owner.
''' standardSetup builds every block with default settings, and then calls setOffsets, which gives
''' each block its device offsets, so the objects must exist before any offset is assigned.
''' pullAllValues copies device state into the blocks and pushAllValues sends model state to the
''' device; both are bracketed by RaiseSyncStart and RaiseSyncEnd. WriteProjectStats saves a subset
''' of the blocks as XML, and CalcMaxDelay derives the delay ceiling from the FPGA version, the
''' sample rate and whether a MAC address is set.
''' </summary>
Public Class CPF1200v114
    Inherits CAmp

    '//constructors
    Public Sub New()
        ' This constructor has no CommController and reads nothing from a device. The empty MAC
        ' also sends CalcMaxDelay into its branch that computes a delay ceiling from the sample
        ' rate instead of using zero.
        Me.MACAddress = ""
        Me._MaxDelayForChipChannel = 0
        Call standardSetup()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        ' The controller and MAC are set first, then standardSetup builds the blocks. The three
        ' reads run last, so they have both the controller and a fully built object graph.
        Me._CommController = NewCommController
        Me.MACAddress = NewMAC
        Me.amIAlive = True
        Me.wasIKilled = False
        Call standardSetup()
        '// Populates the parameters of the class with the values that are currently in the device
        Me.ReadName()
        Me.ReadLocation()
        Me.ReadModel()
    End Sub

    ''' <summary>
    ''' Runs from both constructors. It creates every block and ends by calling setOffsets, so an
    ''' override that skips the base setup must still create each object that setOffsets
    ''' dereferences.
    ''' </summary>
    Protected Overridable Sub standardSetup()
        Me._Name = "Speaker"
        Me._Location = ""
        Me._UnitModel = "Unknown"
        Me._AmpModel = "PF1-200R"
        Me._SpeakerModel = "Unknown"
        'Adds all supported effects to the Enabled Table with default status True
        Me._EnabledTable.Add("Input", True)
        Me._EnabledTable.Add("Ducker", True)
        Me._EnabledTable.Add("Compressor", True)
        ' Adds keys EQ1 to EQ8, one for each of the eight user equalizers created further down.
        For i As Integer = 1 To 8
            Me._EnabledTable.Add("EQ" & i.ToString, True)
        Next
        Me._EnabledTable.Add("HighPass", True)
        Me._EnabledTable.Add("LowPass", True)
        Me._EnabledTable.Add("HighShelf", True)
        Me._EnabledTable.Add("LowShelf", True)
        Me._BlockSize = 16

        '//create object pointers
        Me._RxBundles = New CRxBundles(Me, 2, 2)
        Me._TxBundles = New CTxBundles(Me, 2, 2)

        '// DeviceBlockControl Presence Initializations
        Me._PresenceCN1 = New CPresence(Me)
        Me._PresenceCN2 = New CPresence(Me)
        Me._PresenceA1 = New CPresence(Me)
        Me._PresenceA2 = New CPresence(Me)

        '// Router Initializations
        Me._MainInputSelect = New CRouter(6, 2, Me)
        Me._CNOutputSelect = New CRouter(8, 2, Me)

        '// Gain Initializations
        Me._CNOutput1Gain = New CGain(Me)
        Me._CNOutput2Gain = New CGain(Me)

        '// Tone Initializations
        Me._AudioTestSelect = New CRouter(3, 1, Me)
        Me._InputMeters = New CMeters(2, Me)
        Me._OutputMeters = New CMeters(1, Me)
        Me._SineTone = New CSineTone(Me)
        Me._PinkTone = New CPinkTone(Me)

        '// Effect Initializations
        Me._Ducker = New CDucker(Me)
        Me._NoiseGate = New CGate(Me)
        ' The high-pass and low-pass pair share the constructor and differ only in the Boolean
        ' flag (True here, False for the low pass). Both start as Bessel filters, at 100 Hz and
        ' 8000 Hz respectively.
        Me._UserHighPass = New CPass(Me, True, 24)
        Me._UserHighPass.Frequency = 100
        Me._UserHighPass.Type = "Bessel"
        Me._UserLowPass = New CPass(Me, False, 24)
        Me._UserLowPass.Frequency = 8000
        Me._UserLowPass.Type = "Bessel"
        Me._UserCompressor = New CCompressor(Me)
        Me._UserGain = New CGain(Me)
        Me._UserGain.UserLevel = True
        Me._UserDelay = New CDelay(18, Me)
        Me._UserHighShelf = New CShelf(Me, True)
        Me._UserHighShelf.Frequency = 8000
        Me._UserLowShelf = New CShelf(Me, False)
        Me._UserLowShelf.Frequency = 100
        ' The loop writes indexes 0 to 7, so _UserEqualizer must hold at least eight slots. The
        ' default centre frequencies below run from 63 Hz to 10000 Hz.
        For ueq As Integer = 0 To 7
            Me._UserEqualizer(ueq) = New CEqualizer(Me)
        Next
        Me._UserEqualizer(0).Frequency = 63
        Me._UserEqualizer(1).Frequency = 125
        Me._UserEqualizer(2).Frequency = 315
        Me._UserEqualizer(3).Frequency = 630
        Me._UserEqualizer(4).Frequency = 1000
        Me._UserEqualizer(5).Frequency = 2000
        Me._UserEqualizer(6).Frequency = 5000
        Me._UserEqualizer(7).Frequency = 10000

        ' Fills indexes 0 to 4, giving five all-pass filters. pullAllValues and WriteProjectStats
        ' iterate over the same range.
        For apfilt As Integer = 0 To 4
            Me._AllPassFilters(apfilt) = New CAllPass(Me)
        Next
        Me._AllPassSelect = New CRouter(6, 1, Me)
        Me._BypassFilterSelect = New CRouter(2, 1, Me)
        Me._PostBypassGain = New CGain(Me)
        Me._DelayLoopSelect = New CRouter(3, 1, Me)
        Me._LFHighPass = New CPass(Me, True, 24)
        Me._LFLowPass = New CPass(Me, False, 24)
        For eqcounter As Integer = 0 To 3
            Me._LFEqualizer(eqcounter) = New CEqualizer(Me)
        Next
        Me._LFGain = New CGain(Me)
        Me._LFDelay = New CDelay(2, Me)
        Me._AnalogOverrideMixer = New CMixer(2, 1, Me)
        Me._DuckerMixer = New CMixer(2, 1, Me)
        Me._VoltMeters = New CMeters(1, Me)
        Me._CurrentMeters = New CMeters(1, Me)
        Me._LFPeak = New CCompressor(Me)
        Me._LFThermal = New CCompressor(Me)
        Me._LFExcursion = New CEqualizer(Me)
        Me._LFFeedbackGainV = New CGain(Me)
        Me._LFFeedbackGainI = New CGain(Me)
        Me._MFPeak = New CCompressor(Me)
        Me._MFThermal = New CCompressor(Me)
        Me._MFExcursion = New CEqualizer(Me)
        Me._MFFeedbackGainV = New CGain(Me)
        Me._MFFeedbackGainI = New CGain(Me)
        Me._HFFeedbackGainV = New CGain(Me)
        Me._HFFeedbackGainI = New CGain(Me)

        '// Temporary items
        Me._Temp = 0
        '// Other stuff
        Me._FormLocated = False
        ' Must stay last, because setOffsets dereferences every block created above. Calling it
        ' earlier would raise a NullReferenceException on the first block that is not yet built.
        Call setOffsets()
    End Sub

    '//methods
    '\\public methods\\
    Public Overrides Sub setOffsets()
        ' The two prefixes differ only in one component. Every block offset assigned below is a
        ' short numeric string, or an integer, set on the block objects.
        Me._Prefix = "1.3.6.1.4.1.2680.1.4.2.47.56.64.11.50.3.2.1.2."
        Me._PrefixRO = "1.3.6.1.4.1.2680.1.4.2.47.56.64.11.50.3.4.1.2."

        '// DeviceBlockControl Presence Initializations
        Me._PresenceCN1.OffsetPresence = "4"
        Me._PresenceCN2.OffsetPresence = "3"
        Me._PresenceA1.OffsetPresence = "15"
        Me._PresenceA2.OffsetPresence = "5"

        '// Router Initializations
        Me._MainInputSelect.OffsetOuts = System.Text.RegularExpressions.Regex.Split("41 42", " ") 'only 2 output options
        Me._CNOutputSelect.OffsetOuts = System.Text.RegularExpressions.Regex.Split("161 162", " ") 'only 2 output options

        '// Tone Initializations
        Me._AudioTestSelect.OffsetOuts = System.Text.RegularExpressions.Regex.Split("65", " ")
        ' Each meter list has one entry per channel: two for the input meters here, one for the
        ' output meters.
        Me._InputMeters.OffsetsRMS = System.Text.RegularExpressions.Regex.Split("21 25", " ")
        Me._InputMeters.OffsetsPeak = System.Text.RegularExpressions.Regex.Split("22 26", " ")
        Me._OutputMeters.OffsetsRMS = System.Text.RegularExpressions.Regex.Split("116", " ")
        Me._OutputMeters.OffsetsPeak = System.Text.RegularExpressions.Regex.Split("117", " ")
        Me._SineTone.OffsetFrequency = "3"
        Me._SineTone.OffsetGain = "4"
        Me._PinkTone.OffsetGain = "1"

        '// Effect Initializations
        Me._Ducker.SetAllRWOffsets("66")
        Me._Ducker.OffsetActive = "19"

        Me._NoiseGate.OffsetBypass = "48"
        Me._NoiseGate.OffsetDepth = "47"
        Me._NoiseGate.OffsetHold = "46"
        Me._NoiseGate.OffsetOpen = "13"
        Me._NoiseGate.OffsetThreshold = "45"

        Me._UserHighPass.SetOffsets("216")
        Me._UserLowPass.SetOffsets("228")
        Me._UserCompressor.SetOffsets("239", "81")
        Me._UserGain.OffsetGain = "246"
        Me._UserDelay.OffsetDelay = "250"
        Me._UserHighShelf.OffsetFrequency = "257"
        Me._UserHighShelf.OffsetGain = "258"
        Me._UserLowShelf.OffsetFrequency = "253"
        Me._UserLowShelf.OffsetGain = "254"

        ' Each user equalizer uses three consecutive offsets (bandwidth, frequency, gain), and the
        ' next one starts six higher. For example, EQ0 gets 261/262/263, EQ1 gets 267/268/269, and
        ' EQ7 gets 303/304/305. The integer is passed straight to the offset properties.
        Dim offset As Integer = 261
        For ueq As Integer = 0 To 7
            Me._UserEqualizer(ueq).OffsetBandwidth = offset
            offset += 1
            Me._UserEqualizer(ueq).OffsetFrequency = offset
            offset += 1
            Me._UserEqualizer(ueq).OffsetGain = offset
            offset += 4
        Next

        '// Gain Initializations
        Me._CNOutput1Gain.OffsetGain = "165"
        Me._CNOutput2Gain.OffsetGain = "166"

        Me._BypassFilterSelect.OffsetOuts = System.Text.RegularExpressions.Regex.Split("213", " ")
        Me._PostBypassGain.OffsetGain = "311"
        Me._DelayLoopSelect.OffsetOuts = System.Text.RegularExpressions.Regex.Split("240", " ")

        ' Each all-pass filter takes A at offset and B at offset+1, with a stride of 4. Filter 0
        ' gets 314/315, filter 1 gets 318/319, and filter 4 gets 330/331, before the selector at
        ' 334.
        offset = 314
        For apf As Integer = 0 To 4
            Me._AllPassFilters(apf).OffsetA = offset
            offset += 1
            Me._AllPassFilters(apf).OffsetB = offset
            offset += 3
        Next
        Me._AllPassSelect.OffsetOuts = System.Text.RegularExpressions.Regex.Split("334", " ")
        Me._LFHighPass.SetOffsets("340")
        Me._LFLowPass.SetOffsets("352")
        ' This uses the same six-step layout as the user equalizers, starting at 362. LF equalizer
        ' 3 gets 380/381/382, and the LF gain follows at 387.
        offset = 362
        For eq As Integer = 0 To 3
            Me._LFEqualizer(eq).OffsetBandwidth = offset
            offset += 1
            Me._LFEqualizer(eq).OffsetFrequency = offset
            offset += 1
            Me._LFEqualizer(eq).OffsetGain = offset
            offset += 4
        Next
        Me._LFGain.OffsetGain = "387"
        Me._LFDelay.OffsetDelay = "390"
        Me._AnalogOverrideMixer.OffsetIns = System.Text.RegularExpressions.Regex.Split("62 63", " ")
        Me._DuckerMixer.OffsetIns = System.Text.RegularExpressions.Regex.Split("74 75", " ")
        ' A single-element array literal is equivalent to the Regex.Split form used for the other
        ' meters.
        Me._VoltMeters.OffsetsRMS = {"54"}
        Me._VoltMeters.OffsetsPeak = {"55"}
        Me._CurrentMeters.OffsetsRMS = {"58"}
        Me._CurrentMeters.OffsetsPeak = {"59"}
        Me._LFPeak.SetOffsets("408", "114")
        Me._LFThermal.SetOffsets("400", "111")
        Me._LFExcursion.OffsetBandwidth = "393"
        Me._LFExcursion.OffsetFrequency = "394"
        Me._LFExcursion.OffsetGain = "395"
        Me._LFFeedbackGainV.OffsetGain = "203"
        Me._LFFeedbackGainI.OffsetGain = "204"
        Me._MFFeedbackGainV.OffsetGain = "205"
        Me._MFFeedbackGainI.OffsetGain = "206"
        Me._HFFeedbackGainV.OffsetGain = "207"
        Me._HFFeedbackGainI.OffsetGain = "208"
    End Sub

    ''' <summary>
    ''' The enforce calls run before any reads, so the device is in the expected persistence, serial
    ''' and DSP state while values are fetched. The whole pass is bracketed by the sync start and
    ''' end events.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        Call Me.RaiseSyncStart()
        Call Me.EnforcePersistenceOn()
        Call Me.EnforceSerialFormat()
        Call Me.EnforceSerialBaudRate(_noniconyxBaudRate)
        Call Me.EnforceDSPOn()
        Call Me.ReadModel()
        Call Me.ReadName()
        Call Me.ReadLocation()
        Call Me.ReadLatencySRate()
        Call Me.SendFetchSerialNumber()
        ' _SampleRate is tested after ReadLatencySRate. If it is neither 48000 nor 96000, no
        ' sample-rate command is sent.
        If Me._SampleRate = 48000 Then
            Call Me.SendSampleRate48k()
        ElseIf Me._SampleRate = 96000 Then
            Call Me.SendSampleRate96k()
        End If

        Me.RxBundles.ReadAllValues()
        Me.TxBundles.ReadAllValues()
        ' The cast reaches GetAllSubCounts on the CTxBundles object that standardSetup created. It
        ' runs after both bundle sets have read their values.
        CType(Me.TxBundles, CTxBundles).GetAllSubCounts()
        Call Me.SendFetchPassword()

        '// Routers
        Me._MainInputSelect.ReadAllValues()
        Me._CNOutputSelect.ReadAllValues()

        '// Tone Initializations
        Me._AudioTestSelect.ReadAllValues()
        Me._SineTone.ReadAllValues()
        Me._PinkTone.ReadAllValues()

        '// Effect Initializations
        Me._Ducker.ReadAllValues()
        Me._NoiseGate.ReadAllValues()
        ' The gate is read first and then forced out of bypass, so the read value does not persist
        ' as bypassed.
        Me.EnforceNoiseGateNotBypassed()
        Call Me.SendFetchAlarmStatus()

        Me._UserHighPass.ReadAllValues()
        Me._UserLowPass.ReadAllValues()
        Me._UserCompressor.ReadAllValues()
        Me._UserGain.ReadAllValues()

        Me._UserDelay.ReadAllValues()
        Me._UserHighShelf.ReadAllValues()
        ' Shelf bypass is derived purely from the gain just read, using exact equality. A gain of
        ' 0.0 gives Bypass True, while 0.5 or -0.1 gives False.
        Me._UserHighShelf.Bypass = Me._UserHighShelf.Gain.Equals(0.0#)

        Me._UserLowShelf.ReadAllValues()
        Me.UserLowShelf.Bypass = Me._UserLowShelf.Gain.Equals(0.0#)

        ' Each user equalizer is read and then bypassed exactly when its gain is zero, the same
        ' rule the shelves use.
        For userEq As Integer = 0 To 7
            Me._UserEqualizer(userEq).ReadAllValues()
            Me._UserEqualizer(userEq).Bypass = Me._UserEqualizer(userEq).Gain.Equals(0.0#)
        Next

        Me._CNOutput1Gain.ReadAllValues()
        Me._CNOutput2Gain.ReadAllValues()

        Me._BypassFilterSelect.ReadAllValues()
        Me._PostBypassGain.ReadAllValues()
        Me._DelayLoopSelect.ReadAllValues()

        For apfilt As Integer = 0 To 4
            Me._AllPassFilters(apfilt).ReadAllValues()
        Next
        Me._AllPassSelect.ReadAllValues()

        Me._LFHighPass.ReadAllValues()
        Me._LFLowPass.ReadAllValues()
        For eq As Integer = 0 To 3
            Me._LFEqualizer(eq).ReadAllValues()
        Next
        Me._LFGain.ReadAllValues()
        Me._LFDelay.ReadAllValues()
        Me._LFPeak.ReadAllValues()
        Me._LFThermal.ReadAllValues()
        Me._LFExcursion.ReadAllValues()
        Me._LFFeedbackGainV.ReadAllValues()
        Me._LFFeedbackGainI.ReadAllValues()

        Me._MFFeedbackGainV.ReadAllValues()
        Me._MFFeedbackGainI.ReadAllValues()

        Me._AnalogOverrideMixer.ReadAllValues()
        Me._DuckerMixer.ReadAllValues()

        ' The DAC volume and state requests come last, after all block reads have been issued.
        Call Me.SendDACvolReq()
        Call Me.SendStateReq()

        Call Me.RaiseSyncEnd()
    End Sub

    ''' <summary>
    ''' Sends the model's name and location, then re-applies the same device settings pullAllValues
    ''' enforces. Before sending the sample-rate command it reads latency and rate from the device,
    ''' so the rate sent is the one just read.
    ''' </summary>
    Public Overrides Sub pushAllValues(Optional ByVal state As Object = Nothing)

        Call Me.RaiseSyncStart()
        ' The model is read before anything is written.
        Call Me.ReadModel()

        Call Me.WriteName()
        Call Me.WriteLocation()

        Call Me.EnforcePersistenceOn()
        Call Me.EnforceSerialFormat()
        Call Me.EnforceSerialBaudRate(_noniconyxBaudRate)
        Call Me.EnforceDSPOn()
        Call Me.EnforceNoiseGateNotBypassed()
        Call Me.ReadLatencySRate()
        Call Me.SendFetchSerialNumber()
        Call Me.SendFetchPassword()
        ' The local flag is cleared as well as the device LED, so the model and the unit agree.
        Me.LEDOn = False
        Call Me.SendLEDOff()
        Call Me.SendStateReq()
        Call Me.SendFetchRelay()
        Call Me.SendFetchAlarmStatus()
        Call Me.SendDACvolReq()
        If Me._SampleRate = 48000 Then
            Call Me.SendSampleRate48k()
        ElseIf Me._SampleRate = 96000 Then
            Call Me.SendSampleRate96k()
        End If

        ' Only routers, tones and user processing blocks are written. The sections from the CN
        ' output gains onward call ReadAllValues.
        Me._MainInputSelect.WriteAllValues()
        Me._CNOutputSelect.WriteAllValues()
        Me._AudioTestSelect.WriteAllValues()


        Me._SineTone.WriteAllValues()
        Me._PinkTone.WriteAllValues()

        Me._UserHighPass.WriteAllValues()
        Me._UserLowPass.WriteAllValues()
        Me._UserCompressor.WriteAllValues()
        Me._UserGain.WriteAllValues()
        Me._UserDelay.WriteAllValues()
        Me._UserHighShelf.WriteAllValues()
        Me._UserLowShelf.WriteAllValues()
        For userEq As Integer = 0 To 7
            Me._UserEqualizer(userEq).WriteAllValues()
        Next

        Me._CNOutput1Gain.ReadAllValues()
        Me._CNOutput2Gain.ReadAllValues()

        Me._BypassFilterSelect.ReadAllValues()
        Me._PostBypassGain.ReadAllValues()
        Me._DelayLoopSelect.ReadAllValues()

        For apfilt As Integer = 0 To 4
            Me._AllPassFilters(apfilt).ReadAllValues()
        Next
        Me._AllPassSelect.ReadAllValues()

        Me._LFHighPass.ReadAllValues()
        Me._LFLowPass.ReadAllValues()
        For eq As Integer = 0 To 3
            Me._LFEqualizer(eq).ReadAllValues()
        Next
        Me._LFGain.ReadAllValues()
        Me._LFDelay.ReadAllValues()
        Me._LFPeak.ReadAllValues()
        Me._LFThermal.ReadAllValues()
        Me._LFExcursion.ReadAllValues()
        Me._LFFeedbackGainV.ReadAllValues()
        Me._LFFeedbackGainI.ReadAllValues()

        Me._MFFeedbackGainV.ReadAllValues()
        Me._MFFeedbackGainI.ReadAllValues()

        Me._AnalogOverrideMixer.ReadAllValues()
        Me._DuckerMixer.ReadAllValues()

        '//Dante settings
        Call Me._RxBundles.SetAllBundles()
        Call Me._RxBundles.PushIOAssignments()

        Call Me._TxBundles.SetAllBundles()
        Call Me._TxBundles.PushIOAssignments()

        Call Me.RaiseSyncEnd()
    End Sub
    'Writes specific properties of the Amp to the project file
    Public Overrides Function WriteProjectStats(ByRef outfile As Xml.XmlWriter) As Boolean
        ' err defaults to False. The function returns True only when an exception was caught, so
        ' True means failure.
        Dim err As Boolean
        Dim ex As Exception
        Try
            ' Start amp section
            outfile.WriteStartElement("Amp")
            ' CStr(False) writes the attribute text "False".
            outfile.WriteAttributeString("isIC", CStr(False))
            outfile.WriteAttributeString("model", Me.UnitModel)
            outfile.WriteAttributeString("version", Me.DSPversion)

            ' Identifiers
            outfile.WriteElementString("MAC", Me.MACAddress)
            outfile.WriteElementString("name", Me.Name)
            outfile.WriteElementString("location", Me.Location)
            ' The window position is saved as two separate text elements taken from FormLocation.
            outfile.WriteElementString("locationX", CType(Me.FormLocation.X, String))
            outfile.WriteElementString("locationY", CType(Me.FormLocation.Y, String))

            ' Routers
            outfile.WriteStartElement("maininput")
            Me._MainInputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("cnoutput")
            Me._CNOutputSelect.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("sinetest")
            Me._SineTone.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("pinktest")
            Me._PinkTone.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("usergain")
            Me._UserGain.Write_Stats(outfile)
            outfile.WriteEndElement()

            ' The DAC volume is written as a plain element rather than through a block's
            ' Write_Stats.
            outfile.WriteElementString("outvolume", CType(Me._DACvol, String))

            outfile.WriteStartElement("userdelay")
            Me._UserDelay.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("userhighpass")
            Me._UserHighPass.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("userlowpass")
            Me._UserLowPass.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("usercompressor")
            Me._UserCompressor.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("userhighshelf")
            Me._UserHighShelf.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("userlowshelf")
            Me._UserLowShelf.Write_Stats(outfile)
            outfile.WriteEndElement()

            For eqcount As Integer = 0 To 7
                ' Element names are one-based (userequalizer1 to userequalizer8) while the array
                ' index is zero-based.
                outfile.WriteStartElement("userequalizer" & (eqcount + 1).ToString)
                Me._UserEqualizer(eqcount).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next

            outfile.WriteElementString("samplerate", CType(Me.SampleRate, String))
            outfile.WriteElementString("latency", CType(Me.Latency, String))

            outfile.WriteStartElement("txInfo")
            Me._TxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteStartElement("rxInfo")
            Me._RxBundles.Write_Stats(outfile)
            outfile.WriteEndElement()

            outfile.WriteElementString("monitor", CType(Me._isMonitor, String))

            outfile.WriteEndElement() ' End amp section
        Catch ex
            err = True

        Finally
            ' Assigning the function name in Finally sets the return value on both the success and
            ' the exception path.
            WriteProjectStats = err
        End Try
    End Function

    '\\protected methods\\
    Protected Overrides Sub ReadVoltMeters(ByVal state As Object)
        ' Requests one meter reading more than there are speaker names. For example, two speaker
        ' names give ReadMeters(3).
        Me.VoltMeters.ReadMeters(Me._SpeakerNames.Length + 1)
    End Sub

    ''' <summary>
    ''' Uses the same count rule as the voltage meters: speaker names plus one.
    ''' </summary>
    Protected Overrides Sub ReadCurrentMeters(ByVal state As Object)
        Me.CurrentMeters.ReadMeters(Me._SpeakerNames.Length + 1)
    End Sub

    Protected Overrides Sub CheckBlown()
        ' The active check runs only when channel and speaker name counts match. Any mismatch,
        ' including one empty array against a non-empty one, selects CheckBlownNone.
        If Me._ChannelNames.Length = Me._SpeakerNames.Length Then
            Call CheckBlownActive()
        Else
            Call CheckBlownNone()
        End If
    End Sub

    Protected Overrides Sub CalcMaxDelay()
        ' Object.Equals tolerates a Nothing version, so both tests are safe even though And does
        ' not short-circuit. Only a non-empty version string reaches the Chars call.
        If (Not Object.Equals(Me._FPGAversion, Nothing) And Not Object.Equals(Me._FPGAversion, "")) Then
            Dim lastChar As Char = Me._FPGAversion.Chars(Me._FPGAversion.Length - 1)
            ' Only uppercase N to Z passes. Lowercase letters, digits and A to M fall through to
            ' the MAC-based rule below.
            If lastChar > "M"c And lastChar <= "Z"c Then 'version N and beyond have the same max delay
                ' Scales 170 ms by the rate ratio: 48000 gives 170, 96000 gives 85, and 44100
                ' gives 185 after rounding. A SampleRate of zero makes the quotient infinite, and
                ' the UInt16 conversion then throws an OverflowException.
                Me._MaxDelayForChipChannel = CType(170 / (Me.SampleRate / 48000), UInt16) 'ms
                Me.UserDelay.ReadAllValues()
                Me.SendFetchDelayChipVals()
                ' This path fetches chip delay values and exits, so TotalDelay is not set to
                ' UserDelay.Value as it is at the end of the method.
                Exit Sub
            End If
        End If
        ' With a MAC set (an addressed unit whose version did not match above), the chip delay
        ' ceiling is zero. Without one, the rate-scaled value from the newer-version branch is
        ' used.
        If Me.MACAddress <> "" Then
            Me._MaxDelayForChipChannel = 0
        Else
            Me._MaxDelayForChipChannel = CType(170 / (Me.SampleRate / 48000), UInt16) 'ms
        End If
        Me.UserDelay.ReadAllValues()
        ' TotalDelay takes the user delay value that ReadAllValues just refreshed.
        Me.TotalDelay = UserDelay.Value
    End Sub

End Class
