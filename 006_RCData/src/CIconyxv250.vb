' Defines the next amplifier model on top of CIconyxv240, adding an HF excursion equalizer and a
' complete offset map of its own. standardSetup creates the HF equalizer and then runs v240's
' setup, which in turn builds its MF and ducker objects before v220's setup. pullAllValues chains
' the same way, so v240's read, including its MF excursion read, comes before the HF read.
' setOffsets does not call the inherited version, so every offset is listed here; most values
' match v240, while the prefixes, output meters and limiter blocks differ.
Option Explicit On

Imports System.Text.RegularExpressions
Imports Beamware2Library.Devices
Imports Beamware2Library.Control

Public Class CIconyxv250
    Inherits CIconyxv240

    Public Sub New()
        MyBase.new()
    End Sub
    Public Sub New(NewMAC As String, ByRef NewCommController As CommController)
        MyBase.new(NewMAC, NewCommController)
    End Sub

    Protected Overrides Sub standardSetup()
        ' The object is created before the inherited chain runs; v240's setup never assigns this
        ' field, so this line is its only source.
        _HFExcursion = New CEqualizer(Me)
        MyBase.standardSetup()
    End Sub

    ''' <summary>
    ''' The resulting read order is v220's values, then v240's MF excursion, then the HF excursion.
    ''' </summary>
    Public Overrides Sub pullAllValues(Optional state As Object = Nothing)
        MyBase.pullAllValues(state)
        _HFExcursion.ReadAllValues()
    End Sub

    ''' <summary>
    ''' This override does not call MyBase, so an offset left out here is not filled in from v240's
    ''' mapping.
    ''' </summary>
    Public Overrides Sub setOffsets()
        ' The prefixes have the same shape as in v240 but different middle components; the
        ' read-only prefix again differs only by a 4 in place of a 2.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.32.13.15.12.42.4.2.1.2."          'SNMPOIDPrefix.Iconyx_Amplifier
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.32.13.15.12.42.4.4.1.2."          'SNMPOIDPrefix.Iconyx_Amplifier
        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "10"
        _PresenceA2.OffsetPresence = "5"
        _PresenceAES1.OffsetPresence = "8"
        _PresenceAES2.OffsetPresence = "9"

        _MainInputSelect.OffsetOuts = Regex.Split("48 49", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("69 70", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("63", " ")

        _InputMeters.OffsetsRMS = Regex.Split("15 19", " ")
        _InputMeters.OffsetsPeak = Regex.Split("16 20", " ")
        ' The output meter offsets sit one higher than in v240, 84/85 instead of 83/84.
        _OutputMeters.OffsetsRMS = Regex.Split("84", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("85", " ")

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

        ' This uses the same user EQ layout as v240: three offsets per band with a stride of six,
        ' spanning 143 through 187.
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
        ' The all-pass layout is unchanged from v240, with pairs from 196/197 to 212/213.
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

        ' The LF limiter block sits six positions later than in v240 (peak 336 to 342, thermal 322
        ' to 328, low-pass 311 to 317), and the second compressor offsets rise by one (80 to 81,
        ' 76 to 77).
        _LFPeak.SetOffsets("342", "81")
        _LFThermal.SetOffsets("328", "77")
        _LFExcursion.OffsetBandwidth = "335"
        _LFExcursion.OffsetFrequency = "336"
        _LFExcursion.OffsetGain = "337"
        _LFLimitLowPass.SetOffsets("317")

        ' MF peak and thermal likewise shift by six and by one; the MF excursion moves down to
        ' 287-289 and the new HF excursion takes 301-303, while the MF high-pass stays at 277.
        _MFPeak.SetOffsets("308", "73")
        _MFThermal.SetOffsets("294", "69")
        _MFExcursion.OffsetBandwidth = "287"
        _MFExcursion.OffsetFrequency = "288"
        _MFExcursion.OffsetGain = "289"
        _HFExcursion.OffsetBandwidth = "301"
        _HFExcursion.OffsetFrequency = "302"
        _HFExcursion.OffsetGain = "303"
        _MFLimitHighPass.SetOffsets("277")
    End Sub
End Class
