' Configures a device model by giving SNMP addressing data to the components it inherits from
' CIconyxv250. Both constructors pass straight to the base. setOffsets overrides the base version
' without calling it. It first stores the read/write and read-only OID prefixes. It then gives
' each component listed its offset numbers, either as single strings, as space-separated lists
' split into arrays, or as integers counted out in loops for the equalizer and all-pass banks.
Imports System.Text.RegularExpressions

Public Class CIconyxv260 : Inherits CIconyxv250
    ' SNMP Data
    Private Const snmp_Prefix As String = "1.3.6.1.4.1.2680.1.4.2.32.32.38.53.44.4.2.1.2."
    Private Const snmp_PrefixRO As String = "1.3.6.1.4.1.2680.1.4.2.32.32.38.53.44.4.4.1.2."


    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub
    ''' <summary>
    ''' Sets the two prefixes first, then the component offsets; MyBase.setOffsets is not called, so
    ''' none of the base assignments run from here.
    ''' </summary>
    Public Overrides Sub setOffsets()
        _Prefix = snmp_Prefix
        _PrefixRO = snmp_PrefixRO


        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "10"
        _PresenceA2.OffsetPresence = "5"
        _PresenceAES1.OffsetPresence = "8"
        _PresenceAES2.OffsetPresence = "9"

        ' Regex.Split with a single-space pattern yields one array element per number, so "52 53"
        ' becomes {"52", "53"} and "67" becomes a one-element array.
        _MainInputSelect.OffsetOuts = Regex.Split("52 53", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("73 74", " ")

        _AudioTestSelect.OffsetOuts = Regex.Split("67", " ")

        ' The input meters get two RMS and two peak offsets, while the output meters below get one
        ' of each.
        _InputMeters.OffsetsRMS = Regex.Split("15 19", " ")
        _InputMeters.OffsetsPeak = Regex.Split("16 20", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("104", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("105", " ")


        _SineTone.OffsetFrequency = "7"
        _SineTone.OffsetGain = "8"
        _PinkTone.OffsetGain = "3"


        _Ducker.SetAllRWOffsets("89")
        _Ducker.OffsetActive = "33"

        _NoiseGate.OffsetBypass = "41"
        _NoiseGate.OffsetDepth = "40"
        _NoiseGate.OffsetHold = "39"
        _NoiseGate.OffsetOpen = "7"
        _NoiseGate.OffsetThreshold = "38"


        _UserHighPass.SetOffsets("146")
        _UserLowPass.SetOffsets("158")
        _UserCompressor.SetOffsets("169", "57")
        _UserGain.OffsetGain = "176"
        _UserDelay.OffsetDelay = "180"


        _UserHighShelf.OffsetFrequency = "187"
        _UserHighShelf.OffsetGain = "188"

        _UserLowShelf.OffsetFrequency = "183"
        _UserLowShelf.OffsetGain = "184"

        ' Each of the eight user equalizer bands takes three consecutive offsets for bandwidth,
        ' frequency and gain, and then the counter skips three more, giving a stride of six. Band
        ' 0 gets 191/192/193, band 1 gets 197/198/199 and band 7 gets 233/234/235.
        Dim offset As Integer = 191
        For i As Integer = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _UserEqualizer(i).OffsetFrequency = offset
            offset += 1
            _UserEqualizer(i).OffsetGain = offset
            offset += 4
        Next


        _BypassFilterSelect.OffsetOuts = Regex.Split("239", " ")
        _PostBypassGain.OffsetGain = "241"


        _DelayLoopSelect.OffsetOuts = Regex.Split("266", " ")

        ' The five all-pass filters take two consecutive offsets each with a stride of four:
        ' filter 0 gets 244/245 and filter 4 gets 260/261.
        offset = 244
        For i As Integer = 0 To 4
            _AllPassFilters(i).OffsetA = offset
            offset += 1
            _AllPassFilters(i).OffsetB = offset
            offset += 3
        Next

        _AllPassSelect.OffsetOuts = Regex.Split("264", " ")


        _LFHighPass.SetOffsets("270")
        _LFLowPass.SetOffsets("282")

        ' Uses the same stride-of-six layout as the user equalizer, for four bands running from
        ' 292/293/294 up to 310/311/312.
        offset = 292

        For i As Integer = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = offset
            offset += 1
            _LFEqualizer(i).OffsetFrequency = offset
            offset += 1
            _LFEqualizer(i).OffsetGain = offset
            offset += 4
        Next

        _LFGain.OffsetGain = "317"
        _LFDelay.OffsetDelay = "320"

        _AnalogOverrideMixer.OffsetIns = Regex.Split("64 65", " ")
        _DuckerMixer.OffsetIns = Regex.Split("97 98", " ") ' these two offsets are read/write

        _VoltMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("0 0", " ")


        _LFPeak.SetOffsets("384", "99")
        _LFThermal.SetOffsets("370", "95")
        _LFExcursion.OffsetBandwidth = "377"
        _LFExcursion.OffsetFrequency = "378"
        _LFExcursion.OffsetGain = "379"
        _LFLimitLowPass.SetOffsets("359")

        _MFPeak.SetOffsets("350", "91")
        _MFThermal.SetOffsets("336", "87")
        _MFExcursion.OffsetBandwidth = "343"
        _MFExcursion.OffsetFrequency = "344"
        _MFExcursion.OffsetGain = "345"

        _HFExcursion.OffsetBandwidth = "343"
        _HFExcursion.OffsetFrequency = "344"
        _HFExcursion.OffsetGain = "345"

        _MFLimitHighPass.SetOffsets("325")

    End Sub
End Class
