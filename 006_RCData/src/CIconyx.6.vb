' Extends the Iconyx amplifier class with several jobs: per-column firmware and hardware queries,
' test-tone and open-coil control, seven-segment display commands, packing and unpacking of a
' 128-byte scene block, and a firmware download. Device calls go through
' _CommController.IconyxComm with the amp's MACAddress and a column index, many of them between
' WaitOne and Release. FetchMicroVersionAssemblyRev fills the per-column version, hardware, serial
' and _trustOpenCoil arrays, and the test-tone methods read _trustOpenCoil later, so it should run
' before them. DownloadHexFile starts a BackgroundWorker whose HexDown switches a column to its
' bootloader, reads its version, erases flash and writes packets, retrying the switch, the erase
' and each packet write up to three times.
Imports System.Math
Imports System.ComponentModel


Partial Public Class CIconyx
    Inherits RCData.CAmp

    ''' <summary>
    ''' Treats every group of eight drivers as one column, so with _Drivers = 16 the loop runs for d
    ''' = 0 and 1. Each reply is parsed into _MicroCversion, _HWversion, _SerialNumber and
    ''' _trustOpenCoil at index d, and into _Password for column 0 only. An exception in one column
    ''' is swallowed and the next column is tried. A Nothing reply ends the method at once, so
    ''' RaiseGotMicroC is raised only after a loop in which every reply was non-Nothing.
    ''' </summary>
    Public Sub FetchMicroVersionAssemblyRev() Implements IIconyx.FetchMicroVersionAssemblyRev

        If (_CommController IsNot Nothing) Then

            For d As Byte = 0 To CByte(_Drivers / 8 - 1) Step 1

                Try

                    ' revCode stays 0 when the version is empty or does not parse, which keeps
                    ' _trustOpenCoil False for this column, since that flag needs revCode > 2.12.
                    Dim revCode As Double = 0

                    ' This fetch goes through WithCommLock rather than the WaitOne and Release
                    ' pair used elsewhere.
                    Dim ver As Byte() = WithCommLock(Function() _CommController.IconyxComm.FetchMicroC_AssemblyRev(MACAddress, d))

                    If (ver Is Nothing) Then Exit Sub

                    ' A shorter reply leaves this column's arrays holding whatever they held
                    ' before.
                    If (ver.Length >= 72) Then

                        ' Evaluate MicroC VERSION Number
                        _MicroCversion(d) = ""
                        Dim b As Integer
                        ' Bytes 2 through 6 form a five-character version, and the revision number
                        ' is read from its last four characters, so a version such as V2.14 gives
                        ' revCode 2.14.
                        For b = 2 To 6
                            _MicroCversion(d) &= Chr(ver(b))

                        Next

                        '' MOD 3/17/16: Impl Microversion revision code
                        If (_MicroCversion(d) <> "") Then
                            Try
                                revCode = Utils.ParseDouble(_MicroCversion(d).Substring(1, 4))
                            Catch ex As Exception
                                ' A version whose characters 1 to 4 do not parse is blanked, which
                                ' also sends it down the two-byte offset path below.
                                _MicroCversion(d) = ""
                            End Try
                        End If

                        Dim offset As Integer = 2
                        ' offset sets how far short of the reply's end the hardware and password
                        ' scans stop: 2 normally, 5 when the version starts with x, so those scans
                        ' never reach the three revision bytes read at the end.
                        If (_MicroCversion(d).StartsWith("x")) Then
                            offset = 5
                        End If

                        ' Evaluate HW VERSION
                        _HWversion(d) = ""
                        b = 7
                        ' The hardware string runs from byte 7 to the first 255 byte. b is left on
                        ' that 255, or at ver.Length - offset + 1 if no 255 was found, and the
                        ' serial-number test below depends on that position.
                        While ((b <= ver.Length - offset) AndAlso ver(b) <> 255)
                            _HWversion(d) &= Chr(ver(b))
                            b += 1
                        End While

                        If _HWversion(d).Length > 0 Then
                            Dim hArr As String() = _HWversion(d).Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
                            ' Only a hardware string of exactly three space-separated words, with
                            ' REV in the middle and a single letter last, can set _trustOpenCoil.
                            ' Any other form leaves the flag unchanged.
                            If (hArr.Length = 3) Then
                                If (hArr(1) = "REV") And (hArr(2).Length = 1) Then
                                    Dim val As Char = hArr(2).ToCharArray()(0)
                                    Dim valCompare As Char = "Z"

                                    ' The lowest trusted letter depends on the model, and for
                                    ' IC16/8R, ICR, ICLiveR and ICL-FR also on column 0's hardware
                                    ' string. Other models keep Z. Characters compare by code, so
                                    ' for an ICR whose column-0 string lacks -II, REV G passes F
                                    ' but REV E does not.
                                    Select Case AmpModel

                                        Case "IC16/8R", "ICR"
                                            If (_HWversion(0).Contains("-II")) Then
                                                valCompare = "A"
                                            Else
                                                valCompare = "F"
                                            End If

                                        Case "ICLiveR", "ICL-FR"
                                            If (_HWversion(0).Contains("MK")) Then
                                                valCompare = "A"
                                            Else
                                                valCompare = "L"
                                            End If

                                        Case "ICSquaredR", "ICSquareR"
                                            valCompare = "A"
                                    End Select

                                    ' Both the hardware letter and the firmware revCode must pass:
                                    ' REV G with revCode 2.14 is trusted, while REV G with 2.12 is
                                    ' not.
                                    _trustOpenCoil(d) = (val >= valCompare) And (revCode > 2.12)

                                End If

                            End If

                            End If

                        ' Evaluate Serial Number
                        If (b <> ver.Length - offset) Then
                            ' This is skipped only when the hardware scan stopped on a 255 sitting
                            ' exactly at ver.Length - offset. Otherwise the serial number starts
                            ' one byte after where that scan stopped and runs to the next 255 or
                            ' to the second-to-last byte. If no 255 ended the hardware string, the
                            ' loop starts past its end and leaves the serial number empty.
                            _SerialNumber(d) = ""
                            For b = b + 1 To ver.Length - 2
                                If (ver(b) = 255) Then
                                    Exit For
                                Else
                                    _SerialNumber(d) &= Chr(ver(b))
                                End If

                            Next

                        End If

                        ' Evaluate Password
                        If (b <> ver.Length - offset) And (d = 0) Then
                            ' Only column 0 sets _Password, and only when b, now left where the
                            ' serial scan ended, is not ver.Length - offset. The password always
                            ' starts at byte 39 and stops at the first byte outside printable
                            ' ASCII 0x20 to 0x7E or at ver.Length - offset.
                            _Password = ""
                            For b = 39 To ver.Length - offset
                                Dim cha As Char = Chr(ver(b))
                                If ((ver(b) < (&H20)) Or (ver(b) > (&H7E))) Then
                                    Exit For
                                Else
                                    _Password &= Chr(ver(b))
                                End If
                            Next
                        End If

                        ' Evaluate Revision Code, if present...


                        If (_MicroCversion(d).StartsWith("x")) Or (ver.Length = 75) Then
                            ' For versions starting with x, or for 75-byte replies, this appends
                            ' to the version any digit or punctuation characters among bytes
                            ' ver.Length - 4 to ver.Length - 2. Other bytes are skipped rather
                            ' than ending the loop. revCode was already taken from the
                            ' five-character form above.
                            For b = ver.Length - 4 To ver.Length - 2 Step 1
                                If (Char.IsDigit(Chr(ver(b)))) Or (Char.IsPunctuation(Chr(ver(b)))) Then
                                    _MicroCversion(d) &= Chr(ver(b))
                                End If

                            Next
                        End If

                    End If
                Catch

                End Try
            Next

            ' Raised once after all columns, including columns whose parsing threw.
            RaiseGotMicroC()

        End If


    End Sub
    ''' <summary>
    ''' Returns one column's power-supply reply exactly as the comm layer gave it, fetched between
    ''' WaitOne and Release.
    ''' </summary>
    Public Function FetchPowerSupplyVals(ByVal column As Byte) As Byte() Implements IIconyx.FetchPowerSupplyVals

        WaitOne()
        Dim bytes As Byte() = _CommController.IconyxComm.FetchPowerSupplyVals(MACAddress, column)
        Release()

        Return bytes

    End Function
    ''' <summary>
    ''' Steering stays True for the whole sequence. On models other than ICSquared the tone starts
    ''' first and 150 ms pass. The open-coil scan then starts, but only for columns that
    ''' FetchMicroVersionAssemblyRev marked in _trustOpenCoil. _testing holds the column under test
    ''' until StopICTestTone sets it back to -1.
    ''' </summary>
    Public Sub StartICTestTone(ByVal column As Byte, ByVal frequency As Integer, ByVal level As Double) Implements IIconyx.StartICTestTone

        Steering = True

        ' Set frequency for ICR
        If (Not AmpModel.StartsWith("ICSquared")) Then
            _CommController.IconyxComm.StartTestTone(MACAddress, column, frequency, level)
            Wait(150)
        End If

        ' Start 4A scan for ICLR3 amps with FW having trustworthy open coil
        If _trustOpenCoil(column) Then
            _CommController.IconyxComm.StartScanOpenCoil(MACAddress, column)
        End If

        _testing = column

        Steering = False

    End Sub
    ''' <summary>
    ''' Undoes StartICTestTone in reverse order: the open-coil scan stops, 150 ms pass, then on
    ''' non-ICSquared models the tone stops with a 500 ms wait. Both _careOpenCoil flags are then
    ''' reset to True, undoing whichever one EnableTestHighChannels or EnableTestLowChannels
    ''' cleared.
    ''' </summary>
    Public Sub StopICTestTone(ByVal column As Byte) Implements IIconyx.StopICTestTone

        Steering = True

        If _trustOpenCoil(column) Then
            _CommController.IconyxComm.StopScanOpenCoil(MACAddress, column)
        End If

        Wait(150)

        ' Stop test tone for ICR
        If (Not AmpModel.StartsWith("ICSquared")) Then
            CommController.IconyxComm.StopTestTone(MACAddress, column)
            Wait(500)
        End If

        _testing = -1

        Steering = False

        _careOpenCoilHigh = True
        _careOpenCoilLow = True

    End Sub
    ''' <summary>
    ''' On ICL units, testing the high channels clears _careOpenCoilLow, leaving only the high flag
    ''' set until StopICTestTone resets both.
    ''' </summary>
    Public Sub EnableTestHighChannels(ByVal column As Byte) Implements IIconyx.EnableTestHighChannels

        CommController.IconyxComm.EnableTestHighChannels(MACAddress, column)

        ' If modifying comment below, make similar change to ICL3CommInterface.vb
        If (UnitModel.Contains("ICL")) Then
            _careOpenCoilLow = False
        End If

    End Sub
    ''' <summary>
    ''' Mirror of EnableTestHighChannels: on ICL units this clears _careOpenCoilHigh instead.
    ''' </summary>
    Public Sub EnableTestLowChannels(ByVal column As Byte) Implements IIconyx.EnableTestLowChannels
        CommController.IconyxComm.EnableTestLowChannels(MACAddress, column)

        ' If modifying comment below, make similar change to ICL3CommInterface.vb
        If (UnitModel.Contains("ICL")) Then
            _careOpenCoilHigh = False
        End If

    End Sub
    ''' <summary>
    ''' Packs the scene values from RHArray.BeamWare1Properties into the block that
    ''' ApplyBW1ExtraData reads back through its 16-byte-per-area path.
    ''' </summary>
    Public Function EncodeBW1ExtraData() As Byte() Implements IIconyx.EncodeBW1ExtraData

        ' Builds one 128-byte block. Byte 0 is the area count, followed by 16 bytes per area from
        ' byte 1. Line-array Y, Z and cradle angle sit at 49, 53 and 57, and the comment starts at
        ' 61. All gaps are filled with 255.
        Dim bytes As New List(Of Byte)

        ' number of audience areas
        Dim numAAs As Byte = RHArray.BeamWare1Properties.getValue("Szene.AudienceAreas.Count", 1)
        ' The count defaults to 1 when the property is absent. Each area adds four 4-byte singles,
        ' so three areas fill bytes 1 to 48 exactly, while two areas end at byte 32 and get 16
        ' bytes of 255 as padding.
        bytes.Add(numAAs)

        ' Audience Areas
        For a As Integer = 0 To numAAs - 1

            Dim P1X As Single = RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & a.ToString() & "].P1.X", 0)
            Dim P1Y As Single = RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & a.ToString() & "].P1.Y", 0)
            Dim P2X As Single = RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & a.ToString() & "].P2.X", 0)
            Dim P2Y As Single = RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & a.ToString() & "].P2.Y", 0)

            ' BitConverter writes in the machine's byte order, and ApplyBW1ExtraData reads the
            ' values back with BitConverter.ToSingle in the same order.
            bytes.AddRange(BitConverter.GetBytes(P1X))
            bytes.AddRange(BitConverter.GetBytes(P1Y))
            bytes.AddRange(BitConverter.GetBytes(P2X))
            bytes.AddRange(BitConverter.GetBytes(P2Y))

        Next

        While (bytes.Count < 49)
            bytes.Add(255)
        End While

        ' Y and Z default to 1.23 and the cradle angle to 0 when unset.
        Dim leY As Single = RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Y", 1.23)
        Dim leZ As Single = RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Z", 1.23)
        Dim ca As Single = RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].CradleAngle", 0.0)


        bytes.AddRange(BitConverter.GetBytes(leY))
        bytes.AddRange(BitConverter.GetBytes(leZ))
        bytes.AddRange(BitConverter.GetBytes(ca))

        While (bytes.Count < 61)
            bytes.Add(255)
        End While

        Dim projComment As String = RHArray.BeamWare1Properties.getValue("Szene.ProjectComment", "")

        ' The comment is trimmed twice: first to 63 characters, then one character at a time until
        ' its UTF-8 form fits in 63 bytes, keeping it within bytes 61 to 123. For 40 two-byte
        ' characters (80 bytes) the loop stops at 31 characters, or 62 bytes, and five bytes of
        ' 255 then pad the block to 128.
        If (projComment.Length > 63) Then
            projComment = projComment.Substring(0, 63)
        End If

        Dim enc As New System.Text.UTF8Encoding()
        While (enc.GetByteCount(projComment) > 63)
            projComment = projComment.Substring(0, projComment.Length - 1)
        End While
        bytes.AddRange(enc.GetBytes(projComment))

        ' For a comment shorter than 63 bytes, this padding also leaves a 255 right after it,
        ' which ApplyBW1ExtraData uses as the terminator.
        While (bytes.Count < 128)
            bytes.Add(255)
        End While

        Return bytes.ToArray()

    End Function
    Public Sub EraseSavedData(ByVal column As Byte) Implements IIconyx.EraseSavedData

        ' Sent directly, without the WaitOne and Release bracket.
        _CommController.IconyxComm.EraseSavedData(MACAddress, column)

    End Sub
    Public Sub ApplyBW1ExtraData(ByVal data As Byte()) Implements IIconyx.ApplyBW1ExtraData

        ' Accepts one or more whole 128-byte blocks, and ignores a length of 0 or one that is not
        ' a multiple of 128. The first block holds the scene, read in one of two layouts. A second
        ' block, if present, holds pre-EQ data.
        If (((data.Length Mod 128) <> 0) Or (data.Length = 0)) Then Exit Sub

        Dim numAAs As Byte = data(0)

        ' detection algo on version, due to bug in pre 1630 code
        Dim versionSuspect As Boolean = True
        ' The layout is chosen by reading bytes 61 to 64 as a single. A value within ±1000 that is
        ' zero or at least 0.001 in size selects the 20-byte-per-area layout, with line-array
        ' values at 61. NaN, infinity, larger values or tiny non-zero values select the 16-byte
        ' layout that EncodeBW1ExtraData writes, where byte 61 starts the comment. An empty
        ' comment leaves four 255 bytes there, which read as NaN and pick the 16-byte path.
        Dim Ylocation As Single = BitConverter.ToSingle(data, 61)
        If ((Ylocation < -1000) Or (Ylocation > 1000)) Then versionSuspect = False
        If ((Ylocation > 0) And (Ylocation < 0.001)) Then versionSuspect = False
        If ((Ylocation < 0) And (Ylocation > -0.001)) Then versionSuspect = False
        If (Single.IsNaN(Ylocation)) Then versionSuspect = False
        If (Single.IsInfinity(Ylocation)) Then versionSuspect = False

        If (versionSuspect) Then
            ' correct way, not dependent on previous 1630 bug
            If (numAAs > 0) Then

                RHArray.BeamWare1Properties.setValue("Szene.AudienceAreas.Count", CInt(numAAs))

                For aa As Byte = 0 To numAAs - 1

                    ' Each area takes 20 bytes here, the fifth single being ear height, so area 1
                    ' starts at byte 21 and its ear height is at 37. NaN or infinite coordinates
                    ' fall back to 5, 0, 20 and 0, and ear height falls back to 1.2.
                    Dim P1X As Single = BitConverter.ToSingle(data, aa * 20 + 1)
                    If ((Single.IsInfinity(P1X)) Or (Single.IsNaN(P1X))) Then P1X = 5
                    Dim P1Y As Single = BitConverter.ToSingle(data, aa * 20 + 5)
                    If ((Single.IsInfinity(P1Y)) Or (Single.IsNaN(P1Y))) Then P1Y = 0
                    Dim P2X As Single = BitConverter.ToSingle(data, aa * 20 + 9)
                    If ((Single.IsInfinity(P2X)) Or (Single.IsNaN(P2X))) Then P2X = 20
                    Dim P2Y As Single = BitConverter.ToSingle(data, aa * 20 + 13)
                    If ((Single.IsInfinity(P2Y)) Or (Single.IsNaN(P2Y))) Then P2Y = 0

                    ' NOTE: if more data is added in this location, remember to exclude validate while still allowing to add
                    Dim z As Single = BitConverter.ToSingle(data, aa * 20 + 17)
                    If ((Single.IsInfinity(z)) Or (Single.IsNaN(z))) Then z = 1.2

                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].P1.X", P1X)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].P1.Y", P1Y)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].P2.X", P2X)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].P2.Y", P2Y)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].EarHeight", z)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].EarHeightPreset", 2)  ' set to "C"

                Next

            End If


            ' Line-array position and cradle angle follow at bytes 61, 65 and 69, with NaN or
            ' infinity replaced by 0, 2 and 0.
            Dim leY As Single = BitConverter.ToSingle(data, 61)
            If ((Single.IsInfinity(leY)) Or (Single.IsNaN(leY))) Then leY = 0.0
            Dim leZ As Single = BitConverter.ToSingle(data, 65)
            If ((Single.IsInfinity(leZ)) Or (Single.IsNaN(leZ))) Then leZ = 2.0
            Dim ca As Single = BitConverter.ToSingle(data, 69)
            If ((Single.IsInfinity(ca)) Or (Single.IsNaN(ca))) Then ca = 0.0
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Y", leY)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Z", leZ)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].CradleAngle", ca)

            Dim projComment As String = ""
            ' The comment ends at the first 255 or at byte 123, and is read as the UTF-8 that
            ' BeamWare II writes.
            Dim commentBytes As New List(Of Byte)
            For b As Integer = 73 To 123
                If (data(b) = 255) Then Exit For
                commentBytes.Add(data(b))
            Next
            projComment = System.Text.Encoding.UTF8.GetString(commentBytes.ToArray())
            RHArray.BeamWare1Properties.setValue("Szene.ProjectComment", projComment)


        Else


            If (numAAs > 0) Then

                RHArray.BeamWare1Properties.setValue("Szene.AudienceAreas.Count", CInt(numAAs))

                For aa As Byte = 0 To numAAs - 1

                    ' This layout matches EncodeBW1ExtraData: 16 bytes per area with no stored ear
                    ' height, so every area takes BeamWare1.LineArrayApplication.GlobalEarHeight
                    ' instead.
                    Dim P1X As Single = BitConverter.ToSingle(data, aa * 16 + 1)
                    If ((Single.IsInfinity(P1X)) Or (Single.IsNaN(P1X))) Then P1X = 5
                    Dim P1Y As Single = BitConverter.ToSingle(data, aa * 16 + 5)
                    If ((Single.IsInfinity(P1Y)) Or (Single.IsNaN(P1Y))) Then P1Y = 0
                    Dim P2X As Single = BitConverter.ToSingle(data, aa * 16 + 9)
                    If ((Single.IsInfinity(P2X)) Or (Single.IsNaN(P2X))) Then P2X = 20
                    Dim P2Y As Single = BitConverter.ToSingle(data, aa * 16 + 13)
                    If ((Single.IsInfinity(P2Y)) Or (Single.IsNaN(P2Y))) Then P2Y = 0

                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].P1.X", P1X)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].P1.Y", P1Y)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].P2.X", P2X)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].P2.Y", P2Y)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].EarHeight", BeamWare1.LineArrayApplication.GlobalEarHeight)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & aa.ToString() & "].EarHeightPreset", 2)  ' set to "C"

                Next

            End If

            ' Line-array values are at 49, 53 and 57, and the comment starts at 61, the same
            ' offsets EncodeBW1ExtraData writes.
            Dim leY As Single = BitConverter.ToSingle(data, 49)
            If ((Single.IsInfinity(leY)) Or (Single.IsNaN(leY))) Then leY = 0.0
            Dim leZ As Single = BitConverter.ToSingle(data, 53)
            If ((Single.IsInfinity(leZ)) Or (Single.IsNaN(leZ))) Then leZ = 2.0
            Dim ca As Single = BitConverter.ToSingle(data, 57)
            If ((Single.IsInfinity(ca)) Or (Single.IsNaN(ca))) Then ca = 0.0
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Y", leY)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Z", leZ)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].CradleAngle", ca)

            Dim projComment As String = ""
            Dim commentBytes As New List(Of Byte)
            ' The comment ends at the first 255 or after byte 123, so bytes 124 to 127 are never
            ' read as text.
            For b As Integer = 61 To 123
                If (data(b) = 255) Then Exit For
                commentBytes.Add(data(b))
            Next
            projComment = System.Text.Encoding.UTF8.GetString(commentBytes.ToArray())
            RHArray.BeamWare1Properties.setValue("Szene.ProjectComment", projComment)


        End If


        ' Apply Pre-EQ data
        If data.Length > 128 Then

            ' Byte 128 counts the pre-EQ singles. A count of 0, or of 255 (the padding value),
            ' means no pre-EQ and leaves the existing pre-EQ properties untouched.
            Dim num As Integer = data(128)

            If (num <> 255) And (num <> 0) Then

                Dim gainFreqArr(num - 1) As Single
                For b As Integer = 0 To num - 1
                    gainFreqArr(b) = BitConverter.ToSingle(data, 129 + 4 * b)
                Next
                ' With num = 3 the singles sit at 129, 133 and 137, and the area byte is at 141.
                Dim Area As Byte = data(129 + 4 * num)
                Dim AreaArray As New List(Of Integer)

                ' The area list comes from the area byte's divisibility. An odd value gives [0],
                ' an even value gives [1], and a multiple of 4 gives [1, 2]. So 1 and 5 give [0],
                ' 2 and 6 give [1], and 0, 4 and 8 give [1, 2].
                If (Area Mod 2 <> 0) Then
                    AreaArray.Add(0)
                End If
                If (Area Mod 2 = 0) Then
                    AreaArray.Add(1)
                End If
                If (Area Mod 4 = 0) Then
                    AreaArray.Add(2)
                End If

                ' Each count is written before its indexed entries.
                RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQ.Count", num)
                For b As Integer = 0 To num - 1
                    RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQ[" & b.ToString() & "]", gainFreqArr(b))
                Next

                RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQAreas.Count", AreaArray.Count)
                For b As Integer = 0 To AreaArray.Count - 1
                    RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQAreas[" & b.ToString() & "]", AreaArray(b))
                Next

            End If


        End If

    End Sub
    ''' <summary>
    ''' Sends the command to each column from 0 to _Drivers / 8 - 1. Convert.ToByte rounds, so 16
    ''' drivers give columns 0 and 1. The Finally makes Release run even if a send throws.
    ''' </summary>
    Public Sub EnableSevenSegmentDisplay() Implements IIconyx.EnableSevenSegmentDisplay

        WaitOne()
        Try

        Dim max As Byte = Convert.ToByte(_Drivers / 8)

        For c As Byte = 0 To max - 1
            _CommController.IconyxComm.EnableSevenSegmentDisplay(MACAddress, c)
        Next

        Finally
            Release()
        End Try

    End Sub
    Public Sub DisableSevenSegmentDisplay() Implements IIconyx.DisableSevenSegmentDisplay

        WaitOne()

        ' Uses the same column loop as EnableSevenSegmentDisplay, with Release called after the
        ' loop.
        Dim max As Byte = Convert.ToByte(_Drivers / 8)

        For c As Byte = 0 To max - 1
            _CommController.IconyxComm.DisableSevenSegmentDisplay(MACAddress, c)
        Next

        Release()

    End Sub
    Public Sub SaveSevenSegDefault() Implements IIconyx.SaveSevenSegDefault

        WaitOne()

        ' Saves the current display setting as each column's default, using the same column loop.
        Dim max As Byte = Convert.ToByte(_Drivers / 8)

        For c As Byte = 0 To max - 1
            _CommController.IconyxComm.SaveSevenSegDefault(MACAddress, c)
        Next

        Release()

    End Sub
    Public Sub ChangeSevenSegmentDigit(ByVal digit As Byte) Implements IIconyx.ChangeSevenSegmentDigit

        ' Keeps only the last decimal digit, so 13 shows as 3, and only column 0 receives it.
        digit = digit Mod 10

        WaitOne()
        _CommController.IconyxComm.ChangeSevenSegmentDigit(MACAddress, 0, digit)
        Release()

    End Sub
    Public Sub DisableSevenSegmentDots() Implements IIconyx.DisableSevenSegmentDots

        WaitOne()

        ' Indices 0 to 3 are always used, regardless of _Drivers. Each change is saved at once and
        ' followed by a 50 ms pause, all while the WaitOne bracket is held.
        For a As Byte = 0 To 3

            _CommController.IconyxComm.DisableSevenSegmentDots(MACAddress, a)
            _CommController.IconyxComm.SaveSevenSegDots(MACAddress, a)
            Wait(50)

        Next

        Release()

    End Sub
    Public Sub EnableSevenSegmentDots() Implements IIconyx.EnableSevenSegmentDots

        WaitOne()

        ' Uses the same four-index loop as DisableSevenSegmentDots.
        For a As Byte = 0 To 3

            _CommController.IconyxComm.EnableSevenSegmentDots(MACAddress, a)
            _CommController.IconyxComm.SaveSevenSegDots(MACAddress, a)
            Wait(50)

        Next

        Release()

    End Sub


