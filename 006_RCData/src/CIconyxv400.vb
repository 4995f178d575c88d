' Adds a second set of gate, ducker and limit-filter components to the CIconyxv240 device model
' and maps the components onto their own SNMP OIDs. standardSetup creates the five extra
' components. pullAllValues reads them after the base pull. setOffsets gives them offsets along
' with the inherited ones. All three overrides have to name the same extra components; a component
' that is created but never given offsets or read would stay unconfigured or stale.
Imports System.Text.RegularExpressions

Public Class CIconyxv400 : Inherits CIconyxv240
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub

    Protected Overrides Sub standardSetup()
        ' The extra components are built before MyBase.standardSetup runs, so they already exist
        ' while the base setup executes.
        _FallbackGate = New CGate(Me)
        _DuckerFallback = New CDucker(Me)
        _MainAudioGate = New CGate(Me)
        _LFLimitLowPass2 = New CPass(Me, False, 24)
        _MFLimitHighPass2 = New CPass(Me, True, 24)

        MyBase.standardSetup()
        ' These lines run after the base setup, so these CMeters(1, Me) instances replace any
        ' meters it assigned; setOffsets gives each of them one RMS and one peak offset.
        _InputMeters = New CMeters(1, Me)
        _OutputMeters = New CMeters(1, Me)
    End Sub
    Public Overrides Sub pullAllValues(Optional ByVal state As Object = Nothing)
        ' The base pull comes first; the five components added in standardSetup are then read one
        ' by one with ReadAllValues.
        MyBase.pullAllValues(state)
        _LFLimitLowPass2.ReadAllValues()
        _MFLimitHighPass2.ReadAllValues()
        _DuckerFallback.ReadAllValues()
        _MainAudioGate.ReadAllValues()
        _FallbackGate.ReadAllValues()
    End Sub
    ''' <summary>
    ''' MyBase.setOffsets is not called. The prefixes below, and the offsets of both gates, both
    ''' duckers and both limit-filter pairs, are all set here.
    ''' </summary>
    Public Overrides Sub setOffsets()


        _Prefix = "1.3.6.1.4.1.2680.1.4.2.30.50.3.40.18.1.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.30.50.3.40.18.1.4.1.2."

        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "14"
        _PresenceA2.OffsetPresence = "5"
        _PresenceAES1.OffsetPresence = "12"
        _PresenceAES2.OffsetPresence = "13"

        'Main input must be acquired where as the CN output selection is just for show
        _MainInputSelect.OffsetOuts = Regex.Split("68 45", " ")

        _CNOutputSelect.OffsetOuts = Regex.Split("240 241", " ")

        _AudioTestSelect.OffsetOuts = Regex.Split("88", " ")

        _InputMeters.OffsetsRMS = Regex.Split("25", " ")
        _InputMeters.OffsetsPeak = Regex.Split("26", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("84", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("85", " ")


        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"


        _Ducker.SetAllRWOffsets("89")
        _Ducker.OffsetActive = "21"
        _DuckerFallback.SetAllRWOffsets("75")
        _DuckerFallback.OffsetActive = "18"

        _MainAudioGate.OffsetBypass = "100"
        _MainAudioGate.OffsetDepth = "99"
        _MainAudioGate.OffsetHold = "98"
        _MainAudioGate.OffsetOpen = "23"
        _MainAudioGate.OffsetThreshold = "97"
        _FallbackGate.OffsetBypass = "86"
        _FallbackGate.OffsetDepth = "85"
        _FallbackGate.OffsetHold = "84"
        _FallbackGate.OffsetOpen = "20"
        _FallbackGate.OffsetThreshold = "83"


        _UserHighPass.SetOffsets("113")
        _UserLowPass.SetOffsets("192")
        _UserCompressor.SetOffsets("124", "31")
        _UserGain.OffsetGain = "131"
        _UserDelay.OffsetDelay = "402"


        _UserHighShelf.OffsetFrequency = "138"
        _UserHighShelf.OffsetGain = "139"

        _UserLowShelf.OffsetFrequency = "134"
        _UserLowShelf.OffsetGain = "135"

        ' Eight bands with the same stride of six: band 0 uses 142/143/144 and band 7 uses
        ' 184/185/186.
        Dim offset As Integer = 142
        For i As Integer = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _UserEqualizer(i).OffsetFrequency = offset
            offset += 1
            _UserEqualizer(i).OffsetGain = offset
            offset += 4
        Next

        _BypassFilterSelect.OffsetOuts = Regex.Split("202", " ")


        _DelayLoopSelect.OffsetOuts = Regex.Split("238", " ")


        _LFHighPass.SetOffsets("255")
        _LFLowPass.SetOffsets("291")

        ' Four bands starting at 265: band 0 uses 265/266/267 and band 3 uses 283/284/285.
        offset = 265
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


        _LFPeak.SetOffsets("374", "80")
        _LFThermal.SetOffsets("360", "76")
        _LFExcursion.OffsetBandwidth = "367"
        _LFExcursion.OffsetFrequency = "368"
        _LFExcursion.OffsetGain = "369"
        _LFLimitLowPass.SetOffsets("349")
        ' The second low-pass and high-pass limit filters created in standardSetup get 383 and
        ' 337, next to the first ones at 349 and 303.
        _LFLimitLowPass2.SetOffsets("383")

        _MFPeak.SetOffsets("328", "71")
        _MFThermal.SetOffsets("322", "69")
        _MFExcursion.OffsetBandwidth = "313"
        _MFExcursion.OffsetFrequency = "314"
        _MFExcursion.OffsetGain = "315"
        _MFLimitHighPass.SetOffsets("303")
        _MFLimitHighPass2.SetOffsets("337")

    End Sub

End Class
