Imports RCData
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports System.ComponentModel

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form


#Region "-----Class Members-----"

#End Region

#Region "Events"
#End Region

#Region "Open Project"

    Private Function OpenProject(ByVal filename As String, ByVal is_default As Boolean) As Boolean ' Handles open button click event.

        Logic.StopCheckThreads()

        OpenProgress = New OpenWidgetProgress
        OpenProgress.Cursor = Cursors.WaitCursor
        OpenProgress.Show(Me)
        MainScreenSplit.Enabled = False

        OpenProgress.CurrentObjLabel.Text = "Reading Project File..."
        'This currentObjLabel is used for updating the progress form with things that have yet to occur but are about to occur and displays
        'what object is being operated on.
        OpenProgress.CurrentObjLabel.Refresh()

        If ReadFile(filename, is_default) = True Then

            OpenProgress.CurrentObjLabel.Text = "Clearing System..."
            OpenProgress.CurrentObjLabel.Refresh()

            ClearSystem()

            'Populate the background image.
            If Not backgroundImageRawData = "" Then
                Dim orgData() As Byte
                Dim memStream As System.IO.MemoryStream

                'Convert the Base64 encoded string back into the original binary data.
                orgData = System.Convert.FromBase64String(backgroundImageRawData)
                'Create a memory stream from the binary data and write the image into the picturebox.
                memStream = New System.IO.MemoryStream(orgData)
                memStream.Write(orgData, 0, orgData.Length)
                SystemGrouping.SetBackground(Image.FromStream(memStream))
                memStream.Close()
                memStream.Dispose()
            End If

            OpenProgress.CurrentObjLabel.Text = "Setting up networking..."
            OpenProgress.CurrentObjLabel.Refresh()

            Logic.SpeakerSystem.checkAssignedIPs(Logic.CommController)

            Logic.SpeakerSystem.EnforceGroupInUseAttribute()

            If Not is_default Then 'Skip this if we are loading a default, since the speaker system will be empty.
                push = True
                If CType(Logic.SpeakerSystem, RCData.CGroup).has_DeviceOnline AndAlso _AccessLevel = AccessLevel.DesignerLevel Then
                    Dim mismatch As New DataMismatchDialog
                    mismatch.Text = "DALROTO Project File Open"
                    mismatch.MainTextLabel.Text = "You have opened an existing DALROTO Project. Would you like to download this Project's parameter data to all connected devices?"
                    mismatch.OverwriteDSPButton.Text = "Download Project Data to Device(s)"
                    mismatch.ReadSettingsButton.Text = "Upload Project Data from Device(s)"

                    Dim response As DialogResult = mismatch.ShowDialog(Me)
                    If response = Windows.Forms.DialogResult.Cancel Then
                        MainScreenSplit.Enabled = True
                        OpenProgress.Close()
                        Application.DoEvents()
                        Logic.StartCheckThreads()
                        Return False
                    Else
                        push = response.Equals(DialogResult.Yes)
                        mismatch.Dispose()
                    End If
                End If 'speaker online

                If CType(Logic.SpeakerSystem, RCData.CGroup).has_Iconyx AndAlso push Then
                    'determine if Iconyx preset push.
                    Dim mismatch As New DataMismatchDialog
                    mismatch.Text = "DALROTO Project File Open"
                    mismatch.MainTextLabel.Text = "This Project contains Iconyx device(s) which may contain presets. Would you like to download presets from the project file to the device(s) or upload from them to the project?"
                    mismatch.OverwriteDSPButton.Text = "Download Preset Data to Device(s)"
                    mismatch.ReadSettingsButton.Text = "Upload Preset Data from Device(s)"

                    Do 'have to loop on this one in case person wants to go back, changes mind.
                        Dim response As DialogResult = mismatch.ShowDialog(Me)
                        If response = DialogResult.Yes Then
                            If MsgBox("WARNING – Downloading presets will take quite a long time. Please do not disconnect the network" & _
                                   " or power until the process has completed. Are you sure you want to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                push_Iconyx_presets = True
                                Exit Do
                            End If
                        Else
                            If response = DialogResult.Cancel Then
                                MainScreenSplit.Enabled = True
                                OpenProgress.Close()
                                Application.DoEvents()
                                Logic.StartCheckThreads()
                                Return False
                            Else 'do not overwrite presets
                                push_Iconyx_presets = False
                                Exit Do
                            End If
                        End If
                    Loop 'wait
                    mismatch.Dispose()
                End If

            End If

            OpenProgress.CurrentObjLabel.Text = "Setting up tree view..."
            OpenProgress.CurrentObjLabel.Refresh()

            SystemView.SuspendLayout()

            SystemView.RefreshSpeakers(Logic.SpeakerSystem, True)
            SystemView.RefreshSources(Logic.Sources, True)

            ClearNetworkNodes()
            SystemView.ResumeLayout()

            SystemGrouping.SuspendLayout()
            PopulateContainer(True)
            AddSystemGroup()
            SystemGrouping.ResumeLayout()

            Logic.SpeakerSystem.RaiseSyncStart()
            If push Then
                _PushWorker = New BackgroundWorker
                _PushWorker.WorkerSupportsCancellation = True
                _PushWorker.WorkerReportsProgress = True
                _PushWorker.RunWorkerAsync()
            Else
                _PullWorker = New BackgroundWorker
                _PullWorker.WorkerSupportsCancellation = True
                _PullWorker.WorkerReportsProgress = True
                _PullWorker.RunWorkerAsync()
            End If


            'Set the view mode for the grid control and set the Monitor Mode
            ConnectModeButton.Checked = False
            ControlModeButton.Checked = False
            MonitorModeButton.Checked = True
            RaiseEvent ViewModeChanged(MonitorModeButton.Text)

            'Set the GUI elements accordingly...
            Select Case _AccessLevel
                Case AccessLevel.DesignerLevel
                    'Set the Forms' GUI elements to the correct appearance for the Designer Access level.
                    SetDesignerMode()

                Case AccessLevel.OperatorLevel
                    'Set the Forms' GUI elements to the correct appearance for the Operator Access level.
                    SetOperatorMode()

                Case AccessLevel.SupervisorLevel
                    'Set the Forms' GUI elements to the correct appearance for the Supervisor Access level.
                    SetSupervisorMode()

            End Select

            'Set the new text for the main form and the current file global string.
            Me.Text = "DALROTO -- [" & filename & "]"
            currentFileName = filename

            OpenProgress.Text = "Syncing..."
            OpenProgress.CurrentObjLabel.Text = "Syncing to system. Please wait..."
            OpenProgress.ObjectProgress.Visible = False
            OpenProgress.ObjectProgress.Value = 0
            OpenProgress.Refresh()
            Application.DoEvents()

            Wait(2000)
            Try
                Dim start As DateTime
                Dim amps As Integer = Logic.SpeakerSystem.GetTotalAmps
                start = DateTime.Now
                While Logic.SpeakerSystem.Syncing
                    Application.DoEvents()
                    Wait(100)
                    If (DateTime.Now - start).TotalSeconds > 8 * amps Then 'time should be based on # of devices
                        Exit While
                    End If
                End While
                start = DateTime.Now
                While Not Logic.CommController.SetSNMPQueueEmpty
                    Application.DoEvents()
                    Wait(100)
                    If (DateTime.Now - start).TotalSeconds > 10 * amps Then 'time should be based on # of devices
                        Exit While
                    End If
                End While
            Catch ex As Exception
                'we don't want to prevent the system from operating because of a sync fail.
            End Try
            Logic.SpeakerSystem.RegisterVariables()
        End If 'reading file

        MainScreenSplit.Enabled = True
        OpenProgress.Close()
        Application.DoEvents()
        Logic.StartCheckThreads()

    End Function 'OpenProject

    Private Function ReadFile(ByVal filename As String, ByVal is_default As Boolean) As Boolean
#Region "Local Variables"

        Dim xmlFile As XmlTextReader = New XmlTextReader(filename)
        xmlFile.XmlResolver = Nothing
        Dim level As AccessLevel
        Dim levelString As String
        Dim all_sources As ICollection(Of RCData.CSource) = New List(Of RCData.CSource)
        Dim all_speakers As IGroup = New CGroup()

#End Region

        Try
            Do While xmlFile.Read()

                Select Case xmlFile.Name
                    Case "Level"
                        'parse the Access level reached:
                        levelString = xmlFile.ReadString
                        If Not enforceSignInLevel Then
                            Select Case levelString
                                Case "Designer"
                                    level = AccessLevel.DesignerLevel
                                Case "Operator"
                                    level = AccessLevel.OperatorLevel
                                Case "Supervisor"
                                    level = AccessLevel.SupervisorLevel
                                Case Else
                                    'this should never happen
                                    level = AccessLevel.SupervisorLevel
                            End Select
                        Else
                            level = _AccessLevel
                        End If
                    Case "Group"
                        xmlFile.MoveToFirstAttribute()
                        If xmlFile.Value.Equals("Speaker System") Or xmlFile.Value.Equals("All Loudspeakers") Then
                            xmlFile.Read()
                            all_speakers.ReadProjectStats(xmlFile) 'this will read the speaker label
                        End If
                    Case "Source"
                        Dim new_source As New CSource
                        CType(new_source, CAmp).CommController = Logic.CommController
                        new_source.ReadProjectStats(xmlFile)
                        If Logic.CommController.DeviceOnline(new_source.MACAddress(0)) Then
                            new_source.IPAddress = Logic.CommController.GetDeviceIP(new_source.MACAddress(0))
                            new_source.Alive = True
                        Else
                            new_source.Alive = False
                        End If
                        all_sources.Add(new_source)
                    Case "BackgroundImage"
                        'get the background info:
                        Do While Not xmlFile.NodeType = XmlNodeType.EndElement
                            Select Case xmlFile.Name
                                Case "filename"
                                    backgroundImageFilename = xmlFile.ReadString
                                    If Not backgroundImageFilename = "" Then
                                        Try
                                            SystemGrouping.SetBackground(Image.FromFile(backgroundImageFilename))
                                        Catch
                                            ' do nothing here; the image will not be read in, but the data will still be saved.
                                        End Try
                                    End If
                                Case "rawdata"
                                    Try 'in case no data present
                                        backgroundImageRawData = xmlFile.ReadString
                                    Catch ' no data present.
                                    End Try
                            End Select
                            xmlFile.Read()
                        Loop
                End Select
            Loop
            xmlFile.Close()
            Logic.InitializeDeviceCollections(all_speakers, all_sources) 'to re-allocate to comm controller
            _AccessLevel = level
        Catch ex As Exception
            MsgBox("Error reading from file." + vbNewLine + "Msg: " + ex.Message, MsgBoxStyle.MsgBoxSetForeground)
            If Not xmlFile.Equals(Nothing) Then
                xmlFile.Close()
            End If
            Return False
        End Try
        Return True
    End Function

    Dim WithEvents _PushWorker, _PullWorker As BackgroundWorker

    Private Sub _PushWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _PushWorker.DoWork
        Try
            Logic.SpeakerSystem.pushAmpValues(push_Iconyx_presets)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub _PushWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _PushWorker.RunWorkerCompleted
        _PushWaitHandle.Set()
    End Sub

    Private Sub _PullWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _PullWorker.DoWork
        Logic.SpeakerSystem.pullAmpValues(push_Iconyx_presets)
    End Sub

    Private Sub _PullWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _PullWorker.RunWorkerCompleted
        _PullWaitHandle.Set()
    End Sub

#End Region


    Private Sub SetProjectDirty()
        If Me.Text.EndsWith("*") Then
            Return
        Else
            Me.Text &= "*"
        End If
    End Sub

    Private Sub ViewModeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectModeButton.Click, ControlModeButton.Click, MonitorModeButton.Click
        Dim caller As ToolStripButton = CType(sender, ToolStripButton)
        If caller IsNot Nothing Then
            RaiseEvent ViewModeChanged(caller.Text)
        End If


        If caller Is ConnectModeButton Then
            ConnectModeButton.Checked = True
            ControlModeButton.Checked = False
            MonitorModeButton.Checked = False
        ElseIf caller Is ControlModeButton Then
            ConnectModeButton.Checked = False
            ControlModeButton.Checked = True
            MonitorModeButton.Checked = False
        ElseIf caller Is MonitorModeButton Then
            ConnectModeButton.Checked = False
            ControlModeButton.Checked = False
            MonitorModeButton.Checked = True
        End If


        SystemGrouping.ViewModeChanged(caller.Text)

    End Sub

    Private Sub ConnectModeButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectModeButton.CheckedChanged
        If ConnectModeButton.Checked Then
            ConnectModeButton.Image = My.Resources.connect_button_on
        Else
            ConnectModeButton.Image = My.Resources.connect_button_off
        End If
    End Sub

    Private Sub ControlModeButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlModeButton.CheckedChanged
        If ControlModeButton.Checked Then
            ControlModeButton.Image = My.Resources.control_button_on
        Else
            ControlModeButton.Image = My.Resources.control_button_off
        End If
    End Sub

    Private Sub MonitorModeButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonitorModeButton.CheckedChanged
        If MonitorModeButton.Checked Then
            MonitorModeButton.Image = My.Resources.supervise_button_on
        Else
            MonitorModeButton.Image = My.Resources.supervise_button_off
        End If
    End Sub

    Private Sub PreferencesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem.Click
        HandlePreferences()
    End Sub

    Private Sub ShowIconyxPreferences()
        HandlePreferences(4)
    End Sub
    Private Sub HandlePreferences(Optional ByVal StartTab As Integer = 0)
        Dim wndPref As New PreferencesMenu(Logic.CommController)
        wndPref.PrefsTabs.SelectedIndex = StartTab
        If wndPref.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Logic.SpeakerSystem.SetPowerOnDelay(MainPreferences.PowerOnDelay)
            Logic.CommController.StopComm()
            Logic.InitializeComm(MainPreferences)
            Logic.CommController.StartComm()
            Logic.ExternalCommController.StopComm()
            Logic.SpeakerSystem.checkAssignedIPs(Logic.CommController)
            Logic.SpeakerSystem.SetDefaultRelayOn(MainPreferences.DefaultFaultOn)
            For Each obj As Control In SystemGrouping.Controls
                If TypeOf obj Is Amp Then
                    If CType(obj, Amp).myAmp.AmpModel.Contains("IC") Then CType(obj, Amp).ApplyIconyxOptions(MainPreferences.BeamWare2Settings)
                    CType(obj, Amp).SyncSideData()
                End If
            Next
            SysTrayIcon.Visible = MainPreferences.SysTrayEnabled
            MainPreferences.WritePrefs()
            Me.Cursor = Cursors.Default
            CheckCommSettingsOK()
        End If
        wndPref.Dispose()
    End Sub

#Region "Background Image"
    Private Sub LoadImageItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadImageItem.Click
        Dim dlg As New OpenFileDialog
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        dlg.Title = "Select an image file..."
        dlg.Filter = "Image Files (jpg, bmp, gif)|*.jpg; *.jpeg; *.bmp; *.gif|jpegs|*.jpg;*.jpeg|bitmaps|*.bmp|gifs|*.gif"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim fn As String = dlg.FileName

            Dim fstrm As FileStream
            Dim orgimg As Image
            Dim memStream As System.IO.MemoryStream

            Try
                ' *** Begin Writing Filename
                fstrm = New FileStream(fn, FileMode.Open, FileAccess.Read)
                SystemGrouping.SetBackground(Image.FromStream(fstrm))
                fstrm.Close()
                fstrm.Dispose()

                'convert the background image into a memory stream and store the raw data in a var.
                orgimg = Image.FromFile(fn)
                'create a memory stream and write the image data to it.
                memStream = New System.IO.MemoryStream
                'Write the image to the memory stream.
                orgimg.Save(memStream, orgimg.RawFormat)
                'Convert resultant stream into base64 encoding and store as a string.
                backgroundImageRawData = Convert.ToBase64String(memStream.ToArray)
                'Release resources.
                memStream.Dispose()
                orgimg.Dispose()
                ClearImageItem.Enabled = True
                backgroundImageFilename = fn
                ' *** End Writing Filename

            Catch ex As Exception
                MsgBox("There was an error attempting to load your file.", MsgBoxStyle.MsgBoxSetForeground)
            End Try
        End If
        dlg.Dispose()
    End Sub

    Private Sub ClearImageItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearImageItem.Click
        'set imagepath back to default.
        SystemGrouping.ClearBackground()
        ClearImageItem.Enabled = False
    End Sub

#End Region

#Region "========== Password Protect Menu Code =========="

    Private Sub PasswordToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordToolStripMenuItem.Click ' Handles the password click event.

        ' Opens the password protection menu.
        Dim frmPassword As New PasswordProtect(Me, Logic.SpeakerSystem)
        frmPassword.ShowDialog()

        ' Get rid of it in memory for the garbage collector (GC).
        frmPassword.Dispose()

    End Sub

#End Region

#Region "========== About DALROTO Menu Code =========="

    Private Sub AboutDALROTOToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutDALROTOToolStripMenuItem.Click ' Handles the about button click event.

        ' Open the about form. 
        AboutDALROTO.ShowDialog()

    End Sub

#End Region


#Region "======= VIEW LOG MENU ======"

    Private Sub ViewLogMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLogMenuItem.Click
        ViewLog()
    End Sub

    Private Sub LogQueueTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogQueueTimer.Tick
        LogQueueTimer.Enabled = False
        LogQueueTimer.Tag = "Running"
        Dim entry As String = ""
        Dim count As Integer = 0
        While GlobalFunctions.LogQueue.Count > 0 And count < 3
            entry = GlobalFunctions.LogQueue.Peek
            If WriteToLog(entry) Then
                GlobalFunctions.LogQueue.Dequeue()
                count = 0
            Else
                count += 1
            End If
        End While
        If count >= 3 Then
            MsgBox("Writing to log file failed after " & count.ToString & " tries." + vbNewLine + "Message: " + entry, MsgBoxStyle.MsgBoxSetForeground)
        End If
        LogQueueTimer.Tag = "Waiting"
        LogQueueTimer.Enabled = True
    End Sub

    Private Function WriteToLog(ByVal StringToLog As String) As Boolean
        Try
            File.AppendAllText(GlobalFunctions.logfile, StringToLog + vbNewLine)
            Return True
        Catch ex As Exception
            MsgBox("Error adding new entry to log file." + vbNewLine + ex.Message, MsgBoxStyle.MsgBoxSetForeground)
            Return False
        End Try
    End Function

    Private Sub LogAmpTemps(ByRef group As RCData.IGroup)
        Dim ObjectCount As Integer = group.ObjectCount
        For i As Integer = 0 To ObjectCount - 1
            Dim ob As IAdjustable = group.Item(i)
            If TypeOf ob Is IAmp Then
                Dim amp As IAmp = CType(ob, IAmp)
                If Not TypeOf amp Is IIconyx Then
                    GlobalFunctions.Log("Amp '" + amp.Name + "' (" + amp.MACAddress(0) + ") has a temperature of " + amp.Temperature.ToString + "F.")
                Else 'is iconyx
                    Dim msg As String = "Amp '" + amp.Name + "' (" + amp.MACAddress(0) + ") has temperatures of ["
                    For j As Integer = 0 To CInt(CType(amp, IIconyx).Drivers / 8 - 1)
                        msg += j.ToString + ": " + CStr(CType(amp, IIconyx).Temperatures(j)) + "F"
                        If j + 1 <= CType(amp, IIconyx).Drivers / 8 - 1 Then
                            msg += ", "
                        End If
                    Next
                    msg += "]"
                    GlobalFunctions.Log(msg)
                End If
            ElseIf TypeOf ob Is IGroup Then
                LogAmpTemps(CType(ob, IGroup))

            End If
        Next

    End Sub

    Private Sub LogAmpTempsTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogAmpTempsTimer.Tick
        LogAmpTemps(Logic.SpeakerSystem)
    End Sub

#End Region

End Class
