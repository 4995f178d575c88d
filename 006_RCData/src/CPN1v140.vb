''' <summary>
''' Maps a CPN1v140 device onto the control tree by inheriting all behaviour from CPN1v105 and
''' changing only where each control sits. The constructors and standardSetup pass straight through
''' to the base. setOffsets runs the base mapping first, then replaces the ducker and overwrites the
''' two dotted prefixes and the offsets of every processing block and meter with this model's
''' numbers. Any member not reassigned here keeps whatever the base gave it.
''' </summary>
Public Class CPN1v140

    Inherits CPN1v105

    Public Sub New()
        MyBase.New
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub

    ''' <summary>
    ''' Adds no setup of its own for this model, so setup is exactly the base behaviour.
    ''' </summary>
    Protected Overrides Sub standardSetup()
        MyBase.standardSetup()


    End Sub

    ''' <summary>
    ''' The base call must come first: anything it assigns to the same members is then replaced by
    ''' the values below, and the reverse order would undo this model's mapping.
    ''' </summary>
    Overrides Sub setOffsets()
        ' Updated Ducker stuff

        MyBase.setOffsets()

        ' Built after the base call, so any ducker the base created is discarded; this new
        ' instance gets its offsets further down.
        _Ducker = New CNewDucker(Me)

        ' The two prefixes differ in a single component, 2 versus 4, and both end in a dot.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "17"
        _PresenceA2.OffsetPresence = "5"

        ' Setup Input

        _MainInputSelect.OffsetOuts = Split("44 45")

        ' Setup Output

        _CNOutputSelect.OffsetOuts = Split("116 117")

        ' Setup Audio Test

        _AudioTestSelect.OffsetOuts = Split("74")

        ' Setup Input Meters

        _InputMeters.OffsetsRMS = Split("26 30")
        ' Split with no delimiter breaks on spaces, so "27 31" becomes the two-element array
        ' {"27", "31"}, matching the two RMS entries above.
        _InputMeters.OffsetsPeak = Split("27 31")
        _InputMeters.OffsetHoldTime = "93"
        _InputMeters.OffsetPeakDecayTime = "92"
        _InputMeters.OffsetRMSResponse = "91"

        ' Setup Output Meters

        _OutputMeters.OffsetsRMS = Split("118 122")
        _OutputMeters.OffsetsPeak = Split("119 123")
        ' The output meters use their own hold, decay and response offsets, 408 to 410, rather
        ' than the input meters' 91 to 93.
        _OutputMeters.OffsetHoldTime = "410"
        _OutputMeters.OffsetPeakDecayTime = "409"
        _OutputMeters.OffsetRMSResponse = "408"

        ' Setup Sine Tone

        _SineTone.OffsetFrequency = "6"
        _SineTone.OffsetGain = "7"

        ' Setup Pink Tone

        _PinkTone.OffsetGain = "4"

        ' Setup Ducker

        _Ducker.OffsetActive = "13"
        _Ducker.OffsetAttack = "78"
        _Ducker.OffsetBypass = "80"
        _Ducker.OffsetHold = "49"
        _Ducker.OffsetRelease = "79"
        _Ducker.OffsetThresh = "48"

        ' Setup Noise Gate

        _NoiseGate.OffsetBypass = "59"
        _NoiseGate.OffsetDepth = "58"
        _NoiseGate.OffsetHold = "57"
        _NoiseGate.OffsetOpen = "16"
        _NoiseGate.OffsetThreshold = "56"

        ' Setup User HighPass

        _UserHighPass.SetOffsets("135")

        ' Setup User LowPass

        _UserLowPass.SetOffsets("147")

        ' Setup User Compressor

        _UserCompressor.SetOffsets("158", "68")

        ' Setup UserGain

        _UserGain.OffsetGain = "165"

        ' Setup UserDelay

        _UserDelay.OffsetDelay = "169"

        ' Setup UserHighShelf

        _UserHighShelf.OffsetFrequency = "176"
        _UserHighShelf.OffsetGain = "177"

        ' Setup UserLowShelf

        _UserLowShelf.OffsetFrequency = "172"
        _UserLowShelf.OffsetGain = "173"

        ' Setup UserEqualizer

        Dim offSet As Integer = 180
        ' Each band takes three consecutive offsets and then skips three. Band 0 gets bandwidth
        ' 180, frequency 181 and gain 182, and band 1 starts at 186. The loop visits as many bands
        ' as the array holds.
        For e As Integer = 0 To (_UserEqualizer.Length - 1)
            _UserEqualizer(e).OffsetBandwidth = offSet
            offSet += 1
            _UserEqualizer(e).OffsetFrequency = offSet
            offSet += 1
            _UserEqualizer(e).OffsetGain = offSet
            offSet += 4
        Next

        ' Setup CNOutput1Gain

        _CNOutput1Gain.OffsetGain = "120"

        ' Setup CNOutput2Gain

        _CNOutput2Gain.OffsetGain = "121"

        'Setup bypass

        _BypassFilterSelect.OffsetOuts = Split("228")

        ' Setup PostBypassGain

        _PostBypassGain.OffsetGain = "230"

        'Setup Delay line select

        _DelayLoopSelect.OffsetOuts = Split("255")

        ' Setup All Pass Filters

        offSet = 233
        ' Each filter takes two consecutive offsets and then skips two, so filter 0 gets A=233 and
        ' B=234, and filter 1 gets 237 and 238.
        For e As Integer = 0 To (_AllPassFilters.Length - 1)
            _AllPassFilters(e).OffsetA = offSet
            offSet += 1
            _AllPassFilters(e).OffsetB = offSet
            offSet += 3
        Next

        ' Setup All Pass Select

        _AllPassSelect.OffsetOuts = Split("253")

        'Setup LFHighPass

        _LFHighPass.SetOffsets("307")

        'Setup LFLowPass

        _LFLowPass.SetOffsets("319")

        'Setup LFEqualizer

        offSet = 329
        ' Same three-then-skip layout as the user equalizer, starting at 329, so band 1 begins at
        ' 335.
        For e As Integer = 0 To (_LFEqualizer.Length - 1)
            _LFEqualizer(e).OffsetBandwidth = offSet
            offSet += 1
            _LFEqualizer(e).OffsetFrequency = offSet
            offSet += 1
            _LFEqualizer(e).OffsetGain = offSet
            offSet += 4
        Next

        ' Setup LFGain

        _LFGain.OffsetGain = "354"

        ' Setup LFDelay

        _LFDelay.OffsetDelay = "384"

        'Setup MFHighPass

        _MFHighPass.SetOffsets("259")

        'Setup MFLowPass

        _MFLowPass.SetOffsets("271")

        'Setup MFEqualizer

        offSet = 281
        ' Same layout again, starting at 281: band 0 uses 281 to 283 and band 1 starts at 287.
        For e As Integer = 0 To (_MFEqualizer.Length - 1)
            _MFEqualizer(e).OffsetBandwidth = offSet
            offSet += 1
            _MFEqualizer(e).OffsetFrequency = offSet
            offSet += 1
            _MFEqualizer(e).OffsetGain = offSet
            offSet += 4
        Next

        ' Setup MFGain

        _MFGain.OffsetGain = "355"

        ' Setup MFDelay

        _MFDelay.OffsetDelay = "358"

        ' Setup Analog Override Mixer

        _AnalogOverrideMixer.OffsetIns = Split("71 72")

        ' Setup Ducker Mixer

        _DuckerMixer.OffsetIns = Split("89 90")

        ' Setup  Voltage Meters

        _VoltMeters.OffsetsRMS = New String() {"38"}
        ' Built as explicit single-element arrays because these meters have only one RMS and one
        ' peak entry.
        _VoltMeters.OffsetsPeak = New String() {"39"}
        _VoltMeters.OffsetHoldTime = "109"
        _VoltMeters.OffsetPeakDecayTime = "108"
        _VoltMeters.OffsetRMSResponse = "107"

        ' Setup  Current Meters

        _CurrentMeters.OffsetsRMS = New String() {"42"}
        _CurrentMeters.OffsetsPeak = New String() {"43"}
        ' The hold, decay and RMS response offsets are the same 107 to 109 as the voltage meters.
        _CurrentMeters.OffsetHoldTime = "109"
        _CurrentMeters.OffsetPeakDecayTime = "108"
        _CurrentMeters.OffsetRMSResponse = "107"

        _LFPeak.SetOffsets("402", "116")

        _LFThermal.SetOffsets("394", "113")

        _MFPeak.SetOffsets("376", "108")

        _MFThermal.SetOffsets("368", "105")

        ' The excursion block takes three consecutive offsets in the same bandwidth, frequency,
        ' gain order as an equalizer band.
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
