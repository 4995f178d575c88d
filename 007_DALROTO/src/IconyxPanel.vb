' Hosts the Iconyx preset and steering controls inside a parent control. It gates its buttons by
' designer, operator or supervisor permissions, and refreshes itself from a single amp or a
' CICArray group. SyncToAmp and SyncToGroup rebuild the preset list, the save-slot ranges, the
' highlighted preset and the lock and seven-segment visuals from device data. Most click handlers
' only re-raise a public event so the host does the work; the panel itself checks for a selection
' and toggles button visuals. The lock button's image and the seven-segment button's text double
' as state that the click handlers read back. A Set...Mode call made after a sync can re-enable
' LoadPresetButton after the sync disabled it, so call order matters.
Imports BeamWare2
Imports BeamWare2.Objects
Imports BeamWare2.Communication
Public Class IconyxPanel

    ''' <summary>
    ''' Starts True, and SyncToAmp clears it for a new board; nothing here sets it back, so once
    ''' cleared, renaming by double-click stays off for this panel instance.
    ''' </summary>
    Private canRename As Boolean = True

#Region "Panel Initialization"

    ''' <summary>
    ''' The canvas is ByRef, but only its Controls collection is used; the panel paints itself with
    ''' double buffering to reduce flicker during frequent syncs.
    ''' </summary>
    Public Sub New(ByRef canvas As Control)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                ControlStyles.UserPaint Or _
                ControlStyles.OptimizedDoubleBuffer, True)

        ' Creating the panel is enough to show it, because it adds itself to the canvas here; a
        ' caller should not add it again.
        canvas.Controls.Add(Me)

    End Sub


