' A dialog that lists microcontroller firmware hex files from the MicroC_Firmware folder under the
' startup path and downloads the chosen one to the amp through IAmp. The constructor marks the amp
' as updating and prepares communication; Load fills in the amp details and builds the
' compatible-file list. DownloadButton_Click checks the choice and starts the download, while amp
' events drive the progress window and the post-update steps. The shared fields successfulCols and
' success carry results to FormClosing and FormClosed. FormClosing clears Updating and stops
' serial, and FormClosed resets and waits for an Iconyx array after a successful update.
Option Explicit On


Imports RCData
Imports System.IO

Public Class UpdateMicroFirmware
    ''' <summary>
    ''' Declared WithEvents so the Handles amp.* methods below receive the amp's progress, finish,
    ''' version and startup events.
    ''' </summary>
    Private WithEvents amp As IAmp
    Private progress As New DownUpProgress
    Private success As Boolean = False

    ''' <summary>
    ''' Holds the dipUpDown value of each column whose erase-and-update reached "Success".
    ''' FormClosing compares it against all column indices.
    ''' </summary>
    Private successfulCols As New List(Of Integer) 'Keeps track of successful cols
    ''' <summary>
    ''' Nothing in this class ever calls Set, so WaitOne always runs to its timeout, and Wait acts
    ''' as a fixed blocking delay.
    ''' </summary>
    Private _waitHandle As New Threading.AutoResetEvent(False)

    Public Sub New(ByRef _amp As IAmp)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.amp = _amp
        ' Stays true for the dialog's lifetime and is cleared in FormClosing, unless that close is
        ' cancelled.
        amp.Updating = True

        CType(amp.MainInputSelect, IAttribute).ReadAllValues()

        'Check for an aes amp/array - prevent update if dsp code < 2.27
        If TypeOf amp Is RCData.IIconyx Then
            Me.dipLabel.Visible = True
            Me.dipUpDown.Visible = True

            ' An AES/EBU amp whose board 0 is not a new board cannot start a download at all.
            If amp.AESEBU(False) And Not CType(amp, IIconyx).IsNewBoard(0) Then
                Me.DownloadButton.Enabled = False
            End If

            CType(amp, IIconyx).FindSlaves()

            'Get firmware list for all iconyx boards
            CType(amp, IIconyx).FetchMicroVersionAssemblyRev()
        Else
            ' Non-Iconyx amps get serial polling started here; StopSerial in FormClosing ends it.
            amp.StartSerial(100)
        End If

    End Sub

    Private Sub UpdateMicroFirmware_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim allColsUpdated As Boolean = True

        If TypeOf Me.amp Is IIconyx Then

            With CType(Me.amp, IIconyx)
                ' Each column is 8 drivers, so 24 drivers gives columns 0 to 2.
                For i As Integer = 0 To ((.Drivers / 8) - 1)
                    If Not successfulCols.Contains(i) Then
                        allColsUpdated = False
                    End If
                Next

                ' The prompt appears only when at least one column, but not every column, was
                ' updated and the array has more than one column. With nothing updated, the form
                ' closes without asking.
                If Not allColsUpdated And successfulCols.Count <> 0 Then
                    If CInt(.Drivers / 8) > 1 Then
                        If MsgBox("You didn't update all of the columns in your array! Are you sure you want to finish?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                            ' Cancelling exits before Updating is cleared, so the amp stays in
                            ' updating mode while the form remains open.
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If
            End With

        End If
        
        Me.amp.Updating = False
        Me.amp.StopSerial()
    End Sub

    Private Sub UpdateMicroFirmware_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.IP.Text = Me.amp.IPAddress
        ' MACProper returns Nothing for anything but 12 characters, which leaves the label empty.
        Me.MAC.Text = MACProper(Me.amp.MACAddress(0))
        Me.Firmware.Text = Me.amp.AmpModel & " " & Me.amp.MicroCversion
        Dim ret As Integer
        ret = Me.amp.SendStateReq()
        ' Blocks the UI thread 200 ms after the state request before the version is read for the
        ' list.
        Me.Wait(200)
        Me.ListCompatibleFirmwares()
    End Sub

    ''' <summary>
    ''' Fills FirmwareBox with display names such as "PF1200R v1.40", built from matching file
    ''' names. For Iconyx and CPMxv105 amps, only files in the same major-version band as the
    ''' current version are kept.
    ''' </summary>
    Private Sub ListCompatibleFirmwares()
        Me.FirmwareBox.Items.Clear()
        Dim CurrentVersion As Double
        ' A version like "v1.32" yields "1.32" from Substring(1, 4). If the version is empty or
        ' unparsable and the user proceeds, CurrentVersion stays 0, which the band check below
        ' accepts for every file.
        If Me.amp.MicroCversion.Length = 0 Then
            If MsgBox("The current microcontroller version of your amplifier couldn't be determined. Proceed anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If
        ElseIf Not TryParseDouble(Me.amp.MicroCversion.Substring(1, 4), CurrentVersion) Then
            If MsgBox("The current microcontroller version of your amplifier couldn't be determined. Proceed anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Dim AmpModelString As String = Me.amp.AmpModel
        ' "PF1-200R" becomes "PF1200R"; ICL models keep their hyphens. Files are then matched with
        ' Contains on the full path.
        AmpModelString = AmpModelString.Replace("16/8", "")
        If Not AmpModelString.Contains("ICL") Then
            AmpModelString = AmpModelString.Replace("-", "")
        End If

        Dim rawName As String
        Dim i As Integer
        Dim BitVer As Double

        If Not Directory.Exists(Application.StartupPath & "\MicroC_Firmware") Then
            Directory.CreateDirectory(Application.StartupPath & "\MicroC_Firmware")
        End If

        Dim FirmwareList() As String = Directory.GetFiles(Application.StartupPath & "\MicroC_Firmware")
        Dim file As String
        For Each file In FirmwareList
            Try
                If file.Contains(AmpModelString) Then
                    rawName = Path.GetFileName(file)
                    ' Drops the four-character ".hex" extension.
                    rawName = rawName.Substring(0, rawName.Length - 4)

                    i = 1
                    ' Walks back over trailing digits and dots. For "PF1200Rv1.40" it passes 0, 4,
                    ' ., 1 and stops on 'v' with i = 5.
                    While Char.IsDigit(rawName(rawName.Length - i)) Or rawName(rawName.Length - i) = "."c
                        i += 1
                    End While

                    ' Inserts a space before the 'v', giving "PF1200R v1.40". DownloadButton_Click
                    ' removes it again, and OKToDownload splits on it.
                    rawName = rawName.Insert(rawName.Length - i, " ")
                    If Not TypeOf Me.amp Is IIconyx And Not TypeOf amp Is RCData.CPMxv105 Then
                        Me.FirmwareBox.Items.Add(rawName)
                    Else
                        ' After the insert, the string is one character longer, so Length - i + 1
                        ' points just past the 'v', and the four characters read are "1.40".
                        BitVer = ParseDouble(rawName.Substring((rawName.Length - i + 1), 4))
                        'Verify that the new firmware is compatible with the bitstream.
                        If (BitVer < 2 And CurrentVersion < 2) Or (BitVer >= 2 And CurrentVersion >= 2 And BitVer < 4 And CurrentVersion < 4) _
                        Or (BitVer >= 4 And CurrentVersion >= 4 And BitVer < 6 And CurrentVersion < 6) Or (BitVer >= 6 And CurrentVersion >= 6) _
                        Or CurrentVersion = 0 Then
                            Me.FirmwareBox.Items.Add(rawName)
                        End If
                    End If
                End If
            Catch

            End Try
        Next

    End Sub

    Private Function MACProper(ByVal MACRaw As String) As String
        If Not MACRaw.Length = 12 Then Return Nothing
        ' "001122AABBCC" becomes "00:11:22:AA:BB:CC".
        Return MACRaw.Substring(0, 2) & ":" & _
                MACRaw.Substring(2, 2) & ":" & _
                MACRaw.Substring(4, 2) & ":" & _
                MACRaw.Substring(6, 2) & ":" & _
                MACRaw.Substring(8, 2) & ":" & _
                MACRaw.Substring(10, 2)
    End Function

    Private Sub DownloadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadButton.Click
        ' Hides any progress window left from an earlier download before the new attempt starts.
        Me.progress.Hide()
        If Me.FirmwareBox.SelectedIndex < 0 Then
            MsgBox("Please select a firmware to download.")
        Else
            ' Rebuilds the file path from the display name, so "PF1200R v1.40" maps to
            ' "PF1200Rv1.40.hex".
            Dim filename As String = Application.StartupPath & "\MicroC_Firmware\" & Me.FirmwareBox.SelectedItem.ToString.Replace(" ", "") & ".hex"
            'Check for File Existence And Show Warning
            If Not File.Exists(filename) Then
                MsgBox("The selected firmware file could not be found.")
            ElseIf Me.OKToDownload(Me.FirmwareBox.SelectedItem.ToString) Then
                Me.Cursor = Cursors.WaitCursor
                ' The form stays disabled until FinishProcess sees a recognised result and
                ' re-enables it.
                Me.Enabled = False
                Me.progress.Show(Me)
                ' The branch is chosen by "IC" in the model string, not by type. The dipUpDown
                ' value tells the Iconyx call which column's board to write.
                If Me.amp.AmpModel.Contains("IC") Then
                    CType(Me.amp, IIconyx).DownloadHexFile(filename, EraseData.Checked, CByte(Me.dipUpDown.Value))
                    Me.Wait(500)
                    CType(Me.amp, IIconyx).FetchMicroVersionAssemblyRev()
                Else
                    Me.amp.DownloadHexFile(filename, EraseData.Checked)
                    Me.Wait(500)
                    Me.amp.SendStateReq()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the version as the second space-separated token of the display name, for example
    ''' "v1.40". A PF1-200R at v1.32 may only be sent v1.32 again. For "IC" models, the code rejects
    ''' ICR and IC16/8R models below 1.68 and requires the same 2/4/6 band as the list filter. Any
    ''' exception asks the user instead.
    ''' </summary>
    Private Function OKToDownload(ByVal FileListName As String) As Boolean
        Dim FileListNameSplit() As String = FileListName.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
        Dim UpdateVer As String = FileListNameSplit(1)

        If Me.amp.MicroCversion.Equals("v1.32") And Me.amp.AmpModel.Equals("PF1-200R") Then
            If Not UpdateVer.Equals(Me.amp.MicroCversion) Then ' Don't permit update.
                MsgBox("I'm sorry, but the Microcontroller firmware cannot be updated to this version.")
                Return False
            End If
        End If

        If Me.amp.AmpModel.Contains("IC") Then
            Try
                If (ParseDouble(Me.amp.MicroCversion.Substring(1, 4)) < 1.68) And (Me.amp.AmpModel.StartsWith("ICR") Or Me.amp.AmpModel.StartsWith("IC16/8R")) Then
                    MsgBox("I'm sorry, but the Microcontroller firmware cannot be updated to this version.")
                    Return False
                Else
                    Dim cur As Double = ParseDouble(UpdateVer.Substring(1, 4))
                    Dim Cver As Double = ParseDouble(Me.amp.MicroCversion.Substring(1, 4))

                    ' The three boundary checks together require the same band. For example, a
                    ' current version of 1.90 and a file version of 2.05 fail here at the 2
                    ' boundary.
                    If Not ((cur < 2 And Cver < 2) Or (cur >= 2 And Cver >= 2)) Then
                        MsgBox("I'm sorry, but the Microcontroller firmware cannot be updated to this version.")
                        Return False
                    End If
                    If Not ((cur < 4 And Cver < 4) Or (cur >= 4 And Cver >= 4)) Then
                        MsgBox("I'm sorry, but the Microcontroller firmware cannot be updated to this version.")
                        Return False
                    End If
                    If Not ((cur < 6 And Cver < 6) Or (cur >= 6 And Cver >= 6)) Then
                        MsgBox("I'm sorry, but the Microcontroller firmware cannot be updated to this version.")
                        Return False
                    End If
                End If
            Catch
                Return MsgBox("There was an error determining whether you can download this firmware. Continue anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Copies each progress report from the amp straight onto the progress window.
    ''' </summary>
    Private Sub ReportProgress(ByVal percent As Integer, ByVal state As String) Handles amp.ReportMicroProgress
        Me.progress.TaskLabel.Text = state
        Me.progress.ProgressBar.Value = percent
        Me.progress.Refresh()
    End Sub

    Private Sub FinishProcess(ByVal result As String) Handles amp.ReportMicroFinished
        ' Only these results act; any other string from the amp leaves the form untouched.
        If result.Equals("Success") Or result.Contains("Fail") Or result.Equals("Invalid File") Then
            Me.progress.TaskLabel.Text = result
            Me.progress.Refresh()
            Me.Enabled = True
            If result.Equals("Success") And Me.EraseData.Checked Then 'If erase is not checked, we get an "App Started" after several seconds. If erased, we don't
                If Me.amp.AmpModel.Contains("IC") Then
                    Me.Wait(4000) 'waits for the board to startup - need this for amp to manage the serial port
                    ' Wait for data or timeout after 30 seconds
                    Dim assemblyRevBytes As Byte() = New Byte(-1) {}
                    Dim stopTime As DateTime = DateTime.Now()
                    ' After the 4 s startup pause, this polls every 500 ms for up to about 30 s
                    ' until the assembly revision for this MAC and column comes back non-empty.
                    While assemblyRevBytes.Length = 0 And (DateTime.Now() - stopTime).TotalSeconds < 30
                        Me.Wait(500)
                        assemblyRevBytes = Me.amp.CommController.IconyxComm.FetchMicroC_AssemblyRev(Me.amp.MACAddress(0), CByte(Me.dipUpDown.Value))
                    End While

                    CType(Me.amp, IIconyx).FetchMicroVersionAssemblyRev()
                    Me.Firmware.Text = Me.amp.AmpModel & " " & Me.amp.MicroCversion
                    Me.progress.Hide()
                    ' Writes the routing back to the reflashed board; it was read in the
                    ' constructor. The DAC volume is saved next.
                    Me.amp.MainInputSelect.WriteRouter()
                    Me.amp.SendDACvolSave()
                    successfulCols.Add(CInt(Me.dipUpDown.Value))
                    Me.Cursor = Cursors.Default
                End If
                ' Set for any erased "Success", including non-IC models, but FormClosed only acts
                ' on it for Iconyx amps.
                Me.success = True
            Else
                ' Also reached for "Success" without erase: after a 2 s pause, the progress window
                ' hides and no message is shown.
                Me.Wait(2000)
                Me.progress.Hide()
                Me.Cursor = Cursors.Default
                'update form showing that firmware cannot be updated
                If result.Equals("Invalid File") Then
                    MsgBox("The file you attempted to load failed a validity check.")
                ElseIf result.Contains("Fail") Then
                    MsgBox("Your attempt to update the firmware failed with reason: " & result)
                End If
            End If
        End If
    End Sub

    Private Sub gotMicroC() Handles amp.GotMicroCversion
        ' Amp events may be raised off the UI thread, so the handler re-enters itself through
        ' Invoke before touching controls.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf Me.gotMicroC))
        Else
            Me.Firmware.Text = Me.amp.AmpModel & " " & Me.amp.MicroCversion
            Me.Firmware.Refresh()
        End If
    End Sub

    Private Sub AmpAppCodeStarted() Handles amp.StartedUp
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf Me.AmpAppCodeStarted))
        Else
            ' Reacts only after an erased download reported "Success", since FinishProcess wrote
            ' that label text.
            If Me.progress.TaskLabel.Text = "Success" And Me.EraseData.Checked Then
                Me.Firmware.Text = Me.amp.MicroCversion
                Me.amp.SendDACvolSave()
                Me.progress.Hide()
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub Wait(ByVal theTimeOut As Integer)
        If theTimeOut > 0 Then
            ' Blocks the calling thread, usually the UI thread, for the full timeout; zero or
            ' negative values return at once.
            Me._waitHandle.WaitOne(theTimeOut, False)
        End If
    End Sub

    Private Sub UpdateMicroFirmware_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosed
        ' After a successful Iconyx update, this resets the DSP and then shows a restart bar for
        ' 100 steps of 100 ms, about 10 s. DoEvents keeps that bar painting while the loop blocks.
        If TypeOf Me.amp Is IIconyx And Me.success = True Then
            Me.amp.ResetDSP()

            Dim msg As New DownUpProgress
            msg.Text = "Restarting Array..."
            msg.TaskLabel.Text = "Restarting your array..."
            msg.Show(Me)

            For i As Integer = 1 To 100
                Me.Wait(100)
                msg.ProgressBar.Value = i
                Application.DoEvents()
            Next
            msg.Close()
        End If
    End Sub

    Private Sub UpdateMicroFirmware_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If TypeOf Me.amp Is IIconyx Then
            With CType(Me.amp, IIconyx)
                ' Only arrays with more than 8 drivers, that is, more than one column, get the
                ' per-column version summary. Empty versions show as "Unknown".
                If .Drivers > 8 Then
                    Dim CurrentVersions As String = "Current Microcontroller Firmware Revisions in your Array:" & vbCrLf & vbCrLf
                    For i As Integer = 0 To ((.Drivers / 8) - 1)
                        If i <> 0 Then
                            CurrentVersions &= vbCrLf
                        End If
                        If CType(Me.amp, CIconyx).MicroCVersion(i) <> "" Then
                            CurrentVersions &= "Column " & i.ToString & ": " & CType(Me.amp, CIconyx).MicroCVersion(i)
                        Else
                            CurrentVersions &= "Column " & i.ToString & ": Unknown"
                        End If
                    Next
                    MsgBox(CurrentVersions)
                End If
            End With
        End If
    End Sub

End Class
