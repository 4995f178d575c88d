' Three device models form a chain of subclasses: CPMxv140 on CPMxv105, CPMxv200 on CPMxv140 and
' CPMxv300 on CPMxv200. Each model's setOffsets gives the inherited control objects two dotted OID
' prefixes and the numeric offset of every parameter, meter and selector. None of them calls
' MyBase.setOffsets, so each subclass restates the whole table for its own layout. CPMxv140 also
' replaces the AESEBU switch and query with a register-based path, taken only when MicroCversion
' reports version 2 or more; otherwise both fall back to the base class.
Imports System.Text.RegularExpressions
''' <summary>
''' Because CPMxv200 and CPMxv300 inherit from this class without overriding SwitchAESEBU or AESEBU,
''' the version-gated AESEBU logic here applies to those models as well.
''' </summary>
Public Class CPMxv140
    Inherits CPMxv105
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The CommController is passed ByRef straight to the base constructor, and the MAC and
    ''' controller are handled there.
    ''' </summary>
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub
    Protected Overrides Sub standardSetup()
        MyBase.standardSetup()
    End Sub
    ''' <summary>
    ''' Every assignment below targets a control object the device already holds, except _Ducker,
    ''' which is created first.
    ''' </summary>
    Public Overrides Sub setOffsets()
        ' The new CNewDucker is built with a reference to this device and has to exist before its
        ' offsets are assigned further down.
        _Ducker = New CNewDucker(Me)
        ' _Prefix and _PrefixRO differ in a single arc, ...1.2.1.2. against ...1.4.1.2.; the same
        ' pattern holds for the other two models.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.7.25.50.53.56.1.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.7.25.50.53.56.1.4.1.2."
        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "17"
        _PresenceA2.OffsetPresence = "5"
        ' Regex.Split on a single space turns "44 45" into the array {"44","45"}. The number of
        ' space-separated values therefore sets how many outputs, inputs or meters a control gets
        ' offsets for, and "74" yields a one-element array.
        _MainInputSelect.OffsetOuts = Regex.Split("44 45", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("122 123", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("74", " ")
        _InputMeters.OffsetsRMS = Regex.Split("26 30", " ")
        _InputMeters.OffsetsPeak = Regex.Split("27 31", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("141 145 149", " ") 'for v1.4
        _OutputMeters.OffsetsPeak = Regex.Split("142 146 150", " ") 'for v1.4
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
        _UserHighPass.SetOffsets("141")
        _UserLowPass.SetOffsets("153")
        _UserCompressor.SetOffsets("164", "78")
        _UserGain.OffsetGain = "171"
        _UserDelay.OffsetDelay = "175"
        _UserHighShelf.OffsetFrequency = "182"
        _UserHighShelf.OffsetGain = "183"
        _UserLowShelf.OffsetFrequency = "178"
        _UserLowShelf.OffsetGain = "179"
        ' Each equalizer band takes three consecutive offsets for bandwidth, frequency and gain,
        ' then skips three, giving a stride of six. Band 0 gets 186, 187 and 188, and band 7 gets
        ' 228, 229 and 230. The loop leaves i at 234, the offset used next for
        ' _BypassFilterSelect. Loop offsets are assigned as integers, while the fixed ones are
        ' strings.
        Dim i As Integer = 186
        For q As Integer = 0 To 7
            _UserEqualizer(q).OffsetBandwidth = i
            i += 1
            _UserEqualizer(q).OffsetFrequency = i
            i += 1
            _UserEqualizer(q).OffsetGain = i
            i += 4
        Next
        _BypassFilterSelect.OffsetOuts = Regex.Split("234", " ")
        _PostBypassGain.OffsetGain = "236"
        ' All-pass filters take pairs with a stride of four. Filter 0 gets 239 and 240, filter 3
        ' gets 251 and 252, and i ends at 255, the _AllPassSelect offset.
        i = 239
        For q As Integer = 0 To 3
            _AllPassFilters(q).OffsetA = i
            i += 1
            _AllPassFilters(q).OffsetB = i
            i += 3
        Next
        _AllPassSelect.OffsetOuts = Regex.Split("255", " ")
        _LFHighPass.SetOffsets("343")
        _LFLowPass.SetOffsets("355")
        ' The LF, MF and HF equalizers use the same six-step stride with four bands each. Here
        ' band 3 gets 383, 384 and 385, and i ends at 389, one below _LFGain.
        i = 365
        For q As Integer = 0 To 3
            _LFEqualizer(q).OffsetBandwidth = i
            i += 1
            _LFEqualizer(q).OffsetFrequency = i
            i += 1
            _LFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _LFGain.OffsetGain = "390"
        _LFDelay.OffsetDelay = "447"
        _MFHighPass.SetOffsets("295")
        _MFLowPass.SetOffsets("307")
        i = 317
        For q As Integer = 0 To 3
            _MFEqualizer(q).OffsetBandwidth = i
            i += 1
            _MFEqualizer(q).OffsetFrequency = i
            i += 1
            _MFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _MFGain.OffsetGain = "391"
        _MFDelay.OffsetDelay = "421"
        _HFHighPass.SetOffsets("259")
        i = 269
        For q As Integer = 0 To 3
            _HFEqualizer(q).OffsetBandwidth = i
            i += 1
            _HFEqualizer(q).OffsetFrequency = i
            i += 1
            _HFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _HFGain.OffsetGain = "392"
        _HFDelay.OffsetDelay = "395"
        _AnalogOverrideMixer.OffsetIns = Regex.Split("71 72", " ")
        _DuckerMixer.OffsetIns = Regex.Split("89 90", " ")
        _VoltMeters.OffsetsRMS = Regex.Split("40 48 56", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("41 49 57", " ")
        _CurrentMeters.OffsetsRMS = Regex.Split("44 52 60", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("45 53 61", " ")
        _LFPeak.SetOffsets("465", "139")
        _LFThermal.SetOffsets("457", "136")
        _MFPeak.SetOffsets("439", "131")
        _MFThermal.SetOffsets("431", "128")
        _HFPeak.SetOffsets("413", "123")
        _HFThermal.SetOffsets("405", "120")
        _LFExcursion.OffsetBandwidth = "450"
        _LFExcursion.OffsetFrequency = "451"
        _LFExcursion.OffsetGain = "452"
        _MFExcursion.OffsetBandwidth = "424"
        _MFExcursion.OffsetFrequency = "425"
        _MFExcursion.OffsetGain = "426"
        _HFExcursion.OffsetBandwidth = "398"
        _HFExcursion.OffsetFrequency = "399"
        _HFExcursion.OffsetGain = "400"
        _LFFeedbackGainV.OffsetGain = "106"
        _LFFeedbackGainI.OffsetGain = "107"
        _MFFeedbackGainV.OffsetGain = "108"
        _MFFeedbackGainI.OffsetGain = "109"
        _HFFeedbackGainV.OffsetGain = "110"
        _HFFeedbackGainI.OffsetGain = "111"
    End Sub
    ''' <summary>
    ''' On version 2 or above, the input mode is switched directly and True is returned in both
    ''' branches without checking the send. Older or unparsable versions go to the base
    ''' implementation.
    ''' </summary>
    Public Overrides Function SwitchAESEBU(ByVal AESEBUOn As Boolean) As Boolean
        Dim ver As Double = 0
        ' Length > 4 guarantees Substring(1, 4) has enough characters, and AndAlso skips Substring
        ' on shorter strings. The first character is dropped, so "V2.10" parses "2.10" as 2.1 and
        ' takes this path, while "V1.40" gives 1.4 and falls through. A failed parse also falls
        ' through.
        If MicroCversion.Length > 4 AndAlso Utils.TryParseDouble(MicroCversion.Substring(1, 4), ver) AndAlso ver >= 2 Then
            ' The flag is raised before AcceptRestarts is queued, so it is already set when that
            ' work item runs and while the mode command is sent. UnsafeQueueUserWorkItem does not
            ' carry the caller's execution context to the pool thread.
            _ignoreRestarts = True
            Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf AcceptRestarts, Nothing)
            If AESEBUOn Then
                SendInputModeAESEBU()
                ' The same Wait(4000) follows either mode command before True is returned.
                Wait(4000)
                Return True
            Else
                SendInputModeAnalog()
                Wait(4000)
                Return True
            End If
        Else
            Return MyBase.SwitchAESEBU(AESEBUOn)
        End If
    End Function
    'returns true if this model can use A1 and A2 for AESEBU and false otherwise
    Public Overrides Function AESEBU(Optional ByVal displayError As Boolean = False) As Boolean
        ' On version 2 or above, the front input mode register is read and displayError is
        ' ignored; it only reaches the base version. A failed read returns False.
        Dim ver As Double = 0
        If MicroCversion.Length > 4 AndAlso Utils.TryParseDouble(MicroCversion.Substring(1, 4), ver) AndAlso ver >= 2 Then
            Dim s As String = ""
            If getVarReg(s, "1.3.6.1.4.1.2680.1.3.3.3.1.2.2") Then
                ' For example, "2" gives True, while "0" or "1" give False. Integer.Parse throws
                ' on text that is not an integer, so a non-numeric reply raises an exception
                ' instead of returning False.
                Return Integer.Parse(s) > 1 'AESEBU is front input mode 2 and 0 and 1 means analog
            Else
                Return False
            End If
        Else
            Return MyBase.AESEBU(displayError)
        End If
    End Function
End Class
''' <summary>
''' This class keeps CPMxv140's AESEBU methods unchanged and supplies only its own prefixes and
''' offset table.
''' </summary>
Public Class CPMxv200
    Inherits CPMxv140
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub
    Protected Overrides Sub standardSetup()
        MyBase.standardSetup()
    End Sub
    ''' <summary>
    ''' No ducker is created here, so the ducker offsets below go to whatever object the _Ducker
    ''' field already holds.
    ''' </summary>
    Public Overrides Sub setOffsets()
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.29.38.32.35.24.2.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.29.38.32.35.24.2.4.1.2."
        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "6"
        _PresenceA2.OffsetPresence = "5"
        _MainInputSelect.OffsetOuts = Regex.Split("68 69", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("89 90", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("83", " ")

        _InputMeters.OffsetsRMS = Regex.Split("44 48", " ")
        _InputMeters.OffsetsPeak = Regex.Split("45 49", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("128 132 136", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("129 133 137", " ")
        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"
        ' OffsetActive is assigned after SetAllRWOffsets, so it ends up holding "60" whatever that
        ' call set before.
        _Ducker.SetAllRWOffsets("101")
        _Ducker.OffsetActive = "60"
        _NoiseGate.OffsetBypass = "75"
        _NoiseGate.OffsetDepth = "74"
        _NoiseGate.OffsetHold = "73"
        _NoiseGate.OffsetOpen = "41"
        _NoiseGate.OffsetThreshold = "72"
        _UserHighPass.SetOffsets("114")
        _UserLowPass.SetOffsets("126")
        _UserCompressor.SetOffsets("137", "65")
        _UserGain.OffsetGain = "144"
        _UserDelay.OffsetDelay = "148"
        _UserHighShelf.OffsetFrequency = "155"
        _UserHighShelf.OffsetGain = "156"
        _UserLowShelf.OffsetFrequency = "151"
        _UserLowShelf.OffsetGain = "152"
        ' The same six-step band stride as CPMxv140, shifted down by 27. Band 0 gets 159 to 161,
        ' band 7 gets 201 to 203, and i ends at 207, the _BypassFilterSelect offset.
        Dim i As Integer = 159
        For q As Integer = 0 To 7
            _UserEqualizer(q).OffsetBandwidth = i
            i += 1
            _UserEqualizer(q).OffsetFrequency = i
            i += 1
            _UserEqualizer(q).OffsetGain = i
            i += 4
        Next
        _BypassFilterSelect.OffsetOuts = Regex.Split("207", " ")
        _PostBypassGain.OffsetGain = "209"
        ' Filter 0 gets 212 and 213, filter 3 gets 224 and 225, and i ends at 228, the
        ' _AllPassSelect offset.
        i = 212
        For q As Integer = 0 To 3
            _AllPassFilters(q).OffsetA = i
            i += 1
            _AllPassFilters(q).OffsetB = i
            i += 3
        Next
        _AllPassSelect.OffsetOuts = Regex.Split("228", " ")
        _LFHighPass.SetOffsets("316")
        _LFLowPass.SetOffsets("328")
        ' LF band 3 gets 356 to 358, and i ends at 362, one below _LFGain.
        i = 338
        For q As Integer = 0 To 3
            _LFEqualizer(q).OffsetBandwidth = i
            i += 1
            _LFEqualizer(q).OffsetFrequency = i
            i += 1
            _LFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _LFGain.OffsetGain = "363"
        _LFDelay.OffsetDelay = "420"
        _MFHighPass.SetOffsets("268")
        _MFLowPass.SetOffsets("280")
        i = 290
        For q As Integer = 0 To 3
            _MFEqualizer(q).OffsetBandwidth = i
            i += 1
            _MFEqualizer(q).OffsetFrequency = i
            i += 1
            _MFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _MFGain.OffsetGain = "364"
        _MFDelay.OffsetDelay = "394"
        _HFHighPass.SetOffsets("232")
        i = 242
        For q As Integer = 0 To 3
            _HFEqualizer(q).OffsetBandwidth = i
            i += 1
            _HFEqualizer(q).OffsetFrequency = i
            i += 1
            _HFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _HFGain.OffsetGain = "365"
        _HFDelay.OffsetDelay = "368"
        _AnalogOverrideMixer.OffsetIns = Regex.Split("80 81", " ")
        _DuckerMixer.OffsetIns = Regex.Split("109 110", " ")
        _VoltMeters.OffsetsRMS = Regex.Split("15 23 31", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("16 24 32", " ")
        _CurrentMeters.OffsetsRMS = Regex.Split("19 27 35", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("20 28 36", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("128 132 136", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("129 133 137", " ")
        _LFPeak.SetOffsets("438", "126")
        _LFThermal.SetOffsets("424", "122")
        _MFPeak.SetOffsets("412", "118")
        _MFThermal.SetOffsets("398", "114")
        _HFPeak.SetOffsets("386", "110")
        _HFThermal.SetOffsets("372", "106")
        _LFExcursion.OffsetBandwidth = "431"
        _LFExcursion.OffsetFrequency = "432"
        _LFExcursion.OffsetGain = "433"
        _MFExcursion.OffsetBandwidth = "405"
        _MFExcursion.OffsetFrequency = "406"
        _MFExcursion.OffsetGain = "407"
        _HFExcursion.OffsetBandwidth = "379"
        _HFExcursion.OffsetFrequency = "380"
        _HFExcursion.OffsetGain = "381"
        _LFFeedbackGainV.OffsetGain = "52"
        _LFFeedbackGainI.OffsetGain = "53"
        _MFFeedbackGainV.OffsetGain = "54"
        _MFFeedbackGainI.OffsetGain = "55"
        _HFFeedbackGainV.OffsetGain = "56"
        _HFFeedbackGainI.OffsetGain = "57"
    End Sub
End Class
''' <summary>
''' This class inherits CPMxv200's behaviour and supplies its own prefixes and offsets, built around
''' a single input meter.
''' </summary>
Public Class CPMxv300
    Inherits CPMxv200
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub
    Protected Overrides Sub standardSetup()
        MyBase.standardSetup()
    End Sub
    ''' <summary>
    ''' The one-meter CMeters is built with this device before any offsets are set, so the
    ''' assignments below configure the new object. The one-value splits for input meters match that
    ''' count.
    ''' </summary>
    Public Overrides Sub setOffsets()
        '300 only has 1 input meter
        _InputMeters = New CMeters(1, Me)
        ' Only the arc before 3.3.2.1.2 and 3.3.4.1.2 distinguishes these prefixes from
        ' CPMxv200's; the RW and RO pair again differs in one arc.
        _Prefix = "1.3.6.1.4.1.2680.1.4.2.1.41.40.5.3.3.2.1.2."
        _PrefixRO = "1.3.6.1.4.1.2680.1.4.2.1.41.40.5.3.3.4.1.2."
        _PresenceCN1.OffsetPresence = "4"
        _PresenceCN2.OffsetPresence = "3"
        _PresenceA1.OffsetPresence = "6"
        _PresenceA2.OffsetPresence = "5"
        _MainInputSelect.OffsetOuts = Regex.Split("68 69", " ")
        _CNOutputSelect.OffsetOuts = Regex.Split("89 90", " ")
        _AudioTestSelect.OffsetOuts = Regex.Split("83", " ")


        _InputMeters.OffsetsRMS = Regex.Split("44", " ")
        _InputMeters.OffsetsPeak = Regex.Split("45", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("128 132 136", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("129 133 137", " ")
        _SineTone.OffsetFrequency = "3"
        _SineTone.OffsetGain = "4"
        _PinkTone.OffsetGain = "1"
        _Ducker.SetAllRWOffsets("101")
        _Ducker.OffsetActive = "56"
        _NoiseGate.OffsetBypass = "75"
        _NoiseGate.OffsetDepth = "74"
        _NoiseGate.OffsetHold = "73"
        _NoiseGate.OffsetOpen = "41"
        _NoiseGate.OffsetThreshold = "72"
        _UserHighPass.SetOffsets("114")
        _UserLowPass.SetOffsets("126")
        _UserCompressor.SetOffsets("137", "61")
        _UserGain.OffsetGain = "144"
        _UserDelay.OffsetDelay = "148"
        _UserHighShelf.OffsetFrequency = "155"
        _UserHighShelf.OffsetGain = "156"
        _UserLowShelf.OffsetFrequency = "151"
        _UserLowShelf.OffsetGain = "152"
        ' User equalizer bands get the same offsets as CPMxv200, 159 through 203.
        Dim i As Integer = 159
        For q As Integer = 0 To 7
            _UserEqualizer(q).OffsetBandwidth = i
            i += 1
            _UserEqualizer(q).OffsetFrequency = i
            i += 1
            _UserEqualizer(q).OffsetGain = i
            i += 4
        Next
        _BypassFilterSelect.OffsetOuts = Regex.Split("207", " ")
        ' From the high-pass filters upward, most offsets here sit exactly 40 above CPMxv200's.
        ' _LFHighPass moves from 316 to 356, and _HFHighPass from 232 to 272. _PostBypassGain does
        ' not follow that shift: it moves from 209 to 267.
        _PostBypassGain.OffsetGain = "267"
        _LFHighPass.SetOffsets("356")
        _LFLowPass.SetOffsets("368")
        ' LF band 3 gets 396 to 398, and i ends at 402, one below _LFGain. MF starts at 330 and HF
        ' at 282 with the same stride.
        i = 378
        For q As Integer = 0 To 3
            _LFEqualizer(q).OffsetBandwidth = i
            i += 1
            _LFEqualizer(q).OffsetFrequency = i
            i += 1
            _LFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _LFGain.OffsetGain = "403"
        _LFDelay.OffsetDelay = "460"
        _MFHighPass.SetOffsets("308")
        _MFLowPass.SetOffsets("320")
        i = 330
        For q As Integer = 0 To 3
            _MFEqualizer(q).OffsetBandwidth = i
            i += 1
            _MFEqualizer(q).OffsetFrequency = i
            i += 1
            _MFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _MFGain.OffsetGain = "404"
        _MFDelay.OffsetDelay = "434"
        _HFHighPass.SetOffsets("272")
        i = 282
        For q As Integer = 0 To 3
            _HFEqualizer(q).OffsetBandwidth = i
            i += 1
            _HFEqualizer(q).OffsetFrequency = i
            i += 1
            _HFEqualizer(q).OffsetGain = i
            i += 4
        Next
        _HFGain.OffsetGain = "405"
        _HFDelay.OffsetDelay = "408"
        _AnalogOverrideMixer.OffsetIns = Regex.Split("80 81", " ")
        _DuckerMixer.OffsetIns = Regex.Split("109 110", " ")
        _VoltMeters.OffsetsRMS = Regex.Split("15 23 31", " ")
        _VoltMeters.OffsetsPeak = Regex.Split("16 24 32", " ")
        _CurrentMeters.OffsetsRMS = Regex.Split("19 27 35", " ")
        _CurrentMeters.OffsetsPeak = Regex.Split("20 28 36", " ")
        _OutputMeters.OffsetsRMS = Regex.Split("128 132 136", " ")
        _OutputMeters.OffsetsPeak = Regex.Split("129 133 137", " ")
        ' The first argument of each peak and thermal SetOffsets call is 40 above CPMxv200's,
        ' while the second argument is unchanged. The excursion, gain and delay offsets show the
        ' same 40-step shift.
        _LFPeak.SetOffsets("478", "126")
        _LFThermal.SetOffsets("464", "122")
        _MFPeak.SetOffsets("452", "118")
        _MFThermal.SetOffsets("438", "114")
        _HFPeak.SetOffsets("426", "110")
        _HFThermal.SetOffsets("412", "106")
        _LFExcursion.OffsetBandwidth = "471"
        _LFExcursion.OffsetFrequency = "472"
        _LFExcursion.OffsetGain = "473"
        _MFExcursion.OffsetBandwidth = "445"
        _MFExcursion.OffsetFrequency = "446"
        _MFExcursion.OffsetGain = "447"
        _HFExcursion.OffsetBandwidth = "419"
        _HFExcursion.OffsetFrequency = "420"
        _HFExcursion.OffsetGain = "421"
        ' The feedback gain offsets, 52 to 57, are identical to CPMxv200's and are not shifted.
        _LFFeedbackGainV.OffsetGain = "52"
        _LFFeedbackGainI.OffsetGain = "53"
        _MFFeedbackGainV.OffsetGain = "54"
        _MFFeedbackGainI.OffsetGain = "55"
        _HFFeedbackGainV.OffsetGain = "56"
        _HFFeedbackGainI.OffsetGain = "57"
    End Sub
End Class
