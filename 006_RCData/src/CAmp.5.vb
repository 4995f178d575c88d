' Builds the serial frames this amplifier class sends for bootloader control and the delay chip,
' and runs a firmware download from an Intel HEX file as a polled state machine on a
' BackgroundWorker. DownloadHexFile validates the file with isHexFileValid, turns each record at
' or above a start address into a fixed-size write frame with BuildCommandSet, starts HexDown and
' then forces the bootloader. HexDown walks BootLoaderMode through Start, FetchVersion,
' EraseFlash, WritingFlash and Running, and moves on only when BootLoaderStatus or
' _GotBootloaderVersion changes. BootLoaderCSAck and BootLoaderFlashAck OR acknowledgement flags
' into BootLoaderStatus from outside the worker loop. The remaining methods copy settings from
' another amp or group and write each one out, plus small conversions, test tone and LED helpers.
Imports System.ComponentModel

Partial Public MustInherit Class CAmp
    Implements IAmp

#Region "IAmp"
    ''' <summary>
    ''' Bootloader frames are four bytes: HeaderBL, a command address, one data byte and a checksum
    ''' over address plus data only, so the header is not covered. EraseData picks
    ''' SendDataBLEraseAll over SendDataBLEraseApp as the data byte; HexDown's post-failure path
    ''' always passes True.
    ''' </summary>
    Public Function SendBootLoaderErase(ByVal EraseData As Boolean) As Integer Implements IAmp.SendBootLoaderErase
        If EraseData Then
            ' TwosComplement makes address + data + checksum add up to 0 modulo 256.
            Dim cmd() As Byte = {SerialProtocol.HeaderBL, _
                                   SerialProtocol.SendAddressBLErase, _
                                   SerialProtocol.SendDataBLEraseAll, _
                                   TwosComplement(SerialProtocol.SendAddressBLErase + _
                                                  SerialProtocol.SendDataBLEraseAll)}
            Return SendSerialCommand(cmd)
        Else
            Dim cmd() As Byte = {SerialProtocol.HeaderBL, _
                                  SerialProtocol.SendAddressBLErase, _
                                  SerialProtocol.SendDataBLEraseApp, _
                                  TwosComplement(SerialProtocol.SendAddressBLErase + _
                                                 SerialProtocol.SendDataBLEraseApp)}
            Return SendSerialCommand(cmd)
        End If
    End Function
    ''' <summary>
    ''' Sends a zero data byte, so the checksum is just the two's complement of the command address.
    ''' HexDown sends this once the forced bootloader answers, then waits for _GotBootloaderVersion
    ''' to become True.
    ''' </summary>
    Public Function SendBootLoaderFetchVersion() As Integer Implements IAmp.SendBootLoaderFetchVersion

        Dim cmd() As Byte = {SerialProtocol.HeaderBL, _
                              SerialProtocol.SendAddressBLVersion, _
                              0, _
                              TwosComplement(SerialProtocol.SendAddressBLVersion + _
                                               0)}
        Return SendSerialCommand(cmd)
    End Function
    ''' <summary>
    ''' Same zero-data layout as the version request. HexDown sends it after the last record is
    ''' acknowledged, and again while in Running mode until the retry limit.
    ''' </summary>
    Public Function SendBootLoaderJumpToCode() As Integer Implements IAmp.SendBootLoaderJumpToCode


        Dim cmd() As Byte = {SerialProtocol.HeaderBL, _
                             SerialProtocol.SendAddressBLJumpToCode, _
                             0, _
                             TwosComplement(SerialProtocol.SendAddressBLJumpToCode + _
                                             0)}

        Return SendSerialCommand(cmd)
    End Function
    ''' <summary>
    ''' Same zero-data frame layout, with the stop command address.
    ''' </summary>
    Public Function SendBootLoaderStop() As Integer Implements IAmp.SendBootLoaderStop

        Dim cmd() As Byte = {SerialProtocol.HeaderBL, _
                             SerialProtocol.SendAddressBLStop, _
                             0, _
                             TwosComplement(SerialProtocol.SendAddressBLStop + _
                                             0)}

        Return SendSerialCommand(cmd)

    End Function
    ''' <summary>
    ''' Sends both delay values as sample counts in one frame between Header and Footer, with no
    ''' checksum byte, unlike the bootloader frames.
    ''' </summary>
    Public Overridable Function SendDelayChipVals() As Integer Implements IAmp.SendDelayChipVals

        ' Multiplying by SampleRate / 1000 turns a millisecond value into samples when SampleRate
        ' is per second: 2.5 with SampleRate 48000 gives 120. CUShort rounds to the nearest whole
        ' number, halves to even, and throws OverflowException below 0 or above 65535.
        Dim DelaySampLeft As UInt16 = CUShort(_DelayChipLeft * (SampleRate / 1000))
        Dim DelaySampRight As UInt16 = CUShort(_DelayChipRight * (SampleRate / 1000))


        ' Each count is split high byte first: 120 gives 0 and 120, and 300 gives 1 and 44.
        Dim rightH As Byte = Convert.ToByte(DelaySampRight >> 8)
        Dim rightL As Byte = Convert.ToByte(DelaySampRight And 255)

        Dim leftH As Byte = Convert.ToByte(DelaySampLeft >> 8)
        Dim leftL As Byte = Convert.ToByte(DelaySampLeft And 255)

        ' The right channel's two bytes come before the left channel's.
        Dim cmd() As Byte = {SerialProtocol.Header, _
                           SerialProtocol.SendAddressDelay, _
                           rightH, rightL, _
                           leftH, leftL, _
                           SerialProtocol.Footer}

        Return SendSerialCommand(cmd)

    End Function
    ''' <summary>
    ''' Only asks for the delay values; no reply is read here, and the return is just
    ''' SendSerialCommand's result. HexDown treats a 0 from it as a failed send.
    ''' </summary>
    Public Function SendFetchDelayChipVals() As Integer Implements IAmp.SendFetchDelayChipVals
        Dim cmd() As Byte = {SerialProtocol.Header, _
                             SerialProtocol.SendAddressFetchDelay, _
                             SerialProtocol.SendDataFetchDelay, _
                             SerialProtocol.Footer}

        Return SendSerialCommand(cmd)
    End Function
    ''' <summary>
    ''' Same four-byte layout as the fetch request, with the save address and data constants.
    ''' </summary>
    Public Overridable Function SendSaveDelayChipVals() As Integer Implements IAmp.SendSaveDelayChipVals

        Dim cmd() As Byte = {SerialProtocol.Header, _
                             SerialProtocol.SendAddressSaveDelay, _
                             SerialProtocol.SendDataSaveDelay, _
                             SerialProtocol.Footer}

        Return SendSerialCommand(cmd)

    End Function
    ''' <summary>
    ''' Parses a 12-character hex string with no separators, two characters per byte in order:
    ''' "0A1B2C3D4E5F" gives 0x0A, 0x1B, 0x2C, 0x3D, 0x4E, 0x5F. Any other length, including text
    ''' with colons, returns Nothing. A non-hex character at the right length throws
    ''' FormatException, and a Nothing argument throws on .Length.
    ''' </summary>
    Friend Function MACtoBytes(ByVal MAC As String)
        If MAC.Length = 12 Then
            Dim out(5) As Byte
            out(0) = Convert.ToByte(MAC.Substring(0, 2), 16)
            out(1) = Convert.ToByte(MAC.Substring(2, 2), 16)
            out(2) = Convert.ToByte(MAC.Substring(4, 2), 16)
            out(3) = Convert.ToByte(MAC.Substring(6, 2), 16)
            out(4) = Convert.ToByte(MAC.Substring(8, 2), 16)
            out(5) = Convert.ToByte(MAC.Substring(10, 2), 16)

            Return out
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Maps a filter type name to byte 1, 2 or 3; any other text, including empty, gives 0.
    ''' </summary>
    Friend Function PassTypeToByte(ByVal type As String) As Byte
        Select Case type
            Case "Bessel"
                Return 1
            Case "Butterworth"
                Return 2
            Case "Linkwitz-Riley"
                Return 3
            Case Else
                Return 0
        End Select
    End Function
    ''' <summary>
    ''' Inverse of PassTypeToByte for 1 to 3. A 0 or any other byte gives an empty string, so an
    ''' unknown name round-trips to empty.
    ''' </summary>
    Friend Function ByteToPassType(ByVal typeByte As Byte) As String
        Select Case typeByte
            Case 1
                Return "Bessel"
            Case 2
                Return "Butterworth"
            Case 3
                Return "Linkwitz-Riley"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Deletes the .bin file named by each partNums entry from the temp folder under the startup
    ''' path, then the folder, and returns True once the folder is gone. File.Delete ignores a
    ''' missing file but throws DirectoryNotFoundException if the temp folder itself is missing.
    ''' </summary>
    Private Function CleanTempArea() As Boolean

        Dim apppath As String = Application.StartupPath
        Dim FolderToClean As String = IO.Path.Combine(apppath, "temp")
        For i As Integer = 0 To partNums.Length - 1
            IO.File.Delete(IO.Path.Combine(FolderToClean, partNums(i) & ".bin"))
        Next

        ' Directory.Delete without the recursive flag throws IOException if anything besides the
        ' listed files is left, so the return line is reached only for an emptied folder.
        IO.Directory.Delete(FolderToClean)
        Return Not IO.Directory.Exists(FolderToClean)

    End Function

    ''' <summary>
    ''' Returns the flag stored by the last CheckAESEBU call without querying the device; before any
    ''' check it is _AESEBU's initial value.
    ''' </summary>
    Public Overridable Function AESEBU(Optional ByVal displayError As Boolean = False) As Boolean Implements IAmp.AESEBU
        Return _AESEBU
    End Function
    ''' <summary>
    ''' Reads three OIDs in one bulk request, up to three attempts, and caches the outcome in
    ''' _AESEBU for AESEBU to return. A failed or non-matching read pauses with Wait(50) before the
    ''' next try, and the first matching read returns at once.
    ''' </summary>
    Public Overridable Sub CheckAESEBU() Implements IAmp.CheckAESEBU
        Dim OIDS()() As Object = Nothing
        Dim bulked As Boolean
        For count = 1 To 3
            bulked = getVarBulkReg(OIDS, New String() {"1.3.6.1.4.1.2680.1.1.8.4.0", _
                                                       "1.3.6.1.4.1.2680.1.1.8.2.0", _
                                                       "1.3.6.1.4.1.2680.1.1.8.1.0"})
            If bulked Then
                ' Compares element 1 of each returned row: the first must be 0 and the other two
                ' &H14. And evaluates every comparison, so all three rows must be present.
                If (OIDS(0)(1) = 0 And OIDS(1)(1) = &H14 And OIDS(2)(1) = &H14) Then
                    _AESEBU = True
                    Return
                End If
            End If
            Wait(50)
        Next
        ' Reached only after three unsuccessful attempts.
        _AESEBU = False
        Return
    End Sub
    ''' <summary>
    ''' Empty here; through IAmp it is a no-op unless a derived type overrides it.
    ''' </summary>
    Public Overridable Sub setOffsets() Implements IAmp.setOffsets

    End Sub

    ''' <summary>
    ''' Starts a download and returns without waiting; progress and the result arrive through
    ''' ReportMicroProgress and ReportMicroFinished. An invalid file raises
    ''' ReportMicroFinished("Invalid File") at once and starts nothing, and a missing file throws
    ''' from File.ReadAllLines inside isHexFileValid.
    ''' </summary>
    Public Overridable Sub DownloadHexFile(ByVal filename As String, ByVal EraseData As Boolean) Implements IAmp.DownloadHexFile
        If isHexFileValid(filename) Then
            ' Records below address 1536 get no frame in HexFileWriteCmds, so only the image from
            ' that address up is written.
            HexFileWriteCmds = BuildCommandSet(filename, 1536) '8 * 192

            ' Detaching DoWork does not stop a HexDown already running; CancelAsync makes its loop
            ' see CancellationPending and exit, and Wait(150) gives it time to leave before the
            ' shared mode and status are reset below.
            If Not Equals(_HexFileDownloader, Nothing) Then

                RemoveHandler _HexFileDownloader.DoWork, AddressOf HexDown
                _HexFileDownloader.CancelAsync()
                Wait(150)
            End If
            ' Reset before the worker starts, so its first pass sees Start with status 0 and waits
            ' for the force-bootloader response.
            BootLoaderMode = RCData.IAmp.BootLoaderMode.Start
            BootLoaderStatus = 0
            ' The progress and completion handlers are bound with Handles, so assigning a new
            ' worker moves them to it and off the old one; a cancelled earlier run then raises no
            ' completion here.
            _HexFileDownloader = New BackgroundWorker

            _HexFileDownloader.WorkerSupportsCancellation = True
            _HexFileDownloader.WorkerReportsProgress = True

            AddHandler _HexFileDownloader.DoWork, AddressOf HexDown


            ' The worker is started before SendForceBootLoader, so it is already polling when the
            ' force command goes out. That send's result is not checked; if nothing answers, the
            ' Start timeout resends it. EraseData reaches HexDown as e.Argument.
            _HexFileDownloader.RunWorkerAsync(EraseData)
            SendForceBootLoader()
        Else
            RaiseEvent ReportMicroFinished("Invalid File")
        End If
    End Sub
    ''' <summary>
    ''' Runs on the worker thread until cancelled or until a GoTo reaches TheEnd. Each pass applies
    ''' the timeout, then acts on BootLoaderStatus for the current BootLoaderMode: 0 keeps waiting,
    ''' a failure value resends the current command, and a success value sends the next command and
    ''' changes mode. A send is retried while SendSerialCommand returns 0, giving a "SendFails"
    ''' message after three; three failed responses to one step give "CommandFails".
    ''' </summary>
    Protected Overridable Sub HexDown(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim BWI As BackgroundWorker = sender
        ' REALEVENT is 1 once the bootloader answers and 2 once erased. It rises by one per record
        ' sent and reaches TOTALS, 3 plus the record count, when the jump is sent. With 97 records
        ' and MeterFastTime at 100, each record adds 1.
        Dim TOTALS As Integer = 3 + HexFileWriteCmds.Length
        Dim REALEVENT As Integer = 0
        Dim LASTEVENT As Integer = -1
        ' statusCntr counts failed responses to the current step and MaxCount failed sends of one
        ' command; the success branches reset them.
        Dim statusCntr As Integer = 0
        Dim MaxCount As Integer = 0
        ' Time the current command was last sent; the timeout at the top of the loop measures from
        ' it.
        Dim LastFlash As Date
        Dim EraseData As Boolean


        EraseData = e.Argument
        LastFlash = Date.Now

        ' ReportProgress takes an Integer, so this Double is rounded when passed.
        BWI.ReportProgress((MeterFastTime * REALEVENT) / TOTALS, "Starting...")
        e.Result = ""
        ' Cleared so a flag left over from an earlier run can't let FetchVersion pass before this
        ' run's reply.
        _GotBootloaderVersion = False

        While Not BWI.CancellationPending
            ' The timeout is applied while waiting (status 0, or 2 while writing flash). It turns
            ' the wait into status 1, so the current state resends its command.
            If (Date.Now.Subtract(LastFlash).Seconds > 5) And _
                (BootLoaderStatus = 0 Or (BootLoaderMode = IAmp.BootLoaderMode.WritingFlash And BootLoaderStatus = 2)) Then
                BootLoaderStatus = 1
            End If

            Select Case BootLoaderMode
                Case IAmp.BootLoaderMode.Start
                    Select Case BootLoaderStatus
                        Case 0
                            ' waiting
                        Case 1
                            ' fail
                            statusCntr += 1
                            If statusCntr < 3 Then
                                ' Status returns to 0 before the resend, so a response that
                                ' arrives after the send is not overwritten.
                                BootLoaderStatus = 0
                                While SendForceBootLoader() = 0
                                    MaxCount += 1
                                    If MaxCount >= 3 Then
                                        e.Result = "SendFails -- Force Boot Loader"
                                        Exit While
                                    End If
                                End While
                                If Not e.Result = "" Then
                                    GoTo TheEnd
                                End If
                                LastFlash = Date.Now
                            Else
                                e.Result = "CommandFails -- Force Boot Loader"
                                GoTo TheEnd
                            End If
                        ' Status 2 comes either from the force-bootloader response or from
                        ' WritingFlash after a failed flash ack, which restarts the whole sequence
                        ' here.
                        Case 2
                            ' success
                            MaxCount = 0
                            statusCntr = 0
                            REALEVENT = 1

                            BWI.ReportProgress((MeterFastTime * REALEVENT) / TOTALS, "Fetching Version...")

                            _GotBootloaderVersion = False
                            While SendBootLoaderFetchVersion() = 0
                                MaxCount += 1
                                If MaxCount >= 3 Then
                                    e.Result = "SendFails -- Fetch Version"
                                    Exit While
                                End If
                            End While

                            Wait(MeterFastTime)

                            If Not e.Result = "" Then
                                GoTo TheEnd
                            End If


                            ' Status is reset only after Wait(MeterFastTime), but FetchVersion
                            ' reads _GotBootloaderVersion directly, so a reply that came during
                            ' the wait still counts.
                            BootLoaderMode = IAmp.BootLoaderMode.FetchVersion
                            BootLoaderStatus = 0

                            MaxCount = 0
                            LastFlash = Date.Now
                    End Select
                Case IAmp.BootLoaderMode.FetchVersion
                    ' check if we got a response
                    If _GotBootloaderVersion Then BootLoaderStatus = 2

                    ' Once _GotBootloaderVersion is True, the line above forces status 2 on every
                    ' pass, which also overrides a timeout's 1.
                    Select Case BootLoaderStatus
                        Case 0
                            ' waiting
                        Case 1
                            'failed
                            statusCntr += 1
                            If statusCntr < 3 Then

                                While SendBootLoaderFetchVersion() = 0
                                    MaxCount += 1
                                    If MaxCount >= 3 Then
                                        e.Result = "SendFails -- Fetch Boot Loader Version"
                                        Exit While
                                    End If
                                End While
                                Wait(MeterFastTime)

                                If Not e.Result = "" Then
                                    GoTo TheEnd
                                End If
                                LastFlash = Date.Now
                                BootLoaderStatus = 0
                            Else
                                e.Result = "CommandFails -- Fetch Boot Loader Version"

                                GoTo TheEnd
                            End If
                        ' The flag is tested again here, so a status 2 not caused by a version
                        ' reply does not start the erase.
                        Case 2
                            'success
                            If _GotBootloaderVersion Then

                                MaxCount = 0
                                statusCntr = 0
                                REALEVENT = 1
                                BWI.ReportProgress((MeterFastTime * REALEVENT) / TOTALS, "Erasing Flash...")
                                ' Reset before the erase is sent, so the flags EraseFlash reads
                                ' come only from this erase's acks.
                                BootLoaderStatus = 0
                                While SendBootLoaderErase(EraseData) = 0
                                    MaxCount += 1
                                    If MaxCount >= 3 Then
                                        e.Result = "SendFails -- Erase Code"
                                        Exit While
                                    End If
                                End While

                                Wait(MeterFastTime)

                                If Not e.Result = "" Then
                                    GoTo TheEnd
                                End If


                                BootLoaderMode = IAmp.BootLoaderMode.EraseFlash
                                MaxCount = 0
                                LastFlash = Date.Now
                            End If
                    End Select
                ' A flash pass (8, or 10 with a passed checksum) moves on to writing; 2, 3 and 7
                ' keep waiting for the other ack.
                Case IAmp.BootLoaderMode.EraseFlash
                    Select Case BootLoaderStatus
                        Case 0
                            ' waiting
                        ' A failed checksum ack (1, or 9 with the flash ack) or a failed erase (flag
                        ' 4) sends the erase again.
                        Case 1, 4, 5, 6, 9
                            ' wait for flash to erase then send code stop
                            statusCntr += 1
                            If statusCntr < 3 Then
                                BootLoaderStatus = 0
                                While SendBootLoaderErase(EraseData) = 0
                                    MaxCount += 1
                                    If MaxCount >= 3 Then
                                        e.Result = "SendFails -- Erase Code"
                                        Exit While
                                    End If
                                End While

                                Wait(MeterFastTime)

                                If Not e.Result = "" Then
                                    GoTo TheEnd
                                End If
                                LastFlash = Date.Now
                            Else
                                e.Result = "CommandFails -- Erase Code"

                                GoTo TheEnd
                            End If
                        ' Entering WritingFlash with status 10 makes its next pass take the
                        ' success branch at once: LASTEVENT goes from -1 to 0 and record 0 is sent
                        ' without another ack.
                        Case 8, 10
                            MaxCount = 0
                            statusCntr = 0
                            REALEVENT = 2
                            LASTEVENT = -1
                            BootLoaderMode = IAmp.BootLoaderMode.WritingFlash
                            BootLoaderStatus = 10
                        ' No action; the loop keeps polling until the missing ack arrives.
                        Case 2, 3, 7

                    End Select
                Case IAmp.BootLoaderMode.WritingFlash
                    Select Case BootLoaderStatus
                        Case 0
                            ' waiting
                        Case 1, 9
                            statusCntr += 1
                            If statusCntr < 3 Then
                                BootLoaderStatus = 0


                                ' After a timeout or a failed checksum ack (9 when the flash ack
                                ' passed), the record at LASTEVENT, the one last sent, is sent again.
                                While SendSerialCommand(HexFileWriteCmds(LASTEVENT)) = 0
                                    MaxCount += 1
                                    If MaxCount >= 3 Then
                                        e.Result = "SendFails -- Sending Hex Command" & LASTEVENT.ToString

                                        Exit While
                                    End If
                                End While
                                If Not e.Result = "" Then
                                    GoTo TheEnd
                                End If
                                LastFlash = Date.Now
                            Else
                                e.Result = "CommandFails -- Sending Hex Command" & LASTEVENT.ToString
                                GoTo TheEnd
                            End If
                        ' Flag 4 means the flash ack failed, alone or together with the 2 or 1 from
                        ' a checksum ack. The whole sequence restarts from Start with status 2, so
                        ' the version is fetched again and the flash erased again. LASTEVENT is
                        ' set back to -1 when that erase is acknowledged.
                        Case 4, 5, 6
                            'failed

                            REALEVENT = 1
                            BWI.ReportProgress((MeterFastTime * REALEVENT) / TOTALS, "Starting...")
                            BootLoaderMode = IAmp.BootLoaderMode.Start
                            BootLoaderStatus = 2
                        ' One ack is still missing, so nothing is sent yet.
                        Case 2, 3, 7, 8

                        ' Status 10 is the pass flag 8 from BootLoaderFlashAck ORed onto the 2 set
                        ' by BootLoaderCSAck. A record counts as written only when both acks have
                        ' arrived, in either order.
                        Case 10
                            '10 = success

                            LASTEVENT += 1
                            BootLoaderStatus = 0


                            ' After the last record LASTEVENT equals HexFileWriteCmds.Length and
                            ' the jump is sent instead. With no records at or above the start
                            ' address, the first pass lands here.
                            If LASTEVENT < HexFileWriteCmds.Length Then

                                While SendSerialCommand(HexFileWriteCmds(LASTEVENT)) = 0
                                    MaxCount += 1
                                    If MaxCount >= 3 Then
                                        e.Result = "SendFails -- Sending Hex Command" & LASTEVENT.ToString
                                        Exit While
                                    End If
                                End While


                                If Not e.Result = "" Then
                                    GoTo TheEnd
                                End If


                                REALEVENT += 1
                                MaxCount = 0
                                ' With MeterFastTime 100, REALEVENT 7 and TOTALS 9, pct is 77.78
                                ' for the label and ReportProgress receives 78.
                                Dim pct As Double = Math.Round(MeterFastTime * REALEVENT / TOTALS, 2)

                                BWI.ReportProgress(pct, "Writing Flash... (" & pct & "%)")
                                LastFlash = Date.Now

                            Else


                                While SendBootLoaderJumpToCode() = 0
                                    MaxCount += 1
                                    If MaxCount >= 3 Then
                                        e.Result = "SendFails -- Jump To Code"
                                        Exit While
                                    End If
                                End While


                                If Not e.Result = "" Then
                                    GoTo TheEnd
                                End If

                                ' Running waits for status 2; status was already set to 0 before
                                ' the jump was sent.
                                BootLoaderMode = IAmp.BootLoaderMode.Running
                                LastFlash = Date.Now
                                MaxCount = 0
                                REALEVENT += 1
                                BWI.ReportProgress((MeterFastTime * REALEVENT) / TOTALS, "Jumping Back To Code....")
                            End If
                    End Select
                Case IAmp.BootLoaderMode.Running
                    Select Case BootLoaderStatus
                        Case 0
                            ' waiting
                        Case 1
                            ' fail
                            statusCntr += 1
                            If statusCntr < 3 Then
                                BootLoaderStatus = 0
                                While SendBootLoaderJumpToCode() = 0
                                    MaxCount += 1
                                    If MaxCount >= 3 Then
                                        e.Result = "SendFails -- Jump To Code"
                                        Exit While
                                    End If
                                End While

                                If Not e.Result = "" Then
                                    GoTo TheEnd
                                End If
                                LastFlash = Date.Now
                            Else
                                e.Result = "CommandFails -- Jump To Code"
                                GoTo TheEnd
                            End If

                        ' The jump was acknowledged; e.Result is still empty, so TheEnd reports
                        ' success.
                        Case 2
                            ' success
                            LastFlash = Date.Now
                            GoTo TheEnd
                    End Select
            End Select


        End While
' Each failure path arrives here with a message containing "Fails"; a cancelled run arrives with
' e.Result empty.
TheEnd:
        If e.Result.ToString.Contains("Fails") Then
            ' try one more time to re-send the erase code
            MaxCount = 0
            ' The post-failure erase uses the full erase whatever EraseData the caller chose; its
            ' own send failures only lengthen the message.
            While SendBootLoaderErase(True) = 0
                MaxCount += 1
                If MaxCount >= 3 Then
                    e.Result &= "-- Sending Post-Failure Erase Failed"
                    Exit While
                End If
            End While

            BWI.ReportProgress(MeterFastTime, "Failed!")
        ElseIf BWI.CancellationPending Then
            ' With e.Cancel set, reading Result in RunWorkerCompleted throws
            ' InvalidOperationException; BootLoaderFinished tests Cancelled first and does not
            ' read it then.
            e.Cancel = True
        Else
            e.Result = "Success"
            REALEVENT += 1

            BWI.ReportProgress(MeterFastTime, "Success!")
            ' Requested only on success, after the final progress report.
            SendStateReq()
        End If

    End Sub
    ''' <summary>
    ''' BackgroundWorker raises ProgressChanged on the thread that started it when that thread has a
    ''' synchronization context, such as a UI thread, so ReportMicroProgress handlers run there.
    ''' </summary>
    Protected Sub BootLoaderProgress(ByVal sender As Object, _
                                   ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles _HexFileDownloader.ProgressChanged
        RaiseEvent ReportMicroProgress(e.ProgressPercentage, e.UserState)
    End Sub
    ''' <summary>
    ''' Cancelled or faulted runs raise no finished event. Either way the bootloader is idle again.
    ''' </summary>
    Protected Sub BootLoaderFinished(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _HexFileDownloader.RunWorkerCompleted
        ' Set before any event is raised, so a ReportMicroFinished handler that starts a new
        ' download is not reset to Idle afterward.
        BootLoaderMode = IAmp.BootLoaderMode.Idle

        If e.Cancelled Then
        Else
            If e.Error Is Nothing Then

                RaiseEvent ReportMicroFinished(e.Result)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets 2 or 1 and keeps the flash flags 4 and 8 already set, so a flash ack that came first
    ''' still counts.
    ''' </summary>
    Public Sub BootLoaderCSAck(ByVal passed As Boolean)
        If passed Then
            ' Masking with 12 drops an earlier 1 or 2: with a flash pass recorded, 8 And 12 is 8
            ' and Or 2 gives 10; a second checksum failure on 9 gives 8 Or 1, still 9.
            BootLoaderStatus = (BootLoaderStatus And 12) Or 2
        Else
            BootLoaderStatus = (BootLoaderStatus And 12) Or 1
        End If
    End Sub
    ''' <summary>
    ''' Pass sets 8 and fail sets 4. A 2 or 1 already present is kept, which gives the 10, 6, 9
    ''' and 5 that HexDown tests for.
    ''' </summary>
    Public Sub BootLoaderFlashAck(ByVal passed As Boolean)
        If passed Then
            ' Unlike BootLoaderCSAck, nothing is masked, so flash flags stay until HexDown resets
            ' the status: 2 Or 8 is 10, 1 Or 4 is 5.
            BootLoaderStatus = BootLoaderStatus Or 8
        Else
            BootLoaderStatus = BootLoaderStatus Or 4
        End If
    End Sub

    ''' <summary>
    ''' A blank line directly after BL_EOF cuts the file there, and the EOF line is checked
    ''' again. Blank lines anywhere else fail validation. An empty file returns True.
    ''' </summary>
    Protected Function isHexFileValid(ByVal filename As String) As Boolean
        ' The first invalid line ends the check with False; lines after BL_EOF that are not blank
        ' are still checked.
        Dim lines() As String = IO.File.ReadAllLines(filename)
        Dim index As Integer = 0
        Dim lineCount As Integer = lines.Length
        While index < lineCount
            ' And evaluates both sides, but at index 0 the first is False, so AndAlso never reads
            ' lines(index - 1).
            If (lines(index) = "" And index > 0) AndAlso lines(index - 1) = BL_EOF Then
                Array.Resize(lines, index)
                index -= 1
                lineCount = lines.Length
            End If

            If Not isHexFileLineValid(lines(index)) Then
                Return False
            End If
            index += 1
        End While

        Return True
    End Function
    ''' <summary>
    ''' Checks one Intel HEX record: colon, byte count, four-digit address, record type, data and
    ''' checksum, all as hex digits. Only record types 00 (data) and 01 (end of file) pass. The
    ''' hex-digit check runs before any Convert call, so bad text returns False rather than
    ''' throwing.
    ''' </summary>
    Private Function isHexFileLineValid(ByVal line As String)
        ' 11 is the shortest record: the colon plus two characters for count, four for address,
        ' two for type and two for checksum, with no data.
        If line.Length < 11 Then Return False
        If Not line(0).Equals(":"c) Then Return False
        If Not isHexString(line.Substring(1)) Then Return False
        Dim ByteCount As Byte = Convert.ToByte(line.Substring(1, 2), 16)

        ' Count 3 needs 11 + 6 = 17 characters exactly.
        If Not line.Length = 11 + (ByteCount * 2) Then Return False
        Dim address As UInt16 = Convert.ToUInt16(line.Substring(3, 4), 16)
        Dim RecordType As Byte = Convert.ToByte(line.Substring(7, 2), 16)

        If RecordType <> 0 And RecordType <> 1 Then Return False

        Dim CheckSum As Byte = Convert.ToByte(line.Substring(9 + (ByteCount * 2), 2), 16)

        Dim sum As Long = 0
        ' Sums the 4 + count bytes before the checksum: count, two address bytes, type and data.
        ' For ":0300300002337A1E" the bytes 03 00 30 00 02 33 7A sum to 0xE2, and 256 - 0xE2 =
        ' 0x1E matches the field.
        For i As Byte = 0 To CByte(4 + ByteCount - 1)
            sum += Convert.ToByte(line.Substring(1 + (i * 2), 2), 16)
        Next
        Dim Sum8bit As Byte = (sum Mod 256)

        If CheckSum <> TwosComplement(Sum8bit) Then
            Return False
        End If
        Return True
    End Function
    Private Function isHexString(ByVal s As String) As Boolean
        For i As Integer = 0 To s.Length - 1
            If Not isHexDigit(s.Chars(i)) Then Return False
        Next

        Return True
    End Function
    Private Function isHexDigit(ByVal c As Char) As Boolean
        ' Accepts 0-9 and both letter cases; Convert.ToByte with base 16 reads lowercase too.
        Return Char.IsDigit(c) Or ((c >= "A"c) And (c <= "F"c)) Or ((c >= "a"c) And (c <= "f"c))
    End Function

    ''' <summary>
    ''' Turns each line before the BL_EOF line, or before the end if there is none, into a 21-byte
    ''' frame: HeaderBL, command code 3, address high and low bytes, 16 data bytes padded with 255,
    ''' and a checksum. Lines are not validated here; DownloadHexFile runs isHexFileValid first.
    ''' Lines below appCodeStartAddress get no frame, so frame indexes do not match line numbers.
    ''' </summary>
    Protected Overridable Function BuildCommandSet(ByVal filename As String, ByVal appCodeStartAddress As UInt16) As Byte()()
        Dim out(0)() As Byte

        Array.Resize(out, 0)
        Dim lines() As String = IO.File.ReadAllLines(filename)
        Dim ByteCount As Byte
        Dim address As UInt16

        Dim hi As Byte
        Dim low As Byte
        Dim tempByte As Byte
        Dim sum As Long
        Dim chksum8 As Byte
        Dim line As String
        Dim i As Integer
        Dim rtn As Byte
        Const cmdCode As Byte = 3
        Dim MemoryLengths As UInt16 = &HFF
        Dim MemoryStartAddresses As UInt16 = &HFF00
        Dim TotalBytesWritten As Integer = 0
        ' Nothing after the BL_EOF line becomes a frame.
        Do Until i >= lines.Length OrElse lines(i).Equals(BL_EOF)
            line = lines(i)
            ByteCount = Convert.ToByte(line.Substring(1, 2), 16)
            TotalBytesWritten += ByteCount
            address = Convert.ToUInt16(line.Substring(3, 4), 16)

            If address >= appCodeStartAddress Then
                ' Address &H0640 gives hi &H06 and low &H40.
                hi = (address And MemoryStartAddresses) >> 8
                low = (address And MemoryLengths)

                Dim Command() As Byte = {SerialProtocol.HeaderBL, cmdCode, hi, low, _
                                         255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255}
                For count As Byte = 4 To 20
                    Command(count) = 255
                Next
                ' Only indexes 4 to 19 hold data; index 20 is the checksum.
                For index As Byte = 0 To CByte(ByteCount - 1)
                    tempByte = Convert.ToByte(line.Substring(9 + (index * 2), 2), 16)
                    Command((4 + index)) = tempByte
                Next

                sum = 0

                ' Indexes 1 to 19 are summed, leaving out the header. Address &H0640 with data 11
                ' 22 gives 3 + 6 + 64 + 17 + 34 = 124, plus 14 pad bytes of 255 (3570), 3694 in
                ' all; 3694 mod 256 is 110, so index 20 gets 146.
                For index As Byte = 1 To 19
                    sum += Command(index)
                Next

                chksum8 = (sum Mod 256)
                ' Same arithmetic as TwosComplement: for a Byte, 1 + Not x is 256 - x.
                If Not chksum8 = 0 Then
                    rtn = 1 + (Not chksum8)
                Else
                    rtn = 0
                End If

                Command(20) = rtn


                ' One frame is added per kept record, in file order, which is the order HexDown
                ' sends them.
                Array.Resize(out, out.Length + 1)
                out(out.Length - 1) = Command
            End If
            i += 1
        Loop

        Return out
    End Function

    ''' <summary>
    ''' Returns the byte that brings sum up to a multiple of 256: for 499, 499 mod 256 is 243 and
    ''' the result is 13. Not on a Byte gives 255 - x, so 1 + Not x is 256 - x. Zero is handled
    ''' apart because 256 does not fit in a Byte.
    ''' </summary>
    Public Function TwosComplement(ByVal sum As Long) As Byte
        Dim sum8bit As Byte
        Dim tobyte As Byte
        sum8bit = (sum Mod 256)
        If sum8bit = 0 Then
            tobyte = 0
        Else
            tobyte = 1 + Not (sum8bit)
        End If
        Return tobyte
    End Function

    ''' <summary>
    ''' Copies each user setting from srcAmp and writes it to the device block by block, so a
    ''' failure part way leaves earlier blocks already written. There is no Try, so exceptions reach
    ''' the caller; otherwise the result is True. Both amps need equalizer bands 0 to 7.
    ''' </summary>
    Public Function CopyAmpToMe(ByRef srcAmp As IAmp) As Boolean Implements IAmp.CopyAmpToMe

        Me.UserDelay.Value = srcAmp.UserDelay.Value
        Me.UserDelay.WriteDelay()

        Me.UserGain.Value = srcAmp.UserGain.Value
        Me.UserGain.WriteGain()

        Me.UserCompressor.AttackTime = srcAmp.UserCompressor.AttackTime
        Me.UserCompressor.Bypass = srcAmp.UserCompressor.Bypass
        Me.UserCompressor.Ratio = srcAmp.UserCompressor.Ratio
        Me.UserCompressor.ReleaseTime = srcAmp.UserCompressor.ReleaseTime
        Me.UserCompressor.SoftKnee = srcAmp.UserCompressor.SoftKnee
        Me.UserCompressor.Threshold = srcAmp.UserCompressor.Threshold
        Me.UserCompressor.WriteAllRWValues()

        For count = 0 To 7
            Me.UserEqualizer(count).Bandwidth = srcAmp.UserEqualizer(count).Bandwidth
            Me.UserEqualizer(count).WriteBandwidth()
            Me.UserEqualizer(count).Frequency = srcAmp.UserEqualizer(count).Frequency
            Me.UserEqualizer(count).WriteFrequency()
            Me.UserEqualizer(count).Gain = srcAmp.UserEqualizer(count).Gain
            Me.UserEqualizer(count).WriteGain()
        Next
        Me.UserHighPass.Bypass = srcAmp.UserHighPass.Bypass
        Me.UserHighPass.Frequency = srcAmp.UserHighPass.Frequency
        Me.UserHighPass.Slope = srcAmp.UserHighPass.Slope
        Me.UserHighPass.Type = srcAmp.UserHighPass.Type
        Me.UserHighPass.WriteFilter()

        Me.UserLowPass.Bypass = srcAmp.UserLowPass.Bypass
        Me.UserLowPass.Frequency = srcAmp.UserLowPass.Frequency
        Me.UserLowPass.Slope = srcAmp.UserLowPass.Slope
        Me.UserLowPass.Type = srcAmp.UserLowPass.Type
        Me.UserLowPass.WriteFilter()

        Me.UserHighShelf.Frequency = srcAmp.UserHighShelf.Frequency
        Me.UserHighShelf.WriteFrequency()
        Me.UserHighShelf.Gain = srcAmp.UserHighShelf.Gain
        Me.UserHighShelf.WriteGain()

        Me.UserLowShelf.Frequency = srcAmp.UserLowShelf.Frequency
        Me.UserLowShelf.WriteFrequency()
        Me.UserLowShelf.Gain = srcAmp.UserLowShelf.Gain
        Me.UserLowShelf.WriteGain()

        ' Both router slots are set before a single WriteRouter call.
        Me.MainInputSelect(1) = srcAmp.MainInputSelect(1)
        Me.MainInputSelect(2) = srcAmp.MainInputSelect(2)
        Me.MainInputSelect.WriteRouter()

        Return True
    End Function

    ''' <summary>
    ''' Copies only the blocks the group enables by name. Any exception returns False instead of
    ''' propagating, and blocks written before it stay written. The compressor comes from
    ''' srcGroup.Compressor, the rest from the group's User properties.
    ''' </summary>
    Public Function CopyGroupToMe(ByRef srcGroup As IGroup) As Boolean Implements IAmp.CopyGroupToMe
        Try
            If srcGroup.isAttributeEnabled("Compressor") Then
                Me.UserCompressor.AttackTime = srcGroup.Compressor.AttackTime
                Me.UserCompressor.Bypass = srcGroup.Compressor.Bypass
                Me.UserCompressor.Ratio = srcGroup.Compressor.Ratio
                Me.UserCompressor.ReleaseTime = srcGroup.Compressor.ReleaseTime
                Me.UserCompressor.SoftKnee = srcGroup.Compressor.SoftKnee
                Me.UserCompressor.Threshold = srcGroup.Compressor.Threshold
                Me.UserCompressor.WriteAllRWValues()
            End If

            For count = 0 To 7
                ' Names are one-based: index 0 is enabled by "EQ1", index 7 by "EQ8".
                If srcGroup.isAttributeEnabled("EQ" & (count + 1).ToString) Then

                    Me.UserEqualizer(count).Bandwidth = srcGroup.UserEqualizer(count).Bandwidth
                    Me.UserEqualizer(count).WriteBandwidth()
                    Me.UserEqualizer(count).Frequency = srcGroup.UserEqualizer(count).Frequency
                    Me.UserEqualizer(count).WriteFrequency()
                    Me.UserEqualizer(count).Gain = srcGroup.UserEqualizer(count).Gain
                    Me.UserEqualizer(count).WriteGain()
                End If
            Next
            If srcGroup.isAttributeEnabled("HighPass") Then

                Me.UserHighPass.Bypass = srcGroup.UserHighPass.Bypass
                Me.UserHighPass.Frequency = srcGroup.UserHighPass.Frequency
                Me.UserHighPass.Slope = srcGroup.UserHighPass.Slope
                Me.UserHighPass.Type = srcGroup.UserHighPass.Type
                Me.UserHighPass.WriteFilter()
            End If
            If srcGroup.isAttributeEnabled("LowPass") Then
                Me.UserLowPass.Bypass = srcGroup.UserLowPass.Bypass
                Me.UserLowPass.Frequency = srcGroup.UserLowPass.Frequency
                Me.UserLowPass.Slope = srcGroup.UserLowPass.Slope
                Me.UserLowPass.Type = srcGroup.UserLowPass.Type
                Me.UserLowPass.WriteFilter()
            End If
            If srcGroup.isAttributeEnabled("HighShelf") Then
                Me.UserHighShelf.Frequency = srcGroup.UserHighShelf.Frequency
                Me.UserHighShelf.WriteFrequency()
                Me.UserHighShelf.Gain = srcGroup.UserHighShelf.Gain
                Me.UserHighShelf.WriteGain()
            End If
            If srcGroup.isAttributeEnabled("LowShelf") Then
                Me.UserLowShelf.Frequency = srcGroup.UserLowShelf.Frequency
                Me.UserLowShelf.WriteFrequency()
                Me.UserLowShelf.Gain = srcGroup.UserLowShelf.Gain
                Me.UserLowShelf.WriteGain()
            End If
            If srcGroup.isAttributeEnabled("Input") Then
                ' Input and Ducker each set one slot and write the router, so with both enabled it
                ' is written twice, the second time with both slots changed.
                Me.MainInputSelect(1) = srcGroup.MainInputSelect
                Me.MainInputSelect.WriteRouter()
            End If
            If srcGroup.isAttributeEnabled("Ducker") Then
                Me.MainInputSelect(2) = srcGroup.AuxChannelSelect
                Me.MainInputSelect.WriteRouter()
            End If
        Catch
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Blocks the calling thread for Wait(MeterSlowTime) between start and stop, then raises
    ''' TestToneFinished.
    ''' </summary>
    Public Sub FiveSecondPink() Implements RCData.IAmp.FiveSecondPink
        StartTestTone(IAmp.TestToneType.Pink)
        Wait(MeterSlowTime)
        StopTestTone()
        RaiseEvent TestToneFinished()
    End Sub

    ''' <summary>
    ''' Same blocking pattern for the LED, with no event afterward.
    ''' </summary>
    Public Sub FiveSecondLED() Implements RCData.IAmp.FiveSecondLED
        SendLEDOn()
        Wait(MeterSlowTime)
        SendLEDOff()
    End Sub
    ''' <summary>
    ''' The transceiver and channel of this amp's first transmit assignment in bundle 2 make srcAmp
    ''' receive bundle 2 from that transceiver and put that channel on its Aux bus. This amp's input
    ''' slot 1 is then set to 2 and its router written.
    ''' </summary>
    Public Sub ListenToAmp(ByRef srcAmp As IAmp) Implements RCData.IAmp.ListenToAmp
        Dim audiobundle As Integer = 2
        Dim srcTransceiver As Integer = Me.TxBundles.IOAssignments(audiobundle)(0).Transceiver
        Dim srcChannel As Integer = Me.TxBundles.IOAssignments(audiobundle)(0).Channel

        srcAmp.RxBundles.SetBundle(audiobundle, srcTransceiver)

        srcAmp.RxBundles.SetIOAssignment(IAmp.BeamwareBuses.Aux, audiobundle, srcChannel)
        Me.MainInputSelect(1) = 2
        Me.MainInputSelect.WriteRouter()

    End Sub
#End Region


    ''' <summary>
    ''' The setter stores only while _Testing is True; at other times an assignment is ignored
    ''' without error and the getter keeps the old value.
    ''' </summary>
    Public Overridable Property HWversion As String Implements IAmp.HWversion
        Get
            Return _HWversion
        End Get
        Set(ByVal value As String)
            If _Testing Then
                _HWversion = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same test-only setter rule as HWversion.
    ''' </summary>
    Public Overridable Property SerialNumber As String Implements IAmp.SerialNumber
        Get
            Return _SerialNumber
        End Get
        Set(ByVal value As String)
            If _Testing Then
                _SerialNumber = value
            End If
        End Set
    End Property
End Class
