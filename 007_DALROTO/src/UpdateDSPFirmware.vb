' Lets the user replace the DSP firmware of one networked unit and then brings the unit back to a
' working state. On load the form initialises the controller's firmware updater, pulls the current
' firmware from the device, and fills the list with firmware files, keeping a map from list
' positions to file indexes in versionNums. The download button checks version and hardware rules,
' sends the chosen file, and polls job progress. On success it resets unit settings and optionally
' erases old presets. It restarts the device through ResetDSP, which may swap in a new unit
' object, and for Iconyx units rewrites factory presets. All waits go through Wait, which blocks
' the UI thread.
Imports RCData

Public Class UpdateDSPFirmware
    ''' <summary>
    ''' The unit being updated. ResetDSP can replace it with a new object when the firmware changes
    ''' the unit's type, so later code must read this field again rather than keep a copy.
    ''' </summary>
    Private amp As IAmp
    ''' <summary>
    ''' Maps each FirmwareBox position to the index of that file in the controller's filename list.
    ''' Filtering leaves gaps: if files 1 and 3 of 0..4 are compatible, the box shows two items
    ''' mapping to 1 and 3.
    ''' </summary>
    Private versionNums As New List(Of Integer)
    ''' <summary>
    ''' Starts unsignalled and this file only waits on it, so each Wait call blocks for its full
    ''' timeout.
    ''' </summary>
    Private _waitHandle As New Threading.AutoResetEvent(False)

    Public Sub New(ByRef _amp As IAmp) 'Need to check for a current amp version. If we have a microC version, then
        MyBase.New()
        InitializeComponent()
        amp = _amp
        ' The micro version string is read as four characters after its first one, so "v2.45"
        ' gives 2.45. A missing or unparsable string leaves 0, which triggers a fresh version
        ' request.
        Dim inVersion As Double = 0
        If amp.MicroCversion.Length > 0 Then
            TryParseDouble(amp.MicroCversion.Substring(1, 4), inVersion)
        End If
        If inVersion = 0 Then
            If TypeOf amp Is IIconyx Then
                DirectCast(amp, IIconyx).FetchMicroVersionAssemblyRev()
            Else
                amp.StartSerial(100)
                amp.SendStateReq()
            End If
        End If
        ' Runs whether or not a version request was sent above.
        amp.CheckSerial()
    End Sub

    Private Sub UpdateDSPFirmware_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Must come before GetCurrentFirmware and ListCompatibleFirmwares, which both use the
        ' firmware updater.
        amp.CommController.InitFirmwareUpdater(MainPreferences.FirmwareFolder)
        GetCurrentFirmware()
        IP.Text = amp.IPAddress
        MAC.Text = MACProper(amp.MACAddress(0))
        Firmware.Text = amp.UnitModel
        ' Any rate other than 48000 is shown as 96kHz.
        If amp.SampleRate = 48000 Then
            Firmware.Text &= " 48kHz "
        Else
            Firmware.Text &= " 96kHz "
        End If
        Firmware.Text &= amp.DSPversion
        ListCompatibleFirmwares()
    End Sub
    ''' <summary>
    ''' Mutes the unit, uploads its current firmware through the controller's job, and waits for the
    ''' job to finish. The loop treats status code 0 as running and 1 as success.
    ''' </summary>
    Private Sub GetCurrentFirmware()
        amp.SendMuteAllOn()
        Dim progress As FirmwareJobProgress
        Dim stopNow As Boolean
        Dim dlgProgress As New DownUpProgress
        dlgProgress.TaskLabel.Text = "Retrieving current firmware from device...."
        Me.Cursor = Cursors.WaitCursor
        dlgProgress.Show(Me)
        amp.CommController.StartUploadFirmware(amp.IPAddress)
        progress = amp.CommController.GetJobProgress
        Dim startTime As DateTime = DateTime.Now
        ' The timeout is measured from the start of the job, but it is only tested on passes where
        ' the status message has not changed.
        While progress.StatusCode = 0
            stopNow = False
            If dlgProgress.ProgressBar.Value <> progress.PercentDone Then
                dlgProgress.ProgressBar.Value = progress.PercentDone
                stopNow = True
            End If
            If Not dlgProgress.ExplainLabel.Text.Equals(progress.StatusMessage) Then
                dlgProgress.ExplainLabel.Text = progress.StatusMessage
                stopNow = True
            Else
                Dim checkTime As DateTime = DateTime.Now
                Dim elapsed As TimeSpan = checkTime.Subtract(startTime)
                If elapsed.TotalSeconds > GlobalFunctions.Timeout Then
                    Exit While
                End If
            End If
            ' Messages are pumped only when the dialog changed, so it repaints without pumping on
            ' every 10 ms pass.
            If stopNow Then Application.DoEvents()
            Wait(10)
            progress = amp.CommController.GetJobProgress
        End While
        ' Any final code other than 1, including a loop left by timeout with code 0, counts as
        ' failure.
        If progress.StatusCode <> 1 Then
            dlgProgress.Close()
            MsgBox(("There was an error retrieving the current device firmware." & ControlChars.CrLf & ControlChars.CrLf & "Error: " & progress.StatusMessage))
            Me.Cursor = Cursors.Default
            Close()
        End If
        dlgProgress.Close()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' When the speaker model is known, files are matched against the unit model. When it is
    ''' "Unknown", they are matched against the amp model with the amp rules of isCompatible.
    ''' </summary>
    Private Sub ListCompatibleFirmwares()
        versionNums.Clear()
        FirmwareBox.Items.Clear()
        Dim filenames() As String = amp.CommController.GetAllFirmwareFilenames()
        Dim curModel As String
        Dim ismic As Boolean
        If amp.SpeakerModel <> "Unknown" Then
            curModel = amp.UnitModel
            ismic = False
        Else
            curModel = amp.AmpModel
            ismic = True
        End If

        For curIndex As Integer = 0 To filenames.Length - 1
            Dim curFile As String = filenames(curIndex)
            ' A null entry becomes an empty string so the Contains calls in isCompatible do not
            ' fail on it.
            If Object.Equals(curFile, Nothing) Then curFile = ""
            ' NameFromFile must also give a non-empty name, so files whose names cannot be parsed
            ' are never listed even when compatible.
            If isCompatible(curFile, curModel, ismic) AndAlso Not NameFromFile(curFile).Equals("") Then
                FirmwareBox.Items.Add(NameFromFile(curFile))
                versionNums.Add(curIndex)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Matching is by substring of the file name. Slashes in the model become hyphens first. On the
    ''' amp path hyphens are then removed, so "PF-1200R" is matched as "PF1200R". The Select adds
    ''' other name fragments that each amp model also accepts.
    ''' </summary>
    Private Function isCompatible(ByVal filename As String, ByVal model As String, ByVal isAmp As Boolean) As Boolean
        model = model.Replace("/"c, "-"c)
        If isAmp Then
            model = model.Replace("-", "")
            If filename.Contains(model) Then Return True
            Select Case model
                Case "PF1200R"
                    ' "-2R" files are accepted unless they also contain "DR18".
                    If filename.Contains(model) Or (filename.Contains("-2R") And Not filename.Contains("DR18")) Then Return True
                Case "PF1500R"
                    If filename.Contains(model) Or filename.Contains("-5R") Then Return True
                Case "PF2500R"
                    If filename.Contains(model) Or filename.Contains("-52R") Then Return True
                Case "PM1LR"
                    If filename.Contains(model) Or filename.Contains("DR18-1") Or filename.Contains("ST4L") Then Return True
                Case "PM2R"
                    If filename.Contains(model) Or filename.Contains("ST6M") Or filename.Contains("ST7M") Then Return True
                Case "PM2LR"
                    If filename.Contains(model) Or filename.Contains("DR18-2") Or filename.Contains("ST5L") Then Return True
                Case "PM3R"
                    If filename.Contains(model) Or filename.Contains("ST4-") Or filename.Contains("ST5-") Or filename.Contains("ST6-") Or filename.Contains("ST7-") Or filename.Contains("ST8-") Or filename.Contains("ST9-") Or filename.Contains("STLA-9") Then Return True
                Case "PN1R"
                    If filename.Contains(model) Or filename.Contains("PN") Then Return True
            End Select
        Else
            If model.Contains("ST4-44") Then
                Return filename.Contains(model) Or filename.Contains("ST4-R")
            ElseIf model.Contains("ST6M-44") Then
                Return filename.Contains(model) Or filename.Contains("ST6M-R")
            ElseIf model.Contains("ST7M-44") Then
                Return filename.Contains(model) Or filename.Contains("ST7M-ASR")
            ElseIf model.Contains("ST8-44") Then
                Return filename.Contains(model) Or filename.Contains("ST8-R")
            ElseIf model.Contains("ST9-44") Then
                Return filename.Contains(model) Or filename.Contains("ST9-A")
            Else
                Return filename.Contains(model) Or filename.Contains(amp.AmpModel.Replace("-", ""))
            End If
        End If
        ' Reached only on the amp path when neither the direct match nor any alias matched.
        Return False
    End Function
    ''' <summary>
    ''' Builds the display name from the part before the first space. That part is a two-character
    ''' prefix, a rate digit, the model, and a five-character version. For "ab4ICR16v3.01 x" the
    ''' version is "v3.01", the model is Substring(3, 13-8) = "ICR16", and '4' gives "ICR16 48kHz
    ''' v3.01".
    ''' </summary>
    Private Function NameFromFile(ByVal filename As String) As String
        Try
            If Object.Equals(filename, "Unknown") Then Return "Unknown"
            Dim index, index2 As Integer
            Dim stuff() As String
            Dim FWVersion, AmpType, sampleRate As String
            index2 = filename.IndexOf("v"c)
            index = filename.IndexOf(" "c)
            stuff = filename.Split(" ".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
            filename = stuff(0)
            FWVersion = filename.Substring(filename.Length - 5, 5)
            ' Any name shorter than eight characters gives a negative length here and throws. The
            ' catch then turns that into an empty name, which callers skip.
            AmpType = filename.Substring(3, filename.Length - 8)
            Select Case filename.Chars(2)
                Case "4"c
                    sampleRate = "48kHz"
                Case "9"c
                    sampleRate = "96kHz"
                Case Else
                    sampleRate = "kHz"
            End Select
            ' The model comes from a part with no spaces, so the result always splits into exactly
            ' three words. DownloadButton_Click relies on this when it reads words 1 and 2.
            Return AmpType & " " & sampleRate & " " & FWVersion
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Same mapping as ListCompatibleFirmwares, with no model filter, so only unparsable names are
    ''' left out.
    ''' </summary>
    Private Sub ListAllFirmwares()
        versionNums.Clear()
        FirmwareBox.Items.Clear()
        Dim tempStr As String

        Dim filenames() As String = amp.CommController.GetAllFirmwareFilenames()
        For curIndex As Integer = 0 To filenames.Length - 1
            tempStr = NameFromFile(filenames(curIndex))
            If Not tempStr.Equals("") Then
                FirmwareBox.Items.Add(tempStr)
                versionNums.Add(curIndex)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Only a 12-character string is formatted, for example "001122AABBCC" becomes
    ''' "00:11:22:AA:BB:CC". Any other length gives Nothing.
    ''' </summary>
    Private Function MACProper(ByVal MACRaw As String) As String
        If Not MACRaw.Length = 12 Then Return Nothing
        Return MACRaw.Substring(0, 2) & ":" & _
                MACRaw.Substring(2, 2) & ":" & _
                MACRaw.Substring(4, 2) & ":" & _
                MACRaw.Substring(6, 2) & ":" & _
                MACRaw.Substring(8, 2) & ":" & _
                MACRaw.Substring(10, 2)
    End Function

    Private Sub DownloadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadButton.Click
        Dim zapPresets As Boolean = False
        If FirmwareBox.SelectedIndex < 0 Then
            MsgBox("Please select a firmware to download.")
            Exit Sub
        End If

        ' The version checks below apply only to IC models. Other units go straight to the
        ' download.
        If amp.AmpModel.Contains("IC") Then
            Dim tempS() As String = FirmwareBox.SelectedItem.ToString.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
            ' Word 2 of the list item is the version, so "v2.60" parses to 2.6.
            Dim DspVersion As Double = ParseDouble(tempS(2).Substring(1, 4))
            Dim CurrentDSPVersion As Double = ParseDouble(amp.DSPversion.Substring(1, 4))
            Dim curMicVersion As Double = 0
            If amp.MicroCversion.Length > 0 Then TryParseDouble(amp.MicroCversion.Substring(1, 4), curMicVersion)
            ' And binds tighter than Or, so this blocks either pair. For example, DSP 2.60 with
            ' micro 5.00 fails the second pair, because 5.00 is below 6.12.
            If DspVersion >= 2.3 And curMicVersion < 2.3 Or DspVersion >= 2.5 And curMicVersion < 6.12 Then
                MsgBox("I'm sorry, but this unit's microcontroller must be updated before using this version of DSP firmware.")
                Exit Sub
            End If
            If DspVersion >= 2.7 And Not DirectCast(amp, IIconyx).IsNewBoard(0) Then
                MsgBox("I'm sorry, but this unit's hardware cannot be updated to this DSP firmware version.")
                Exit Sub
            End If
            If Not Engineering Then
                ' Outside engineering mode, a move across 2.0 in either direction is refused, for
                ' example 1.90 to 2.10. Staying on one side of 2.0 passes.
                If (DspVersion < 2 And CurrentDSPVersion < 2) Or (DspVersion >= 2 And CurrentDSPVersion >= 2) Then
                Else
                    MsgBox("I'm sorry, but the DSP cannot be updated to this firmware version.")
                    Exit Sub
                End If
                If DspVersion >= 3 And Not ((DspVersion < 3 And CurrentDSPVersion < 3) Or (DspVersion >= 3 And CurrentDSPVersion >= 3)) Then
                    MsgBox("I'm sorry, but the DSP cannot be updated to this firmware version.")
                    Exit Sub
                End If
            End If

            Dim message As String = "The DSP file you have chosen will be incompatible with any DSP presets you have saved. After updating, we will need to erase any current DSP presets. No Beam Steering will be touched." & ControlChars.CrLf & ControlChars.CrLf & "Do you want to proceed?"
            ' The user is asked before presets are erased when the change crosses 2.3, 2.5 or 3 in
            ' either direction, or changes the sample rate. For example, 2.40 to 2.60 crosses 2.5,
            ' so the user is asked.
            If (CurrentDSPVersion < 2.3 And DspVersion >= 2.3) Or (CurrentDSPVersion >= 2.3 And DspVersion < 2.3) Or (CurrentDSPVersion < 2.5 And DspVersion >= 2.5) Or (CurrentDSPVersion >= 2.5 And DspVersion < 2.5) _
                OrElse (CurrentDSPVersion < 3 And DspVersion >= 3) Or (CurrentDSPVersion >= 3 And DspVersion < 3) _
                OrElse (tempS(1).Equals("48kHz") And amp.SampleRate = 96000) OrElse (tempS(1).Equals("96kHz") And amp.SampleRate = 48000) Then
                If MsgBox(message, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground) = MsgBoxResult.Yes Then
                    zapPresets = True
                Else
                    Exit Sub
                End If
            End If
        End If

        Dim progress As FirmwareJobProgress
        Dim progressDlg As New DownUpProgress
        progressDlg.TaskLabel.Text = "Sending new firmware to device...."
        progressDlg.Show(Me.TopLevelControl)
        ' The latency value is chosen from the rate in the selected name. A name with neither rate
        ' sends nothing.
        If FirmwareBox.SelectedItem.ToString.Contains("48kHz") Then
            amp.CommController.SetSNMPInt(amp.IPAddress, "1.3.6.1.4.1.2680.1.1.3.6.1.0", CNOIDs.StandardLatency48k)
        ElseIf FirmwareBox.SelectedItem.ToString.Contains("96kHz") Then
            amp.CommController.SetSNMPInt(amp.IPAddress, "1.3.6.1.4.1.2680.1.1.3.6.1.0", CNOIDs.StandardLatency96k)
        End If
        ' The queue is drained so the latency setting reaches the device before the download job
        ' starts.
        While Not amp.CommController.SetSNMPQueueEmpty
            Wait(5)
        End While
        ' The list position is turned back into the controller's file index through versionNums.
        amp.CommController.StartDownloadFirmware(versionNums(FirmwareBox.SelectedIndex))
        Dim stopNow As Boolean
        Dim startTime As DateTime = DateTime.Now
        progress = amp.CommController.GetJobProgress
        While progress.StatusCode = 0
            stopNow = False
            If progress.PercentDone <> progressDlg.ProgressBar.Value Then
                progressDlg.ProgressBar.Value = progress.PercentDone
                stopNow = True
            End If
            If Not progressDlg.ExplainLabel.Text.Equals(progress.StatusMessage) Then
                progressDlg.ExplainLabel.Text = progress.StatusMessage
                stopNow = True
            Else
                Dim checkTime As DateTime = DateTime.Now
                Dim elapsed As TimeSpan = checkTime.Subtract(startTime)
                If elapsed.TotalSeconds > GlobalFunctions.Timeout Then Exit While
            End If
            If stopNow Then Application.DoEvents()
            Wait(10)
            progress = amp.CommController.GetJobProgress
        End While
        ' Mono refuses to close a window while another window that is modal (this dialog) is the
        ' active one, so the window is disposed of as well.
        progressDlg.Close()
        progressDlg.Dispose()
        If progress.StatusCode <> 1 Then
            MsgBox("There was an error sending the new device firmware.")
            Me.Cursor = Cursors.Default
        Else
            ' The selected entry still maps to the file just sent, so its parsed name replaces the
            ' old label.
            Firmware.Text = NameFromFile(amp.CommController.GetFirmwareFileName(versionNums(FirmwareBox.SelectedIndex)))
            If FirmwareBox.SelectedItem.ToString.Contains("48kHz") Then
                amp.SampleRate = 48000
            ElseIf FirmwareBox.SelectedItem.ToString.Contains("96kHz") Then
                amp.SampleRate = 96000
            End If
            amp.Latency = IAmp.LatencyType.minimum
            amp.SetModeRate(False)
            MsgBox("New Firmware uploaded successfully. We will now restart the device to complete the update.")
            If TypeOf amp Is IIconyx Then
                Dim tempDevice As IIconyx = DirectCast(amp, IIconyx)
                tempDevice.Steering = True
                amp.UserGain.Value = 0.0
                amp.UserGain.PolarityInverted = False
                amp.UserGain.WriteAllValues()
                ' The unit is reset to a known state: gain 0, normal polarity, and input output 1
                ' set to 3. The queue is drained before unmuting and saving.
                amp.MainInputSelect.OutSelect(1) = 3
                amp.MainInputSelect.WriteAllValues()
                While Not amp.CommController.SetSNMPQueueEmpty
                    Wait(5)
                End While
                amp.SendMuteAllOff()
                amp.SendDACvolSave()
                Wait(1000)
            End If
            amp.TotalDelay = 0.0
            amp.SetDelays()
            amp.SendSaveDelayChipVals()
            While Not amp.CommController.SetSNMPQueueEmpty
                Wait(5)
            End While
            ' This dialog is shown only when presets are erased. Otherwise it is created but never
            ' shown, yet it still gets the restart text and Close below.
            Dim zapPresDlg As New DownUpProgress
            If zapPresets Then
                zapPresDlg = New DownUpProgress
                zapPresDlg.Text = "Removing DSP Presets...."
                zapPresDlg.TaskLabel.Text = "Removing incompatible DSP Presets. Please Wait."
                zapPresDlg.Show(Me)
                ' One pass per group of eight drivers, so 32 drivers gives i from 0 to 3. Each
                ' pass erases sectors 1 to 9, and on ICL models also sectors 11 to 19.
                For i As Byte = 0 To DirectCast(amp, IIconyx).Drivers / 8 - 1
                    amp.CommController.IconyxComm.DisableADC(amp.MACAddress(0), i)
                    amp.CommController.IconyxComm.SendCommand(amp.MACAddress(0), New Byte() {&HAA, i, 2, &HA0, &HCC}, False)
                    For x As Byte = 1 To 9
                        amp.CommController.IconyxComm.EraseDSPSector(amp.MACAddress(0), i, x)
                        Wait(300)
                        If amp.AmpModel.Contains("ICL") Then
                            amp.CommController.IconyxComm.EraseDSPSector(amp.MACAddress(0), i, x + 10)
                            Wait(100)
                        End If
                    Next x
                Next i
                ' The ADCs are turned back on for indices 0 to 3 whatever the driver count.
                For i As Byte = 0 To 3
                    amp.CommController.IconyxComm.EnableADC(amp.MACAddress(0), i)
                Next i
            End If
            zapPresDlg.Text = "Restarting Device...."
            zapPresDlg.TaskLabel.Text = "Restarting Device. Please Wait."
            Application.DoEvents()
            ' True only when the device came back online, answered with a system description, and
            ' its gain values could be read. Everything below that talks to the device depends on
            ' it.
            Dim waitForever As Boolean = ResetDSP()
            zapPresDlg.Close()
            If amp.AmpModel.Contains("IC") And TypeOf amp Is IIconyx And waitForever Then
                ' Versions below 8 get the output select rewritten after the restart.
                If ParseDouble(amp.DSPversion.Substring(1, 4)) < 8 Then
                    amp.MainInputSelect.OutSelect(1) = 3
                    amp.MainInputSelect.WriteAllValues()
                    While Not amp.CommController.SetSNMPQueueEmpty
                        Wait(5)
                    End While
                End If
                amp.SendDACvolSave()
                Dim curAmp As IIconyx = DirectCast(amp, IIconyx)
                curAmp.Steering = False
                ' Steering stays off while the event is set and the serial check runs, and is
                ' turned back on afterwards.
                DirectCast(curAmp, CIconyx).AutoResetEvent.Set()
                DirectCast(curAmp, CIconyx).CheckSerial()
                curAmp.Steering = True
                If amp.MutesOn(0) Then amp.SendMuteAllOff()
                ' After this step the input pad is on only for models containing "Square" and off
                ' for all others.
                If amp.InputPadOn Then
                    If Not amp.AmpModel.Contains("Square") Then
                        amp.SendTogglePad()
                    End If
                Else
                    If amp.AmpModel.Contains("Square") Then amp.SendTogglePad()
                End If
                Dim DSPWriteDlg As New DownUpProgress
                DSPWriteDlg.ProgressBar.Value = 0
                DSPWriteDlg.Text = "Saving default DSP values to Factory Preset(s)..."
                DSPWriteDlg.TaskLabel.Text = "Reading default DSP values..."
                DSPWriteDlg.Show(Me)
                Application.DoEvents()
                Dim mtxAvailable As New Threading.Semaphore(1, 1, "dummy Semaphore")
                Dim result As Boolean = False
                ' Reading the default DSP values is tried up to three times. If every try fails,
                ' nothing is written.
                For trynum As Integer = 1 To 3
                    result = amp.CommController.IconyxComm.ReadPresetDSPData(amp.IPAddress, mtxAvailable, ParseDouble(amp.DSPversion.Substring(1, 4)))
                    If result Then Exit For
                Next
                mtxAvailable.Dispose()
                If Not result Then
                    MsgBox("Could not retrieve DSP default values! Default presets cannot be written. Please try updating your DSP firmware again.")
                    Me.Cursor = Cursors.Default
                    DSPWriteDlg.Close()
                    Exit Sub
                End If
                Dim allAddresses As Boolean = True
                'this next line gets overwritten if it is ICL
                Dim PresetAddresses As Byte() = New Byte() {0}
                ' ICL models write and check several preset addresses, and other models write and
                ' check only address 0. Each set of attempts is tried up to three times until
                ' every address checks out.
                If amp.AmpModel.Contains("ICL") Then
                    For trynum As Integer = 1 To 3
                        DSPWriteDlg.TaskLabel.Text = "Writing Default DSP values to Factory Presets..."
                        DSPWriteDlg.ProgressBar.Value = 0
                        DSPWriteDlg.Refresh()
                        Application.DoEvents()
                        Dim microVersion As Double = 0.0
                        Try
                            ' If the micro version cannot be parsed it stays 0, so the shorter
                            ' address list without 30 is used.
                            microVersion = ParseDouble(amp.MicroCversion.Substring(1, 4))
                        Catch ex As Exception

                        End Try
                        If microVersion < 2.45 Then
                            PresetAddresses = {0, 1, 2, 3, 10, 11, 12, 13}
                        Else
                            PresetAddresses = {0, 1, 2, 3, 10, 11, 12, 13, 30}
                        End If
                        For I As Integer = 0 To PresetAddresses.Length - 1
                            amp.CommController.IconyxComm.WritePresetDSPData(amp.MACAddress(0), 0, PresetAddresses(I))
                            DSPWriteDlg.ProgressBar.Value = CInt(100 * (I + 1) / PresetAddresses.Length)
                            DSPWriteDlg.ProgressBar.Refresh()
                            Application.DoEvents()
                        Next I
                        DSPWriteDlg.TaskLabel.Text = "Checking Written Default DSP values"
                        DSPWriteDlg.ProgressBar.Value = 0
                        DSPWriteDlg.Refresh()
                        Application.DoEvents()
                        allAddresses = True
                        For I As Integer = 0 To PresetAddresses.Length - 1
                            ' The check stops at the first address that fails, and the outer loop
                            ' then writes all addresses again.
                            allAddresses = allAddresses And amp.CommController.IconyxComm.CheckPresetDSPData(amp.MACAddress(0), 0, PresetAddresses(I))
                            DSPWriteDlg.ProgressBar.Value = CInt(100 * (I + 1) / PresetAddresses.Length)
                            DSPWriteDlg.ProgressBar.Refresh()
                            Application.DoEvents()
                            If Not allAddresses Then Exit For
                        Next I
                        If allAddresses Then Exit For
                    Next trynum
                Else
                    For trynum As Integer = 1 To 3
                        DSPWriteDlg.TaskLabel.Text = "Writing Default DSP values to Preset 0..."
                        DSPWriteDlg.ProgressBar.Value = 0
                        DSPWriteDlg.Refresh()
                        Application.DoEvents()
                        amp.CommController.IconyxComm.WritePresetDSPData(amp.MACAddress(0), 0, 0)
                        DSPWriteDlg.ProgressBar.Value = 100
                        DSPWriteDlg.ProgressBar.Refresh()
                        Application.DoEvents()
                        DSPWriteDlg.TaskLabel.Text = "Checking Written Default DSP values"
                        DSPWriteDlg.ProgressBar.Value = 0
                        DSPWriteDlg.Refresh()
                        Application.DoEvents()
                        allAddresses = True
                        allAddresses = allAddresses And amp.CommController.IconyxComm.CheckPresetDSPData(amp.MACAddress(0), 0, 0)
                        DSPWriteDlg.ProgressBar.Value = 100
                        DSPWriteDlg.ProgressBar.Refresh()
                        Application.DoEvents()
                        If allAddresses Then Exit For
                    Next trynum
                End If
                If allAddresses Then
                    MsgBox("Default DSP values successfully written to Factory Preset(s).")
                    If MsgBox("Now that the DSP portion of your Factory Preset(s) have been written, would you like to also restore the Beam Steering portion?" & vbCrLf & vbCrLf & _
                              "WARNING: This should only be done if you feel that your Factory Preset(s) have been corrupted. It can be a time-consuming process and should not be stopped for any reason.", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Rewrite Factory Preset(s) Beam Steering?") = MsgBoxResult.Yes Then
                        ' The first matching case wins. If no case matches, the path is the
                        ' startup folder itself, reading it fails, and the empty list below
                        ' reports the error.
                        Dim presName As String = ""
                        Select Case True
                            Case amp.SpeakerModel.Contains("ICS")
                                presName = "\ICSquaredRPresets.fps"
                            Case amp.SpeakerModel.Contains("ICL-F") Or amp.SpeakerModel.Contains("ICLive")
                                presName = "\ICLiveRPresets.fps"
                            Case amp.SpeakerModel.Contains("ICL-LM")
                                presName = "\ICL-LM-RPresets.fps"
                            Case amp.SpeakerModel.Contains("ICR") Or amp.SpeakerModel.Contains("Iconyx")
                                presName = "\ICRPresets.fps"
                        End Select
                        Dim commandList As List(Of Byte()) = commandListFromFile(Application.StartupPath & presName)
                        If commandList.Count = 0 Then
                            MsgBox("Unable to successfully generate Factory Preset commands.")
                            DSPWriteDlg.Close()
                            DSPWriteDlg.Dispose()
                            DSPWriteDlg = Nothing
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                        DSPWriteDlg.Text = "Restoring Factory Beam Steering Preset(s)"
                        DSPWriteDlg.TaskLabel.Text = "Removing Factory Beam Steering Preset(s)"
                        DSPWriteDlg.ProgressBar.Value = 0
                        DSPWriteDlg.ProgressBar.Refresh()
                        Application.DoEvents()
                        amp.CommController.IconyxComm.DisableADC(amp.MACAddress(0), 0)
                        ' Addresses 10 to 29 also erase the sector ten higher, so 10 also erases
                        ' 20. Address 30 and addresses below 10 erase one sector only.
                        For Each adr As Byte In PresetAddresses
                            amp.CommController.IconyxComm.EraseFIRSector(amp.MACAddress(0), 0, adr, False)
                            If adr > 9 And adr < 30 Then amp.CommController.IconyxComm.EraseFIRSector(amp.MACAddress(0), 0, adr + 10, False)
                            DSPWriteDlg.ProgressBar.Value = CInt(100 * (Array.IndexOf(PresetAddresses, adr) + 1) / PresetAddresses.Count)
                        Next
                        amp.CommController.IconyxComm.EnableADC(amp.MACAddress(0), 0)
                        DSPWriteDlg.ProgressBar.Value = 100
                        DSPWriteDlg.ProgressBar.Refresh()
                        Application.DoEvents()
                        amp.CommController.IconyxComm.DisableADC(amp.MACAddress(0), 0)
                        DSPWriteDlg.TaskLabel.Text = "Loading Factory Preset(s) Beam Steering Data"
                        DSPWriteDlg.ProgressBar.Value = 0
                        DSPWriteDlg.Refresh()
                        Application.DoEvents()
                        Dim num As Integer = commandList.Count
                        Dim curNum As Integer = 0
                        For Each wrtMsg As Byte() In commandList
                            amp.CommController.IconyxComm.SendCommand(amp.MACAddress(0), wrtMsg, True)
                            ' Commands wait 350 ms on that bus type, or when the command is five
                            ' bytes with a fourth byte from &H80 to &H90. All others wait 50 ms.
                            If amp.CommController.IconyxComm.CobraBus Or (wrtMsg.Length = 5 AndAlso wrtMsg(3) >= &H80 AndAlso wrtMsg(3) <= &H90) Then
                                Wait(350)
                            Else
                                Wait(50)
                            End If
                            DSPWriteDlg.ProgressBar.Value = CInt(100 * curNum / num)
                            DSPWriteDlg.Refresh()
                            Application.DoEvents()
                            curNum += 1
                        Next
                        ' An empty command is sent after the last file command and before the ADC
                        ' is turned back on.
                        amp.CommController.IconyxComm.SendCommand(amp.MACAddress(0), New Byte() {}, False)
                        amp.CommController.IconyxComm.EnableADC(amp.MACAddress(0), 0)
                        MsgBox("Default Beam Steering values successfully written to Factory Preset(s).")
                    End If
                Else
                    MsgBox("Unable to successfully write default DSP values to Factory Preset(s). Please try updating unit again.")
                End If
                DSPWriteDlg.Close()
                DSPWriteDlg.Dispose()
                DSPWriteDlg = Nothing
            End If
            ' After a successful restart the button is disabled, and after a failed one it stays
            ' enabled so the user can try again.
            DownloadButton.Enabled = Not waitForever
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Reads one command per line as comma-separated hex bytes and skips lines starting with "#".
    ''' Tokens that do not parse are dropped, so "AA,01,zz,CC" gives {&amp;HAA, &amp;H01, &amp;HCC}.
    ''' A blank line adds an empty command, and any file error returns an empty list.
    ''' </summary>
    Private Function commandListFromFile(ByVal filename As String) As List(Of Byte())
        Try
            Dim lines() As String = System.IO.File.ReadAllLines(filename)
            Dim CurList As New List(Of Byte())
            For Each line As String In lines
                If line.StartsWith("#") Then Continue For
                Dim curCommand As New List(Of Byte)
                Dim bytes() As String = line.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                For Each byt As String In bytes
                    Try
                        curCommand.Add(Convert.ToByte(byt, 16))
                    Catch ex As Exception
                    End Try
                Next byt
                CurList.Add(curCommand.ToArray)
            Next line
            Return CurList
        Catch
            Return New List(Of Byte())
        End Try
    End Function
    ''' <summary>
    ''' Resets the DSP and waits for the device to come back, up to three times. It then rebuilds
    ''' the unit object and reads its model and gain. Any failure shows a message, restores the
    ''' cursor and returns False.
    ''' </summary>
    Private Function ResetDSP() As Boolean
        Me.Cursor = Cursors.WaitCursor
        For tryNum As Integer = 1 To 3
            amp.ResetDSP()
            Dim startTime As DateTime = DateTime.Now
            ' The 6 s wait counts toward the timeout, because startTime is taken before it.
            Wait(6000)
            Do While Not amp.CommController.DeviceOnline(amp.MACAddress(0))
                Dim checkTime As DateTime = DateTime.Now
                Dim elapsed As TimeSpan = checkTime.Subtract(startTime)
                If elapsed.TotalSeconds > GlobalFunctions.Timeout Then
                    MsgBox("Connection to the DSP has timed out. Please reconnect before proceeding.")
                    Me.Cursor = Cursors.Default
                    Return False
                End If
                Wait(500)
            Loop
            If TypeOf amp Is IIconyx Then Wait(4000)
            Dim IPaddress As String = ""
            For i As Integer = 1 To 45 'Checking IP for 45 seconds, even though it usually lasts longer.
                IPaddress = amp.CommController.GetDeviceIP(amp.MACAddress(0))
                If IPaddress <> "0.0.0.0" And IPaddress <> "" Then
                    Wait(1000)
                    amp.Alive = True
                    Exit For
                End If
                Wait(1000)
            Next
            Dim sysDescr As String() = amp.FetchSysDescr
            ' An empty description, or one made only of empty strings, counts as no answer. On the
            ' third such try the method gives up.
            If sysDescr.Length = 0 Then
                If tryNum = 3 Then
                    MsgBox("Failed to connect to device after reset. Please check network connectivity and try again.")
                    Me.Cursor = Cursors.Default
                    Return False
                Else
                    Wait(1000)
                End If
            Else
                Dim noStrings As Boolean = True
                noStrings = sysDescr.All(Function(curStr As String) curStr = "")
                If noStrings Then
                    If tryNum = 3 Then
                        MsgBox("Failed to connect to device after reset. Please check network connectivity and try again.")
                        Me.Cursor = Cursors.Default
                        Return False
                    Else
                        Wait(1000)
                    End If
                Else
                    Exit For
                End If
            End If
        Next
        ' The unit is rebuilt from what the device now reports, because new firmware can change
        ' the unit's type.
        Dim newAmp As IAmp = AmpFactory.CreateUnit(amp.MACAddress(0), amp.CommController)
        If amp.GetType() IsNot newAmp.GetType() Then
            'we changed models
            ' Its tile shows the new unit from here on, so its values are read first, as a drop
            ' onto a tile reads them.
            newAmp.pullAllValues(Nothing)
            ' The owner must be a SpeakerNetForm, or this cast throws. The amp field is swapped
            ' only after the owner has replaced the unit.
            DirectCast(Owner, SpeakerNetForm).ReplaceAmp(amp, newAmp)
            amp = newAmp
            ' A new object has no version data yet, so it is requested the same way as in the
            ' constructor.
            If TypeOf amp Is IIconyx Then
                DirectCast(amp, IIconyx).FetchMicroVersionAssemblyRev()
            Else
                amp.StartSerial(100)
                amp.SendStateReq()
            End If
        End If
        amp.ReadModel()
        Try
            ' A read failure here means the gain layout no longer matches the unit object, so the
            ' sync is ended and False is returned.
            amp.UserGain.ReadAllValues()
        Catch ex As Exception
            MsgBox("The updated firmware has a different DSP layout than the one previously loaded. For proper functionality, please restart DALROTO or delete this amplifier and re-scan for it on the network.")
            amp.RaiseSyncEnd()
            Me.Cursor = Cursors.Default
            Return False
        End Try

        Me.Cursor = Cursors.Default
        Return True
    End Function
    Private Sub ListAllCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListAllCheckBox.CheckedChanged
        ' Only a change made by the user while the box has focus reloads the list. Changes made in
        ' code are ignored.
        If ListAllCheckBox.Focused Then
            If ListAllCheckBox.Checked Then
                ListAllFirmwares()
            Else
                ListCompatibleFirmwares()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A zero or negative timeout returns at once.
    ''' </summary>
    Private Sub Wait(ByVal theTimeOut As Integer)
        If theTimeOut > 0 Then
            _waitHandle.WaitOne(theTimeOut, False)
        End If
    End Sub

End Class
