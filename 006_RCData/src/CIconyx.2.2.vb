' Partial CIconyx class that sends Iconyx device commands through _CommController.IconyxComm,
' addressed by MACAddress and a column byte, and reads per-column hardware data blocks. Most send
' methods return 0 and skip the device when no controller is attached, though SendSerialNumber,
' SendLEDOn(column) and SendLEDOff(column) first record state locally. The hardware readers parse
' the micro controller version and make up to three reads, each inside WaitOne/Release, while the
' reply is all 0xFF. They then fall back to a cached copy and finally to an all-0xFF block, and
' column 0 results refresh that cache. ReadModel picks the array type from the model strings and
' an offset scheme from the DSP version. Both save paths wait for the SNMP queue to drain before
' calling the base SaveToDSP.
Imports BeamWare2.Objects
Imports BeamWareNet20.Utils
Imports GFBLib.Net.Utils
Imports RCData.XmlException

Imports System.Threading

Partial Public Class CIconyx
    Inherits CAmp

    ' modified to accommodate the column number to set it instead of just
    ' being hardcoded as 0
    Public Function SendSerialNumber(col As Integer) As Integer
        ' 64-byte payload: hardware version from index 0, then one 0xFF separator, then the serial
        ' number up to index 30, and the password in bytes 32 to 63.
        Dim data(63) As Byte
        Dim i As Integer

        'pad data
        For i = 0 To 63
            ' Every byte that no string fills stays 0xFF.
            data(i) = &HFF
        Next

        If _HWversion(col).Length > 0 Then
            For i = 0 To (_HWversion(col)).Length - 1
                ' The byte is written before the i > 31 test, so the test stops copying only after
                ' index 32. Convert.ToByte throws on any character above 255.
                data(i) = Convert.ToByte((_HWversion(col)).Chars(i))
                If i > 31 Then
                    Exit For
                End If
            Next
        End If
        If (_SerialNumber(col)).Length > 0 Then
            For i = 0 To (_SerialNumber(col)).Length - 1
                ' The serial starts one byte after the version. With a 3-character version it
                ' begins at index 4 and stops before index 31, so at most 27 serial characters
                ' fit.
                If (_HWversion(col)).Length + 1 + i > 30 Then
                    Exit For
                End If
                data((_HWversion(col)).Length + 1 + i) = Convert.ToByte((_SerialNumber(col)).Chars(i))
            Next i
        End If
        If _Password.Length > 0 Then
            'store password
            For i = 0 To (_Password).Length - 1
                ' The password is copied from index 32. The loop exits after i = 31, so at most 32
                ' characters are stored, ending at byte 63.
                data(32 + i) = Convert.ToByte((_Password).Chars(i))
                If i >= 31 Then
                    Exit For
                End If
            Next
        End If

        ' The column travels twice, as the command's column byte and implicitly through the
        ' per-column version and serial strings.
        Return _CommController.IconyxComm.SendRevisionNumber(Me.MACAddress, CByte(col), data)
    End Function

    ''' <summary>
    ''' Only column 0 is addressed.
    ''' </summary>
    Public Overrides Function SendTogglePad() As Integer
        If _CommController Is Nothing Then
            Return 0
        End If
        Return _CommController.IconyxComm.ToggleInputPad(Me.MACAddress, 0)
    End Function

    Public Overrides Function SendToggleRelay() As Integer
        If _CommController Is Nothing Then
            Return 0
        End If
        Return _CommController.IconyxComm.ToggleRelay(Me.MACAddress, 0)
    End Function

    Public Overrides Function SendLockButtons() As Integer
        If _CommController Is Nothing Then
            Return 0
        End If
        Return _CommController.IconyxComm.LockButtons(Me.MACAddress, 0)
    End Function

    Public Overrides Function SendMuteAllOff() As Integer
        ' on startup if status isn't mute dont send a mute off
        If _CommController Is Nothing Then
            Return 0
        End If
        ' A mute is only toggled, never set directly, so the cached _Mutes(0) decides whether a
        ' toggle is needed. When it is already unmuted, nothing is sent and the function ends
        ' without Return, giving the Integer default 0.
        If _Mutes(0) Then
            RaiseMuteSent()
            Return _CommController.IconyxComm.ToggleMute(Me.MACAddress, 0)
        End If

    End Function

    Public Overrides Function SendMuteAllOn() As Integer
        If _CommController Is Nothing Then
            Return 0
        End If
        ' Same toggle logic as SendMuteAllOff, reversed: the toggle is sent only when column 0 is
        ' not already muted.
        If (Not _Mutes(0)) Then
            RaiseMuteSent()
            Return _CommController.IconyxComm.ToggleMute(MACAddress, 0)
        End If
    End Function

    Public Overrides Function SendLEDOn() As Integer
        If _CommController Is Nothing Then
            Return 0
        End If
        Dim cnt As Integer = 0
        ' One column per 8 drivers. _Drivers = 16 gives columns 0 and 1, and the result is the sum
        ' of the per-column send results.
        For i As Byte = 0 To _Drivers / 8 - 1
            cnt += SendLEDOn(i)
        Next
        Return cnt
    End Function

    Public Overrides Function SendLEDOff() As Integer
        If _CommController Is Nothing Then
            Return 0
        End If
        Dim cnt As Integer = 0
        For i As Byte = 0 To _Drivers / 8 - 1
            cnt += SendLEDOff(i)
        Next
        Return cnt
    End Function

    ''' <summary>
    ''' The LED state is stored in _LEDs before the controller check, so the local state follows the
    ''' request even with no device attached.
    ''' </summary>
    Public Overloads Function SendLEDOn(column As Byte) As Integer
        ' turns LED on Faceplate ON when ESC D was pressed.
        _LEDs(column) = True
        If _CommController Is Nothing Then
            Return 0
        End If
        Return _CommController.IconyxComm.WinkLedOn(Me.MACAddress, column)
    End Function

    ''' <summary>
    ''' Mirrors SendLEDOn(column): _LEDs is cleared first and then the device command is sent if
    ''' possible.
    ''' </summary>
    Public Overloads Function SendLEDOff(column As Byte) As Integer
        ' turns LED on Faceplate off when ESC D was pressed.
        _LEDs(column) = False
        If _CommController Is Nothing Then
            Return 0
        End If
        Return _CommController.IconyxComm.WinkLedOff(Me.MACAddress, column)
    End Function

    Public Overrides Function SendUnlockButtons() As Integer
        If _CommController Is Nothing Then
            Return 0
        End If
        Return _CommController.IconyxComm.UnlockButtons(Me.MACAddress, 0)
    End Function

    Public Overrides Function SendWink() As Integer
        If _CommController Is Nothing Then
            Return 0
        End If
        ' Flash LED
        Dim i As Integer
        ' Five on/off cycles of 250 ms each block the caller for about 2.5 seconds. No Return
        ' follows, so the result is 0.
        For i = 1 To 5
            SendLEDOn()
            Wait(250)
            SendLEDOff()
            Wait(250)
        Next

    End Function

    ''' <summary>
    ''' Returns only the cached _aesOn flag set by SwitchAESEBU; the device is not queried.
    ''' </summary>
    Public Overrides Function AESEBU(Optional displayError As Boolean = False) As Boolean

        'TRUE = AES/EBU (Input Row 1.1 - 1.4)
        'FALSE = CalriLix (Input Row 11.1 - 11.8)

        Return _aesOn

    End Function

    Public Overrides Function SwitchAESEBU(ByVal AESEBUOn As Boolean) As Boolean
        If _CommController Is Nothing Then
            ' With no controller, only the flag is recorded and the switch is reported as
            ' successful.
            _aesOn = AESEBUOn
            Return True
        End If

        ' Added a restart if not a new board for stability and performance issues.
        EnableSevenSegmentDots()
        ' On boards that IsNewBoard(0) reports as old, restarts are flagged to be ignored and
        ' ToggleOskSilent runs on a thread pool thread while the switch command is sent.
        If (Not IsNewBoard(0)) Then
            _ignoreRestarts = True
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf ToggleOskSilent, Nothing)
        End If
        If AESEBUOn Then
            _CommController.IconyxComm.SwitchCalriLixToAES(Me.MACAddress, 0)
        Else
            _CommController.IconyxComm.SwitchAESToCalriLix(Me.MACAddress, 0)
        End If
        If (Not IsNewBoard(0)) Then
            ' Old boards get a 6 second pause before the new input mode is recorded in _aesOn.
            Wait(6000)
        End If

        _aesOn = AESEBUOn

        Return True

    End Function

    Public Overrides Sub ReadModel()
        ' The base read runs first; the model strings and DSPversion are read after it.
        MyBase.ReadModel()

        ' generic read model procedures

        Select Case SpeakerModel
            ' A SpeakerModel or AmpModel combination not listed here leaves _Array.ArrayType
            ' unchanged.
            Case "ICLive", "ICL-F"
                _Array.ArrayType = RHArrayType.ICLive

            Case "Iconyx", "Iconyx-II"
                Select Case AmpModel
                    Case "IC16/8R"
                        _Array.ArrayType = RHArrayType.RHArrayTypeOne

                    Case "ICR"
                        _Array.ArrayType = RHArrayType.IconyxRack
                End Select

            Case "ICSquare", "ICSquared"
                _Array.ArrayType = RHArrayType.ICSquared

            Case "ICL-LM", "ICL-LM-F"
                _Array.ArrayType = RHArrayType.ICLive_LM
        End Select

        Dim m1 As Double
        ' Characters 1 to 4 of DSPversion are parsed, skipping the first character. The string
        ' needs at least 5 characters or Substring throws.
        m1 = ParseDouble(DSPversion.Substring(1, 4))
        If m1 >= 1.2 Then
            'show as offsets
            If Not (ParseDouble(DSPversion.Remove(0, 1)) >= 2 And m1 < 2.13) Then
                setOffsets()
            Else
                _Ducker = New CNewDucker(Me)
                setAllDigitalOffsets()
            End If

        Else
            setLegacyOffsets()
        End If

    End Sub

    Protected Overrides Sub CalcMaxDelay()
        ' The maximum delay scales inversely with sample rate. At 48000 it is 170, at 96000 it is
        ' 85, and at 44100 it is 170 / 0.91875 ≈ 185.03, which CUShort rounds to 185.
        _MaxDelayForChipChannel = CUShort(170 / (SampleRate / 48000))

        ' Delay values are re-read once the new maximum is set.
        UserDelay.ReadAllValues()
    End Sub

    Public ReadOnly Property RHArray() As RHArray
        Get
            ' Exposes the same _Array instance whose ArrayType ReadModel sets.
            Return _Array
        End Get
    End Property

    Private Function SilentSaveToDSP() As FirmwareJobProgress

        ' Fix display to show input levels.
        _AudioTestSelect(1) = &H1
        ' Test select entry 1 is set and written to the router before saving, so the display shows
        ' input levels.
        _AudioTestSelect.WriteRouter()

        ' Wait before issuing unmute commands so that the board can keep up
        While (_CommController.SetSNMPQueueEmpty = False)
            ' Polls every 50 ms with no upper bound. It returns only when the controller reports
            ' an empty SNMP queue.
            Wait(50)
        End While

        Try
            ' Any exception here is swallowed, so the base save always runs. The dots are disabled
            ' here, whereas SaveToDSP enables them.
            DisableSevenSegmentDots()

        Catch ex As Exception

        End Try

        ' Error display is forced off for this save.
        Return MyBase.SaveToDSP(False)

    End Function

    ' modified to save the seven seg dot default from RCWare when
    ' saving the patch DSP from RCWare.
    Public Overrides Function SaveToDSP(Optional showError As Boolean = False) As FirmwareJobProgress

        ' Fix display to show input levels.
        _AudioTestSelect(1) = &H1
        ' Same display setup and queue drain as SilentSaveToDSP.
        _AudioTestSelect.WriteRouter()

        ' Wait before issuing unmute commands so that the board can keep up
        While (_CommController.SetSNMPQueueEmpty = False)
            Wait(50)
        End While

        Try
            Dim i As Byte
            ' The seven-segment default is saved for each column (one per 8 drivers) and the dots
            ' are then enabled. A failure at any point skips the rest of this block but not the
            ' base save.
            For i = 0 To _Drivers / 8 - 1
                _CommController.IconyxComm.SaveSevenSegDefault(MACAddress, CByte(i))
            Next
            EnableSevenSegmentDots()

        Catch ex As Exception

        End Try

        Return MyBase.SaveToDSP(showError)
    End Function

    Public Function HardwareData(columnNum As Byte) As Byte()
        Dim twofivesix As Boolean = False

        Try
            ' Characters 1 to 4 of the micro controller version decide the read mode. A value of
            ' 4.0 or more sets twofivesix, and a missing or unparsable version leaves it False.
            Dim tmp As Double = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
            twofivesix = tmp >= 4.0
        Catch ex As Exception

        End Try

        Dim data() As Byte = Nothing

        If (_CommController IsNot Nothing) Then
            For i As Integer = 1 To 3
                WaitOne()
                ' Each read is wrapped in WaitOne/Release. Up to 3 attempts are made, and a reply
                ' stops the retries once any byte differs from 0xFF.
                _CommController.IconyxComm.ReadHardwareData(Me.MACAddress, columnNum, twofivesix, data)
                Release()
                If Not data.All(Function(b1 As Byte) b1 = 255) Then
                    Exit For
                End If
            Next
        End If

        ' OrElse matters here: with no controller, data is still Nothing and must not be passed to
        ' All.
        If (_CommController Is Nothing) OrElse data.All(Function(b1 As Byte) b1 = 255) Then

            If Not _hwDataFromFile.All(Function(b) b = 255) Then
                ' A clone of the cached block is returned, so callers cannot alter the cache. This
                ' path returns before the cache update below.
                Return _hwDataFromFile.Clone
            Else
                ' 128 bytes of 0xFF stand for "no data" when neither the device nor the cache has
                ' any.
                data = New Byte(127) {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
            End If

        End If

        If columnNum = 0 Then
            ' Only a column 0 result becomes the cache, including an all-0xFF block, which then
            ' counts as an empty cache on later calls.
            _hwDataFromFile = data
        End If

        Return data

    End Function

#Region "expansion port routing"
    ''' <summary>
    ''' Same read, retry and fallback sequence as HardwareData(columnNum), but through
    ''' ReadHardwareExtraData and the _hwExtraFromFile cache.
    ''' </summary>
    Public Function HardwareExtraData(columnNum As Byte) As Byte()

        Dim twofivesix As Boolean = False

        Try
            Dim tmp As Double = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
            twofivesix = tmp >= 4.0
        Catch ex As Exception

        End Try

        Dim data() As Byte = Nothing

        If (_CommController IsNot Nothing) Then
            For i As Integer = 1 To 3
                WaitOne()
                _CommController.IconyxComm.ReadHardwareExtraData(Me.MACAddress, columnNum, twofivesix, data)
                Release()
                If Not data.All(Function(b1 As Byte) b1 = 255) Then
                    Exit For
                End If
            Next
        End If

        If (_CommController Is Nothing) OrElse data.All(Function(b1 As Byte) b1 = 255) Then

            If Not _hwExtraFromFile.All(Function(b) b = 255) Then
                Return _hwExtraFromFile.Clone
            Else
                data = New Byte(127) {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
            End If

        End If

        If columnNum = 0 Then
            _hwExtraFromFile = data
        End If

        Return data


    End Function
#End Region

    ''' <summary>
    ''' Reads the front-panel block for a column, with the same retry and fallback sequence as
    ''' HardwareData but different version rules.
    ''' </summary>
    Public Function HardwareFPData(columnNum As Byte) As Byte()

        Dim bytes() As Byte = Nothing

        Dim microversion As Double = 0

        Try
            ' If parsing fails, microversion stays 0 and the column is treated as too old to read.
            microversion = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
        Catch ex As Exception

        End Try

        ' Reads happen only when a controller exists and the version is above 2.49.
        If (_CommController IsNot Nothing) And microversion > 2.49 Then
            For i As Integer = 1 To 3
                WaitOne()
                _CommController.IconyxComm.ReadHardwareFPData(Me.MACAddress, columnNum, bytes)
                Release()
                If Not bytes.All(Function(b1 As Byte) b1 = 255) Then
                    Exit For
                End If
            Next
        Else
            'received no value from FP
            bytes = New Byte(0) {0}
        End If

        ' Or evaluates both sides. This is reached with bytes already non-null, because the
        ' no-controller path assigns the one-byte array above.
        If (_CommController Is Nothing) Or bytes.All(Function(b1 As Byte) b1 = 255) Then

            If Not _hwFPFromFile.All(Function(b) b = 255) Then
                Return _hwFPFromFile.Clone
            Else
                ' The front-panel fallback is 256 bytes of 0xFF, twice the size of the other
                ' blocks.
                bytes = New Byte(255) {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
            End If

        End If

        If columnNum = 0 Then
            _hwFPFromFile = bytes
        End If

        Return bytes

    End Function

#Region "Get NFIR data"
    ''' <summary>
    ''' Reads the FIR block for one preset on a column. Unlike the other readers, it never writes to
    ''' a cache.
    ''' </summary>
    Public Function HardwareData(columnNum As Byte, presetNum As Byte) As Byte()

        Dim twofivesix As Boolean = False

        Try
            Dim tmp As Double = ParseDouble(_MicroCversion(columnNum).Substring(1, 4))
            twofivesix = tmp >= 4.0
        Catch ex As Exception

        End Try

        Dim data() As Byte = Nothing

        'use metadata instead of accessing device since devices gives incorrect info
        If (MACAddress = "") Or (Not Alive) Then
            ' Offline, the first preset metadata entry with a matching MemoryLocation and a first
            ' FIR block that is not all 0xFF is returned as a clone. Entries whose first block is
            ' all 0xFF are skipped.
            For b = 0 To _presetsRawMetadata.Count - 1
                If _presetsRawMetadata(b).MemoryLocation = presetNum And _presetsRawMetadata(b).FIRMetaData.Count > 0 Then

                    If Not _presetsRawMetadata(b).FIRMetaData(0).All(Function(b1 As Byte) b1 = 255) Then
                        Return _presetsRawMetadata(b).FIRMetaData(0).Clone
                    End If

                End If
            Next
        ElseIf (_CommController IsNot Nothing) Then

            ' Column 1 presets 10 to 19 are addressed 10 higher on the device; for example, preset
            ' 12 becomes 22.
            If columnNum = 1 And (presetNum >= 10 And presetNum < 20) Then
                presetNum = presetNum + 10
            End If

            For i As Integer = 1 To 3
                WaitOne()
                ' Up to 3 attempts, each under WaitOne/Release. The first reply with any byte
                ' other than 0xFF is returned directly.
                _CommController.IconyxComm.ReadHardwareData(Me.MACAddress, columnNum, presetNum, twofivesix, data, True)

                Release()
                If Not data.All(Function(b1 As Byte) b1 = 255) Then
                    Return data
                End If
            Next


        End If

        ' Reached when nothing usable was found, whether offline, without a controller, or after
        ' three all-0xFF replies.
        Return New Byte(127) {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, _
                                      &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
    End Function

#End Region


End Class
