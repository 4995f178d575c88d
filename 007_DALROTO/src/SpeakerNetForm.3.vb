Imports System.IO

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

#Region "Plugin comm"

    Private Sub StartPipe()
        Try
            ' The pipe is created with the default of one server instance. A second instance with
            ' the same name throws, which usually means another copy is already running.
            MainPipe = New System.IO.Pipes.NamedPipeServerStream("DALROTO", IO.Pipes.PipeDirection.InOut)
            PipesRunning = True
            Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf MessagePump, Nothing)
        Catch ex As Exception
            MsgBox("There was a problem starting the SysTune plugin." & vbCrLf & vbCrLf & "Please check that another DALROTO instance is not running in Task Manager or restart your computer.", MsgBoxStyle.MsgBoxSetForeground)
        End Try
    End Sub

    Private Sub CheckSysTuneAttach()
        Dim Arg_Attach As String = "-attach="
        If My.Application.CommandLineArgs.Count > 0 Then
            ' Only the first argument is checked. For "-attach=1234", "1234" is passed on.
            If My.Application.CommandLineArgs.Item(0).StartsWith(Arg_Attach) Then
                Dim HandletStr As String = My.Application.CommandLineArgs.Item(0).Remove(0, Arg_Attach.Length)
                AttachSysTune(HandletStr)
            End If
        End If
    End Sub

#Region "Windows API specific items"
#End Region

    Private Sub AttachSysTune(ByVal HandleStr As String)

        ' MessagePump runs on a thread-pool thread, so the call is sent back to the UI thread
        ' before the form is created or reparented.
        If Me.InvokeRequired Then
            Me.Invoke(New AttachSysTuneDelegate(AddressOf AttachSysTune), HandleStr)
            Exit Sub
        End If

        ' HandleStr must be a decimal integer that fits in 32 bits. Convert.ToInt32 throws
        ' otherwise, and this method has no Catch.
        Dim ParentPtr As IntPtr = Convert.ToInt32(HandleStr)

        ' An existing plug-in window is reused. A new one is made only when none exists or the old
        ' one has been disposed by closing.
        If Object.Equals(SysTuneEQForm, Nothing) Then
            SysTuneEQForm = New SysTuneEQ
        End If

        'This lets the SysTune plugin disappear/hide

        If SysTuneEQForm.IsDisposed Then
            SysTuneEQForm = New SysTuneEQ
        End If

        ' A zero handle means there is no parent window, so the form is created but never shown.
        If Not ParentPtr = 0 Then
            'Make the SysTune window a child of DALROTO and position at top
            SetParent(SysTuneEQForm.Handle, ParentPtr)
            ' The handle and size go to standard output as one line, e.g. "handle=1312
            ' minwidth=640 minheight=480".
            SysTuneOutString = "handle=" & SysTuneEQForm.Handle.ToString() & " minwidth=" & SysTuneEQForm.Width.ToString() & " minheight=" & SysTuneEQForm.Height.ToString()
            Console.WriteLine(SysTuneOutString)
            SysTuneEQForm.Location = New Point(0, 0)
            SysTuneEQForm.Dock = DockStyle.None
            SysTuneEQForm.Show()
        End If

    End Sub

#End Region

