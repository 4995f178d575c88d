' Drives the beam-steering window for the line-array editor panel: it enables its write controls
' from the panel's beam count and raises events when the user writes FIR data to working memory or
' to a preset. SetupLegacy judges from the device's data whether to hide the pre-EQ and high-pass
' controls, and it sets the mode that the Shown handler reads, so it must run before the window is
' shown. Shown records the description and preset number that the preset-write check compares
' against later. Export and Import move the project properties as text. GlobalFunctions flags stop
' each notice from repeating once it has been shown.
Imports System.Runtime.CompilerServices
Imports BeamWare1

Public Class BeamAimingWindow
	''' <summary>
	''' Set to True after each event is raised; nothing in this class clears it.
	''' </summary>
	Public writeFIRClicked As Boolean
	Public writePresetClicked As Boolean
	Dim PreEQClicked As Boolean
	Dim HPFClicked As Boolean
	''' <summary>
	''' Written by SetupLegacy and read by the Shown handler, which skips the new-features notice in
	''' legacy mode.
	''' </summary>
	Private setupLegacyMode As Boolean

	Public Sub New()
		InitializeComponent()
		' The beam count enables the write controls and the pre-EQ boxes bring up the first-use
		' notice, so both follow the editor's own controls.
		AddHandler LineArrayApplication.panelICConfiguration.comboBoxLobeCount.SelectedIndexChanged, AddressOf CheckBeamAmount
		AddHandler LineArrayApplication.panelICConfiguration.checkBoxPreEQ1.CheckedChanged, AddressOf AudioChanged
		AddHandler LineArrayApplication.panelICConfiguration.checkBoxPreEQ2.CheckedChanged, AddressOf AudioChanged
		AddHandler LineArrayApplication.panelICConfiguration.checkBoxPreEQ3.CheckedChanged, AddressOf AudioChanged
	End Sub

	Public Sub SetupLegacy(ByRef ic As RCData.IIconyx)
		' Starts True so that any exception in the Try block leaves legacy mode on, because the
		' empty Catch stops later assignments from running.
		setupLegacyMode = True
		Try
			' An empty first MAC address is treated as no device, which is never legacy.
			If ic.MACAddress(0) <> "" Then
				If ic.Alive Then
					' Takes the four characters after the first one and converts them implicitly;
					' a string such as "v3.20" gives 3.2, which is below 4, so the device is
					' legacy.
					Dim version As Double = ic.MicroCversion.Substring(1, 4)
					Dim revision As Char = "A"c
					Dim revs As String() = ic.HWversion.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
					If revs.Length = 3 AndAlso revs(1) = "REV" And revs(2).Length = 1 Then
						revision = revs(2).ToCharArray()(0)
					End If
					setupLegacyMode = version < 4
				Else
					' With no version string, the hardware data length decides: 128 bytes or fewer
					' means legacy.
					If ic.MicroCversion.Length = 0 Then
						setupLegacyMode = If(ic.HardwareDataFromFile.Length <= 128, True, False)
					Else
						' Compares the substring with 4 numerically through implicit conversion,
						' the same test as for a live device.
						setupLegacyMode = If(ic.MicroCversion.Substring(1, 4) < 4, True, False)
					End If
				End If
			Else
				setupLegacyMode = False
			End If
		Catch

		End Try
		' In legacy mode the notice wording depends on EnableAutoEQ. The pre-EQ group, the global
		' high-pass selector and each beam's high-pass selector and label are then hidden.
		If Me.setupLegacyMode Then
			If Not GlobalFunctions.MainPreferences.BeamSteerWarnDisable Then
				Dim d = New GroupEnableWarning
				d.Text = "Attention"
				d.NoButton.Visible = False
				d.YesButton.Text = "OK"
				d.YesButton.Location = New Point(118, 92)
				If GlobalFunctions.MainPreferences.EnableAutoEQ Then
					d.mainTextLabel.Text = "Beam Steering is currently in ""Legacy Mode"".  New Beam EQ Normalization and High-Pass Filter features are not available with your hardware. "
				Else
					d.mainTextLabel.Text = "Beam Steering is currently in ""Legacy Mode"".  New High-Pass Filter feature is not available with your hardware. "
				End If

				d.ShowDialog()
			End If
			LineArrayApplication.panelICConfiguration.groupBoxPreEQ.Visible = False
			LineArrayApplication.panelICConfiguration.label3.Visible = False
			LineArrayApplication.panelICConfiguration.comboBoxHighPassFreq.Visible = False
			For Each p As BeamWare1.EditorLobeParameter In LineArrayApplication.panelICConfiguration.groupBoxLobeParameters
				p.comboBoxHighPassFreq.Visible = False
				p.label1.Visible = False
			Next
		Else
			' Outside legacy mode, the pre-EQ group appears only when auto EQ is enabled or
			' engineering mode is on.
			If GlobalFunctions.MainPreferences.EnableAutoEQ = False And GlobalFunctions.Engineering = False Then
				LineArrayApplication.panelICConfiguration.groupBoxPreEQ.Visible = False
			Else
				LineArrayApplication.panelICConfiguration.groupBoxPreEQ.Visible = True
			End If
		End If
	End Sub

	Private Sub AudioChanged()

		Dim eqApply As Boolean = False
		' A checked box that is hidden does not count, so pre-EQ boxes hidden in legacy mode never
		' raise the notice.
		eqApply = (LineArrayApplication.panelICConfiguration.checkBoxPreEQ1.Checked And LineArrayApplication.panelICConfiguration.checkBoxPreEQ1.Visible) _
			Or (LineArrayApplication.panelICConfiguration.checkBoxPreEQ2.Checked And LineArrayApplication.panelICConfiguration.checkBoxPreEQ2.Visible) _
			Or (LineArrayApplication.panelICConfiguration.checkBoxPreEQ3.Checked And LineArrayApplication.panelICConfiguration.checkBoxPreEQ3.Visible)
		' The notice is shown once, because UsedBW3Features is set afterwards and blocks it on
		' later changes.
		If eqApply = True AndAlso GlobalFunctions.MainPreferences.BeamSteerWarnDisable = False And GlobalFunctions.UsedBW3Features = False And GlobalFunctions.MainPreferences.EnableAutoEQ = True Then
			Dim d = New GroupEnableWarning
			d.Text = "Attention"
			d.NoButton.Visible = False
			d.YesButton.Text = "OK"
			d.YesButton.Location = New Point(118, 92)
			d.mainTextLabel.Text = "You have used Beam EQ Normalization for the first time. Correct filter calculation is dependent on audience area configuration.  Incorrect settings can result in undesired acoustic performance."
			d.ShowDialog()
			GlobalFunctions.UsedBW3Features = True
		End If
	End Sub


	Public Event WriteFIR_Clicked()
    Private Sub WriteFIRButton_Click(sender As Object, e As EventArgs) Handles WriteFIRButton.Click
        RaiseEvent WriteFIR_Clicked()
        ' The preset controls are enabled only after a FIR write, and only while a beam count is
        ' selected (SelectedIndex 0 or more).
        WritePresetButton.Enabled = If(LineArrayApplication.panelICConfiguration.comboBoxLobeCount.SelectedIndex < 0, False, True)
        PresetToWrite.Enabled = If(LineArrayApplication.panelICConfiguration.comboBoxLobeCount.SelectedIndex < 0, False, True)
        writeFIRClicked = True
	End Sub


	Dim showDescription As String
	Dim showPreset As Integer
	Public Event WriteToPreset_Clicked(ByVal toPreset As Integer)
	Private Sub WritePresetButton_Click(sender As Object, e As EventArgs) Handles WritePresetButton.Click
		Dim letsSave As Boolean = True
		' Asks only when the comments still match the text captured on Shown, that text is not
		' empty, and the target preset differs. For example, shown at preset 2 and switched to
		' preset 5 with the text unchanged, the user is asked. Yes cancels the write and No goes
		' ahead.
		If LineArrayApplication.panelProjectStatus.textBoxComments.Text.Equals(showDescription) And showDescription <> "" And showPreset <> PresetToWrite.Value Then
			letsSave = (MsgBox("It looks like you haven't changed the Description for this preset. Would you like to go back and change it?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground, "") = MsgBoxResult.No)
		End If
		If letsSave = True Then
			RaiseEvent WriteToPreset_Clicked(Convert.ToInt32(PresetToWrite.Value))
			writePresetClicked = True
		End If

	End Sub

	Private Sub CheckBeamAmount()
		' SelectedIndex -1 means no beam count is selected, which disables every write control and
		' auto-focus.
		Dim doit As Boolean = LineArrayApplication.panelICConfiguration.comboBoxLobeCount.SelectedIndex >= 0
		' The comments are cleared when a count is chosen while the first beam group is still
		' disabled.
		If doit And LineArrayApplication.panelICConfiguration.groupBoxLobeParameter1.Enabled = False Then
			LineArrayApplication.panelProjectStatus.textBoxComments.Text = ""
		End If
		WriteFIRButton.Enabled = doit
		WritePresetButton.Enabled = doit
		PresetToWrite.Enabled = doit
		LineArrayApplication.panelICConfiguration.buttonAutoFocus.Enabled = doit
	End Sub

	Private Sub BeamAimingWindow_Shown(sender As Object, e As EventArgs) Handles Me.Shown

		LineArrayApplication.panelICConfiguration.label1.Visible = False
		LineArrayApplication.panelICConfiguration.comboBoxArrays.Visible = False
		LineArrayApplication.panelICConfiguration.comboBoxSetup.Enabled = False
		' Resets the change flag before anything else runs, so the window opens unmodified.
		LineArrayApplication.Project.changeMade = False
		CheckBeamAmount()
		If GlobalFunctions.MainPreferences.BeamSteerWarnDisable = False And GlobalFunctions.OpenedBeamSteering = False And setupLegacyMode = False Then
			Dim d = New GroupEnableWarning
			d.Text = "Attention"
			d.NoButton.Visible = False
			d.YesButton.Text = "OK"
			d.YesButton.Location = New Point(118, 92)
			d.mainTextLabel.Text = "Beam Steering now includes:" & vbCrLf & vbCrLf & "*Beam High-Pass Filters"
			If GlobalFunctions.MainPreferences.EnableAutoEQ = True Then
				d.mainTextLabel.Text &= vbCrLf & "*Normalize Beam EQ" & vbCrLf & "**Beam EQ Normalization is dependent on accurate audience area configuration for correct results!"
			End If

			d.ShowDialog()
			GlobalFunctions.OpenedBeamSteering = True
		End If
		' Captured last, after the notice, as the baseline for the description check in
		' WritePresetButton_Click.
		showDescription = LineArrayApplication.panelProjectStatus.textBoxComments.Text
		showPreset = CType(PresetToWrite.Value, Integer)


	End Sub


	Private Const BeamDataFilter As String = "Beam Data (*.txt)|*.txt|All files (*.*)|*.*"

	''' <summary>
	''' Saves the beam setup in the editor to a file, in the text form the project keeps it in.
	''' </summary>
	Private Sub ExportSetupButton_Click(sender As Object, e As EventArgs) Handles ExportSetupButton.Click
		Dim SaveDialog As New SaveFileDialog With {.Filter = BeamDataFilter}
		' The file holds whatever saveToString returns, and Import reads the same form back.
		If SaveDialog.ShowDialog(Me) = DialogResult.OK Then IO.File.WriteAllText(SaveDialog.FileName, LineArrayApplication.getProjectProperties.saveToString())
	End Sub

	''' <summary>
	''' Loads a beam setup saved by Export Beam Data into the editor. It reaches the device only
	''' when written to working memory or a preset.
	''' </summary>
	Private Sub ImportSetupButton_Click(sender As Object, e As EventArgs) Handles ImportSetupButton.Click
		Dim OpenDialog As New OpenFileDialog With {.Filter = BeamDataFilter}
		If OpenDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
		Dim Setup As New BwBase.SBProperties
		Setup.loadFromString(IO.File.ReadAllText(OpenDialog.FileName))
		LineArrayApplication.setProjectProperties(Setup)
		' Marks the project as modified, since the loaded setup has not yet been written.
		LineArrayApplication.Project.changeMade = True
		' Re-evaluates the write controls against the beam count now selected.
		CheckBeamAmount()
	End Sub

	Private Sub BeamAimingWindow_FormClosing(sender As Object, e As FormClosingEventArgs)

	End Sub

	Private Sub BeamAimingWindow_VisibleChanged(sender As Object, e As EventArgs)

	End Sub

End Class