#Region "Set the Panels Access Controls"

    ''' <summary>
    ''' Enables every permission-gated control; the save-preset buttons, export and refresh buttons
    ''' are not touched by any of the three mode methods.
    ''' </summary>
    Public Sub SetDesignerMode()

        'ENABLED
        Me.BeamButton.Enabled = True
        Me.LoadPresetButton.Enabled = True
        Me.LockButtonsButton.Enabled = True
        Me.SevenSegButton.Enabled = True

        'TABS
        Me.SavePresetBox.Enabled = True
        Me.ImportPresetsFromFileButton.Enabled = True
        Me.DeleteAllPresetsButton.Enabled = True

        'MORE TABS
        Me.DeletePresetButton.Enabled = True
        Me.ResetButtonButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Maps operator flags onto controls: ICUI gates both lock and seven-segment, SavePreset gates
    ''' saving, import, delete and delete-all, and LoadPreset gates load and reset.
    ''' </summary>
    Public Sub SetOperatorMode()

        'ENABLED

        Me.BeamButton.Enabled = OperatorDetails.BeamSteering
        Me.LockButtonsButton.Enabled = OperatorDetails.ICUI
        Me.SevenSegButton.Enabled = OperatorDetails.ICUI
        Me.LoadPresetButton.Enabled = OperatorDetails.LoadPreset


        'TABS
        Me.SavePresetBox.Enabled = OperatorDetails.SavePreset
        Me.ImportPresetsFromFileButton.Enabled = OperatorDetails.SavePreset
        Me.DeleteAllPresetsButton.Enabled = OperatorDetails.SavePreset


        'MORE TABS
        Me.DeletePresetButton.Enabled = OperatorDetails.SavePreset
        Me.ResetButtonButton.Enabled = OperatorDetails.LoadPreset

    End Sub

    ''' <summary>
    ''' Same mapping as SetOperatorMode, read from the supervisor flags instead.
    ''' </summary>
    Public Sub SetSupervisorMode()

        'ENABLED

        Me.BeamButton.Enabled = SupervisorDetails.BeamSteering
        Me.LockButtonsButton.Enabled = SupervisorDetails.ICUI
        Me.SevenSegButton.Enabled = SupervisorDetails.ICUI
        Me.LoadPresetButton.Enabled = SupervisorDetails.LoadPreset


        'TABS
        Me.SavePresetBox.Enabled = SupervisorDetails.SavePreset
        Me.ImportPresetsFromFileButton.Enabled = SupervisorDetails.SavePreset
        Me.DeleteAllPresetsButton.Enabled = SupervisorDetails.SavePreset


        'MORE TABS
        Me.DeletePresetButton.Enabled = SupervisorDetails.SavePreset
        Me.ResetButtonButton.Enabled = SupervisorDetails.LoadPreset


    End Sub

#End Region


#End Region

#Region "Syncronization"

    Public Sub SyncToAmp(ByVal amp As RCData.IAmp)

        ' The cast throws InvalidCastException if the amp does not also implement IIconyx, so
        ' callers must only pass Iconyx amps.
        With DirectCast(amp, RCData.IIconyx)

            ' The panel is disabled for the ICLLM8 array type, and again below when the amp
            ' belongs to a CICArray, whose group view drives the panel instead.
            Me.Enabled = Not .RHArray.ArrayTypeStr.Equals("ICLLM8")
            If (amp.Parent Is Nothing = False) AndAlso (TypeOf amp.Parent Is RCData.CICArray) Then
                Me.Enabled = False
            End If

            ' Only the first board is checked; a new board permanently blocks description renaming
            ' through canRename.
            If .IsNewBoard(0) Then
                canRename = False
            End If

            'Only add the amp's offset of channels if the unit model contains ICL
            'and is NOT a hybrid amp; Hybrids will have more switching channels
            Dim offset As Integer = 0
            ' And does not short-circuit, so both string tests always run; the offset shifts slot
            ' numbers per driver count, e.g. 16 drivers gives 10 * 16 / 8 = 20, so slots run 21 to
            ' 29.
            If amp.UnitModel.Contains("ICL") And Not .RHArray.ArrayTypeStr.Contains("Hybrid") Then
                offset = 10 * .Drivers / 8
            End If

            ' Changing the range clamps the current Value into it; setting Maximum first keeps the
            ' pair consistent whether the new range lies above or below the old one.
            Me.SaveDSPUpDown.Maximum = offset + 9
            Me.SaveDSPUpDown.Minimum = offset + 1
            Me.SaveSteeringUpDown.Maximum = offset + 9
            Me.SaveSteeringUpDown.Minimum = offset + 1

            ' An ICLive unit also contains "ICL", so the offset applies too: with 16 drivers the
            ' range becomes 24 to 29, leaving the three lowest slots unavailable.
            If amp.UnitModel.Contains("ICLive") And .Drivers <= 16 Then
                Me.SaveDSPUpDown.Minimum += 3
                Me.SaveSteeringUpDown.Minimum += 3
            End If

            ' The digit is compared with the minimum's last digit, e.g. minimum 24 gives 4; digit
            ' 6 then becomes 6 + 20 = 26, and a digit below 4 leaves Value at its clamped minimum.
            If .CurrentSevenSegmentDigit >= (Me.SaveDSPUpDown.Minimum Mod 10) Then
                ' valToSet must end up inside the range just set, because NumericUpDown rejects an
                ' out-of-range Value with an exception.
                Dim valToSet As Integer = .CurrentSevenSegmentDigit
                'Only add the amp's offset of channels if the unit model contains ICL
                'and is NOT a hybrid amp; Hybrids will have more switching channels
                If amp.UnitModel.Contains("ICL") And Not .RHArray.ArrayTypeStr.Contains("Hybrid") Then
                    valToSet = .CurrentSevenSegmentDigit + (10 * .Drivers / 8)
                End If
                Me.SaveDSPUpDown.Value = valToSet
                Me.SaveSteeringUpDown.Value = valToSet
            End If

            ' An empty first MAC address disables loading and saving DSP presets; later steps only
            ' disable LoadPresetButton further, never re-enable it.
            If amp.MACAddress(0) = "" Then
                Me.LoadPresetButton.Enabled = False
                Me.SaveDSPPresetButton.Enabled = False
            End If

            ' The first character is dropped before parsing, so a version such as a one-letter
            ' prefix followed by 8.40 compares 8.40 against 8.32 and hides PanelBox.
            If ParseDouble(amp.DSPversion.Remove(0, 1)) >= 8.32 Then
                Me.PanelBox.Visible = False
            End If

            ' LockButtonsButton_Click later infers the lock state from this image, so the image
            ' must match the device state.
            If .ButtonsLocked Then
                Me.LockButtonsButton.BackgroundImage = My.Resources.lock_icon
            Else
                Me.LockButtonsButton.BackgroundImage = My.Resources.unlock_icon
            End If

            ' SevenSegButton_Click reads the "ON"/"OFF" text back as the current state, so text
            ' and device state must agree.
            If .SevenSegDisplayOn Then
                Me.SevenSegButton.BackgroundImage = My.Resources.seven_seg_on
                Me.SevenSegButton.ForeColor = Color.Red
                Me.SevenSegButton.Text = "ON"
            Else
                Me.SevenSegButton.BackgroundImage = My.Resources.seven_seg_off
                Me.SevenSegButton.ForeColor = Color.White
                Me.SevenSegButton.Text = "OFF"
            End If

            ' A connected rotary switch disables loading; this only narrows an already enabled
            ' button.
            If Me.LoadPresetButton.Enabled = True Then
                Me.LoadPresetButton.Enabled = Not .RotaryConnected
            End If

            ' Each metadata row becomes one item whose Name is its first column, so the highlight
            ' code below can find a preset by its number string.
            Me.PresetsView.Items.Clear()
            Dim lvi = New List(Of System.Windows.Forms.ListViewItem)
            For Each row In .PresetsMetadata
                Dim tLVI As New ListViewItem(row)
                tLVI.Name = row(0)
                lvi.Add(tLVI)
            Next
            Me.PresetsView.Items.AddRange(lvi.ToArray)

            ' With the dots off, the last loaded preset is highlighted; otherwise a synthetic "WM"
            ' row describes the live hardware state.
            If .SevenSegDotsOn = False Then
                Dim selectedIndex As Byte = .LastPresetLoaded
                If selectedIndex = 255 Then selectedIndex = 0 ' if load default command failed

                'Only add the amp's offset of channels if the unit model contains ICL
                'and is NOT a hybrid amp; Hybrids will have more switching channels
                If amp.UnitModel.Contains("ICL") And Not .RHArray.ArrayTypeStr.Contains("Hybrid") And selectedIndex < 100 Then
                    selectedIndex += 10 * .Drivers / 8
                End If

                ' If no row has that key, nothing is highlighted and no error is raised.
                If Me.PresetsView.Items.ContainsKey(selectedIndex.ToString) = True Then
                    Me.PresetsView.Items(selectedIndex.ToString).BackColor = Color.Lime
                End If

            Else

                Dim data As Byte() = .HardwareData(0)
                Dim extraData As Byte() = .HardwareExtraData(0)

                ' The WM row has four columns: its key "WM", a change note, a lobe summary and
                ' "Y".
                Dim presetView As New List(Of String)
                presetView.Add("WM")

                ' Extra data counts as changed only when it is neither all 0xFF nor all zero; an
                ' empty array satisfies All for both tests, so it shows an empty note.
                If extraData.All(Function(curByte) curByte = 255) = False And extraData.All(Function(curByte) curByte = 0) = False Then
                    presetView.Add("Device is changed from last loaded preset.")
                Else
                    presetView.Add("")
                End If


                ' The same all-0xFF / all-zero test decides whether hardware data is decoded; an
                ' empty array therefore shows "No Data."
                If data.All(Function(curByte) curByte = 255) = False And data.All(Function(curByte) curByte = 0) = False Then
                    Dim rowData As RHColumnData = New RHColumnData(data)
                    If rowData IsNot Nothing Then
                        If rowData.lobes IsNot Nothing Then
                            If rowData.lobes.Count <> 0 Then
                                Dim lobeString As String = ""
                                For Each lobe In rowData.lobes
                                    If lobeString <> "" Then
                                        lobeString &= ", "
                                    End If
                                    ' BeamCenter is shown 1-based, so a lobe with center 2, 10
                                    ' degrees, size 20 and -3 dB reads "(C: 3, S: 10°, O: 20°,
                                    ' -3dB)".
                                    lobeString &= ("(C: " & (lobe.BeamCenter + 1).ToString & ", S: " & lobe.Degrees & "°, O: " & lobe.LobeSize & "°, " & lobe.RelativeLevel & "dB)")
                                Next
                                presetView.Add(lobeString)
                            Else
                                presetView.Add("No Steering.")
                            End If
                        Else
                            ' Null lobes leave the summary column blank, while an empty lobe list
                            ' reads "No Steering."
                            presetView.Add("")
                        End If
                    End If
                Else
                    presetView.Add("No Data.")
                End If


                presetView.Add("Y")

                Dim wmRow As New ListViewItem(presetView.ToArray)
                wmRow.Name = presetView(0)
                Me.PresetsView.Items.Add(wmRow)
                ' The WM row is always highlighted as the current state.
                Me.PresetsView.Items("WM").BackColor = Color.Lime

            End If

        End With

    End Sub


    ''' <summary>
    ''' Mirrors SyncToAmp for a CICArray group; other group types leave the panel exactly as it was.
    ''' </summary>
    Public Sub SyncToGroup(ByVal group As RCData.IGroup)

        ' Exit if the object is not a CICArray
        If Not TypeOf group Is RCData.CICArray Then
            Exit Sub
        End If

        ' An empty group disables the panel; the branches below may override this.
        Me.Enabled = (group.ObjectCount > 0)

        Dim CICArray As RCData.CICArray = DirectCast(group, RCData.CICArray)

        If CICArray.PresetDataMatch Then

            Me.Enabled = Not CICArray.RHArray.ArrayTypeStr.Equals("ICLLM8")
            ' The panel stays enabled only when the member count equals the column count for the
            ' array type, e.g. a group missing one column is disabled.
            Me.Enabled = Me.Enabled AndAlso BeamWare2.Objects.RHArray.getColumnCount(CICArray.RHArray.ArrayType).Equals(group.ObjectCount)

            'Only add the amp's offset of channels if the unit model contains ICL
            'and is NOT a hybrid amp; Hybrids will have more switching channels
            Dim offset As Integer = 0
            ' Group slot ranges use ICType where SyncToAmp uses the amp's UnitModel, with the same
            ' offset formula.
            If CICArray.ICType.Contains("ICL") And Not CICArray.RHArray.ArrayTypeStr.Contains("Hybrid") Then
                offset = 10 * CICArray.Drivers / 8
            End If

            Me.SaveDSPUpDown.Maximum = offset + 9
            Me.SaveDSPUpDown.Minimum = offset + 1
            Me.SaveSteeringUpDown.Maximum = offset + 9
            Me.SaveSteeringUpDown.Minimum = offset + 1

            If CICArray.ICType.StartsWith("ICLive") And CICArray.Drivers <= 16 Then
                Me.SaveDSPUpDown.Minimum += 3
                Me.SaveSteeringUpDown.Minimum += 3
            End If

            If CICArray.CurrentSevenSegmentDigit >= (Me.SaveDSPUpDown.Minimum Mod 10) Then
                Dim valToSet As Integer = CICArray.CurrentSevenSegmentDigit

                'Only add the amp's offset of channels if the unit model contains ICL
                'and is NOT a hybrid amp; Hybrids will have more switching channels
                If CICArray.ICType.Contains("ICL") And Not CICArray.RHArray.ArrayTypeStr.Contains("Hybrid") Then
                    valToSet = CICArray.CurrentSevenSegmentDigit + (10 * CICArray.Drivers / 8)
                End If
                Me.SaveDSPUpDown.Value = valToSet
                Me.SaveSteeringUpDown.Value = valToSet
            End If

            ' A group that is not alive blocks loading and saving DSP presets.
            If CICArray.Alive = False Then
                Me.LoadPresetButton.Enabled = False
                Me.SaveDSPPresetButton.Enabled = False
            End If

            If CICArray.ButtonsLocked Then
                Me.LockButtonsButton.BackgroundImage = My.Resources.lock_icon
            Else
                Me.LockButtonsButton.BackgroundImage = My.Resources.unlock_icon
            End If

            If CICArray.SevenSegDisplayOn Then
                Me.SevenSegButton.BackgroundImage = My.Resources.seven_seg_on
                Me.SevenSegButton.ForeColor = Color.Red
                Me.SevenSegButton.Text = "ON"
            Else
                Me.SevenSegButton.BackgroundImage = My.Resources.seven_seg_off
                Me.SevenSegButton.ForeColor = Color.White
                Me.SevenSegButton.Text = "OFF"
            End If

            If Me.LoadPresetButton.Enabled = True Then
                Me.LoadPresetButton.Enabled = Not CICArray.RotaryConnected
            End If

            Me.PresetsView.Items.Clear()
            Dim lvi = New List(Of System.Windows.Forms.ListViewItem)
            For Each row In CICArray.PresetsMetadata
                Dim tLVI As New ListViewItem(row)
                tLVI.Name = row(0)
                lvi.Add(tLVI)
            Next
            Me.PresetsView.Items.AddRange(lvi.ToArray)

            If CICArray.SevenSegDotsOn = False Then
                Dim selectedIndex As Byte = CICArray.LastPresetLoaded
                If selectedIndex = 255 Then selectedIndex = 0 ' if load default command failed

                'Only add the amp's offset of channels if the unit model contains ICL
                'and is NOT a hybrid amp; Hybrids will have more switching channels
                If CICArray.ICType.StartsWith("ICL") And Not CICArray.RHArray.ArrayTypeStr.Contains("Hybrid") And selectedIndex < 100 Then
                    selectedIndex += 10 * CICArray.Drivers / 8
                End If

                If Me.PresetsView.Items.ContainsKey(selectedIndex.ToString) = True Then
                    Me.PresetsView.Items(selectedIndex.ToString).BackColor = Color.Lime
                End If

            Else

                ' The group's hardware data is fetched without an index, unlike the per-amp index
                ' 0 used in SyncToAmp.
                Dim data As Byte() = CICArray.HardwareData()
                Dim extraData As Byte() = CICArray.HardwareExtraData()

                Dim presetView As New List(Of String)
                presetView.Add("WM")

                If extraData.All(Function(curByte) curByte = 255) = False And extraData.All(Function(curByte) curByte = 0) = False Then
                    presetView.Add("Device is changed from last loaded preset.")
                Else
                    presetView.Add("")
                End If


                If data.All(Function(curByte) curByte = 255) = False And data.All(Function(curByte) curByte = 0) = False Then
                    Dim rowData As RHColumnData = New RHColumnData(data)
                    If rowData IsNot Nothing Then
                        If rowData.lobes IsNot Nothing Then
                            If rowData.lobes.Count <> 0 Then
                                Dim lobeString As String = ""
                                For Each lobe In rowData.lobes
                                    If lobeString <> "" Then
                                        lobeString &= ", "
                                    End If
                                    lobeString &= ("(C: " & (lobe.BeamCenter + 1).ToString & ", S: " & lobe.Degrees & "°, O: " & lobe.LobeSize & "°, " & lobe.RelativeLevel & "dB)")
                                Next
                                presetView.Add(lobeString)
                            Else
                                presetView.Add("No Steering.")
                            End If
                        Else
                            presetView.Add("")
                        End If
                    End If
                Else
                    presetView.Add("No Data.")
                End If


                presetView.Add("Y")

                Dim wmRow As New ListViewItem(presetView.ToArray)
                wmRow.Name = presetView(0)
                Me.PresetsView.Items.Add(wmRow)
                Me.PresetsView.Items("WM").BackColor = Color.Lime

            End If
        Else
            ' When preset data does not match across members, only the enabled state is
            ' recomputed; lists, ranges and buttons keep whatever the previous sync left.
            Dim tCount = BeamWare2.Objects.RHArray.getColumnCount(CICArray.RHArray.ArrayType)
            Me.Enabled = tCount.Equals(group.ObjectCount)
        End If

    End Sub

