Imports System.IO

Partial Public MustInherit Class CAmp

    ''' <summary>
    ''' Plain commands are framed as Header, address, data, Footer with no checksum. The bootloader
    ''' commands below use HeaderBL and end with a checksum instead.
    ''' </summary>
    Public Overridable Function SendTogglePad() As Integer
        Dim sndCMD As Byte() = {SerialProtocol.Header, SerialProtocol.SendAddressPad, SerialProtocol.SendDataTogglePad, SerialProtocol.Footer}
        Return Me.SendSerialCommand(sndCMD)
    End Function

    Public Function SendFetchAlarmStatus() As Integer
        Dim sndCmd As Byte() = {SerialProtocol.Header, SerialProtocol.SendAddressFetchAlarm, SerialProtocol.SendDataFetchAlarm, SerialProtocol.Footer}
        Return Me.SendSerialCommand(sndCmd)
    End Function

    Public Function SendFetchRelay() As Integer
        Dim sndCMD As Byte() = {SerialProtocol.Header, SerialProtocol.SendAddressRelay, SerialProtocol.SendDataFetchRelay, SerialProtocol.Footer}
        Return Me.SendSerialCommand(sndCMD)
    End Function

    Public Overridable Function SendToggleRelay() As Integer
        Dim sndCMD As Byte() = {SerialProtocol.Header, SerialProtocol.SendAddressRelay, SerialProtocol.SendDataToggleRelay, SerialProtocol.Footer}
        Return Me.SendSerialCommand(sndCMD)
    End Function

    ''' <summary>
    ''' This command still uses normal framing; the commands that follow it go to the bootloader in
    ''' HeaderBL frames.
    ''' </summary>
    Public Function SendForceBootLoader() As Integer
        Dim sndCMD As Byte() = {SerialProtocol.Header, SerialProtocol.SendAddressStartBL, SerialProtocol.SendDataBLStart, SerialProtocol.Footer}
        Return Me.SendSerialCommand(sndCMD)
    End Function

    Public Function SendBootLoaderErase(ByVal EraseData As Boolean) As Integer
        If EraseData = True Then
            ' Bootloader frames end with a checksum instead of Footer: the two's complement of
            ' address plus data, so the bytes after HeaderBL sum to 0 mod 256. For example, a sum
            ' whose low byte is 0x35 gives 0xCB, and 0x35 + 0xCB = 0x100.
            Dim sndCMD As Byte() = {SerialProtocol.HeaderBL, SerialProtocol.SendAddressBLErase, SerialProtocol.SendDataBLEraseAll, Me.TwosComplement(SerialProtocol.SendAddressBLErase + SerialProtocol.SendDataBLEraseAll)}
            Return Me.SendSerialCommand(sndCMD)
        Else
            Dim sndCMD As Byte() = {SerialProtocol.HeaderBL, SerialProtocol.SendAddressBLErase, SerialProtocol.SendDataBLEraseApp, Me.TwosComplement(SerialProtocol.SendAddressBLErase + SerialProtocol.SendDataBLEraseApp)}
            Return Me.SendSerialCommand(sndCMD)
        End If
    End Function

    Public Function SendBootLoaderFetchVersion() As Integer
        ' The data byte is 0 but still takes part in the checksum.
        Dim sndCMD As Byte() = {SerialProtocol.HeaderBL, SerialProtocol.SendAddressBLVersion, 0, Me.TwosComplement(SerialProtocol.SendAddressBLVersion + 0)}
        Return Me.SendSerialCommand(sndCMD)
    End Function

    Public Function SendBootLoaderJumpToCode() As Integer
        Dim sndCMD As Byte() = {SerialProtocol.HeaderBL, SerialProtocol.SendAddressBLJumpToCode, 0, Me.TwosComplement(SerialProtocol.SendAddressBLJumpToCode + 0)}
        Return Me.SendSerialCommand(sndCMD)
    End Function

    Public Function SendBootLoaderStop() As Integer
        Dim sndCMD As Byte() = {SerialProtocol.HeaderBL, SerialProtocol.SendAddressBLStop, 0, Me.TwosComplement(SerialProtocol.SendAddressBLStop + 0)}
        Return Me.SendSerialCommand(sndCMD)
    End Function

    Public Overridable Function SendDelayChipVals() As Integer
        ' Delays are converted to sample counts: 10 ms at 48000 Hz gives 480 = 0x01E0, sent as
        ' 0x01 then 0xE0. The result must fit in UInt16, so delay times sample rate over 1000 must
        ' stay below 65536.
        Dim FreqCountL As UInt16 = _DelayChipLeft * (Me.SampleRate / 1000.0)
        Dim FreqCountR As UInt16 = _DelayChipRight * (Me.SampleRate / 1000.0)
        Dim FreqCountRHigh As Byte = Convert.ToByte((FreqCountR And &HFF00) >> 8)
        Dim FreqCountRLow As Byte = Convert.ToByte(FreqCountR And &HFF)
        Dim FreqCountLHigh As Byte = Convert.ToByte((FreqCountL And &HFF00) >> 8)
        Dim FreqCountLLow As Byte = Convert.ToByte(FreqCountL And &HFF)

        ' The right channel bytes go before the left, each high byte first.
        Dim sndCMD As Byte() = {SerialProtocol.Header, SerialProtocol.SendAddressDelay, FreqCountRHigh, FreqCountRLow, FreqCountLHigh, FreqCountLLow, SerialProtocol.Footer}
        Return Me.SendSerialCommand(sndCMD)
    End Function

    Public Function SendFetchDelayChipVals() As Integer
        Dim sndCmd As Byte() = {SerialProtocol.Header, SerialProtocol.SendAddressFetchDelay, SerialProtocol.SendDataFetchDelay, SerialProtocol.Footer}
        Return Me.SendSerialCommand(sndCmd)
    End Function

    Public Overridable Function SendSaveDelayChipVals() As Integer
        Dim sndCmd As Byte() = {SerialProtocol.Header, SerialProtocol.SendAddressSaveDelay, SerialProtocol.SendDataSaveDelay, SerialProtocol.Footer}
        Return Me.SendSerialCommand(sndCmd)
    End Function

    '' <summary>
    '' Takes a MAC string (formatted as "004805e1172b") and converts it to the equivilent 6 byte array
    '' </summary>
    '' <param name="MAC"></param>
    '' <returns>Returns a 6 byte array (Byte()) or Nothing if the MAC could not be converted to a byte array</returns>
    '' <remarks></remarks>
    Friend Function MACtoBytes(ByVal MAC As [String])
        ' MAC must be exactly 12 hex digits with no separators. A wrong length returns Nothing,
        ' but a non-hex pair throws FormatException from Convert.ToByte, and a Nothing argument
        ' throws on Length.
        If MAC.Length <> 12 Then Return Nothing
        Dim ByteValue As Byte() = {0, 0, 0, 0, 0, 0}
        ByteValue(0) = Convert.ToByte(MAC.Substring(0, 2), 16)
        ByteValue(1) = Convert.ToByte(MAC.Substring(2, 2), 16)
        ByteValue(2) = Convert.ToByte(MAC.Substring(4, 2), 16)
        ByteValue(3) = Convert.ToByte(MAC.Substring(6, 2), 16)
        ByteValue(4) = Convert.ToByte(MAC.Substring(8, 2), 16)
        ByteValue(5) = Convert.ToByte(MAC.Substring(10, 2), 16)
        Return ByteValue
    End Function

    ''' <summary>
    ''' Codes 1 to 3 must stay in step with ByteToPassType. Any unknown name becomes 0, which maps
    ''' back to an empty string.
    ''' </summary>
    Private Function PassTypeToByte(ByVal type As String) As Byte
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

    Private Function ByteToPassType(ByVal typeByte As Byte) As String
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

    '' <summary>
    '' Deletes files used for firmware downloading from temp location
    '' </summary>
    '' <returns>True if successful</returns>
    '' <remarks>removes .bin files from their temp location (in app directory) and then removes the temp directory</remarks>
    Private Function CleanTempArea() As [Boolean]
        ' File.Delete does not throw for a missing file, but Directory.Delete without recursion
        ' throws IOException if anything else is left in temp. Only the partNums .bin files may
        ' live there.
        Dim directoryName As String = Application.StartupPath + "\temp" + "\"
        For i As Integer = 0 To partNums.Length - 1
            File.Delete(directoryName + partNums(i) + ".bin")
        Next
        IO.Directory.Delete(directoryName)
        Return Not System.IO.Directory.Exists(directoryName)
    End Function

    ''' <summary>
    ''' This returns the value last stored by CheckAESEBU and makes no query of its own.
    ''' </summary>
    Public Overridable Function AESEBU(Optional ByVal displayError As Boolean = False) As Boolean
        Return _AESEBU
    End Function
    Public Overridable Sub CheckAESEBU()
        Dim SnmpGetVal As Object()() = Nothing

        ' Up to three SNMP reads are made 50 ms apart. The first read where all three values match
        ' sets _AESEBU True; three failed or non-matching reads leave it False.
        For i As Integer = 1 To 3
            ' The format of the returned array SnmpGetVal is as follows
            ' SnmpGetVal(0) contains a array for the first request registry
            ' SnmpGetVal(1) contains a array for the second request registry
            ' and so forth
            ' in each array
            ' SnmpGetVal(i)(0) contains a String represenation of Object ID
            ' SnmpGetVal(i)(1) contains a boxed object containing the returned value

            Dim rowLabels As String() = {"1.3.6.1.4.1.2680.1.1.8.4.0", "1.3.6.1.4.1.2680.1.1.8.2.0", "1.3.6.1.4.1.2680.1.1.8.1.0"}
            If getVarBulkReg(SnmpGetVal, rowLabels) = True Then
                ' Indexes follow the order of rowLabels, and all three values must match together.
                If SnmpGetVal(0)(1) = 0 And SnmpGetVal(1)(1) = 20 And SnmpGetVal(2)(1) = 20 Then
                    _AESEBU = True
                    Exit Sub
                Else
                    'Multideck not on AES/EBU
                End If
            End If
            Wait(50)
        Next

        _AESEBU = False
    End Sub
    Public Overridable Sub setOffsets()
    End Sub
    ''' <summary>
    ''' Only a file that passes isHexFileValid is flashed. Records with a load offset below 1536 are
    ''' left out of the command set, so this download never writes that region.
    ''' </summary>
    Public Overridable Sub DownloadHexFile(ByVal filename As String, ByVal EraseData As Boolean)
        ' see if hex file is valid
        If isHexFileValid(filename) = True Then
            ' create HexFileWriteCmds
            HexFileWriteCmds = Me.BuildCommandSet(filename, 1536)

            ' A previous download is cancelled and its handler removed before a new worker is
            ' made. The 150 ms wait gives the old loop time to see CancellationPending, since both
            ' loops would read the same BootLoaderMode and BootLoaderStatus.
            If Not Equals(_HexFileDownloader, Nothing) Then
                RemoveHandler _HexFileDownloader.DoWork, AddressOf HexDown
                _HexFileDownloader.CancelAsync()
                Wait(150)
            End If

            ' Mode and status must be reset before the worker starts, because HexDown acts on them
            ' on its first pass.
            BootLoaderMode = BootLoaderMode.Start
            BootLoaderStatus = 0

            _HexFileDownloader = New System.ComponentModel.BackgroundWorker
            ' Both flags are required: CancelAsync and ReportProgress throw
            ' InvalidOperationException when the matching flag is False.
            _HexFileDownloader.WorkerSupportsCancellation = True
            _HexFileDownloader.WorkerReportsProgress = True

            AddHandler _HexFileDownloader.DoWork, AddressOf HexDown
            ' The worker starts before the force command is sent, so it is already waiting when
            ' the reply sets BootLoaderStatus. A failed send leaves status 0, which the worker's
            ' timeout turns into a retry.
            _HexFileDownloader.RunWorkerAsync(EraseData)

            Dim error_code As Integer = Me.SendForceBootLoader
        Else
            RaiseEvent ReportMicroFinished("Invalid File")
        End If
    End Sub

    ''' HexDown runs in a WorkerThread
    ''' This routine will start at BootLoaderMode Start 
    ''' When SendForceBootLoader completes, the BootLoaderStatus will change to
    ''' because this class catches the SerialData event and sets BootLoaderStatus properly
    ''' 
    ''' so this routine is to be called in a Thread so that all other SerialData 
    ''' can still be processed 
    ''' 
    ''' Purpose of this function is to send all HexFileWriteCmds to the amp  
    ''' this will load the code into flash and then use a command to switch over 
    ''' and run the usercode
    Protected Overridable Sub HexDown(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' HexDown is a state machine driven by BootLoaderMode and BootLoaderStatus. Start sends
        ' the force command and, on status 2, fetches the version. FetchVersion erases once the
        ' version has arrived. EraseFlash waits for a flash ack. WritingFlash sends one record per
        ' status 10. Running ends on status 2. In every mode, status 0 means waiting and 1 means
        ' the last command failed and is resent.
        Dim HexDownLoader As System.ComponentModel.BackgroundWorker = sender

        ' max repeat of a command since a fail
        Const MaxRepeats As Integer = 3

        '' for the progress bar form
        '' number of commands in the command set 
        Dim TotalCommands As Integer = HexFileWriteCmds.Length + 3
        '' portion of total that is completed
        Dim portion As Integer = 0
        '' for loops
        Dim i As Integer = -1
        '' stores how many times the current command has failed
        Dim j As Integer = 0
        '' stores how many sends of this command have failed
        Dim Fails As Integer = 0
        ' True if this download is an erase data type
        Dim EraseData As Boolean = e.Argument
        'For timing figure out how long each command is taking 
        Dim TimeStart As DateTime = DateTime.Now

        ' sets the starting status 
        HexDownLoader.ReportProgress((MeterFastTime * portion) / TotalCommands, "Starting...")

        ' Any non-empty Result ends the loop. Every failure message contains "Fails", which the
        ' check after the loop relies on to pick the erase-and-fail path.
        e.Result = ""
        ' will update when bootloaderversion is read from amp 
        _GotBootloaderVersion = False

        While Not HexDownLoader.CancellationPending
            ' The timeout applies only while waiting (status 0, or 2 while writing flash), and
            ' TimeStart is reset after each
            ' send. After at least 6 whole seconds of silence it turns into status 1, so the
            ' current step is resent.
            If DateTime.Now.Subtract(TimeStart).Seconds > 5 And (Me.BootLoaderStatus = 0 Or (BootLoaderMode = BootLoaderMode.WritingFlash And Me.BootLoaderStatus = 2)) Then
                ' if 5 seconds have passed with no response then failaway
                Me.BootLoaderStatus = 1
            End If
            Select Case BootLoaderMode
                Case BootLoaderMode.Start
                    ' ******* WaitCommandSent happen in SendForceBootLoader and response ' 0x90' ********
                    ' * have time to Amp to send back response on 0xC0 or Perform Tests
                    ' * shutting down interupts (serial, polling), shutting down amplifier
                    ' * Setup timer for 250 mSec then change state to SendVersionCount

                    'Event happens state moves on
                    Select Case Me.BootLoaderStatus
                        Case 0
                            ' response to WaitCommandSent
                            ' do the send fetche version
                            'State changes on completion of this case
                        Case 1
                            ' try again
                            ' need to track how many times have been fail to currentcommand
                            j = j + 1
                            ' j counts failed replies and Fails counts sends that returned 0. With
                            ' MaxRepeats of 3, a command is resent at most twice after failed
                            ' replies, and a send is tried at most three times before the worker
                            ' gives up.
                            If j < MaxRepeats Then
                                ' try again 
                                '' set status back to CS to repeat the command
                                Me.BootLoaderStatus = 0
                                While Me.SendForceBootLoader() = 0
                                    Fails = Fails + 1
                                    If Fails >= MaxRepeats Then
                                        'many fails on this command time to fail out of this worker
                                        e.Result = "SendFails -- Force Boot Loader"
                                        Exit While
                                    End If
                                End While

                                If e.Result <> "" Then
                                    'Exiting the process
                                    Exit While
                                Else
                                    TimeStart = DateTime.Now
                                End If
                            Else
                                'many fails on this command time to fail out of this worker
                                ' ** have the Amp send datarx on SerialData event and output failed 
                                e.Result = "CommandFails -- Force Boot Loader"
                                Exit While
                            End If
                        Case 2
                            ' response to WaitForCmdSent
                            ' should start the fetch version command 
                            Fails = 0
                            j = 0
                            portion = 1
                            ' Progress is MeterFastTime * portion / TotalCommands, so
                            ' MeterFastTime is the full-scale value. For example, 97 hex records
                            ' give TotalCommands 100, and portion 50 reports half of
                            ' MeterFastTime.
                            HexDownLoader.ReportProgress((MeterFastTime * portion) / TotalCommands, "Fetching Version...")
                            _GotBootloaderVersion = False
                            While Me.SendBootLoaderFetchVersion() = 0
                                Fails = Fails + 1
                                If Fails >= MaxRepeats Then
                                    'many fails on this command time to fail out of this worker
                                    ' ** have the Amp send datarx on SerialData event and output failed 
                                    e.Result = "SendFails -- Fetch Version"
                                    Exit While
                                End If
                            End While
                            ' MeterFastTime also serves as the delay that gives the amp time to
                            ' answer before the next pass.
                            Wait(MeterFastTime)

                            If e.Result <> "" Then
                                'Exiting the process
                                Exit While
                            End If
                            ' set next mode and next state 
                            BootLoaderMode = BootLoaderMode.FetchVersion
                            BootLoaderStatus = 0

                            Fails = 0
                            TimeStart = DateTime.Now
                    End Select
                Case BootLoaderMode.FetchVersion

                    ' The version reply may arrive after the command-sent ack. Erase therefore
                    ' starts only once _GotBootloaderVersion is set; status 2 without it keeps
                    ' waiting.
                    If _GotBootloaderVersion Then
                        BootLoaderStatus = 2
                    End If
                    Select Case Me.BootLoaderStatus
                        Case 0
                            ' ignor everything until respons from CS
                            ' as part of this should send the EraseCmd 
                        Case 1
                            ' try again 
                            ' need to track how many times have been fail to currentcommand 
                            j = j + 1
                            If j < MaxRepeats Then
                                ' try again 
                                While Me.SendBootLoaderFetchVersion() = 0
                                    Fails = Fails + 1
                                    If Fails >= MaxRepeats Then
                                        'many fails on this command time to fail out of this worker
                                        ' ** have the Amp send datarx on SerialData event and output failed 
                                        e.Result = "SendFails -- Fetch Boot Loader Version"
                                        Exit While
                                    End If
                                End While
                                Wait(MeterFastTime)

                                If e.Result <> "" Then
                                    'Exiting the process
                                    Exit While
                                End If

                                TimeStart = DateTime.Now
                                ' set status back to CS to repeat the command
                                Me.BootLoaderStatus = 0
                            Else
                                'many fails on this command time to fail out of this worker
                                e.Result = "CommandFails -- Fetch Boot Loader Version"
                                Exit While
                            End If
                        Case 2
                            If _GotBootloaderVersion Then
                                ' dont want to do this until fetchversion has been completed
                                Fails = 0
                                j = 0
                                portion = 1
                                ' report on status 
                                HexDownLoader.ReportProgress((MeterFastTime * portion) / TotalCommands, "Erasing Flash...")
                                BootLoaderStatus = 0

                                'erasing flash 
                                While Me.SendBootLoaderErase(EraseData) = 0
                                    Fails = Fails + 1
                                    If Fails >= MaxRepeats Then
                                        'many fails on this command time to fail out of this worker
                                        ' ** have the Amp send datarx on SerialData event and output failed 
                                        e.Result = "SendFails -- Erase Code"
                                        Exit While
                                    End If
                                End While
                                Wait(MeterFastTime)

                                If e.Result <> "" Then
                                    'Exiting the process
                                    Exit While
                                End If

                                ' set next mode and next state 
                                BootLoaderMode = BootLoaderMode.EraseFlash

                                Fails = 0
                                TimeStart = DateTime.Now
                            End If
                    End Select
                Case BootLoaderMode.EraseFlash
                    Select Case Me.BootLoaderStatus
                        Case 0
                            ' ignor everything until respons from CS
                            ' as part of this should send the EraseCmd 
                        ' A failed checksum ack (1, or 9 with the flash ack) or a failed erase (flag
                        ' 4) sends the erase again.
                        Case 1, 4, 5, 6, 9
                            ' try again 
                            ' need to track how many times have been fail to currentcommand 
                            j = j + 1
                            If j < MaxRepeats Then
                                ' try again 
                                ' set status back to CS to repeat the command
                                Me.BootLoaderStatus = 0
                                While Me.SendBootLoaderErase(EraseData) = 0
                                    Fails = Fails + 1
                                    If Fails >= MaxRepeats Then
                                        'many fails on this command time to fail out of this worker
                                        ' ** have the Amp send datarx on SerialData event and output failed 
                                        e.Result = "SendFails -- Erase Code"
                                        Exit While
                                    End If
                                End While
                                Wait(MeterFastTime)

                                If e.Result <> "" Then
                                    'Exiting the process
                                    Exit While
                                End If

                                TimeStart = DateTime.Now

                            Else
                                'many fails on this command time to fail out of this worker
                                ' ** have the Amp send datarx on SerialData event and output failed 
                                e.Result = "CommandFails -- Erase Code"
                                Exit While
                            End If
                        ' 8 and 10 are the flash-ack bit without and with the command-sent bit. i
                        ' starts at -1 and status is set to 10, so the next pass takes the Case 10
                        ' branch and sends record 0.
                        Case 8, 10
                            Fails = 0
                            j = 0
                            portion = 2
                            i = -1
                            '' will do the hex file writing starting with first command  
                            BootLoaderMode = BootLoaderMode.WritingFlash
                            BootLoaderStatus = 10
                    End Select
                Case BootLoaderMode.WritingFlash
                    Select Case Me.BootLoaderStatus
                        Case 0
                            ' ignor everything until respons from CS
                            ' should send the first command after erasing flash 
                        ' A timeout or a failed checksum ack (9 when the flash ack passed) sends
                        ' the record again.
                        Case 1, 9
                            ' try again 
                            j = j + 1
                            If j < MaxRepeats Then
                                ' set status back to CS to repeat the command
                                Me.BootLoaderStatus = 0
                                While Me.SendSerialCommand(HexFileWriteCmds(i)) = 0
                                    Fails = Fails + 1
                                    If Fails >= MaxRepeats Then
                                        'many fails on this command time to fail out of this worker
                                        ' ** have the Amp send datarx on SerialData event and output failed 
                                        e.Result = "SendFails -- Sending Hex Command" + i.ToString
                                        Exit While
                                    End If
                                End While

                                If e.Result <> "" Then
                                    'Exiting the process
                                    Exit While
                                End If

                                TimeStart = DateTime.Now
                            Else
                                e.Result = "CommandFails -- Sending Hex Command" + i.ToString
                                Exit While
                            End If
                        ' The flash-failed bit is set (4 alone, 2 Or 4, or 1 Or 4). Restarting from
                        ' Start with status 2 fetches the version again, erases, and rewrites every
                        ' record from the first.
                        Case 4, 5, 6
                            portion = 1
                            HexDownLoader.ReportProgress((MeterFastTime * portion) / TotalCommands, "Starting...")
                            BootLoaderMode = BootLoaderMode.Start
                            BootLoaderStatus = 2
                        ' Only 10 (command sent and flashed) advances to the next record; a bare 2
                        ' or 8 keeps waiting. j is not reset here, so the failed-reply limit
                        ' covers the whole write phase rather than each record.
                        Case 10
                            'precede to next code write command 
                            'first incremented the number of of commands that
                            'have been written
                            i = i + 1
                            ' setting current the Bootloader Status to CS  (CMD tx)
                            Me.BootLoaderStatus = 0
                            '  check to see if 
                            If i < HexFileWriteCmds.Length Then
                                ' if last one hasn't been written 
                                ' precede to next coded write command 
                                While Me.SendSerialCommand(HexFileWriteCmds(i)) = 0
                                    Fails = Fails + 1
                                    If Fails >= MaxRepeats Then
                                        'many fails on this command time to fail out of this worker
                                        ' ** have the Amp send datarx on SerialData event and output failed 
                                        e.Result = "SendFails -- Sending Hex Command" + i.ToString
                                        Exit While
                                    End If
                                End While

                                If e.Result <> "" Then
                                    Exit While
                                End If
                                portion = portion + 1
                                Fails = 0
                                '' add a % sign after value
                                Dim percent As Double = Math.Round((MeterFastTime * portion) / TotalCommands, 2)
                                ' ReportProgress takes an Integer, so the bar gets a rounded value
                                ' while the text keeps two decimals.
                                HexDownLoader.ReportProgress(percent, "Writing Flash... (" & percent & "%)")

                                TimeStart = DateTime.Now
                            Else
                                ' if last one has been written
                                ' precede to jump to code 
                                While Me.SendBootLoaderJumpToCode() = 0
                                    Fails = Fails + 1
                                    If Fails >= MaxRepeats Then
                                        'many fails on this command time to fail out of this worker
                                        ' ** have the Amp send datarx on SerialData event and output failed 
                                        e.Result = "SendFails -- Jump To Code"
                                        Exit While
                                    End If
                                End While

                                If e.Result <> "" Then
                                    Exit While
                                End If
                                ' set next mode and next state 
                                BootLoaderMode = BootLoaderMode.Running

                                ' Status is still 0 from the start of the Case 10 branch, so
                                ' Running waits for the jump command's ack; status 2 there ends
                                ' the loop.
                                TimeStart = DateTime.Now
                                Fails = 0
                                portion = portion + 1
                                HexDownLoader.ReportProgress((MeterFastTime * portion) / TotalCommands, "Jumping Back To Code....")
                            End If
                    End Select
                Case BootLoaderMode.Running
                    ' At this state BootLoaderStatus should always be BLSCSACK
                    Select Case Me.BootLoaderStatus
                        Case 0
                            ' ignor everything until respons from CS
                        Case 1
                            'if not fail out after X number of times...
                            ' need to track how many times have been fail to currentcommand 
                            j = j + 1
                            If j < MaxRepeats Then
                                ' try again 
                                ' set status back to CS to repeat the command
                                Me.BootLoaderStatus = 0
                                While Me.SendBootLoaderJumpToCode() = 0
                                    Fails = Fails + 1
                                    If Fails >= MaxRepeats Then
                                        'many fails on this command time to fail out of this worker
                                        ' ** have the Amp send datarx on SerialData event and output failed 
                                        e.Result = "SendFails -- Jump To Code"
                                        Exit While
                                    End If
                                End While

                                If e.Result <> "" Then
                                    'Exiting the process
                                    Exit While
                                End If

                                TimeStart = DateTime.Now
                            Else
                                'many fails on this command time to fail out of this worker
                                ' ** have the Amp send datarx on SerialData event and output failed 
                                e.Result = "CommandFails -- Jump To Code"
                                Exit While
                            End If
                        Case 2
                            ' at this state it is completed and can exit worker by ...
                            TimeStart = DateTime.Now
                            Exit While
                    End Select
            End Select
        End While
        ' **** States in BL Commands that if communications lost 
        ' an ability to ReportProgress and Report Finished or Failed
        ' until ReportProgress is called again we cant be sure where we are
        ' will report as Indeterminate in progress bar that the 
        ' current child form listens to

        ' check for success or fail 
        If e.Result.ToString().Contains("Fails") Then
            '' failed, so erase everything because result is undefined
            Fails = 0
            ' After any failure the whole flash, data included, is erased because a partial image
            ' is undefined. This erase has its own limit of three sends.
            While SendBootLoaderErase(True) = 0
                Fails = Fails + 1
                If Fails >= MaxRepeats Then
                    ' * have the Amp send datarx on SerialData event and output failed 
                    e.Result &= "-- Sending Post-Failure Erase Failed"
                    Exit While
                End If
            End While
            HexDownLoader.ReportProgress(MeterFastTime, "Failed!")
        ElseIf HexDownLoader.CancellationPending Then
            e.Cancel = True
        Else
            ' "Success" is what BootLoaderFinished passes on. The state request follows the jump
            ' back to application code.
            e.Result = "Success"
            portion = portion + 1
            HexDownLoader.ReportProgress(MeterFastTime, "Success!")
            SendStateReq()
        End If

    End Sub

    '' <summary>
    '' Called when Firmware Download needs to update progress state
    '' </summary>
    '' <param name="sender">The Amplifier that raises this event</param>
    '' <param name="e">percentage of completion [0-100] and Message to be sent w/ percentage</param>
    '' <remarks></remarks>
    Protected Sub BootLoaderProgress(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        RaiseEvent ReportMicroProgress(e.ProgressPercentage, e.UserState)
    End Sub

    ' ***************** do not need to override this function 
    ' used to report when downloading of Hexfile is complete
    '' <summary>
    '' Called when Firmware Download is completed
    '' </summary>
    '' <param name="sender">The Amplifier that raises this event</param>
    '' <param name="e"></param>
    '' <remarks></remarks>
    Protected Sub BootLoaderFinished(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Only a normal completion raises ReportMicroFinished; a cancelled worker, or one that
        ' threw, raises nothing.
        If e.Cancelled = False And Equals(e.Error, Nothing) Then
            RaiseEvent ReportMicroFinished(e.Result)
        End If
    End Sub

    'Cleared for Amp to Send Algorithm Max
    Public Sub BootLoaderCSAck(ByVal passed As Boolean)
        ' BootLoaderCSAck sets 2 or 1 and keeps the flash bits 8 and 4, which BootLoaderFlashAck
        ' ORs in, so the replies count in either order: 2 Or 8 gives 10 (record written) and 2 Or
        ' 4 gives 6 (flash failed), the values HexDown switches on.
        If passed Then
            BootLoaderStatus = (BootLoaderStatus And 12) Or 2    'Clear Command Sent
        Else
            BootLoaderStatus = (BootLoaderStatus And 12) Or 1    'Failed to Send
        End If
    End Sub

    'Cleared for Amp to Flash
    Public Sub BootLoaderFlashAck(ByVal passed As Boolean)
        If passed Then
            BootLoaderStatus = BootLoaderStatus Or CByte(8)  'Flash acknowledged
        Else
            BootLoaderStatus = BootLoaderStatus Or CByte(4)  'Flash failed
        End If
    End Sub


    ''' General Code for CAmp  
    ''' If you need to override this function just don't or don't call base function
    ''' -- Send BootLoaderStart (Put Amp in Boot Mode)
    ''' --- .... on reponse send .... 
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <remarks></remarks>

    '' <summary>verifies that a hex file is properly constructed</summary>
    '' <param name="filename"></param>
    '' <returns>True if it is valid</returns>
    '' <remarks></remarks>
    Protected Function isHexFileValid(ByVal filename As String) As Boolean
        ' A missing file makes ReadAllLines throw, and an empty file passes. A blank line right
        ' after a BL_EOF line cuts the array there, dropping it and everything after it; a blank
        ' line anywhere else fails the length check.
        Dim lines As String() = IO.File.ReadAllLines(filename)
        Dim i As Integer = 0
        Dim count As Integer = lines.Length
        While i < count
            ' sometimes some hex files have blank lines at the end 
            ' so just resize array to get rid of them at the end 
            If lines(i) = "" And i > 0 Then
                If lines(i - 1) = BL_EOF Then
                    System.Array.Resize(lines, i)
                    ' Stepping back revalidates the BL_EOF line, after which i reaches the new
                    ' count and the loop ends.
                    i = i - 1
                    count = lines.Length
                End If
            End If

            If Not isHexFileLineValid(lines(i)) Then
                Return False
            End If
            i = i + 1
        End While
        Return True
    End Function
    ''' <summary>
    ''' An Intel HEX record is colon, length, 4-digit offset, type, data and checksum. An empty
    ''' record is 11 characters, as in ":00000001FF", and each data byte adds 2. Only types 00 and
    ''' 01 pass, so extended address records are rejected and offsets stay within 16 bits.
    ''' </summary>
    Private Function isHexFileLineValid(ByVal line As String) As Object
        If line.Length < 3 * 3 + 2 Then Return False
        If line.Chars(0).Equals(":"c) = False Then Return False
        ' The whole rest of the line must be hex digits, so trailing spaces fail the record.
        If isHexString(line.Substring(1)) = False Then Return False

        Dim reclen As Byte = Convert.ToByte(line.Substring(1, 2), 16)
        If line.Length <> 3 * 3 + 2 + reclen * 2 Then Return False

        Dim load_offset As UInt16 = Convert.ToUInt16(line.Substring(3, 4), 16)

        Dim rectype As Byte = Convert.ToByte(line.Substring(7, 2), 16)
        If rectype <> 0 And rectype <> 1 Then Return False

        Dim chksum As Byte = Convert.ToByte(line.Substring(9 + reclen * 2, 2), 16)

        Dim myChksum As Long = 0
        ' The checksum covers length, both offset bytes, type and data. In ":00000001FF" the sum
        ' is 0x01 and its two's complement is 0xFF.
        For i As Byte = 0 To 4 + reclen - 1
            myChksum = myChksum + Convert.ToByte(line.Substring(1 + i * 2, 2), 16)
        Next

        Dim lowBits As Byte = myChksum Mod 256
        If chksum <> TwosComplement(lowBits) Then Return False

        Return True
    End Function
    Private Function isHexString(ByVal s As String) As Boolean
        For i As Integer = 0 To s.Length - 1
            If isHexDigit(s.Chars(i)) = False Then Return False
        Next
        Return True
    End Function
    Private Function isHexDigit(ByVal c As Char) As Boolean
        Return (Char.IsDigit(c) Or (c >= "A"c And c <= "F"c) Or (c >= "a"c And c <= "f"c))
    End Function

    '' <summary>Format hex file into array of byte arrays that represent commands to be issued to the amp </summary>
    '' <param name="filename"></param>
    '' <param name="appCodeStartAddress"></param>
    '' <returns> returns the array of byte arrays to represent the entire hex file in 8 byte writes</returns>
    '' <remarks></remarks>
    Protected Overridable Function BuildCommandSet(ByVal filename As String, ByVal appCodeStartAddress As UInt16) As Byte()()
        ' Each record at or above appCodeStartAddress becomes one 21-byte frame: HeaderBL, 0x03,
        ' offset high, offset low, 16 data bytes padded with 0xFF, then a checksum. A record with
        ' more than 16 data bytes does not fit in x(4) to x(19) and throws
        ' IndexOutOfRangeException.
        Dim cmds As Byte()() = New Byte(0)() {}
        'use '{' ' because Array.Resize doesn't like empty {}


        System.Array.Resize(cmds, 0)

        Dim lines As String() = IO.File.ReadAllLines(filename)

        'get the low address of the hex file
        Dim load_offset As UInt16
        '' current line in array of hex file
        Dim i As Integer = 0
        ' stores the length of the each line in the hex file
        Dim reclen As Byte
        ' for loops
        Dim j As Byte
        ' stores the data byte from each specific line
        Dim databyte As Byte
        ' used to bit shift and separate bytes for load_offset
        Dim msb As UInt16
        Dim lsb As UInt16
        '' low and high address of load_offset 
        Dim HighOffset As Byte
        Dim LowOffset As Byte
        ' receives from function name TwosComplement
        Dim TwosComplementReturn As Byte
        ' lowbits
        Dim lowBits As Byte
        ' checksum sum
        Dim myChksum As Long
        ' used to shove line into this variable for parsing
        Dim line As String
        ' the total number of bytes in the hex file less than appcode 
        Dim NonAppCodeBytes As Integer = 0
        lsb = &HFF
        msb = &HFF00

        ' The loop stops at the BL_EOF line; that line and anything after it produce no frame.
        While i < lines.Length AndAlso Not lines(i).Equals(BL_EOF)
            line = lines(i)

            reclen = Convert.ToByte(line.Substring(1, 2), 16)
            NonAppCodeBytes = NonAppCodeBytes + reclen
            load_offset = Convert.ToUInt16(line.Substring(3, 4), 16)

            ' Offsets are compared per record, so a record starting just below appCodeStartAddress
            ' is dropped whole, even if it runs past that address.
            If load_offset >= appCodeStartAddress Then
                ' split load_offset into two bytes for command structure
                HighOffset = (load_offset And msb) >> 8
                LowOffset = load_offset And lsb
                ' if load_offset is less than high address of append code then throw away this data
                Dim x(20) As Byte

                x(0) = SerialProtocol.HeaderBL
                x(1) = &H3
                x(2) = HighOffset
                x(3) = LowOffset

                For j = 4 To 20
                    x(j) = 255
                Next

                For j = 0 To reclen - 1
                    ' add this command to the CmdSet and start reading 
                    ' the next line, if complete then exit and return CmdSet
                    databyte = Convert.ToByte(line.Substring(9 + j * 2, 2), 16)
                    x(4 + j) = databyte
                Next
                ' sum everything except the first 0x31
                ' because it throws off the two's compliment
                myChksum = 0
                ' Summing bytes 1 to 19 (0xFF padding included) and appending the two's complement
                ' makes x(1) through x(20) total 0 mod 256.
                For j = 1 To 19
                    myChksum = myChksum + x(j)
                Next
                ' cut off bytes so only the 8 least significant bits remain
                lowBits = myChksum Mod 256
                ' output the two's compliment of those eight bits
                If lowBits <> 0 Then
                    ' This gives the same result as TwosComplement: a low byte of 0x35 gives 0xCB.
                    TwosComplementReturn = CByte(1 + (Not (lowBits)))
                Else
                    TwosComplementReturn = 0
                End If

                x(20) = TwosComplementReturn


                System.Array.Resize(cmds, cmds.Length + 1)
                cmds(cmds.Length - 1) = x

            End If

            i = i + 1
        End While
        Return cmds
    End Function


    ''' <summary>
    ''' Function takes byte to calculate two's compliment
    ''' </summary>
    ''' <param name="sum"></param>
    ''' <returns></returns>
    ''' <remarks>code is taken form 4900C-00X Hex file turned into PDI byte array arranged into PDI byte array
    ''' with checksum</remarks>
    Public Function TwosComplement(ByVal sum As Long) As Byte
        ' cut off all the bytes except the lowest 8 
        Dim LowBytes As Byte = sum Mod 256

        ' Zero is handled separately because Not 0 is 0xFF and adding 1 gives 256, which CByte
        ' cannot hold. Otherwise, for example, a sum of 0x1C3 keeps 0xC3 and returns 0x3D, and
        ' 0xC3 + 0x3D = 0x100. The sum must not be negative, since a negative remainder cannot be
        ' stored in a Byte.
        If LowBytes = &H0 Then
            ' return twos complement 
            Return 0
        End If

        Return CByte(1 + (Not (LowBytes)))
    End Function

    ''' <summary>
    ''' Settings are copied from srcAmp and each block is written to this amp as it goes, so an
    ''' exception partway leaves the earlier blocks already written. Both amps must have equalizer
    ''' bands 0 to 7 and input selectors 1 and 2.
    ''' </summary>
    Public Function CopyAmpToMe(ByRef srcAmp As IAmp) As Boolean
        ' copy audio/user  sections for both passes  

        ' delay 

        Me.UserDelay.Value = srcAmp.UserDelay.Value
        Me.UserDelay.WriteDelay()
        ' gain
        Me.UserGain.Value = srcAmp.UserGain.Value
        Me.UserGain.WriteGain()
        ' compressor
        Me.UserCompressor.AttackTime = srcAmp.UserCompressor.AttackTime
        Me.UserCompressor.Bypass = srcAmp.UserCompressor.Bypass
        Me.UserCompressor.Ratio = srcAmp.UserCompressor.Ratio
        Me.UserCompressor.ReleaseTime = srcAmp.UserCompressor.ReleaseTime
        Me.UserCompressor.SoftKnee = srcAmp.UserCompressor.SoftKnee
        Me.UserCompressor.Threshold = srcAmp.UserCompressor.Threshold
        ' The compressor fields are all set first and written in one call, unlike the equalizer,
        ' where each value is written right after it is set.
        Me.UserCompressor.WriteAllRWValues()

        ' equalizer 
        For i = 0 To 7
            Me.UserEqualizer(i).Bandwidth = srcAmp.UserEqualizer(i).Bandwidth
            Me.UserEqualizer(i).WriteBandwidth()
            Me.UserEqualizer(i).Frequency = srcAmp.UserEqualizer(i).Frequency
            Me.UserEqualizer(i).WriteFrequency()
            Me.UserEqualizer(i).Gain = srcAmp.UserEqualizer(i).Gain
            Me.UserEqualizer(i).WriteGain()
        Next
        ' highpass
        Me.UserHighPass.Bypass = srcAmp.UserHighPass.Bypass
        Me.UserHighPass.Frequency = srcAmp.UserHighPass.Frequency
        Me.UserHighPass.Slope = srcAmp.UserHighPass.Slope
        Me.UserHighPass.Type = srcAmp.UserHighPass.Type
        Me.UserHighPass.WriteFilter()

        ' lowpass 
        Me.UserLowPass.Bypass = srcAmp.UserLowPass.Bypass
        Me.UserLowPass.Frequency = srcAmp.UserLowPass.Frequency
        Me.UserLowPass.Slope = srcAmp.UserLowPass.Slope
        Me.UserLowPass.Type = srcAmp.UserLowPass.Type
        Me.UserLowPass.WriteFilter()

        ' highshelf
        Me.UserHighShelf.Frequency = srcAmp.UserHighShelf.Frequency
        Me.UserHighShelf.WriteFrequency()
        Me.UserHighShelf.Gain = srcAmp.UserHighShelf.Gain
        Me.UserHighShelf.WriteGain()

        'lowshelf
        Me.UserLowShelf.Frequency = srcAmp.UserLowShelf.Frequency
        Me.UserLowShelf.WriteFrequency()
        Me.UserLowShelf.Gain = srcAmp.UserLowShelf.Gain
        Me.UserLowShelf.WriteGain()

        ' input select 
        Me.MainInputSelect(1) = srcAmp.MainInputSelect(1)
        Me.MainInputSelect(2) = srcAmp.MainInputSelect(2)
        Me.MainInputSelect.WriteRouter()

        Return True
    End Function

End Class
