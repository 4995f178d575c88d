Public Class CPF1500v140
    Inherits CPF1500v105

#Region " Initialize "

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.new(NewMAC, NewCommController)
    End Sub

    Protected Overrides Sub standardSetup()
        MyBase.standardSetup()
        ' The base setup's ducker is replaced with this version's type. The _Ducker offsets in
        ' setOffsets go to whichever object _Ducker holds when that method runs.
        _Ducker = New CNewDucker(Me)
    End Sub

    Public Overrides Sub setOffsets()

        ' The read-write and read-only prefixes differ in only one component (2.2 against 2.4).
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "17"
        _PresenceA2.OffsetPresence = "5"

        ' Split on a single space gives one entry per channel: "44 45" becomes {"44", "45"}. A
        ' doubled space would add an empty entry.
        _MainInputSelect.OffsetOuts = Split("44 45", " ")             'Main Input Selected
        _CNOutputSelect.OffsetOuts = Split("116 117", " ")
        _AudioTestSelect.OffsetOuts = Split("74", " ")                'Audio Generator Selected

        _InputMeters.OffsetsRMS = Split("26 30", " ")       'Input RMS Level - Main Inputs
        _InputMeters.OffsetsPeak = Split("27 31", " ")      'Input Peak Level - Main Inputs
        _InputMeters.OffsetHoldTime = "93"           'Input Meter Peak Hold Time - Main Inputs
        _InputMeters.OffsetPeakDecayTime = "92"      'Input Meter Peak Decay Time - Main Inputs
        _InputMeters.OffsetRMSResponse = "91"        'Input Meter RMS Response Time - Main Inputs

        _OutputMeters.OffsetsRMS = Split("118 122", " ")    'Output RMS Level - Channel 1 & 2
        _OutputMeters.OffsetsPeak = Split("119 123", " ")    'Output Peak Level - Channel 1 & 2
        _OutputMeters.OffsetHoldTime = "410"         'Output Meter Peak Hold Time - Channel 1 & 2
        _OutputMeters.OffsetPeakDecayTime = "409"    'Output Meter Peak Decay Time - Channel 1 & 2
        _OutputMeters.OffsetRMSResponse = "408"      'Output Meter RMS Response Time - Channel 1 & 2

        'Audio Generator
        _SineTone.OffsetFrequency = "6"
        _SineTone.OffsetGain = "7"

        _PinkTone.OffsetGain = "4"

        'Filter Blocks
        _Ducker.OffsetActive = "13"                   'Ducking Channel 1 Status
        _Ducker.OffsetAttack = "78"                  'Ducker Attack Time Constant
        _Ducker.OffsetBypass = "80"                   'Ducker Bypass
        _Ducker.OffsetHold = "49"            'Ducker Hold Time
        _Ducker.OffsetRelease = "79"                  'Ducker Release Time Constant
        _Ducker.OffsetThresh = "48"          'Ducker Threshold

        _NoiseGate.OffsetBypass = "59"         'NoiseGate Bypass
        _NoiseGate.OffsetDepth = "58"          'NoiseGate Close Depth
        _NoiseGate.OffsetHold = "57"           'NoiseGate Hold Time
        _NoiseGate.OffsetOpen = "16"           'Noisegate Status
        _NoiseGate.OffsetThreshold = "56"      'NoiseGate Threshold

        'User Filters
        '135, Bandwidth Bandwidth = 2, Frequency Bandwidth = 1, Q Bandwidth = 0
        '136, Frequency
        '137, Gain
        '138, A1
        '139, A2
        '140, B0
        '141, B1
        '142, B2

        _UserHighPass.SetOffsets("135")

        '147, Bandwidth Bandwidth = 2, Frequency Bandwidth = 1, Q Bandwidth = 0
        '148, Frequency
        '149, Gain
        '150, A1
        '151, A2
        '152, B0
        '153, B1
        '154, B2

        _UserLowPass.SetOffsets("147")


        '158, Bypass
        '159, Threshold
        '160, Ratio
        '161, Attack
        '162, Release
        '163, Knee
        '164, Band
        _UserCompressor.SetOffsets("158", "68")

        '165, Gain

        _UserGain.OffsetGain = "165"

        '169, Delay

        _UserDelay.OffsetDelay = "169"

        'High Shelf
        '176, Frequency
        '177, Gain

        _UserHighShelf.OffsetFrequency = "176"
        ' The high-shelf gain sits right after its frequency, as with the low shelf at 172/173.
        _UserHighShelf.OffsetGain = "177"

        'Low Shelf
        '172, Frequency
        '173, Gain

        _UserLowShelf.OffsetFrequency = "172"
        _UserLowShelf.OffsetGain = "173"

        'Parametrics
        '180, Bandwidth
        '181, Frequency
        '182, Gain
        '183, Skip to next Parametric

        Dim tempOffset As Integer = 180
        ' Each band takes bandwidth, frequency and gain, then skips ahead, so bands are 6 apart.
        ' Band 0 uses 180-182, band 1 uses 186-188, and band 7 uses 222-224.
        For n As Integer = 0 To 7
            _UserEqualizer(n).OffsetBandwidth = tempOffset
            tempOffset += 1
            _UserEqualizer(n).OffsetFrequency = tempOffset
            tempOffset += 1
            _UserEqualizer(n).OffsetGain = tempOffset
            tempOffset += 4
        Next

        'Output Gain - Ch 1 & 2

        _CNOutput1Gain.OffsetGain = "120"
        _CNOutput2Gain.OffsetGain = "121"

        'Bypass Filter Select

        _BypassFilterSelect.OffsetOuts = Split("228", " ")

        'Post Bypass Gain

        _PostBypassGain.OffsetGain = "230"

        'Select Delay Loop

        _DelayLoopSelect.OffsetOuts = Split("255", " ")

        tempOffset = 233
        ' Each filter uses A and B, then skips two, so filters are 4 apart. Filter 0 uses 233/234
        ' and filter 4 uses 249/250, which stays below the select at 253.
        For n As Integer = 0 To 4
            _AllPassFilters(n).OffsetA = tempOffset
            tempOffset += 1
            _AllPassFilters(n).OffsetB = tempOffset
            tempOffset += 3
        Next

        _AllPassSelect.OffsetOuts = Split("253", " ")

        'Low High Pass
        '307, Bandwidth Bandwidth = 2, Frequency Bandwidth = 1, Q Bandwidth = 0
        '308, Frequency
        '309, Gain
        '310, A1
        '311, A2
        '312, B0
        '313, B1
        '314, B2

        _LFHighPass.SetOffsets("307")

        'Low Pass
        '319, Bandwidth Bandwidth = 2, Frequency Bandwidth = 1, Q Bandwidth = 0
        '320, Frequency
        '321, Gain
        '322, A1
        '323, A2
        '324, B0
        '325, B1
        '326, B2

        _LFLowPass.SetOffsets("319")

        'Parametrics

        tempOffset = 329
        ' This uses the same 6-wide stride as the user equalizer. Band 3 ends at 347-349, below
        ' the LF gain at 354.
        For n As Integer = 0 To 3
            _LFEqualizer(n).OffsetBandwidth = tempOffset
            tempOffset += 1
            _LFEqualizer(n).OffsetFrequency = tempOffset
            tempOffset += 1
            _LFEqualizer(n).OffsetGain = tempOffset
            tempOffset += 4
        Next

        '354 LF Gain


        _LFGain.OffsetGain = "354"

        '384 LF Delay

        _LFDelay.OffsetDelay = "384"

        'Mid High Pass

        _MFHighPass.SetOffsets("259")

        'Low Pass

        _MFLowPass.SetOffsets("271")

        'Parametrics

        tempOffset = 281
        ' Band 0 uses 281-283 and band 3 uses 299-301.
        For n As Integer = 0 To 3
            _MFEqualizer(n).OffsetBandwidth = tempOffset
            tempOffset += 1
            _MFEqualizer(n).OffsetFrequency = tempOffset
            tempOffset += 1
            _MFEqualizer(n).OffsetGain = tempOffset
            tempOffset += 4
        Next

        '355 MF Gain


        _MFGain.OffsetGain = "355"

        '358 MF Delay

        _MFDelay.OffsetDelay = "358"


        '71, Analog Override Channel 1
        '72, Analog Override Channel 2

        _AnalogOverrideMixer.OffsetIns = Split("71 72", " ")


        '89, Ducker Override Channel 1 
        '90, Ducker Override Channel 2

        _DuckerMixer.OffsetIns = Split("89 90", " ")

        '38 Volt RMS Level
        '39 Volt Peak Level


        _VoltMeters.OffsetsRMS = New String() {"38"}
        _VoltMeters.OffsetsPeak = New String() {"39"}

        ' These are the same hold, decay and RMS response offsets the current meters use below, so
        ' both meter sets read and write the same parameters.
        _VoltMeters.OffsetHoldTime = "109"
        _VoltMeters.OffsetPeakDecayTime = "108"
        _VoltMeters.OffsetRMSResponse = "107"

        '42, Current Meters RMS Level
        '43, Current Meters Peak Level
        '109, Current Meters Peak Hold Time
        '108, Current Meters Peak Decay Time
        '107, Current Meter RMS Response (7ms step)

        _CurrentMeters.OffsetsRMS = New String() {"42"}
        _CurrentMeters.OffsetsPeak = New String() {"43"}

        ' These are shared with the volt meters above.
        _CurrentMeters.OffsetHoldTime = "109"
        _CurrentMeters.OffsetPeakDecayTime = "108"
        _CurrentMeters.OffsetRMSResponse = "107"


        _LFPeak.SetOffsets("402", "116")
        _LFThermal.SetOffsets("394", "113")
        _MFPeak.SetOffsets("376", "108")
        _MFThermal.SetOffsets("368", "105")

        '387, Excursion Limit Bandwidth
        '388, Excursion Limit Frequency
        '389, Excursion Limit Gain

        _LFExcursion.OffsetBandwidth = "387"
        _LFExcursion.OffsetFrequency = "388"
        _LFExcursion.OffsetGain = "389"

        _MFExcursion.OffsetBandwidth = "361"
        _MFExcursion.OffsetFrequency = "362"
        _MFExcursion.OffsetGain = "363"

        _LFFeedbackGainV.OffsetGain = "103"
        _LFFeedbackGainI.OffsetGain = "104"

        _MFFeedbackGainV.OffsetGain = "105"
        _MFFeedbackGainI.OffsetGain = "106"

        ' Runs after every assignment above, so any offset the base version also sets replaces the
        ' value given here.
        MyBase.setOffsets()

    End Sub

#End Region

End Class
