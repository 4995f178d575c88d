' Subclass of CPF1200v105 that reuses the parent's constructors and setup and changes only the
' offset table. setOffsets first swaps in a CNewDucker bound to this instance and stores two
' dotted identifier prefixes. It then fills each inherited control object with offset strings,
' some written as literals and some generated by counting loops. Multi-value offsets are built by
' splitting space-separated literals into string arrays.
Imports System.Text.RegularExpressions

Public Class CPF1200v140
    Inherits CPF1200v105

    ''' <summary>
    ''' Parameterless constructor that implicitly runs the base parameterless constructor and sets
    ''' nothing itself.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes the MAC string and the CommController reference straight to the base constructor and
    ''' adds no state of its own.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub

    ''' <summary>
    ''' Only forwards to the base setup, so setup behaves exactly as in CPF1200v105.
    ''' </summary>
    Protected Overrides Sub standardSetup()
        MyBase.standardSetup()
    End Sub

    Public Overrides Sub setOffsets()
        ' The ducker is replaced before any of its offsets are written. This makes the _Ducker
        ' assignments further down land on this CNewDucker rather than on the object the base left
        ' in _Ducker.
        _Ducker = New CNewDucker(Me)

        _Prefix = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.41.25.31.13.59.2.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "17"
        _PresenceA2.OffsetPresence = "5"
        ' Regex.Split on a single space turns "44 45" into the array {"44","45"}, and a one-number
        ' literal such as "74" gives a one-element array.
        _MainInputSelect.OffsetOuts = Regex.Split("44 45", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("116 117", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("74", " ")

        _InputMeters.OffsetsRMS = Regex.Split("26 30", " ")
        _InputMeters.OffsetsPeak = Regex.Split("27 31", " ")
        _InputMeters.OffsetHoldTime = "93"
        _InputMeters.OffsetPeakDecayTime = "92"
        _InputMeters.OffsetRMSResponse = "91"

        _OutputMeters.OffsetsRMS = Regex.Split("118 122", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("119 123", " ")
        _OutputMeters.OffsetHoldTime = "410"
        _OutputMeters.OffsetPeakDecayTime = "409"
        _OutputMeters.OffsetRMSResponse = "408"

        _SineTone.OffsetFrequency = "6"
        _SineTone.OffsetGain = "7"

        _PinkTone.OffsetGain = "4"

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

        _UserHighPass.SetOffsets("135")
        _UserLowPass.SetOffsets("147")
        _UserCompressor.SetOffsets("158", "68")

        _UserGain.OffsetGain = "165"
        _UserDelay.OffsetDelay = "169"

        _UserHighShelf.OffsetFrequency = "176"
        _UserHighShelf.OffsetGain = "177"
        _UserLowShelf.OffsetFrequency = "172"
        _UserLowShelf.OffsetGain = "173"

        ' Eight bands each take three consecutive offsets and then skip three, a stride of 6. Band
        ' 0 gets 180/181/182, band 1 starts at 186, and band 7 ends with 222/223/224.
        Dim TempOffset As Integer = 180
        For x As Integer = 0 To 7
            _UserEqualizer(x).OffsetBandwidth = CStr(TempOffset)
            TempOffset += 1
            _UserEqualizer(x).OffsetFrequency = CStr(TempOffset)
            TempOffset += 1
            _UserEqualizer(x).OffsetGain = CStr(TempOffset)
            TempOffset += 4
        Next

        _CNOutput1Gain.OffsetGain = "120"
        _CNOutput2Gain.OffsetGain = "121"

        _BypassFilterSelect.OffsetOuts = Regex.Split("228", " ")
        _PostBypassGain.OffsetGain = "230"

        _DelayLoopSelect.OffsetOuts = Regex.Split("255", " ")

        ' Five all-pass filters each take a pair of offsets with a stride of 4: 233/234, 237/238,
        ' 241/242, 245/246 and 249/250.
        TempOffset = 233
        For x As Integer = 0 To 4
            _AllPassFilters(x).OffsetA = CStr(TempOffset)
            TempOffset += 1
            _AllPassFilters(x).OffsetB = CStr(TempOffset)
            TempOffset += 3
        Next
        _AllPassSelect.OffsetOuts = Regex.Split("253", " ")

        _LFHighPass.SetOffsets("307")
        _LFLowPass.SetOffsets("319")

        ' Same three-offset, stride-6 pattern as the user equalizer, here for four bands running
        ' from 329/330/331 to 347/348/349.
        TempOffset = 329
        For x As Integer = 0 To 3
            _LFEqualizer(x).OffsetBandwidth = CStr(TempOffset)
            TempOffset += 1
            _LFEqualizer(x).OffsetFrequency = CStr(TempOffset)
            TempOffset += 1
            _LFEqualizer(x).OffsetGain = CStr(TempOffset)
            TempOffset += 4
        Next
        _LFGain.OffsetGain = "354"
        _LFDelay.OffsetDelay = "384"

        _MFHighPass.SetOffsets("259")
        _MFLowPass.SetOffsets("271")

        ' Four bands from 281 ending at 299/300/301, so the MF band offsets sit below the LF ones
        ' even though they are assigned later.
        TempOffset = 281
        For x As Integer = 0 To 3
            _MFEqualizer(x).OffsetBandwidth = CStr(TempOffset)
            TempOffset += 1
            _MFEqualizer(x).OffsetFrequency = CStr(TempOffset)
            TempOffset += 1
            _MFEqualizer(x).OffsetGain = CStr(TempOffset)
            TempOffset += 4
        Next
        _MFGain.OffsetGain = "355"
        _MFDelay.OffsetDelay = "358"

        _AnalogOverrideMixer.OffsetIns = Regex.Split("71 72", " ")
        _DuckerMixer.OffsetIns = Regex.Split("89 90", " ")

        ' Array literals here give the same one-element string arrays that Regex.Split would
        ' produce for a single number.
        _VoltMeters.OffsetsRMS = {"38"}
        _VoltMeters.OffsetsPeak = {"39"}
        _VoltMeters.OffsetHoldTime = "109"
        _VoltMeters.OffsetPeakDecayTime = "108"
        _VoltMeters.OffsetRMSResponse = "107"

        _CurrentMeters.OffsetsRMS = {"42"}
        _CurrentMeters.OffsetsPeak = {"43"}
        _CurrentMeters.OffsetHoldTime = "109"
        _CurrentMeters.OffsetPeakDecayTime = "108"
        _CurrentMeters.OffsetRMSResponse = "107"


        ' Each of these four objects receives two offsets through its own SetOffsets method, which
        ' decides how the pair is used.
        _LFPeak.SetOffsets("402", "116")
        _LFThermal.SetOffsets("394", "113")
        _MFPeak.SetOffsets("376", "108")
        _MFThermal.SetOffsets("368", "105")

        ' Excursion objects are filled field by field with three consecutive offsets: LF uses 387
        ' to 389 and MF uses 361 to 363.
        _LFExcursion.OffsetBandwidth = "387"
        _LFExcursion.OffsetFrequency = "388"
        _LFExcursion.OffsetGain = "389"
        _MFExcursion.OffsetBandwidth = "361"
        _MFExcursion.OffsetFrequency = "362"
        _MFExcursion.OffsetGain = "363"


        ' The four feedback gains use the consecutive offsets 103 to 106.
        _LFFeedbackGainV.OffsetGain = "103"
        _LFFeedbackGainI.OffsetGain = "104"
        _MFFeedbackGainV.OffsetGain = "105"
        _MFFeedbackGainI.OffsetGain = "106"

    End Sub


End Class