#Region "Startup"

    Private Sub InitializeEngineering()
        Try
            ' A missing key returns the False default. A value that cannot convert to Boolean
            ' throws, and the Catch also falls back to False.
            Engineering = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO_Engineering", "Engineering", False)
            RCData.Inventory.Engineering = GlobalFunctions.Engineering
        Catch ex As Exception
            Engineering = False
            RCData.Inventory.Engineering = False
        End Try
    End Sub

    Private Sub InitializeInventory()
        Try
            ' A missing or unreadable inventory file is ignored, and startup goes on.
            RCData.Inventory.ParseBoxInventory(Application.StartupPath & "\inventory.xml")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InitializePlugins()
        ' Add DALROTO SysTune plugin
        Try
            Dim keyPath As String = "HKEY_LOCAL_MACHINE\SOFTWARE\AFMG\EASERA SysTune Plugins\DALROTO"
            ' An IntPtr size above 4 means a 64-bit process. Under Wow6432Node the value lands in
            ' the 32-bit registry view.
            If IntPtr.Size > 4 Then
                keyPath = "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\AFMG\EASERA SysTune Plugins\DALROTO"
            End If
            Dim presets As String = My.Computer.Registry.GetValue(keyPath, "Path", "")
            ' The value is written only when it differs, so HKLM is not written on every start.
            ' Any failure, such as missing rights, is ignored.
            If Not presets = Application.StartupPath & "\DALROTOSysTunePlugin.exe" Then
                My.Computer.Registry.SetValue(keyPath, "Path", Application.StartupPath & "\DALROTOSysTunePlugin.exe")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub InitializePreferences()
        MainPreferences.FirmwareFolder = Application.StartupPath & "\DSP_Firmware"
        Dim gotHash As String = ""
        ' If hashing fails, for example because the file is missing, an empty file is created,
        ' filled with the current preferences and hashed again. A second failure is not caught.
        Try
            gotHash = GetHashForFile(Application.StartupPath & "\preferences.rhp")
        Catch ex As Exception
            Dim newPrefFile As FileStream = File.Create(Application.StartupPath & "\preferences.rhp")
            newPrefFile.Close()
            MainPreferences.WritePrefs()
            gotHash = GetHashForFile(Application.StartupPath & "\preferences.rhp")
        End Try
        Dim regHash As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO", "Preferences", "")
        ' An empty registry hash means no hash was ever stored, so no mismatch is reported.
        If Not regHash = "" And Not gotHash = regHash Then
            MsgBox("You edited the preferences outside of DALROTO!", MsgBoxStyle.MsgBoxSetForeground)
        End If
        MainPreferences.ReadPrefs()
    End Sub

    Private Sub InitializeComm()
        Logic.InitializeComm(MainPreferences) 'Port System Comms over to the new BusinessLogic partial class

    End Sub

    Private Sub CheckCommSettingsOK()
        ' check for NIC IP consistency
        Try
            Dim nicAddress As String = Logic.CommController.GetDiscoAdapterNames()(MainPreferences.Adapter)
            Dim adapterIP As String = Logic.CommController.GetNicIP(MainPreferences.Adapter)
            Dim adapterIPBytes() As String = adapterIP.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)
            Dim adapterName() As String = nicAddress.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' The first two space-separated words of the adapter description are dropped. "a b
            ' Local Area Connection" becomes "Local Area Connection". With fewer than two words
            ' String.Join throws, and the silent Catch skips the whole check.
            nicAddress = String.Join(" ", adapterName, 2, adapterName.Length - 2)
            If Not Logic.CommController.CheckIPHandoutRange(nicAddress, adapterIPBytes, MainPreferences.IPstart.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries), MainPreferences.IPend.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)) _
               And Not Logic.CommController.GetNicIP(MainPreferences.Adapter) = "0.0.0.0" Then
                Dim message
                message = "Your chosen network adapter: '" & nicAddress & "' may not be able to communicate to DALROTO speakers assigned IP addresses from the range you have set." & vbCrLf
                message = message & vbCrLf & "Adapter IP: " & String.Join(".", adapterIPBytes)
                message = message & vbCrLf & "IP assignment range: " & MainPreferences.IPstart & " - " & MainPreferences.IPend & vbCrLf
                message = message & vbCrLf & "You must change either:"
                message = message & vbCrLf & "--The Start and/or End IP to be on the same subnet as your network adapter."
                message = message & vbCrLf & "--Your adapter's Subnet Mask to allow communication across subnets (e.g. from 255.255.255.0 to 255.255.0.0 or 255.0.0.0)" & vbCrLf
                message = message & vbCrLf & "Refer to your DALROTO manual for further explanation."
                message = message & vbCrLf & vbCrLf & "Would you like to change your settings now?"

                Dim choiceForm As New DataMismatchDialog
                choiceForm.Text = "Network Settings Error"
                choiceForm.MainTextLabel.Text = message
                choiceForm.Size = New System.Drawing.Size(400, 300)
                choiceForm.ControlBox = True
                choiceForm.OverwriteDSPButton.Text = "Change IP Address assignment range in DALROTO"
                choiceForm.ReadSettingsButton.Text = "Change Network Adapter Settings in Windows"

                Select Case choiceForm.ShowDialog(Me)
                    Case Windows.Forms.DialogResult.Yes
                        ' launch preferences form
                        HandlePreferences(RCData.DALROTOUserControldialogTypeEnum.BasicSetup)
                    Case Windows.Forms.DialogResult.No
                        ' launch windows connections list
                        System.Diagnostics.Process.Start("ncpa.cpl")
                    Case Else
                        ' do nothing.. handle startup normally (unlikely that we reach this point)
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub InitializeExternalComm()
        Try
            Logic.InitializeExternalComm(MainPreferences)
        Catch ex As Exception
            MsgBox("There was an error setting up External Communications via Serial Port and/or Network Socket. Please check your settings and try again." & vbCrLf & "Error Message: " & ex.Message, MsgBoxStyle.MsgBoxSetForeground)
        End Try
    End Sub

    Private Sub InitializeCheckThreads()

        Logic.InitializeCheckThreads(MainPreferences)

    End Sub

    Private Function DefaultFileSet() As Boolean
        Dim Param As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO", "DefaultFile", "")
        ' An empty registry value means no default file is registered. A registered default
        ' returns True even after the hash-mismatch warning.
        If Not Param.Equals("") Then
            Dim got As String = GlobalFunctions.GetHashForFile(Application.StartupPath & "\default.rhx")
            If Not got.Equals(Param) Then
                MsgBox("You edited the default file outside of DALROTO!", MsgBoxStyle.MsgBoxSetForeground)
            End If
            Return True
        End If
        Return False
    End Function

    Private Function OpenFileRequested() As Boolean
        ' Check if there is a command line argument open. If there is, open the file passed in the args.
        ' If the file provided in the command line is an rhx file, then open the file.
        If My.Application.CommandLineArgs.Count = 1 Then
            Dim filename As String = My.Application.CommandLineArgs.Item(0)
            If filename.EndsWith(".rhx") Then
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub ManageSignIn()
        Dim Designer As String = ""
        Dim [Operator] As String = ""
        Dim Supervisor As String = ""
        Dim Key As String = ("HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO")
        Designer = My.Computer.Registry.GetValue(Key, "Designer", "")
        [Operator] = My.Computer.Registry.GetValue(Key, "Operator", "")
        Supervisor = My.Computer.Registry.GetValue(Key, "Supervisor", "")
        ' A sign-in is required only when at least one access level has a registry entry.
        ' Cancelling closes the form.
        If Not Designer = "" Or Not [Operator] = "" Or Not Supervisor = "" Then
            Dim SignIn As New PasswordSignIn(Me)
            If SignIn.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                MsgBox("You failed to authenticate at any Access Level.", MsgBoxStyle.MsgBoxSetForeground)
                Me.Close()
            Else
                enforceSignInLevel = True
            End If
        End If
    End Sub

    Private Sub CheckDPI()
        Dim g As Graphics = Me.CreateGraphics()
        ' Either axis differing from 96 triggers the warning.
        If (Not g.DpiX = 96) Or (Not g.DpiY = 96) Then
            MsgBox("Your display settings are set differently than the default 96dpi. This can be from changing your display's dpi settings or selecting ""Large Fonts"". As a result, DALROTO objects may not display correctly.", MsgBoxStyle.MsgBoxSetForeground)
        End If
        g.Dispose()
    End Sub