#End Region


#Region "IconyxPanel Events"

#Region "Beam Steering Button"

    ''' <summary>
    ''' Carries no arguments; the host decides what beam steering view to open.
    ''' </summary>
    Public Event BeamButton_Clicked()
    Private Sub BeamButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BeamButton.Click
        RaiseEvent BeamButton_Clicked()
    End Sub

#End Region


#Region "Load Preset Button"

    ''' <summary>
    ''' Handlers must read PresetsView.SelectedItems themselves, since the event carries no preset
    ''' number.
    ''' </summary>
    Public Event LoadPresetButton_Clicked()
    Private Sub LoadPresetButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadPresetButton.Click

        ' Without a selection the event is not raised at all.
        If (PresetsView.SelectedItems.Count = 0) Then
            MsgBox("Please select a Preset to load and try again.")
            Exit Sub
        Else
            ' reset the back color to white. Would call sync but it would be way
            ' to much of a performace hog.
            For Each lvi As System.Windows.Forms.ListViewItem In Me.PresetsView.Items
                With lvi
                    .BackColor = Color.White
                End With
            Next
        End If
        RaiseEvent LoadPresetButton_Clicked()

    End Sub

#End Region


#Region "Button Lock Button"

    Public Event LockButtonsButton_Clicked(ByVal LockButtons As Boolean)
    Private Sub LockButtonsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LockButtonsButton.Click

        'Determine if the buttons are locked or not based on the image displayed on the lock buttons button
        With Me.LockButtonsButton
            ' Any image that does not match the unlock icon counts as locked, so that click
            ' unlocks; the event argument is the new requested state, True meaning lock.
            If BitMapEquals(.BackgroundImage, My.Resources.unlock_icon) Then 'Buttons Unlocked
                Me.LockButtonsButton.BackgroundImage = My.Resources.lock_icon
                RaiseEvent LockButtonsButton_Clicked(True)
            Else 'Buttons Locked
                Me.LockButtonsButton.BackgroundImage = My.Resources.unlock_icon
                RaiseEvent LockButtonsButton_Clicked(False)
            End If
        End With

    End Sub

#End Region


#Region "Seven Segment Display Button"

    Public Event SevenSegButton_Clicked(ByVal SevenSegOn As Boolean)
    Private Sub SevenSegButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SevenSegButton.Click

        'Determine if the panel's seven seg is ON or OFF based on the text displayed on the button
        If Me.SevenSegButton.Text.Equals("ON") Then

            ' SuspendLayout and ResumeLayout are paired so the three visual changes apply as one
            ' layout pass.
            Me.SevenSegButton.SuspendLayout()
            Me.SevenSegButton.Text = "OFF"
            Me.SevenSegButton.BackgroundImage = My.Resources.seven_seg_off
            Me.SevenSegButton.ForeColor = Color.White
            Me.SevenSegButton.ResumeLayout()

            RaiseEvent SevenSegButton_Clicked(False)
        Else

            Me.SevenSegButton.SuspendLayout()
            Me.SevenSegButton.Text = "ON"
            Me.SevenSegButton.BackgroundImage = My.Resources.seven_seg_on
            Me.SevenSegButton.ForeColor = Color.Red
            Me.SevenSegButton.ResumeLayout()

            RaiseEvent SevenSegButton_Clicked(True)

        End If

    End Sub


#End Region



#End Region

#Region "Presets Tab"

    Public Event DeletePresetButton_Clicked()
    Private Sub DeletePresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeletePresetButton.Click

        ' Like loading, deleting requires a selection, and handlers read it from PresetsView.
        If (Me.PresetsView.SelectedItems.Count = 0) Then
            MsgBox("Please select a preset to delete.")
            Exit Sub
        End If
        RaiseEvent DeletePresetButton_Clicked()
    End Sub

    Public Event RefreshPresetTableButton_Clicked()
    ''' <summary>
    ''' The host is expected to refill the list, normally by calling SyncToAmp or SyncToGroup again.
    ''' </summary>
    Private Sub RefreshTableButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTableButton.Click
        RaiseEvent RefreshPresetTableButton_Clicked()
    End Sub