#Region "Hex Download"

    ''' <summary>
    ''' Gets or sets _com. The download code below talks through _CommController instead.
    ''' </summary>
    Public Property IconyxCommController() As BeamWare2.Communication.RHCommunicationCOM
        Get
            Return _com
        End Get
        Set(ByVal value As BeamWare2.Communication.RHCommunicationCOM)
            _com = value
        End Set
    End Property
    Public Overloads Sub DownloadHexFile(ByVal filename As String, ByVal EraseData As Boolean, ByVal column As Byte) Implements IIconyx.DownloadHexFile

        ' Does nothing unless isHexFileValid accepts the file. A previous worker has HexDown
        ' detached and is asked to cancel. After 150 ms the amp is muted, with all channels and
        ' _UserGain written to 0, and the bootloader state is reset before a new worker starts.
        ' The argument order (EraseData, column, filename) must match the unpacking in HexDown.
        If (isHexFileValid(filename)) Then

            If Not _HexFileDownloader Is Nothing Then
                RemoveHandler _HexFileDownloader.DoWork, AddressOf HexDown
                _HexFileDownloader.CancelAsync()
                Wait(150)
            End If

            SendMuteAllOn()
       
            ' Mute amp
            _UserGain.Value = 0
            _UserGain.WriteGain()

            ' Set initial status
            BootLoaderMode = IAmp.BootLoaderMode.Start
            BootLoaderStatus = 0

            ' Create new background worker
            _HexFileDownloader = New BackgroundWorker
            _HexFileDownloader.WorkerSupportsCancellation = True
            _HexFileDownloader.WorkerReportsProgress = True

            ' Set up download worker
            AddHandler _HexFileDownloader.DoWork, AddressOf HexDown
            _HexFileDownloader.RunWorkerAsync(New Object() {EraseData, column, filename})

            ' Steering is cleared here, and HexDown sets it True again on the worker thread for
            ' the length of the download.
            Steering = False

        End If

    End Sub
    Protected Shadows Sub HexDown(ByVal sender As Object, ByVal e As DoWorkEventArgs)

        ' This event call runs in another thread and cannot communicate directly with the UI
        ' Any UI updates must be done via the ReportProgress() method, which generates a ProgressChanged() event in the main thread

        ' Get sender
        Dim bw As BackgroundWorker = DirectCast(sender, BackgroundWorker)

        ' Get arguments
        Dim EraseData As Boolean = e.Argument(0)
        ' These indexes match the array built in DownloadHexFile.
        Dim column As Byte = e.Argument(1)
        Dim filename As String = e.Argument(2)

        '
        ' Switch to Bootloader and Confirm
        '
        Steering = True
        bw.ReportProgress(0, "Switching to Bootloader...")

        ' success ends the outer loop once the bootloader answers, and failCount allows three
        ' switch attempts before giving up.
        Dim success As Boolean = False
        Dim failCount As Integer = 0

        While (success = False)

            If (SwitchToBootLoader(column)) Then

                ' If no failure, proceed
                success = True

                '
                ' Fetch Bootloader Version
                '
                bw.ReportProgress(0, "Determining Bootloader version...")
                FetchBootloaderVersion(column)

                ' Evaluate rev code
                Dim revCode As Double = 0
                ' The bootloader revision is characters 1 to 4 of _MicroBLversion as filled by
                ' FetchBootloaderVersion. An empty string fails the download without a retry.
                If (_MicroBLversion <> "") Then
                    revCode = Utils.ParseDouble(_MicroBLversion.Substring(1, 4))
                Else
                    bw.ReportProgress(100, "Failure!")
                    e.Result = "Failure -- Determining Bootloader version"
                    Exit While
                End If

                '
                ' Build Write Commands from HEX file:
                '
                bw.ReportProgress(0, "Preparing Commands...")

                ' The bootloader revision picks the segment size. Below 1.07 it uses 2560 and then
                ' keeps bytes 2 to 19 of each packet, dropping the leading command and length
                ' fields. From 1.07 to below 1.2 it uses 2560 whole packets, and from 1.2 up it
                ' uses 8192. For example, revCode 1.10 takes the middle branch.
                If (revCode < 1.07) Then
                    ' Use MicroSegment <= 255 B
                    HexFileWriteCmds = MyBase.BuildCommandSet(filename, 2560)

                    ' Truncate leading [ Command, Length ] fields
                    Dim hexFileWriteCmds2 As New List(Of Byte())

                    For Each packet As Byte() In HexFileWriteCmds

                        Dim temp As New List(Of Byte)
                        temp.AddRange(packet)
                        ' Each packet must hold at least 20 bytes, or GetRange throws.
                        hexFileWriteCmds2.Add(temp.GetRange(2, 18).ToArray())

                    Next

                    HexFileWriteCmds = hexFileWriteCmds2.ToArray()

                ElseIf (revCode < 1.2) Then
                    ' Use MicroSegment <= 2560 B
                    HexFileWriteCmds = BuildCommandSet(filename, 2560)
                Else
                    ' Use MicroSegment <= 8192 B
                    HexFileWriteCmds = BuildCommandSet(filename, 8192)

                End If

                '
                ' Erase Flash Memory:
                '
                bw.ReportProgress(0, "Erasing Flash...")

                Dim eraseSuccess As Boolean = False
                Dim eraseFailCount As Integer = 0

                While (eraseSuccess = False)

                    ' EraseData chooses whether saved data is wiped along with the application,
                    ' and three failed erase checks end the download.
                    If (EraseFlashArea(EraseData, column)) Then

                        ' If no failure, proceed
                        eraseSuccess = True

                        '
                        ' Write data:
                        '
                        Dim index As Integer = 0
                        Dim failI As Boolean = False
                        Dim failICount As Integer = 0

                        Dim packet As New List(Of Byte)

                        While (failI = False)

                            ' Burn a line
                            If (WriteBootLoaderCommand(HexFileWriteCmds(index), column)) Then
                                ' A successful write clears the failure count and moves on. So
                                ' only three consecutive failures on the same packet stop writing,
                                ' and failures on different packets do not add up.
                                failICount = 0
                                index += 1
                            Else
                                failICount += 1
                            End If

                            ' Update Progress
                            Dim percent As Double = Round((100 * index) / HexFileWriteCmds.Length, 2)
                            ' Progress is index over packet count, rounded to two places, so 50 of
                            ' 200 packets reports 25.
                            bw.ReportProgress(CInt(percent), "Writing Flash... (" & percent & "%)")

                            ' End at max length / max failures
                            If ((failICount.Equals(3))) Or (index.Equals(HexFileWriteCmds.Length)) Then
                                failI = True
                            End If

                            packet.Clear()

                        End While

                        '
                        ' Jump to Start:
                        '
                        If (index.Equals(HexFileWriteCmds.Length)) Then

                            ' Only a run that wrote every packet jumps to the start address;
                            ' otherwise no jump is sent.
                            e.Result = "Success"
                            bw.ReportProgress(100, "Success!")

                            _CommController.IconyxComm.JumpToStartAddress(MACAddress, column)

                        Else
                            bw.ReportProgress(100, "Failure!")
                            e.Result = "Failure -- Writing Flash"

                        End If

                    Else
                        ' A failed erase leaves eraseSuccess False, so the erase is tried again.
                        eraseFailCount += 1

                        If (eraseFailCount >= 3) Then
                            bw.ReportProgress(100, "Failure!")
                            e.Result = "Failure -- Erasing Flash"
                            Exit While

                        End If

                    End If

                End While

            Else
                ' After the third failed switch the loop ends with a failure result. e.Result is
                ' set on every path that leaves these loops.
                failCount += 1

                If (failCount >= 3) Then
                    bw.ReportProgress(100, "Failure!")
                    e.Result = "Failure -- Switching to Bootloader"
                    Exit While

                End If

            End If

        End While

        ' Reached after success or after any of the failure exits, since they all leave by Exit
        ' While.
        Steering = False

    End Sub
    ''' <summary>
    ''' The 1500 ms wait inside the WaitOne bracket comes before the flash status is read, and the
    ''' result is the status call's return value alone.
    ''' </summary>
    Private Function SwitchToBootLoader(ByVal column As Byte) As Boolean

        WaitOne()
        _CommController.IconyxComm.SwitchToBootLoader(MACAddress, column)
        Wait(1500)

        Dim bytes As Byte() = Nothing

        Dim result As Boolean = _CommController.IconyxComm.GetFlashStatus(MACAddress, column, bytes)
        Release()

        Return result

    End Function
    Private Function EraseFlashArea(ByVal EraseData As Boolean, ByVal column As Byte) As Boolean

        ' Erase flash
        WaitOne()
        ' The erase runs inside the WaitOne bracket, with a 3000 ms wait before the status check.
        If (EraseData) Then
            _CommController.IconyxComm.EraseApplicationAndSavedCode(MACAddress, column)
        Else
            _CommController.IconyxComm.EraseApplicationCode(MACAddress, column)
        End If
        Wait(3000)

        ' Test for success

        Dim bytes As Byte() = Nothing
        Dim pos As Byte = 4
        Dim exp As Byte = 1

        ' Success needs both a true status call and byte 4 of the reply equal to 1. AndAlso keeps
        ' the reply from being indexed when the call fails. Release is called on both branches.
        If (_CommController.IconyxComm.GetFlashStatus(MACAddress, column, bytes) AndAlso (bytes(pos).Equals(exp))) Then
            Release()
            Return True
        Else
            Release()
            Return False
        End If

    End Function
    Private Function WriteBootLoaderCommand(ByVal bytes As Byte(), ByVal column As Byte) As Boolean

        WaitOne()
        _CommController.IconyxComm.WriteBootLoaderData(MACAddress, column, bytes)
        Wait(120)

        ' Check if written
        Dim response As Byte() = Nothing
        Dim pos As Byte = 4
        Dim exp As Byte = 1
        ' A packet counts as written only when the status call, made 120 ms after sending,
        ' succeeds and reply bytes 4 and 5 are both 1.
        If ((_CommController.IconyxComm.GetFlashStatus(MACAddress, column, response)) AndAlso ((response(pos).Equals(exp)) And response(5).Equals(exp))) Then
            Release()
            Return True
        Else
            Release()
            Return False
        End If

    End Function
   Private Sub FetchBootloaderVersion(ByVal column As Byte)

        WaitOne()
        ' Stores the reply in _MicroBLversion, which HexDown reads right after this call.
        _MicroBLversion = _CommController.IconyxComm.FetchMicroC_BootloaderVer(MACAddress, column)
        Release()

    End Sub

#End Region

End Class