#End Region

#Region "Startup - Blank Project"
    Private Sub BlankProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlankProjectToolStripMenuItem.Click, NewProjectItem.Click
        Logic.InitializeDeviceCollections()
        ClearSystem()
        AddSystemGroup()
        ' "Untitled" is the marker SavePresetItem_Click uses to ask for a file name instead of
        ' overwriting.
        currentFileName = "Untitled"
        Me.Text = "DALROTO -- [Untitled]"
    End Sub

    Private Sub ClearSystem()
        Dim index As Integer = 0

        SystemGrouping.SuspendLayout()
        SystemGrouping.ClearBackground()

        'Remove all the connections from the canvas.
        SystemGrouping.CNCanvas.Connections.Clear()

        ' The loop relies on each Delete...UI call removing its item from SystemGrouping.Controls.
        ' Otherwise the count never drops and the loop never ends. The canvas and the panel are
        ' the two controls that are kept.
        While SystemGrouping.Controls.Count > 2
            Dim MyItem As Control = DirectCast(SystemGrouping.Controls.Item(index), Control)
            If Not TypeOf MyItem Is CNConnectionCanvas And Not TypeOf MyItem Is CustomPanel Then

                'For a group box control, remember to delete associated controls of all items in the group box through their program logic.

                Dim MyNewItem As SystemGroupItem = CType(MyItem, SystemGroupItem)

                Select Case MyNewItem.SGIType
                    Case SystemGroupItem.ItemType.AmpItem
                        Dim MyAmp As Amp = CType(MyNewItem, Amp)
                        DeleteAmpUI(MyAmp)
                        MyNewItem = CType(MyAmp, SystemGroupItem)
                    Case SystemGroupItem.ItemType.GroupItem
                        Dim MyGroup As Group = CType(MyNewItem, Group)
                        DeleteGroupUI(MyGroup)
                        MyNewItem = CType(MyGroup, SystemGroupItem)
                    Case Else
                        Dim MySource As Source = CType(MyNewItem, Source)
                        DeleteSourceUI(MySource)
                        MyNewItem = CType(MySource, SystemGroupItem)
                End Select
            Else
                ' The index moves forward only past the two kept controls. A removed item shifts
                ' the next one into the same index.
                index += 1
            End If
        End While

        SystemGrouping.ResumeLayout()

        SystemView.SuspendLayout()
        SystemView.Nodes("Speaker System").Nodes.Clear()
        SystemView.Nodes("Sources").Nodes.Clear()

        ClearNetworkNodes()

        SystemView.ResumeLayout()

        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub


#End Region

#Region "Startup - Scan and Auto-Build Project"
    Private Sub ScanAndAutoBuildProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region "Startup - Open Project"
    Private Sub OpenProjectItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProjectItem.Click
        'tell user that the current project needs to be saved first
        If Me.Text.EndsWith("*") And _AccessLevel = AccessLevel.DesignerLevel Then
            Dim Result As DialogResult = MsgBox("Your Project has changed. Would you like to save?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.MsgBoxSetForeground)
            Select Case Result
                Case Windows.Forms.DialogResult.Yes
                    If Not Me.Text.Contains("[Untitled]") Then
                        Result = MsgBox("Overwrite current File?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground)
                        If Result = Windows.Forms.DialogResult.Yes Then
                            SavePresetItem_Click(Nothing, Nothing)
                        ElseIf Result = Windows.Forms.DialogResult.No Then
                            SaveAsPresetItem_Click(Nothing, Nothing)
                        Else
                            Exit Sub
                        End If
                    Else
                        SaveAsPresetItem_Click(Nothing, Nothing)
                    End If
                    ' SaveFile drops the "*" from the title only when it succeeds. A title that
                    ' still ends in "*" means the save failed or the dialog was cancelled, so
                    ' opening stops.
                    If Me.Text.EndsWith("*") Then
                        Exit Sub
                    End If
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If


        For Each itm As Control In SystemGrouping.Controls

            If TypeOf itm Is Amp Then
                Dim tempamp As Amp = DirectCast(itm, Amp)

                ' The prompt appears only for password-free speakers whose save button is both
                ' enabled and visible.
                If tempamp.BigPanel.saveToDSPButton.Enabled = True And _
                    tempamp.BigPanel.saveToDSPButton.Visible = True And _
                    tempamp.myAmp.Password = "" Then
                    Dim Result As DialogResult = MsgBox(String.Concat("Speaker '", tempamp.myAmp.Name, "' has DSP variable changes that have not been saved to its flash. If power is lost, those settings will be erased. Would you like to save the DSP settings now?"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                    Select Case Result
                        Case Windows.Forms.DialogResult.Yes
                            Me.Cursor = Cursors.WaitCursor
                            tempamp.myAmp.SaveToDSP(False)
                            Me.Cursor = Cursors.Default
                        Case Windows.Forms.DialogResult.Cancel
                            Exit Sub
                    End Select
                End If
            End If
        Next

        Dim openDialog As New OpenFileDialog
        openDialog.CheckFileExists = True
        openDialog.CheckPathExists = True
        openDialog.Title = "Select a project file..."
        openDialog.Filter = "Velletec-Privivio settings (rhx)|*.rhx"

        If openDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            OpenProject(openDialog.FileName, False)
        End If

        openDialog.Dispose()

    End Sub

#End Region

#Region "Startup - Save as Project"
    Private Sub SaveAsPresetItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsPresetItem.Click
        SaveProject()
    End Sub
#End Region

#Region "Startup - Save Project"
    Private Sub SavePresetItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SavePresetItem.Click
        ' A project that has never been saved goes through the Save As dialog. Otherwise it
        ' overwrites the current file without asking.
        If currentFileName = "Untitled" Then
            SaveProject()
        Else
            SaveFile(currentFileName)
        End If
    End Sub

    Private Function SaveProject() As Boolean
        Dim saved As Boolean = False
        Dim saveDialog As New SaveFileDialog
        saveDialog.CheckPathExists = True
        saveDialog.DefaultExt = "rhx"
        saveDialog.Title = "Save settings to file..."
        saveDialog.Filter = "Velletec-Privivio settings (rhx)|*.rhx"
        If saveDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' This check compares the exact path string, case included, so the same file reached
            ' by another spelling of the path is not caught.
            If saveDialog.FileName.Equals(Application.StartupPath & "\default.rhx") Then
                MsgBox("Sorry, but you cannot overwrite this file. Please try to save again.", MsgBoxStyle.MsgBoxSetForeground)

            Else
                saved = SaveFile(saveDialog.FileName)
            End If
        End If
        saveDialog.Dispose()
        Return saved
    End Function
#End Region

#Region "Startup - XML File Saving"
    Private Function SaveFile(ByVal filename As String) As Boolean
        Dim myWriter As Xml.XmlTextWriter = Nothing
        Try
            myWriter = New Xml.XmlTextWriter(filename & ".new", System.Text.Encoding.UTF8)
            myWriter.Formatting = Xml.Formatting.Indented
            myWriter.Indentation = 2
            myWriter.WriteStartDocument()
            myWriter.WriteComment("Project Saved at: " & Now.ToString)
            myWriter.WriteStartElement("ProjectState")
            myWriter.WriteElementString("Version", My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision)
            Select Case _AccessLevel
                Case AccessLevel.DesignerLevel
                    myWriter.WriteElementString("Level", "Designer")
                Case AccessLevel.OperatorLevel
                    myWriter.WriteElementString("Level", "Operator")
                Case AccessLevel.SupervisorLevel
                    myWriter.WriteElementString("Level", "Supervisor")
            End Select

            'Add speakersystem group here
            If Not SaveSpeakerSystem(myWriter) Then
                ' An empty exception is thrown only to jump into the Catch block, which closes the
                ' writer and deletes the partial ".new" file.
                Throw New Exception()
            End If

            'Save the Sources
            If Not SaveSources(myWriter) Then
                Throw New Exception()
            End If

            If Object.Equals(SystemGrouping.BackgroundImage, Nothing) Then
                myWriter.WriteStartElement("BackgroundImage")
                myWriter.WriteElementString("rawdata", backgroundImageRawData)
                myWriter.WriteEndElement()
            End If

            myWriter.WriteEndElement()
            myWriter.WriteEndDocument()
            myWriter.Close()
            ' The project is written to a ".new" file first and copied over the target only after
            ' the whole document has closed without error, so a failed write leaves the existing
            ' project file untouched.
            File.Copy(filename & ".new", filename, True)
            File.Delete(filename & ".new")
            Me.Text = "DALROTO -- [" & filename & "]"
            currentFileName = filename
            Return True
        Catch ex As Exception
            MsgBox("Error writing to file.", MsgBoxStyle.MsgBoxSetForeground)
            If Not Object.Equals(myWriter, Nothing) Then
                myWriter.Close()
            End If
            ' Close runs first because the open writer keeps the ".new" file locked until it is
            ' closed.
            If File.Exists(filename & ".new") Then
                File.Delete(filename & ".new")
            End If
            Return False
        End Try
    End Function

    Private Function SaveSpeakerSystem(ByRef writer As Xml.XmlTextWriter) As Boolean
        Return Logic.SpeakerSystem.WriteProjectStats(writer)
    End Function

    Private Function SaveSources(ByRef writer As Xml.XmlTextWriter) As Boolean
        Dim response As Boolean = True
        For Each ampItm As RCData.IAmp In Logic.Sources
            ' And is used instead of AndAlso, so every source is still written after an earlier
            ' one fails, and the result is False if any of them failed.
            response = response And ampItm.WriteProjectStats(writer)
        Next
        Return response
    End Function
#End Region


#Region "File-system directory setup"
#End Region

#Region "Preferences"


#End Region

#Region "TreeView"

#End Region

#Region "Beam List - Outside"

#End Region

End Class
