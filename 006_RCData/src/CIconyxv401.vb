' Extends the CIconyxv400 model with an HF excursion equalizer and remaps the components onto a
' different pair of OID prefixes and offsets. standardSetup creates the HF equalizer before
' running the v400 setup. pullAllValues reads it after the inherited pull. setOffsets never calls
' MyBase.setOffsets, so it assigns its own numbers for the same components that v400 sets, plus
' the HF equalizer.
Imports System.Text.RegularExpressions

Public Class CIconyxv401 : Inherits CIconyxv400
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub

    Protected Overrides Sub standardSetup()
        ' _HFExcursion is set before MyBase.standardSetup, which in turn creates the v400 extras
        ' before the CIconyxv240 setup, so every added component exists before the base setup code
        ' runs.
        _HFExcursion = New CEqualizer(Me)
        MyBase.standardSetup()
    End Sub
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        ' The inherited pull runs first, which includes the five v400 components, and then the HF
        ' equalizer is read.
        MyBase.pullAllValues(state)
        _HFExcursion.ReadAllValues()
    End Sub
    Public Overrides Sub setOffsets()


        ' Uses the same enterprise arc as the other models, with only the middle arcs differing;
        ' the read/write and read-only prefixes again differ only in the .2.1.2. versus .4.1.2.
        ' ending.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.60.21.64.32.52.3.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.60.21.64.32.52.3.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "10"
        _PresenceA2.OffsetPresence = "5"
        _PresenceAES1.OffsetPresence = "8"
        _PresenceAES2.OffsetPresence = "9"

        'Main input must be acquired where as the CN output selection is just for show
        _MainInputSelect.OffsetOuts = Regex.Split("54 37", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("226 227", " ")

        _AudioTestSelect.OffsetOuts = Regex.Split("74", " ")

        _InputMeters.OffsetsRMS = Regex.Split("21", " ")
        _InputMeters.OffsetsPeak = Regex.Split("22", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("81", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("82", " ")


        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"


        _Ducker.SetAllRWOffsets("75")
        _Ducker.OffsetActive = "17"
        ' The fallback ducker and fallback gate use the numbers just below their main
        ' counterparts, for example 61 against 75 and 14 against 17.
        _DuckerFallback.SetAllRWOffsets("61")
        _DuckerFallback.OffsetActive = "14"

        _MainAudioGate.OffsetBypass = "86"
        _MainAudioGate.OffsetDepth = "85"
        _MainAudioGate.OffsetHold = "84"
        _MainAudioGate.OffsetOpen = "19"
        _MainAudioGate.OffsetThreshold = "83"
        _FallbackGate.OffsetBypass = "72"
        _FallbackGate.OffsetDepth = "71"
        _FallbackGate.OffsetHold = "70"
        _FallbackGate.OffsetOpen = "16"
        _FallbackGate.OffsetThreshold = "69"


        _UserHighPass.SetOffsets("99")
        _UserLowPass.SetOffsets("178")
        _UserCompressor.SetOffsets("110", "27")
        _UserGain.OffsetGain = "117"
        _UserDelay.OffsetDelay = "394"


        _UserHighShelf.OffsetFrequency = "124"
        _UserHighShelf.OffsetGain = "125"

        _UserLowShelf.OffsetFrequency = "120"
        _UserLowShelf.OffsetGain = "121"

        ' Eight bands from 128 with a stride of six: band 0 uses 128/129/130 and band 7 uses
        ' 170/171/172.
        Dim offset As Integer = 128
        For i As Integer = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _UserEqualizer(i).OffsetFrequency = offset
            offset += 1
            _UserEqualizer(i).OffsetGain = offset
            offset += 4
        Next

        _BypassFilterSelect.OffsetOuts = Regex.Split("188", " ")


        _DelayLoopSelect.OffsetOuts = Regex.Split("224", " ")


        _LFHighPass.SetOffsets("241")
        _LFLowPass.SetOffsets("277")

        ' Four bands with the same stride, from 251/252/253 through 269/270/271.
        offset = 251
        For i As Integer = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _LFEqualizer(i).OffsetFrequency = offset
            offset += 1
            _LFEqualizer(i).OffsetGain = offset
            offset += 4
        Next


        _VoltMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("0 0", " ")


        _LFPeak.SetOffsets("366", "77")
        _LFThermal.SetOffsets("352", "73")
        _LFExcursion.OffsetBandwidth = "359"
        _LFExcursion.OffsetFrequency = "360"
        _LFExcursion.OffsetGain = "361"
        _LFLimitLowPass.SetOffsets("341")
        _LFLimitLowPass2.SetOffsets("375")

        _MFPeak.SetOffsets("320", "68")
        _MFThermal.SetOffsets("306", "64")
        _MFExcursion.OffsetBandwidth = "299"
        _MFExcursion.OffsetFrequency = "300"
        _MFExcursion.OffsetGain = "301"
        _MFLimitHighPass.SetOffsets("289")
        _MFLimitHighPass2.SetOffsets("329")

        ' These are the offsets for the equalizer created in standardSetup. They lie between the
        ' first MF limit filter at 289 and the second at 329, and are distinct from the MF
        ' excursion's 299 to 301.
        _HFExcursion.OffsetBandwidth = "313"
        _HFExcursion.OffsetFrequency = "314"
        _HFExcursion.OffsetGain = "315"

    End Sub

End Class