#Region "Import/Export Presets"

    Public Event ImportPresetsFromFileButton_Clicked()
    Private Sub ImportPresetsFromFileButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportPresetsFromFileButton.Click
        RaiseEvent ImportPresetsFromFileButton_Clicked()
    End Sub

    Public Event ExportPresetsToFileButton_Clicked()
    Private Sub ExportPresetsToFileButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportPresetsToFileButton.Click
        RaiseEvent ExportPresetsToFileButton_Clicked()
    End Sub

#End Region

    ''' <summary>
    ''' The chosen slot comes from SaveDSPUpDown, whose range the sync methods set.
    ''' </summary>
    Public Event SaveDSPPresetButtonClicked()
    Private Sub SaveDSPPresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDSPPresetButton.Click
        RaiseEvent SaveDSPPresetButtonClicked()
    End Sub
    ''' <summary>
    ''' The chosen slot comes from SaveSteeringUpDown, which the sync methods keep equal to the DSP
    ''' slot control.
    ''' </summary>
    Public Event SaveSteeringPresetButtonClicked()
    Private Sub SaveSteeringPresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSteeringPresetButton.Click
        RaiseEvent SaveSteeringPresetButtonClicked()
    End Sub

#Region "RESET BUTTON"
    Public Event ResetButtonButtonClicked()
    Private Sub ResetButtonButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButtonButton.Click
        RaiseEvent ResetButtonButtonClicked()
    End Sub

#End Region

#Region "DELETE ALL BUTTON"
    Public Event DeleteAllPresetsButtonClicked()
    Private Sub DeleteAllPresetsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllPresetsButton.Click
        RaiseEvent DeleteAllPresetsButtonClicked()
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' presetNum is the row's first column parsed as a number; the description is at most 63
    ''' characters.
    ''' </summary>
    Public Event PresetDescriptionChanged(ByVal presetNum As Byte, ByVal newDescription As String)
    Private Sub PresetsView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles PresetsView.DoubleClick

        Dim listView As ListView = DirectCast(sender, ListView)

        ' Renaming needs a selection, save permission (SavePresetBox enabled) and canRename; And
        ' evaluates all three even when the first fails.
        If listView.SelectedItems.Count > 0 And Me.SavePresetBox.Enabled And canRename Then

            Dim selectedItem = listView.SelectedItems(0)

            Dim strLoadValue As Integer = -1
            ' Only numeric first columns qualify, so the synthetic "WM" row cannot be renamed.
            If Integer.TryParse(selectedItem.SubItems(0).Text, strLoadValue) Then

                ' The dialog opens pre-filled with the second column, so every renamable row needs
                ' at least two columns.
                Dim changeDescriptionBox As New TextInputBox("Change Preset Description", "Change the Description of Preset " & strLoadValue.ToString, selectedItem.SubItems(1).Text)
                Dim changeDescriptionBoxResults As DialogResult = changeDescriptionBox.ShowDialog()

                If changeDescriptionBoxResults = DialogResult.OK Then
                    Dim newDescription As String = changeDescriptionBox.InputText.Text
                    ' Longer input is cut to its first 63 characters, e.g. 70 typed characters
                    ' send only 63.
                    If newDescription.Length > 63 Then
                        newDescription = newDescription.Substring(0, 63)
                    End If
                    ' CByte throws OverflowException outside 0 to 255, so preset numbers in the
                    ' first column must stay within that range.
                    RaiseEvent PresetDescriptionChanged(CByte(strLoadValue), newDescription)
                End If

            End If

        End If

    End Sub

End Class
