' Defines an amplifier model on top of CIconyxv220 that adds its own component objects: a limiting
' low-pass, a limiting high-pass, two compressors, an excursion equalizer and a ducker. It also
' maps every control to this model's numeric offsets. standardSetup builds these objects before
' the inherited setup runs. pullAllValues adds a read of the MF excursion equalizer after the
' inherited read. setOffsets assigns the read-write and read-only prefixes plus each component's
' offsets as strings or string arrays, using a running counter for the repeating equalizer and
' all-pass banks.
Option Explicit On

Imports System.Text.RegularExpressions
Imports Beamware2Library.Devices
Imports Beamware2Library.Control

Public Class CIconyxv240
    Inherits CIconyxv220

    Public Sub New()
        MyBase.new()
    End Sub
    Public Sub New(NewMAC As String, ByRef NewCommController As CommController)
        MyBase.new(NewMAC, NewCommController)
    End Sub

    ''' <summary>
    ''' Fresh instances bound to this device are stored in the fields before handing over to the
    ''' inherited setup; the two CPass objects share the argument 24 and differ only in the Boolean
    ''' flag.
    ''' </summary>
    Protected Overrides Sub standardSetup()
        _LFLimitLowPass = New CPass(Me, False, 24)
        _MFLimitHighPass = New CPass(Me, True, 24)
        _MFThermal = New CCompressor(Me)
        _MFExcursion = New CEqualizer(Me)
        _MFPeak = New CCompressor(Me)
        _Ducker = New CDucker(Me)
        MyBase.standardSetup()
    End Sub

    ''' <summary>
    ''' The inherited read of all values runs first, then the MF excursion equalizer created by this
    ''' class is read.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional state As Object = Nothing)
        MyBase.pullAllValues(state)
        _MFExcursion.ReadAllValues()
    End Sub

    Public Overrides Sub setOffsets()
        ' The read-write and read-only prefixes differ in one component only, 2 versus 4 before
        ' the trailing 1.2.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.5.63.38.42.14.1.2.1.2."          'SNMPOIDPrefix.Iconyx_Amplifier
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.5.63.38.42.14.1.4.1.2."          'SNMPOIDPrefix.Iconyx_Amplifier
        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "10"
        _PresenceA2.OffsetPresence = "5"
        _PresenceAES1.OffsetPresence = "8"
        _PresenceAES2.OffsetPresence = "9"

        ' Splitting on a single space turns each list into a string array, so "48 49" gives {"48",
        ' "49"} and "63" gives a one-element array.
        _MainInputSelect.OffsetOuts = Regex.Split("48 49", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("69 70", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("63", " ")

        _InputMeters.OffsetsRMS = Regex.Split("15 19", " ")
        _InputMeters.OffsetsPeak = Regex.Split("16 20", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("83", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("84", " ")

        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"

        _Ducker.SetAllRWOffsets("85")
        _Ducker.OffsetActive = "33"

        _NoiseGate.OffsetBypass = "55"
        _NoiseGate.OffsetDepth = "54"
        _NoiseGate.OffsetHold = "53"
        _NoiseGate.OffsetOpen = "12"
        _NoiseGate.OffsetThreshold = "52"

        _UserHighPass.SetOffsets("98")
        _UserLowPass.SetOffsets("110")
        _UserCompressor.SetOffsets("121", "38")
        _UserGain.OffsetGain = "128"
        _UserDelay.OffsetDelay = "132"
        _UserHighShelf.OffsetFrequency = "139"
        _UserHighShelf.OffsetGain = "140"
        _UserLowShelf.OffsetFrequency = "135"
        _UserLowShelf.OffsetGain = "136"

        ' Each of the eight user EQ bands takes three consecutive offsets and then skips three:
        ' band 0 gets 143/144/145, band 1 gets 149/150/151, and band 7 ends at 185/186/187.
        Dim OffsetPointer As Integer = 143
        For i = 0 To 7
            _UserEqualizer(i).OffsetBandwidth = OffsetPointer
            OffsetPointer += 1
            _UserEqualizer(i).OffsetFrequency = OffsetPointer
            OffsetPointer += 1
            _UserEqualizer(i).OffsetGain = OffsetPointer
            OffsetPointer += 4
        Next

        _BypassFilterSelect.OffsetOuts = Regex.Split("191", " ")
        _PostBypassGain.OffsetGain = "193"
        _DelayLoopSelect.OffsetOuts = Regex.Split("218", " ")
        ' The counter is reset for the five all-pass filters, each taking a pair of offsets and
        ' then skipping two: 196/197, 200/201, up to 212/213.
        OffsetPointer = 196
        For i = 0 To 4
            _AllPassFilters(i).OffsetA = OffsetPointer
            OffsetPointer += 1
            _AllPassFilters(i).OffsetB = OffsetPointer
            OffsetPointer += 3
        Next
        _AllPassSelect.OffsetOuts = Regex.Split("216", " ")

        _LFHighPass.SetOffsets("222")
        _LFLowPass.SetOffsets("234")
        ' The four LF EQ bands use the same three-then-skip layout as the user EQ, running from
        ' 244/245/246 to 262/263/264.
        OffsetPointer = 244
        For i = 0 To 3
            _LFEqualizer(i).OffsetBandwidth = OffsetPointer
            OffsetPointer += 1
            _LFEqualizer(i).OffsetFrequency = OffsetPointer
            OffsetPointer += 1
            _LFEqualizer(i).OffsetGain = OffsetPointer
            OffsetPointer += 4
        Next
        _LFGain.OffsetGain = "269"
        _LFDelay.OffsetDelay = "272"

        _AnalogOverrideMixer.OffsetIns = Regex.Split("60 61", " ")
        _DuckerMixer.OffsetIns = Regex.Split("93 94", " ")

        _VoltMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsRMS = Regex.Split("0 0", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("0 0", " ")

        ' Compressor-style blocks take two offsets each, the second drawn from a lower range (80,
        ' 76, 72, 68 across the LF and MF limiters).
        _LFPeak.SetOffsets("336", "80")
        _LFThermal.SetOffsets("322", "76")
        _LFExcursion.OffsetBandwidth = "329"
        _LFExcursion.OffsetFrequency = "330"
        _LFExcursion.OffsetGain = "331"
        _LFLimitLowPass.SetOffsets("311")

        ' These MF limiter offsets go to the objects created in standardSetup, so setOffsets
        ' relies on that setup having run first.
        _MFPeak.SetOffsets("302", "72")
        _MFThermal.SetOffsets("288", "68")
        _MFExcursion.OffsetBandwidth = "295"
        _MFExcursion.OffsetFrequency = "296"
        _MFExcursion.OffsetGain = "297"
        _MFLimitHighPass.SetOffsets("277")

    End Sub
End Class
