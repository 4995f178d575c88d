''' <summary>
''' Assigns the device-specific parameter numbers used by each audio, meter, filter and protection
''' control of a CPF2500v140, on top of the behavior inherited from CPF2500v105. The constructors
''' and standardSetup only defer to the base class. setOffsets first replaces the ducker with a
''' CNewDucker, then sets two OID prefixes and writes offsets into control objects it expects to
''' already exist, since it sets their properties rather than creating them. Repeated blocks such as
''' equalizer bands and all-pass stages are numbered by counters stepping through evenly spaced
''' ranges.
''' </summary>
Public Class CPF2500v140
    Inherits CPF2500v105
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub

    ''' <summary>
    ''' Kept as an override that adds nothing, so setup runs exactly as in CPF2500v105.
    ''' </summary>
    Protected Overrides Sub standardSetup()
        MyBase.standardSetup()
    End Sub

    Public Overrides Sub setOffsets()
        ' Built before any offsets are set, so the ducker offsets below land on this new
        ' CNewDucker bound to this device.
        _Ducker = New CNewDucker(Me)

        Dim cc, cc1, ccm, cc108 As Integer
        ' The two prefixes differ only in one arc (2 versus 4).
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "17"
        _PresenceA2.OffsetPresence = "5"

        'Input Mixers
        _MainInputSelect.OffsetOuts = Split("44 45")
        _CNOutputSelect.OffsetOuts = Split("116 117")
        _AudioTestSelect.OffsetOuts = Split("74")

        'InputMeters
        _InputMeters.OffsetsRMS = Split("26 30")
        _InputMeters.OffsetsPeak = Split("27 31")
        _InputMeters.OffsetHoldTime = "93"
        _InputMeters.OffsetPeakDecayTime = "92"
        _InputMeters.OffsetRMSResponse = "91"

        'Outputs
        _OutputMeters.OffsetsRMS = Split("118 122")
        _OutputMeters.OffsetsPeak = Split("119 123")
        _OutputMeters.OffsetHoldTime = "410"
        _OutputMeters.OffsetPeakDecayTime = "409"
        _OutputMeters.OffsetRMSResponse = "408"

        _SineTone.OffsetFrequency = "6"
        _SineTone.OffsetGain = "7"
        _PinkTone.OffsetGain = "4"

        'Ducker
        _Ducker.OffsetActive = "13"
        _Ducker.OffsetAttack = "78"
        _Ducker.OffsetBypass = "80"
        _Ducker.OffsetHold = "49"
        _Ducker.OffsetRelease = "79"
        _Ducker.OffsetThresh = "48"

        _NoiseGate.OffsetBypass = "59"
        _NoiseGate.OffsetDepth = "58"
        _NoiseGate.OffsetHold = "57"
        _NoiseGate.OffsetOpen = "16"
        _NoiseGate.OffsetThreshold = "56"

        'User Path filters and Outputs
        _UserHighPass.SetOffsets("135")
        _UserLowPass.SetOffsets("147")

        _UserCompressor.SetOffsets("158", "68")
        _UserGain.OffsetGain = "165"
        _UserDelay.OffsetDelay = "169"
        _UserHighShelf.OffsetFrequency = "176"
        _UserHighShelf.OffsetGain = "177"

        _UserLowShelf.OffsetFrequency = "172"
        _UserLowShelf.OffsetGain = "173"

        ' Each of the 8 bands takes three consecutive numbers and then the counter skips ahead, a
        ' stride of 6: band 0 gets 180, 181, 182, band 1 starts at 186, and band 7 uses 222 to
        ' 224.
        cc = 180
        For index = 0 To 7
            _UserEqualizer(index).OffsetBandwidth = cc
            cc += 1
            _UserEqualizer(index).OffsetFrequency = cc
            cc += 1
            _UserEqualizer(index).OffsetGain = cc
            cc += 4
        Next

        _CNOutput1Gain.OffsetGain = "120"
        _CNOutput2Gain.OffsetGain = "121"

        'Bypass
        _BypassFilterSelect.OffsetOuts = Split("228")
        _PostBypassGain.OffsetGain = "230"

        _DelayLoopSelect.OffsetOuts = Split("255")

        ' Stride of 4 per stage: stage 0 gets A=233 and B=234, stage 1 starts at 237, and stage 4
        ' ends with A=249 and B=250.
        cc1 = 233
        For index = 0 To 4
            _AllPassFilters(index).OffsetA = cc1
            cc1 += 1
            _AllPassFilters(index).OffsetB = cc1
            cc1 += 3
        Next

        _AllPassSelect.OffsetOuts = Split("253")

        _LFHighPass.SetOffsets("307")
        _LFLowPass.SetOffsets("319")

        ' Same stride-6 layout as the user equalizer, over 4 bands: 329 to 331, then 335, 341 and
        ' 347, ending with gain 349.
        ccm = 329
        For index = 0 To 3
            _LFEqualizer(index).OffsetBandwidth = ccm
            ccm += 1
            _LFEqualizer(index).OffsetFrequency = ccm
            ccm += 1
            _LFEqualizer(index).OffsetGain = ccm
            ccm += 4
        Next

        _LFGain.OffsetGain = "354"
        _LFDelay.OffsetDelay = "384"

        _MFHighPass.SetOffsets("259")
        _MFLowPass.SetOffsets("271")

        ' Four bands from 281 with stride 6, so the last band is 299 to 301.
        cc108 = 281
        For index = 0 To 3
            _MFEqualizer(index).OffsetBandwidth = cc108
            cc108 += 1
            _MFEqualizer(index).OffsetFrequency = cc108
            cc108 += 1
            _MFEqualizer(index).OffsetGain = cc108
            cc108 += 4
        Next

        _MFGain.OffsetGain = "355"
        _MFDelay.OffsetDelay = "358"

        _AnalogOverrideMixer.OffsetIns = Split("71 72")
        _DuckerMixer.OffsetIns = Split("89 90")

        _VoltMeters.OffsetsRMS = Split("38 46")
        _VoltMeters.OffsetsPeak = Split("39 47")
        _VoltMeters.OffsetHoldTime = "109"
        _VoltMeters.OffsetPeakDecayTime = "108"
        _VoltMeters.OffsetRMSResponse = "107"

        _CurrentMeters.OffsetsRMS = Split("42 50")
        _CurrentMeters.OffsetsPeak = Split("43 51")

        ' These are the same three numbers given to the volt meters above, so both meter groups
        ' point at one set of timing parameters.
        _CurrentMeters.OffsetHoldTime = "109"
        _CurrentMeters.OffsetPeakDecayTime = "108"
        _CurrentMeters.OffsetRMSResponse = "107"

        _LFPeak.SetOffsets("402", "116")
        _LFThermal.SetOffsets("394", "113")

        _MFPeak.SetOffsets("376", "108")
        _MFThermal.SetOffsets("368", "105")

        ' Each excursion control uses a bandwidth, frequency and gain triplet on three consecutive
        ' numbers, like one equalizer band.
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
    End Sub

End Class
