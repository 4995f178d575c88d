Imports System.Xml
Public Class PasswordProtect
    Dim MainForm As SpeakerNetForm
    Dim SpeakerSystem As RCData.IGroup
    Dim DesignerHash As String
    Dim OperatorHash As String
    Dim SupervisorHash As String
    ''' <summary>
    ''' Registry key under HKEY_LOCAL_MACHINE that holds the three level hashes and the DefaultFile
    ''' hash. Every registry read and write in this form uses this key.
    ''' </summary>
    Dim DALROTORegLoc As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO"

    'A LOT OF LISTS HERE THAT MAY BE INVALIDATED IF AMPS ARE REMOVED.

    Public Sub New(ByRef _MainForm As SpeakerNetForm, ByRef _SpeakerSystem As RCData.IGroup)
        InitializeComponent()
        ' New stores the main form and speaker tree for use by later handlers. LoadUp needs
        ' SpeakerSystem to fill the amp lists, and the access-level handlers call back into
        ' MainForm.
        MainForm = _MainForm
        SpeakerSystem = _SpeakerSystem
        ' Preselects the radio that matches the main form's current level. Pressing Apply without
        ' changing anything reapplies that same level.
        Select Case MainForm._AccessLevel
            Case SpeakerNetForm.AccessLevel.DesignerLevel
                CurDesignerRadio.Checked = True
            Case SpeakerNetForm.AccessLevel.OperatorLevel
                CurOperatorRadio.Checked = True
            Case SpeakerNetForm.AccessLevel.SupervisorLevel
                CurSupervisorRadio.Checked = True
        End Select
        ' The hashes are cached here and replaced by the SetNew handlers, so
        ' AuthenticateButton_Click sees a new password at once without reopening the form.
        ' Registry.GetValue returns the default "" when a value is absent, and an empty hash means
        ' that level has no password.
        DesignerHash = My.Computer.Registry.GetValue(DALROTORegLoc, "Designer", "")
        OperatorHash = My.Computer.Registry.GetValue(DALROTORegLoc, "Operator", "")
        SupervisorHash = My.Computer.Registry.GetValue(DALROTORegLoc, "Supervisor", "")
        ' If any level has a stored password, the form first shrinks to the bare password prompt.
        ' The unlock calls below then reopen it for each level that has no password.
        If DesignerHash <> "" Or OperatorHash <> "" Or SupervisorHash <> "" Then
            LockDown()
        End If
        ' The unlocks run in the order Supervisor, Operator, Designer, and each one sets every
        ' settings box's Enabled state, so the last call wins. Example: Designer set with Operator
        ' and Supervisor empty runs LockDown, UnlockForSupervisor, then UnlockForOperator, ending
        ' in the Operator layout. With no passwords at all, UnlockForDesigner runs last and
        ' everything is enabled.
        If SupervisorHash = "" Then
            UnlockForSupervisor()
        End If
        If OperatorHash = "" Then
            UnlockForOperator()
        End If
        If DesignerHash = "" Then
            UnlockForDesigner()
        End If
    End Sub

    ''' <summary>
    ''' Drops the form's references to the main form and the speaker tree when the form closes.
    ''' </summary>
    Private Sub PasswordProtect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Any Cleanup Code Goes Here.
        MainForm = Nothing
        SpeakerSystem = Nothing
    End Sub

    ''' <summary>
    ''' Runs on Load, which comes after New has stored SpeakerSystem, so the tree is available to
    ''' ParseAmps. The amp lists and permission check boxes are filled once per opening of the form.
    ''' </summary>
    Private Sub LoadUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ParseAmps(SpeakerSystem)
        ParseDetails()
    End Sub

    ''' <summary>
    ''' Walks the group tree depth first and recurses into each subgroup. An amp with an empty
    ''' Password goes into UnlockedBoxes, and any other amp goes into LockedBoxes. Items that are
    ''' neither amp nor group are skipped. Only names are listed, so every later amp action resolves
    ''' the name back to an object through FindAmp.
    ''' </summary>
    Private Sub ParseAmps(ByRef rootGroup As RCData.IGroup)
        For Count = 0 To rootGroup.ObjectCount - 1
            If TypeOf rootGroup.Item(Count) Is RCData.IAmp Then
                Dim workingAmp As RCData.IAmp = CType(rootGroup.Item(Count), RCData.IAmp)
                If workingAmp.Password.Equals("") Then
                    UnlockedBoxes.Items.Add(CType(workingAmp, RCData.IAdjustable).Name)
                Else
                    LockedBoxes.Items.Add(CType(workingAmp, RCData.IAdjustable).Name)
                End If
            ElseIf TypeOf rootGroup.Item(Count) Is RCData.IGroup Then
                ParseAmps(CType(rootGroup.Item(Count), RCData.IGroup))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the stored Operator and Supervisor permission flags into their check boxes, one box
    ''' per flag. SyncOperatorAccessChecks and SyncSupervisorAccessChecks copy them back the other
    ''' way.
    ''' </summary>
    Private Sub ParseDetails()
        OpCheckInputGain.Checked = OperatorDetails.InputGain
        OpCheckMutes.Checked = OperatorDetails.Mutes
        OpCheckPower.Checked = OperatorDetails.Power
        OpCheckCompressor.Checked = OperatorDetails.Compressor
        OpCheckDelay.Checked = OperatorDetails.Delay
        OpCheckMain.Checked = OperatorDetails.Main
        OpCheckPriority.Checked = OperatorDetails.Priority
        OpCheckPrioritySettings.Checked = OperatorDetails.PrioritySettings
        OpCheckCNOut.Checked = OperatorDetails.CNOut
        OpCheckCNRouting.Checked = OperatorDetails.CNRouting
        OpCheckEQ.Checked = OperatorDetails.EQ
        OpCheckPass.Checked = OperatorDetails.Pass
        OpCheckShelf.Checked = OperatorDetails.Shelf
        OpCheckMonitor.Checked = OperatorDetails.Monitor
        OpCheckAutoSave.Checked = OperatorDetails.AutoSave
        OpCheckBeamSteering.Checked = OperatorDetails.BeamSteering
        OpCheckLoadPreset.Checked = OperatorDetails.LoadPreset
        OpCheckSavePreset.Checked = OperatorDetails.SavePreset
        OpCheckICUI.Checked = OperatorDetails.ICUI
        SupCheckInputGain.Checked = SupervisorDetails.InputGain
        SupCheckMutes.Checked = SupervisorDetails.Mutes
        SupCheckPower.Checked = SupervisorDetails.Power
        SupCheckCompressor.Checked = SupervisorDetails.Compressor
        SupCheckDelay.Checked = SupervisorDetails.Delay
        SupCheckMain.Checked = SupervisorDetails.Main
        SupCheckPriority.Checked = SupervisorDetails.Priority
        SupCheckPrioritySettings.Checked = SupervisorDetails.PrioritySettings
        SupCheckCNOut.Checked = SupervisorDetails.CNOut
        SupCheckCNRouting.Checked = SupervisorDetails.CNRouting
        SupCheckEQ.Checked = SupervisorDetails.EQ
        SupCheckPass.Checked = SupervisorDetails.Pass
        SupCheckShelf.Checked = SupervisorDetails.Shelf
        SupCheckMonitor.Checked = SupervisorDetails.Monitor
        SupCheckAutoSave.Checked = SupervisorDetails.AutoSave
        SupCheckBeamSteering.Checked = SupervisorDetails.BeamSteering
        SupCheckLoadPreset.Checked = SupervisorDetails.LoadPreset
        SupCheckSavePreset.Checked = SupervisorDetails.SavePreset
        SupCheckICUI.Checked = SupervisorDetails.ICUI

    End Sub

    ''' <summary>
    ''' Applies the first checked radio, testing Designer, then Operator, then Supervisor. It calls
    ''' the matching mode setter on the main form and logs the switch. The message box appears only
    ''' when no radio is checked.
    ''' </summary>
    Private Sub ApplyAccessButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyAccessButton.Click
        If CurDesignerRadio.Checked Then
            MainForm.SetDesignerMode()
            Log("Program switched to Designer Mode.")
            Exit Sub
        End If
        If CurOperatorRadio.Checked Then
            MainForm.SetOperatorMode()
            Log("Program switched to Operator Mode.")
            Exit Sub
        End If
        If CurSupervisorRadio.Checked Then
            MainForm.SetSupervisorMode()
            Log("Program switched to Supervisor Mode.")
            Exit Sub
        End If
        MsgBox("Please select an Access Level to apply.")
    End Sub

    ''' <summary>
    ''' Copies the operator check boxes into OperatorDetails and saves them through
    ''' SyncOperatorAccessChecks.
    ''' </summary>
    Private Sub ApplyOperatorAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyOperatorAccess.Click
        SyncOperatorAccessChecks()
        If MainForm._AccessLevel = SpeakerNetForm.AccessLevel.OperatorLevel Then
        End If
    End Sub

    ''' <summary>
    ''' Copies the supervisor check boxes into SupervisorDetails and saves them through
    ''' SyncSupervisorAccessChecks.
    ''' </summary>
    Private Sub ApplySupervisorAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplySupervisorAccess.Click
        SyncSupervisorAccessChecks()
        If MainForm._AccessLevel = SpeakerNetForm.AccessLevel.SupervisorLevel Then
        End If
    End Sub

    ''' <summary>
    ''' Writes each operator check box into OperatorDetails, then calls SaveAccessDetails so the
    ''' flags persist after the form closes. ParseDetails reads the same fields on the next load.
    ''' </summary>
    Private Sub SyncOperatorAccessChecks()
        OperatorDetails.InputGain = OpCheckInputGain.Checked
        OperatorDetails.Mutes = OpCheckMutes.Checked
        OperatorDetails.Power = OpCheckPower.Checked
        OperatorDetails.Compressor = OpCheckCompressor.Checked
        OperatorDetails.Delay = OpCheckDelay.Checked
        OperatorDetails.Main = OpCheckMain.Checked
        OperatorDetails.Priority = OpCheckPriority.Checked
        OperatorDetails.PrioritySettings = OpCheckPrioritySettings.Checked
        OperatorDetails.CNOut = OpCheckCNOut.Checked
        OperatorDetails.CNRouting = OpCheckCNRouting.Checked
        OperatorDetails.EQ = OpCheckEQ.Checked
        OperatorDetails.Pass = OpCheckPass.Checked
        OperatorDetails.Shelf = OpCheckShelf.Checked
        OperatorDetails.Monitor = OpCheckMonitor.Checked
        OperatorDetails.AutoSave = OpCheckAutoSave.Checked
        OperatorDetails.BeamSteering = OpCheckBeamSteering.Checked
        OperatorDetails.LoadPreset = OpCheckLoadPreset.Checked
        OperatorDetails.SavePreset = OpCheckSavePreset.Checked
        OperatorDetails.ICUI = OpCheckICUI.Checked
        SaveAccessDetails()
    End Sub

    ''' <summary>
    ''' Mirrors SyncOperatorAccessChecks for the supervisor flags, ending with the same
    ''' SaveAccessDetails call.
    ''' </summary>
    Private Sub SyncSupervisorAccessChecks()
        SupervisorDetails.InputGain = SupCheckInputGain.Checked
        SupervisorDetails.Mutes = SupCheckMutes.Checked
        SupervisorDetails.Power = SupCheckPower.Checked
        SupervisorDetails.Compressor = SupCheckCompressor.Checked
        SupervisorDetails.Delay = SupCheckDelay.Checked
        SupervisorDetails.Main = SupCheckMain.Checked
        SupervisorDetails.Priority = SupCheckPriority.Checked
        SupervisorDetails.PrioritySettings = SupCheckPrioritySettings.Checked
        SupervisorDetails.CNOut = SupCheckCNOut.Checked
        SupervisorDetails.CNRouting = SupCheckCNRouting.Checked
        SupervisorDetails.EQ = SupCheckEQ.Checked
        SupervisorDetails.Pass = SupCheckPass.Checked
        SupervisorDetails.Shelf = SupCheckShelf.Checked
        SupervisorDetails.Monitor = SupCheckMonitor.Checked
        SupervisorDetails.AutoSave = SupCheckAutoSave.Checked
        SupervisorDetails.BeamSteering = SupCheckBeamSteering.Checked
        SupervisorDetails.LoadPreset = SupCheckLoadPreset.Checked
        SupervisorDetails.SavePreset = SupCheckSavePreset.Checked
        SupervisorDetails.ICUI = SupCheckICUI.Checked
        SaveAccessDetails()
    End Sub

    ''' <summary>
    ''' Only fills the file name box and copies nothing. SetDefaultButton_Click acts on whatever
    ''' path the box holds, including a path typed by hand.
    ''' </summary>
    Private Sub BrowseDefaultButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseDefaultButton.Click
        Dim FD As New OpenFileDialog()
        FD.Filter = "DALROTO project files (*.rhx)|*.rhx"
        If FD.ShowDialog() = DialogResult.OK Then
            DefaultProjectFilename.Text = FD.FileName
        End If
    End Sub

    Private Sub SetDefaultButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetDefaultButton.Click
        'REPLACE THE FILE, THEN REPLACE THE HASH, THEN REPLACE THE POSTSET VALUE.
        If My.Computer.FileSystem.FileExists(DefaultProjectFilename.Text) Then
            ' The chosen file is copied to default.rhx.new beside the executable and edited there,
            ' so the source file is never changed. Finally removes the temporary copy whether or
            ' not the edit succeeds.
            Try
                System.IO.File.Copy(DefaultProjectFilename.Text, Application.StartupPath + "\default.rhx.new", True)
                Dim newvalues As New XmlDocument()
                newvalues.Load(Application.StartupPath + "\default.rhx.new")
                ' A root whose first child is Group has no Level yet, so a new Level element is
                ' created and inserted as the root's first child. Otherwise the existing Level
                ' sibling is found and its text is overwritten. If no default radio is checked, a
                ' new Level is left empty and an existing one keeps its text.
                Dim childNode As XmlNode = newvalues.DocumentElement.FirstChild
                If childNode.Name.ToString.Equals("Group") Then
                    Dim LevelList As XmlElement = newvalues.CreateElement("Level")
                    If DefDesignerRadio.Checked Then
                        LevelList.InnerText = "Designer"
                    ElseIf DefOperatorRadio.Checked Then
                        LevelList.InnerText = "Operator"
                    ElseIf DefSupervisorRadio.Checked Then
                        LevelList.InnerText = "Supervisor"
                    End If
                    newvalues.DocumentElement.InsertBefore(LevelList, newvalues.DocumentElement.FirstChild)
                Else
                    ' Walks forward from the root's first child, sibling by sibling, until it
                    ' reaches the one named Level.
                    While Not childNode.Name.ToString.Equals("Level")
                        childNode = childNode.NextSibling
                    End While
                    If childNode.Name.ToString.Equals("Level") Then
                        If DefDesignerRadio.Checked Then
                            childNode.InnerText = "Designer"
                        ElseIf DefOperatorRadio.Checked Then
                            childNode.InnerText = "Operator"
                        ElseIf DefSupervisorRadio.Checked Then
                            childNode.InnerText = "Supervisor"
                        End If
                    End If
                End If
                ' Saves to default.rhx first and only then hashes that saved file into
                ' DefaultFile. This order makes the stored hash match the file exactly as written,
                ' including the Level element.
                newvalues.Save(Application.StartupPath + "\default.rhx")
                Dim Hash As String = GetHashForFile(Application.StartupPath + "\default.rhx")
                My.Computer.Registry.SetValue(DALROTORegLoc, "DefaultFile", Hash)
            Catch ex As System.Exception
            Finally
                System.IO.File.Delete(Application.StartupPath + "\default.rhx.new")
            End Try
        End If
    End Sub

    Private Sub ResetDefaultProjectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetDefaultProjectButton.Click
        ' Deletes default.rhx and clears the DefaultFile hash together so the two stay consistent.
        ' File.Delete does not throw when the file is already absent.
        System.IO.File.Delete(Application.StartupPath + "\default.rhx")
        My.Computer.Registry.SetValue(DALROTORegLoc, "DefaultFile", "")
    End Sub

    Private Sub AuthenticateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuthenticateButton.Click
        ' Compares the hash of the entered text against the Designer, Operator and Supervisor
        ' hashes in that order, and stops at the first match. If two levels share a password, the
        ' earlier one in that order wins. Each unlock rebuilds the whole layout for its level.
        If DesignerHash.Equals(GetHashForString(PasswordText.Text)) Then
            UnlockForDesigner()
            PassStatusLabel.Text = "Designer-Level Password authenticated."
            Log("Designer-Level Password authenticated.")
            Exit Sub
        End If
        If OperatorHash.Equals(GetHashForString(PasswordText.Text)) Then
            UnlockForOperator()
            PassStatusLabel.Text = "Operator-Level Password authenticated."
            Log("Operator-Level Password authenticated.")
            Exit Sub
        End If
        If SupervisorHash.Equals(GetHashForString(PasswordText.Text)) Then
            UnlockForSupervisor()
            PassStatusLabel.Text = "Supervisor-Level Password authenticated."
            Log("Supervisor-Level Password authenticated.")
            Exit Sub
        End If
        PassStatusLabel.Text = "Incorrect Password."
        Log("Incorrect User Level Password entered.")
    End Sub

    Private Sub PasswordText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PasswordText.KeyPress
        ' Chr(13) is the Enter key. Pressing Enter in the password box authenticates as if the
        ' button were clicked, passing Nothing because the click handler ignores its arguments.
        If e.KeyChar.Equals(Chr(13)) Then
            AuthenticateButton_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Handles both entry boxes, so the status updates whichever box is typed in. Set is enabled
    ''' only while the two entries match. Two empty boxes also match, which lets
    ''' SetNewDesignerButton_Click clear the Designer password.
    ''' </summary>
    Private Sub NewDesignerPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewDesignerPassword.TextChanged, NewDesignerPassword2.TextChanged
        If NewDesignerPassword.Text.Equals(NewDesignerPassword2.Text) Then
            NewDesignerPassStatusLabel.Text = "Entries Match"
            SetNewDesignerButton.Enabled = True
        Else
            NewDesignerPassStatusLabel.Text = "Entries Do Not Match"
            SetNewDesignerButton.Enabled = False
        End If
    End Sub

    Private Sub SetNewDesignerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetNewDesignerButton.Click
        ' An empty entry stores an empty hash instead of hashing the empty string. New treats an
        ' empty hash as no password and unlocks that level on the next opening.
        If NewDesignerPassword.Text = "" Then
            DesignerHash = ""
        Else
            DesignerHash = GetHashForString(NewDesignerPassword.Text)
        End If
        My.Computer.Registry.SetValue(DALROTORegLoc, "Designer", DesignerHash)
        ' Reads the value back from the registry and compares it with the cached hash to report
        ' whether the write took effect.
        If Object.Equals(DesignerHash, My.Computer.Registry.GetValue(DALROTORegLoc, "Designer", "")) Then
            NewDesignerPassStatusLabel.Text = "New Password Set."
        Else
            NewDesignerPassStatusLabel.Text = "Error Setting New Password."
        End If
    End Sub

    ''' <summary>
    ''' Same matching rule as the Designer entry boxes, applied to the Operator pair and its Set
    ''' button.
    ''' </summary>
    Private Sub NewOperatorPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewOperatorPassword.TextChanged, NewOperatorPassword2.TextChanged
        If NewOperatorPassword.Text.Equals(NewOperatorPassword2.Text) Then
            NewOperatorPassStatusLabel.Text = "Entries Match"
            SetNewOperatorButton.Enabled = True
        Else
            NewOperatorPassStatusLabel.Text = "Entries Do Not Match"
            SetNewOperatorButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same flow as SetNewDesignerButton_Click, writing the Operator value. An empty entry clears
    ''' the Operator password.
    ''' </summary>
    Private Sub SetNewOperatorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetNewOperatorButton.Click
        If NewOperatorPassword.Text = "" Then
            OperatorHash = ""
        Else
            OperatorHash = GetHashForString(NewOperatorPassword.Text)
        End If
        My.Computer.Registry.SetValue(DALROTORegLoc, "Operator", OperatorHash)
        If Object.Equals(OperatorHash, My.Computer.Registry.GetValue(DALROTORegLoc, "Operator", "")) Then
            NewOperatorPassStatusLabel.Text = "New Password Set."
        Else
            NewOperatorPassStatusLabel.Text = "Error Setting New Password."
        End If
    End Sub

    ''' <summary>
    ''' Same matching rule as the Designer entry boxes, applied to the Supervisor pair and its Set
    ''' button.
    ''' </summary>
    Private Sub NewSupervisorPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewSupervisorPassword.TextChanged, NewSupervisorPassword2.TextChanged
        If NewSupervisorPassword.Text.Equals(NewSupervisorPassword2.Text) Then
            NewSupervisorPassStatusLabel.Text = "Entries Match"
            SetNewSupervisorButton.Enabled = True
        Else
            NewSupervisorPassStatusLabel.Text = "Entries Do Not Match"
            SetNewSupervisorButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same flow as SetNewDesignerButton_Click, writing the Supervisor value. An empty entry clears
    ''' the Supervisor password.
    ''' </summary>
    Private Sub SetNewSupervisorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetNewSupervisorButton.Click
        If NewSupervisorPassword.Text = "" Then
            SupervisorHash = ""
        Else
            SupervisorHash = GetHashForString(NewSupervisorPassword.Text)
        End If
        My.Computer.Registry.SetValue(DALROTORegLoc, "Supervisor", SupervisorHash)
        If Object.Equals(SupervisorHash, My.Computer.Registry.GetValue(DALROTORegLoc, "Supervisor", "")) Then
            NewSupervisorPassStatusLabel.Text = "New Password Set."
        Else
            NewSupervisorPassStatusLabel.Text = "Error Setting New Password."
        End If
    End Sub

    Private Sub WinkUnlocked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinkUnlocked.Click
        If UnlockedBoxes.SelectedItem Is Nothing Then
            MsgBox("Please Select an Unlocked Amp to Wink.")
            Exit Sub
        End If
        ' Resolves the selected name back to the amp object. A name that is no longer in the tree
        ' is ignored without a message.
        Dim workingAmp As RCData.IAmp = FindAmp(SpeakerSystem, UnlockedBoxes.SelectedItem)
        If workingAmp Is Nothing Then
            Exit Sub
        End If
        workingAmp.SendWink()
    End Sub

    Private Sub UnlockSpeakerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnlockSpeakerButton.Click
        ' Needs both a selected locked amp and a non-empty box password before any lookup is made.
        If LockedBoxes.SelectedItem Is Nothing Then
            MsgBox("Please select an Locked Amp to unlock.")
            Exit Sub
        End If
        If BoxPassword.Text.Equals("") Then
            MsgBox("Please enter a password for unlocking amp.")
            Exit Sub
        End If
        Dim workingAmp As RCData.IAmp = FindAmp(SpeakerSystem, LockedBoxes.SelectedItem)
        If workingAmp Is Nothing Then
            Exit Sub
        End If
        ' The amp unlocks when the entered text equals its stored Password or when Engineering is
        ' true. Unlocking clears the password, sends it to the amp, moves the name to
        ' UnlockedBoxes, and logs the name with the amp's first MAC address.
        If workingAmp.Password = BoxPassword.Text Or Engineering Then
            workingAmp.Password = ""
            workingAmp.SendPassword()
            UnlockedBoxes.Items.Add(LockedBoxes.SelectedItem)
            LockedBoxes.Items.Remove(LockedBoxes.SelectedItem)
            Dim a() As String
            a = {"Speaker '", CType(workingAmp, RCData.IAdjustable).Name, "' (", workingAmp.MACAddress(0), ") unlocked."}
            Log(String.Concat(a))
        Else
            MsgBox("Password Incorrect.")
            Dim a() As String
            a = {"Incorrect unlock password for '", CType(workingAmp, RCData.IAdjustable).Name, "' (", workingAmp.MACAddress(0), ") entered."}
            Log(String.Concat(a))
        End If
    End Sub

    ''' <summary>
    ''' Tries the single box password against every locked amp, using an exact match only;
    ''' Engineering is not consulted here. Each failed amp shows its own message box and log entry.
    ''' </summary>
    Private Sub UnlockAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnlockAllButton.Click
        Dim workingAmp As RCData.IAmp
        Dim Base = 0
        If BoxPassword.Text.Equals("") Then
            MsgBox("Please enter a password for unlocking amp.")
            Exit Sub
        End If
        ' Base advances only when the item at Base stays in the list. A successful unlock removes
        ' that item, so the next one slides into Base. Example with A, B, C where only B's
        ' password differs: A unlocks, leaving (B, C) with Base 0. B fails, so Base becomes 1. C
        ' unlocks, leaving (B) with Base 1. The loop ends because 1 is greater than Count - 1,
        ' which is 0.
        While LockedBoxes.Items.Count > 0 And Base <= (LockedBoxes.Items.Count - 1)
            workingAmp = FindAmp(SpeakerSystem, LockedBoxes.Items(Base))
            If workingAmp Is Nothing Then
                Base += 1
            ElseIf workingAmp.Password = BoxPassword.Text Then
                workingAmp.Password = ""
                workingAmp.SendPassword()
                UnlockedBoxes.Items.Add(LockedBoxes.Items(Base))
                LockedBoxes.Items.RemoveAt(Base)
                Dim a() As String
                a = {"Speaker '", CType(workingAmp, RCData.IAdjustable).Name, "' (", workingAmp.MACAddress(0), ") unlocked."}
                Log(String.Concat(a))
            Else
                MsgBox("Password Incorrect for " & LockedBoxes.Items(Base) & ".")
                Dim a() As String
                a = {"Incorrect unlock password for '", CType(workingAmp, RCData.IAdjustable).Name, "' (", workingAmp.MACAddress(0), ") entered."}
                Log(String.Concat(a))
                Base += 1
            End If
        End While
    End Sub

    Private Sub WinkLocked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinkLocked.Click
        If LockedBoxes.SelectedItem Is Nothing Then
            MsgBox("Please Select an Locked Amp to Wink.")
            Exit Sub
        End If
        ' Same lookup as WinkUnlocked_Click, applied to the selected locked amp.
        Dim workingAmp As RCData.IAmp = FindAmp(SpeakerSystem, LockedBoxes.SelectedItem)
        If workingAmp Is Nothing Then
            Exit Sub
        End If
        workingAmp.SendWink()
    End Sub

    ''' <summary>
    ''' Gives every resolvable unlocked amp the box password and moves it to LockedBoxes. This uses
    ''' the same index rule as UnlockAllButton_Click, but Base advances only past names FindAmp
    ''' cannot resolve. The loop therefore ends when only unresolved names remain.
    ''' </summary>
    Private Sub LockAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockAllButton.Click
        If BoxPassword.Text.Equals("") Then
            MsgBox("Please enter a password for locking amps.")
            Exit Sub
        End If
        Dim Base = 0
        While UnlockedBoxes.Items.Count > Base
            Dim workingAmp As RCData.IAmp = FindAmp(SpeakerSystem, UnlockedBoxes.Items(Base))
            If workingAmp Is Nothing Then
                Base += 1
            Else
                workingAmp.Password = BoxPassword.Text
                workingAmp.SendPassword()
                LockedBoxes.Items.Add(UnlockedBoxes.Items(Base))
                UnlockedBoxes.Items.RemoveAt(Base)
                Dim a() As String
                a = {"Speaker '", CType(workingAmp, RCData.IAdjustable).Name, "' (", workingAmp.MACAddress(0), ") locked."}
                Log(String.Concat(a))
            End If
        End While
    End Sub

    Private Sub LockSpeakerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockSpeakerButton.Click
        If UnlockedBoxes.SelectedItem Is Nothing Then
            MsgBox("Please select an Unlocked Amp to lock.")
            Exit Sub
        End If
        If BoxPassword.Text.Equals("") Then
            MsgBox("Please enter a password for locking amp.")
            Exit Sub
        End If
        Dim workingAmp As RCData.IAmp = FindAmp(SpeakerSystem, UnlockedBoxes.SelectedItem)
        If workingAmp Is Nothing Then
            Exit Sub
        End If
        ' Stores the box password in the amp and sends it. The name then moves to LockedBoxes, so
        ' ParseAmps would classify this amp as locked on the next load as well.
        workingAmp.Password = BoxPassword.Text
        workingAmp.SendPassword()
        LockedBoxes.Items.Add(UnlockedBoxes.SelectedItem)
        UnlockedBoxes.Items.Remove(UnlockedBoxes.SelectedItem)
        Dim a() As String
        a = {"Speaker '", CType(workingAmp, RCData.IAdjustable).Name, "' (", workingAmp.MACAddress(0), ") locked."}
        Log(String.Concat(a))
    End Sub

    ''' <summary>
    ''' Searches depth first by IAdjustable.Name, following the same walk as ParseAmps, and returns
    ''' Nothing when no amp matches. It returns the first match, so if names are duplicated, every
    ''' list action targets the earliest such amp in tree order.
    ''' </summary>
    Private Function FindAmp(ByRef rootGroup As RCData.IGroup, ByVal AmpToFind As String) As RCData.IAmp
        For Count = 0 To rootGroup.ObjectCount - 1
            If TypeOf rootGroup.Item(Count) Is RCData.IAmp Then
                Dim workingAmp As RCData.IAmp = CType(rootGroup.Item(Count), RCData.IAmp)
                If CType(workingAmp, RCData.IAdjustable).Name.Equals(AmpToFind) Then
                    Return workingAmp
                End If
            ElseIf TypeOf rootGroup.Item(Count) Is RCData.IGroup Then
                Dim foundAmp As RCData.IAmp = FindAmp(CType(rootGroup.Item(Count), RCData.IGroup), AmpToFind)
                If foundAmp IsNot Nothing Then
                    Return foundAmp
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Disables the settings boxes, hides the tab control, and shrinks the form to 279 by 78. The
    ''' prompt, text box and button move left so only password entry remains. The Unlock methods
    ''' restore the 588 by 427 layout.
    ''' </summary>
    Private Sub LockDown()
        LockSpeakerBox.Enabled = False
        NewDesignerPasswordBox.Enabled = False
        NewOperatorPasswordBox.Enabled = False
        DefaultProjectBox.Enabled = False
        CurrentAccessBox.Enabled = False
        OperatorAccessBox.Enabled = False
        SupervisorAccessBox.Enabled = False
        TabPassControls.Visible = False
        EnterPassword.Location = New System.Drawing.Point(1, 15)
        PasswordText.Location = New System.Drawing.Point(90, 12)
        AuthenticateButton.Location = New System.Drawing.Point(198, 13)
        PassStatusLabel.Size = New System.Drawing.Size(271, 17)
        Me.Size = New System.Drawing.Size(279, 78)
        Me.CenterToScreen()
    End Sub

    ''' <summary>
    ''' Full access: enables every settings box, all three password boxes and the Designer radio.
    ''' </summary>
    Private Sub UnlockForDesigner()
        NewDesignerPasswordBox.Enabled = True
        NewOperatorPasswordBox.Enabled = True
        NewSupervisorPasswordBox.Enabled = True
        DefaultProjectBox.Enabled = True
        LockSpeakerBox.Enabled = True
        CurDesignerRadio.Enabled = True
        CurrentAccessBox.Enabled = True
        OperatorAccessBox.Enabled = True
        SupervisorAccessBox.Enabled = True
        TabPassControls.Visible = True
        EnterPassword.Location = New System.Drawing.Point(151, 15)
        PasswordText.Location = New System.Drawing.Point(240, 12)
        AuthenticateButton.Location = New System.Drawing.Point(348, 13)
        PassStatusLabel.Size = New System.Drawing.Size(580, 17)
        Me.Size = New System.Drawing.Size(588, 427)
        Me.CenterToScreen()
    End Sub

    ''' <summary>
    ''' The Operator level can change only the Operator password and the current access level. The
    ''' Designer radio is disabled so Designer mode cannot be chosen from this level.
    ''' </summary>
    Private Sub UnlockForOperator()
        NewDesignerPasswordBox.Enabled = False
        NewOperatorPasswordBox.Enabled = True
        NewSupervisorPasswordBox.Enabled = False
        DefaultProjectBox.Enabled = False
        LockSpeakerBox.Enabled = False
        CurDesignerRadio.Enabled = False
        CurrentAccessBox.Enabled = True
        OperatorAccessBox.Enabled = False
        SupervisorAccessBox.Enabled = False
        TabPassControls.Visible = True
        EnterPassword.Location = New System.Drawing.Point(151, 15)
        PasswordText.Location = New System.Drawing.Point(240, 12)
        AuthenticateButton.Location = New System.Drawing.Point(348, 13)
        PassStatusLabel.Size = New System.Drawing.Size(580, 17)
        Me.Size = New System.Drawing.Size(588, 427)
        Me.CenterToScreen()
    End Sub

    ''' <summary>
    ''' Matches UnlockForOperator except that only the Supervisor password box is enabled.
    ''' </summary>
    Private Sub UnlockForSupervisor()
        NewDesignerPasswordBox.Enabled = False
        NewOperatorPasswordBox.Enabled = False
        NewSupervisorPasswordBox.Enabled = True
        DefaultProjectBox.Enabled = False
        LockSpeakerBox.Enabled = False
        CurDesignerRadio.Enabled = False
        CurrentAccessBox.Enabled = True
        OperatorAccessBox.Enabled = False
        SupervisorAccessBox.Enabled = False
        TabPassControls.Visible = True
        EnterPassword.Location = New System.Drawing.Point(151, 15)
        PasswordText.Location = New System.Drawing.Point(240, 12)
        AuthenticateButton.Location = New System.Drawing.Point(348, 13)
        PassStatusLabel.Size = New System.Drawing.Size(580, 17)
        Me.Size = New System.Drawing.Size(588, 427)
        Me.CenterToScreen()
    End Sub

    Private Sub BoxPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BoxPassword.KeyPress
        ' Rejects any typed character outside printable ASCII 32 to 126 unless it is a control
        ' character, so Backspace and Enter still work. Setting e.Handled keeps a rejected
        ' character out of the box.
        If (e.KeyChar < Chr(32) Or e.KeyChar > Chr(126)) And Not Char.IsControl(e.KeyChar) Then
            MessageBox.Show("Sorry, only basic ASCII characters can be used.")
            e.Handled = True
        End If
    End Sub

End Class
