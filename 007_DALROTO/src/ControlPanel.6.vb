' Loads one group's filter settings into the filter graph and its editing controls, sets which
' controls can be edited for the designer, operator and supervisor roles, and maps slider
' positions to and from frequency and gain values. SyncGroupFilters sets each section's checkbox
' Enabled state from the group. SetOperatorMode and SetSupervisorMode later read that state to
' decide which sections they may change, so a group should be synced before a role is applied. The
' numeric boxes use a text-colour convention (red while edited, black once committed) that the
' key-press and lost-focus handlers share. The shared fields FocusLost, wheelticks and _waitHandle
' are read or written here.
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D


Partial Public Class ControlPanel
	Inherits System.Windows.Forms.UserControl

#Region " Variables Declarations between groups"

	''' <summary>
	''' Copies the group's high shelf, low shelf, eight EQ bands, high pass and low pass into the
	''' chart's filter entries at index 1 and into the editing controls, then enables or checks each
	''' section from the group's attribute flags.
	''' </summary>
	Private Sub SyncGroupFilters(ByVal group As RCData.IGroup)
		' Runs SetUpGraph only while the chart has no child controls, so it happens before any
		' chart filter entry below is written.
		If (FilterGraph.Chart.Controls.Count = 0) Then
			SetUpGraph()
		End If


		' Each section is handled in the same order: chart entry first, then the numeric boxes,
		' then the bypass button image that reflects the bypass flag.
		FilterGraph.Chart.HighShelf(1).Frequency = group.UserHighShelf.Frequency
		FilterGraph.Chart.HighShelf(1).Gain = group.UserHighShelf.Gain
		FilterGraph.Chart.HighShelf(1).Bypass = group.UserHighShelf.Bypass
		' Assigning NumericUpDown.Value throws ArgumentOutOfRangeException when the group value
		' lies outside the box's Minimum..Maximum. When the value actually changes, the assignment
		' also raises the box's ValueChanged event.
		HighshelfFrequency.Value = group.UserHighShelf.Frequency
		HighshelfGain.Value = group.UserHighShelf.Gain
		If group.UserHighShelf.Bypass = True Then
			HighShelfBypass.BackgroundImage = My.Resources.high_shelf_off
		Else
			HighShelfBypass.BackgroundImage = My.Resources.high_shelf_on
		End If

		FilterGraph.Chart.LowShelf(1).Frequency = group.UserLowShelf.Frequency
		FilterGraph.Chart.LowShelf(1).Gain = group.UserLowShelf.Gain
		FilterGraph.Chart.LowShelf(1).Bypass = group.UserLowShelf.Bypass
		LowshelfFrequency.Value = group.UserLowShelf.Frequency
		LowshelfGain.Value = group.UserLowShelf.Gain
		If group.UserLowShelf.Bypass = True Then
			LowShelfBypass.BackgroundImage = My.Resources.lowshelf_off
		Else
			LowShelfBypass.BackgroundImage = My.Resources.low_shelf_on
		End If

		' Chart bands are numbered 1 to 8 while UserEqualizer is zero-based, so band c reads
		' element c-1. The controls are looked up by name ("FreqPEQ3", "GainPEQ3", "BndwPEQ3",
		' "EQBypass3"), so a missing or renamed control makes Item return Nothing and the member
		' access then fails.
		For c As Integer = 1 To 8
			FilterGraph.Chart.EQ(c).Bandwidth = group.UserEqualizer(c - 1).Bandwidth
			FilterGraph.Chart.EQ(c).Frequency = group.UserEqualizer(c - 1).Frequency
			FilterGraph.Chart.EQ(c).Gain = group.UserEqualizer(c - 1).Gain
			FilterGraph.Chart.EQ(c).Bypass = group.UserEqualizer(c - 1).Bypass


			CType(EQPanel.Controls.Item("FreqPEQ" + c.ToString), NumericUpDown).Value = group.UserEqualizer(c - 1).Frequency
			CType(EQPanel.Controls.Item("GainPEQ" + c.ToString), NumericUpDown).Value = group.UserEqualizer(c - 1).Gain
			CType(EQPanel.Controls.Item("BndwPEQ" + c.ToString), NumericUpDown).Value = group.UserEqualizer(c - 1).Bandwidth

			If group.UserEqualizer(c - 1).Bypass = True Then
				EQPanel.Controls.Item("EQBypass" + c.ToString).BackgroundImage = My.Resources.eq_off
			Else
				EQPanel.Controls.Item("EQBypass" + c.ToString).BackgroundImage = My.Resources.eq_on
			End If
		Next
		' After loading, the chart's band selection is reset to the first band.
		FilterGraph.Chart.SelectedEQ = 1
		FilterGraph.Chart.HighPass(1).Type = group.UserHighPass.Type
		FilterGraph.Chart.HighPass(1).Frequency = group.UserHighPass.Frequency
		FilterGraph.Chart.HighPass(1).Order = group.UserHighPass.Slope
		FilterGraph.Chart.HighPass(1).Bypass = group.UserHighPass.Bypass
		HightypeListBox.SelectedItem = group.UserHighPass.Type
		' Slope is one-based and the list index is zero-based: a slope of 1 selects index 0, and a
		' slope of 4 selects index 3.
		HighSlopeListBox.SelectedIndex = group.UserHighPass.Slope - 1
		FreqhighListBox.Value = group.UserHighPass.Frequency
		If group.UserHighPass.Bypass = True Then
			HighPassBypass.BackgroundImage = My.Resources.high_pass_off
		Else
			HighPassBypass.BackgroundImage = My.Resources.high_pass_on
		End If

		FilterGraph.Chart.LowPass(1).Type = group.UserLowPass.Type
		FilterGraph.Chart.LowPass(1).Frequency = group.UserLowPass.Frequency
		FilterGraph.Chart.LowPass(1).Order = group.UserLowPass.Slope
		FilterGraph.Chart.LowPass(1).Bypass = group.UserLowPass.Bypass
		LowtypeListBox.SelectedItem = group.UserLowPass.Type
		LowSlopeListBox.SelectedIndex = group.UserLowPass.Slope - 1
		FreqlowListbox.Value = group.UserLowPass.Frequency
		If group.UserLowPass.Bypass = True Then
			LowPassBypass.BackgroundImage = My.Resources.low_pass_off
		Else
			LowPassBypass.BackgroundImage = My.Resources.low_pass_on
		End If

		' isAttributeInUse drives both the editing controls and the checkbox's checked state,
		' while isAttributeEnabled only decides whether the checkbox can be toggled. For example,
		' an attribute that is enabled but not in use leaves an unchecked, clickable checkbox
		' beside greyed-out controls.
		HighSlopeListBox.Enabled = group.isAttributeInUse("HighPass")
		HightypeListBox.Enabled = group.isAttributeInUse("HighPass")
		FreqhighListBox.Enabled = group.isAttributeInUse("HighPass")
		HighPassBypass.Enabled = group.isAttributeInUse("HighPass")
		HighPassCheck.Enabled = group.isAttributeEnabled("HighPass")
		HighPassCheck.Checked = group.isAttributeInUse("HighPass")



		LowShelfBypass.Enabled = group.isAttributeInUse("LowShelf")
		LowshelfFrequency.Enabled = group.isAttributeInUse("LowShelf")
		LowshelfGain.Enabled = group.isAttributeInUse("LowShelf")
		LowShelfCheck.Enabled = group.isAttributeEnabled("LowShelf")
		LowShelfCheck.Checked = group.isAttributeInUse("LowShelf")

		For i As Integer = 1 To 8

			' DisableEQ runs first, and the lines after it then set each band control's Enabled
			' from the group, overriding whatever DisableEQ left on those controls.
			DisableEQ(i)
			CType(EQPanel.Controls.Item("EQBypass" + i.ToString), Button).Enabled = group.isAttributeInUse("EQ" + i.ToString)
			CType(EQPanel.Controls.Item("FreqPEQ" + i.ToString), NumericUpDown).Enabled = group.isAttributeInUse("EQ" + i.ToString)
			CType(EQPanel.Controls.Item("GainPEQ" + i.ToString), NumericUpDown).Enabled = group.isAttributeInUse("EQ" + i.ToString)
			CType(EQPanel.Controls.Item("BndwPEQ" + i.ToString), NumericUpDown).Enabled = group.isAttributeInUse("EQ" + i.ToString)
			CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Enabled = group.isAttributeEnabled("EQ" + i.ToString)
			CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Checked = group.isAttributeInUse("EQ" + i.ToString)

		Next

		HighShelfBypass.Enabled = group.isAttributeInUse("HighShelf")
		HighshelfFrequency.Enabled = group.isAttributeInUse("HighShelf")
		HighshelfGain.Enabled = group.isAttributeInUse("HighShelf")
		HighShelfCheck.Enabled = group.isAttributeEnabled("HighShelf")
		HighShelfCheck.Checked = group.isAttributeInUse("HighShelf")


		LowSlopeListBox.Enabled = group.isAttributeInUse("LowPass")
		LowtypeListBox.Enabled = group.isAttributeInUse("LowPass")
		FreqlowListbox.Enabled = group.isAttributeInUse("LowPass")
		LowPassBypass.Enabled = group.isAttributeInUse("LowPass")
		LowPassCheck.Enabled = group.isAttributeEnabled("LowPass")
		LowPassCheck.Checked = group.isAttributeInUse("LowPass")
		' For the compressor only the checkbox is set here: when unchecked, DisableCompressor is
		' called. A checked compressor gets no explicit enabling of its controls in this method.
		CompressorCheck.Checked = group.isAttributeInUse("Compressor")
		If CompressorCheck.Checked = False Then
			DisableCompressor()
		End If
		' Assigned after DisableCompressor, so the group's isAttributeEnabled value is what
		' CompressorCheck ends up with.
		CompressorCheck.Enabled = group.isAttributeEnabled("Compressor")
	End Sub

#End Region
#Region " Enable/Disable"

	''' <summary>
	''' Enables every compressor, delay, ducker, filter, EQ and preset control and shows the
	''' bypass-all button, ignoring both the group flags and the role details. Afterwards every
	''' section checkbox is enabled, so a later operator or supervisor call will process every
	''' section.
	''' </summary>
	Public Sub SetDesignerMode()
		BypassAllFiltersButton.Visible = True
		AttackUpDown.Enabled = True
		BypassCompressorButton.Enabled = True
		RatioUpDown.Enabled = True
		ReleaseUpDown.Enabled = True
		SoftUpDown.Enabled = True
		ThresholdUpDown.Enabled = True
		CompressorCheck.Enabled = True
		MakeUpGainSlider.Enabled = True
		MakeUpGainUpDown.Enabled = True
		DelayUpDown.Enabled = True
		DelaySlider.Enabled = True
		DuckerAttackUpDown.Enabled = True
		DuckerHoldUpDown.Enabled = True
		DuckerReleaseUpDown.Enabled = True
		DuckerThresholdUpDown.Enabled = True
		DuckerOnOff.Enabled = True

		For i As Integer = 1 To 8


			EQPanel.Controls.Item("EQBypass" + i.ToString).Enabled = True
			EQPanel.Controls.Item("BndwPEQ" + i.ToString).Enabled = True
			EQPanel.Controls.Item("FreqPEQ" + i.ToString).Enabled = True
			EQPanel.Controls.Item("GainPEQ" + i.ToString).Enabled = True
			CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Enabled = True

		Next
		HighPassBypass.Enabled = True
		FreqhighListBox.Enabled = True
		HightypeListBox.Enabled = True
		HighSlopeListBox.Enabled = True
		HighPassCheck.Enabled = True


		LowPassBypass.Enabled = True
		FreqlowListbox.Enabled = True
		LowtypeListBox.Enabled = True
		LowSlopeListBox.Enabled = True
		LowPassCheck.Enabled = True

		HighShelfBypass.Enabled = True
		HighshelfFrequency.Enabled = True
		HighshelfGain.Enabled = True
		HighShelfCheck.Enabled = True

		LowShelfBypass.Enabled = True
		LowshelfFrequency.Enabled = True
		LowshelfGain.Enabled = True
		LowShelfCheck.Enabled = True


		LoadPresetButton.Enabled = True
		LoadPresetUpDown.Enabled = True
		SavePresetButton.Enabled = True
		SavePresetUpDown.Enabled = True
	End Sub

	''' <summary>
	''' Applies the OperatorDetails flags: delay, ducker and preset controls are set
	''' unconditionally, while each filter or compressor section is set only when its checkbox
	''' allows it.
	''' </summary>
	Public Sub SetOperatorMode()
		BypassAllFiltersButton.Visible = False
		' A section is changed only when its checkbox is enabled or hidden. If SyncGroupFilters
		' disabled HighPassCheck (attribute not enabled), the high pass stays disabled even when
		' the role flag is True. Because this code also writes the checkbox's Enabled, a role flag
		' of False makes later mode calls skip that section until SyncGroupFilters or
		' SetDesignerMode enables the checkbox again.
		If CompressorCheck.Enabled = True Or CompressorCheck.Visible = False Then
			AttackUpDown.Enabled = OperatorDetails.Compressor
			BypassCompressorButton.Enabled = OperatorDetails.Compressor
			RatioUpDown.Enabled = OperatorDetails.Compressor
			ReleaseUpDown.Enabled = OperatorDetails.Compressor
			SoftUpDown.Enabled = OperatorDetails.Compressor
			ThresholdUpDown.Enabled = OperatorDetails.Compressor
			CompressorCheck.Enabled = OperatorDetails.Compressor
			MakeUpGainSlider.Enabled = OperatorDetails.Compressor
			MakeUpGainUpDown.Enabled = OperatorDetails.Compressor
		End If

		' Delay and ducker controls have no checkbox guard and always follow the role flags.
		DelayUpDown.Enabled = OperatorDetails.Delay
		DelaySlider.Enabled = OperatorDetails.Delay
		DuckerAttackUpDown.Enabled = OperatorDetails.PrioritySettings
		DuckerHoldUpDown.Enabled = OperatorDetails.PrioritySettings
		DuckerReleaseUpDown.Enabled = OperatorDetails.PrioritySettings
		DuckerThresholdUpDown.Enabled = OperatorDetails.PrioritySettings

		' The same checkbox guard is applied to each EQ band separately, so bands the group
		' disabled keep their state.
		For i As Integer = 1 To 8
			If CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Enabled = True Or CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Visible = False Then
				EQPanel.Controls.Item("EQBypass" + i.ToString).Enabled = OperatorDetails.EQ
				EQPanel.Controls.Item("BndwPEQ" + i.ToString).Enabled = OperatorDetails.EQ
				EQPanel.Controls.Item("FreqPEQ" + i.ToString).Enabled = OperatorDetails.EQ
				EQPanel.Controls.Item("GainPEQ" + i.ToString).Enabled = OperatorDetails.EQ
				CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Enabled = OperatorDetails.EQ
			End If
		Next

		' High pass and low pass both follow the single Pass flag, but each keeps its own checkbox
		' guard.
		If HighPassCheck.Enabled = True Or HighPassCheck.Visible = False Then
			HighPassBypass.Enabled = OperatorDetails.Pass
			FreqhighListBox.Enabled = OperatorDetails.Pass
			HightypeListBox.Enabled = OperatorDetails.Pass
			HighSlopeListBox.Enabled = OperatorDetails.Pass
			HighPassCheck.Enabled = OperatorDetails.Pass
		End If
		If LowPassCheck.Enabled = True Or LowPassCheck.Visible = False Then
			LowPassBypass.Enabled = OperatorDetails.Pass
			FreqlowListbox.Enabled = OperatorDetails.Pass
			LowtypeListBox.Enabled = OperatorDetails.Pass
			LowSlopeListBox.Enabled = OperatorDetails.Pass
			LowPassCheck.Enabled = OperatorDetails.Pass
		End If

		' Both shelves share the Shelf flag, each guarded by its own checkbox.
		If HighShelfCheck.Enabled = True Or HighShelfCheck.Visible = False Then
			HighShelfBypass.Enabled = OperatorDetails.Shelf
			HighshelfFrequency.Enabled = OperatorDetails.Shelf
			HighshelfGain.Enabled = OperatorDetails.Shelf
			HighShelfCheck.Enabled = OperatorDetails.Shelf
		End If

		If LowShelfCheck.Enabled = True Or LowShelfCheck.Visible = False Then
			LowShelfBypass.Enabled = OperatorDetails.Shelf
			LowshelfFrequency.Enabled = OperatorDetails.Shelf
			LowshelfGain.Enabled = OperatorDetails.Shelf
			LowShelfCheck.Enabled = OperatorDetails.Shelf
		End If
		DuckerOnOff.Enabled = OperatorDetails.PrioritySettings
		DuckerAttackUpDown.Enabled = OperatorDetails.PrioritySettings
		DuckerHoldUpDown.Enabled = OperatorDetails.PrioritySettings
		DuckerReleaseUpDown.Enabled = OperatorDetails.PrioritySettings
		DuckerThresholdUpDown.Enabled = OperatorDetails.PrioritySettings


		' Loading and saving presets are permitted separately.
		LoadPresetButton.Enabled = OperatorDetails.LoadPreset
		LoadPresetUpDown.Enabled = OperatorDetails.LoadPreset
		SavePresetButton.Enabled = OperatorDetails.SavePreset
		SavePresetUpDown.Enabled = OperatorDetails.SavePreset
	End Sub

	''' <summary>
	''' Works the same way as SetOperatorMode but reads SupervisorDetails, with the same checkbox
	''' guards and the same effect on later mode calls.
	''' </summary>
	Public Sub SetSupervisorMode()
		BypassAllFiltersButton.Visible = False
		If CompressorCheck.Enabled = True Or CompressorCheck.Visible = False Then
			AttackUpDown.Enabled = SupervisorDetails.Compressor
			BypassCompressorButton.Enabled = SupervisorDetails.Compressor
			RatioUpDown.Enabled = SupervisorDetails.Compressor
			ReleaseUpDown.Enabled = SupervisorDetails.Compressor
			SoftUpDown.Enabled = SupervisorDetails.Compressor
			ThresholdUpDown.Enabled = SupervisorDetails.Compressor
			CompressorCheck.Enabled = SupervisorDetails.Compressor
			MakeUpGainSlider.Enabled = SupervisorDetails.Compressor
			MakeUpGainUpDown.Enabled = SupervisorDetails.Compressor
		End If

		DelayUpDown.Enabled = SupervisorDetails.Delay
		DelaySlider.Enabled = SupervisorDetails.Delay
		DuckerAttackUpDown.Enabled = SupervisorDetails.PrioritySettings
		DuckerHoldUpDown.Enabled = SupervisorDetails.PrioritySettings
		DuckerReleaseUpDown.Enabled = SupervisorDetails.PrioritySettings
		DuckerThresholdUpDown.Enabled = SupervisorDetails.PrioritySettings

		For i As Integer = 1 To 8
			If CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Enabled = True Or CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Visible = False Then
				EQPanel.Controls.Item("EQBypass" + i.ToString).Enabled = SupervisorDetails.EQ
				EQPanel.Controls.Item("BndwPEQ" + i.ToString).Enabled = SupervisorDetails.EQ
				EQPanel.Controls.Item("FreqPEQ" + i.ToString).Enabled = SupervisorDetails.EQ
				EQPanel.Controls.Item("GainPEQ" + i.ToString).Enabled = SupervisorDetails.EQ
				CType(EQPanel.Controls.Item("EQ" + i.ToString + "Check"), CheckBox).Enabled = SupervisorDetails.EQ
			End If
		Next

		If HighPassCheck.Enabled = True Or HighPassCheck.Visible = False Then
			HighPassBypass.Enabled = SupervisorDetails.Pass
			FreqhighListBox.Enabled = SupervisorDetails.Pass
			HightypeListBox.Enabled = SupervisorDetails.Pass
			HighSlopeListBox.Enabled = SupervisorDetails.Pass
			HighPassCheck.Enabled = SupervisorDetails.Pass
		End If
		If LowPassCheck.Enabled = True Or LowPassCheck.Visible = False Then
			LowPassBypass.Enabled = SupervisorDetails.Pass
			FreqlowListbox.Enabled = SupervisorDetails.Pass
			LowtypeListBox.Enabled = SupervisorDetails.Pass
			LowSlopeListBox.Enabled = SupervisorDetails.Pass
			LowPassCheck.Enabled = SupervisorDetails.Pass
		End If

		If HighShelfCheck.Enabled = True Or HighShelfCheck.Visible = False Then
			HighShelfBypass.Enabled = SupervisorDetails.Shelf
			HighshelfFrequency.Enabled = SupervisorDetails.Shelf
			HighshelfGain.Enabled = SupervisorDetails.Shelf
			HighShelfCheck.Enabled = SupervisorDetails.Shelf
		End If

		If LowShelfCheck.Enabled = True Or LowShelfCheck.Visible = False Then
			LowShelfBypass.Enabled = SupervisorDetails.Shelf
			LowshelfFrequency.Enabled = SupervisorDetails.Shelf
			LowshelfGain.Enabled = SupervisorDetails.Shelf
			LowShelfCheck.Enabled = SupervisorDetails.Shelf
		End If

		DuckerOnOff.Enabled = SupervisorDetails.PrioritySettings
		DuckerAttackUpDown.Enabled = SupervisorDetails.PrioritySettings
		DuckerHoldUpDown.Enabled = SupervisorDetails.PrioritySettings
		DuckerReleaseUpDown.Enabled = SupervisorDetails.PrioritySettings
		DuckerThresholdUpDown.Enabled = SupervisorDetails.PrioritySettings

		LoadPresetButton.Enabled = SupervisorDetails.LoadPreset
		LoadPresetUpDown.Enabled = SupervisorDetails.LoadPreset
		SavePresetButton.Enabled = SupervisorDetails.SavePreset
		SavePresetUpDown.Enabled = SupervisorDetails.SavePreset

	End Sub

#End Region
#Region " Slider operations"

	''' <summary>
	''' Maps a slider position to a frequency on a piecewise scale where every 10 slider units cover
	''' one step inside a decade. The result is rounded when it is assigned to the Integer.
	''' </summary>
	Friend Function SliderToFreq(ByVal sliderval As Double) As Integer
		Dim Freq As Integer
		sliderval = sliderval / 10
		' Traced examples: slider 10 gives 20, 90 gives 100, 95 gives 9.5, which becomes
		' 100+100*0.5 = 150, 180 gives 1000, 270 gives 10000, and 280 gives 20000.
		If sliderval >= 1 And sliderval < 9 Then
			' The Double result is converted to Integer by rounding to the nearest value, with
			' halves going to the even number; for example, a position of 1.55 gives 25.5, which
			' becomes 26.
			Freq = 20 + 10 * (sliderval - 1)
		ElseIf sliderval < 18 Then
			Freq = 100 + 100 * (sliderval - 9)
		ElseIf sliderval < 27 Then
			Freq = 1000 + 1000 * (sliderval - 18)
		Else
			Freq = 10000 + 10000 * (sliderval - 27)
		End If
		Return Freq
	End Function

	''' <summary>
	''' Inverse of SliderToFreq: picks the decade from the frequency, then converts it back to a
	''' position. For example, 150 gives (50/100)+9 = 9.5, and 2500 gives 1.5+18 = 19.5.
	''' </summary>
	Friend Function FreqToSlider(ByVal FreqVal As Integer) As Integer
		Dim pos As Double
		Dim sliderval As Integer
		If FreqVal < 100 Then
			pos = ((FreqVal - 20) / 10) + 1
		ElseIf FreqVal < 1000 Then
			pos = ((FreqVal - 100) / 100) + 9
		ElseIf FreqVal < 10000 Then
			pos = ((FreqVal - 1000) / 1000) + 18
		Else
			pos = ((FreqVal - 10000) / 10000) + 27
		End If
		' Scaling by 10 undoes the division in SliderToFreq, and the conversion to Integer rounds
		' it: 9.5 becomes 95, and 20 Hz becomes position 1, which is 10.
		sliderval = pos * 10     ' shift for slider limits
		Return sliderval
	End Function

	''' <summary>
	''' Slider values from 0 down to -99 map to gain at ten slider units per gain unit; values from
	''' -100 down map one-to-one with an offset of 90.
	''' </summary>
	Friend Function SliderToGain(ByVal sliderval As Double) As Integer
		Dim Gain As Integer

		' Examples: -55 gives -5.5, which rounds to -6 (half to even); -100 gives -10; -150 gives
		' -60. A positive slider value matches neither branch and returns the default of 0.
		If sliderval <= 0 And sliderval > -100 Then
			Gain = sliderval / 10
		ElseIf sliderval <= -100 Then
			Gain = sliderval + 90
		End If
		Return Gain
	End Function

	''' <summary>
	''' Inverse of SliderToGain: -5 gives -50, -10 gives -100, and -60 gives -150. The boundary gain
	''' of -10 lands on slider -100, which SliderToGain maps back to -10.
	''' </summary>
	Friend Function GainToSlider(ByVal GainVal As Integer) As Integer
		Dim pos As Integer
		Dim sliderval As Integer

		If GainVal > -10 Then
			pos = GainVal * 10
		Else
			pos = GainVal - 90
		End If
		sliderval = pos     ' shift for slider limits
		Return sliderval
	End Function


#End Region
#Region "Peq"

	''' <summary>
	''' Returns 0 in every case; it reads no control or chart state.
	''' </summary>
	Private Function ActivePEQ() As Integer
		Dim PEQ As Integer = 0
		Return PEQ
	End Function

#Region "loseFocus"
	''' <summary>
	''' Marks a numeric box red for any key except Enter, and black on Enter.
	''' NumericUpDown_LoseFocus relies on the red colour to find boxes whose typed text has not yet
	''' been committed.
	''' </summary>
	Private Sub NumericUpDown_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DuckerThresholdUpDown.KeyPress, DuckerAttackUpDown.KeyPress, DuckerHoldUpDown.KeyPress, DuckerReleaseUpDown.KeyPress, DelayUpDown.KeyPress, SoftUpDown.KeyPress, ReleaseUpDown.KeyPress, RatioUpDown.KeyPress, ThresholdUpDown.KeyPress, AttackUpDown.KeyPress, LowshelfFrequency.KeyPress, LowshelfGain.KeyPress, FreqlowListbox.KeyPress, FreqhighListBox.KeyPress, FreqPEQ1.KeyPress, HighshelfFrequency.KeyPress, HighshelfGain.KeyPress, BndwPEQ1.KeyPress, GainPEQ1.KeyPress, FreqPEQ2.KeyPress, BndwPEQ2.KeyPress, GainPEQ2.KeyPress, FreqPEQ3.KeyPress, BndwPEQ3.KeyPress, GainPEQ3.KeyPress, FreqPEQ4.KeyPress, BndwPEQ4.KeyPress, GainPEQ4.KeyPress, FreqPEQ5.KeyPress, BndwPEQ5.KeyPress, GainPEQ5.KeyPress, FreqPEQ6.KeyPress, BndwPEQ6.KeyPress, GainPEQ6.KeyPress, FreqPEQ7.KeyPress, BndwPEQ7.KeyPress, GainPEQ7.KeyPress, GainPEQ8.KeyPress, FreqPEQ8.KeyPress, BndwPEQ8.KeyPress
		Dim sendingObject As NumericUpDown = sender
		If e.KeyChar.Equals(Chr(13)) Then
			sendingObject.ForeColor = System.Drawing.Color.Black
			' Leaving Handled False lets the control process the Enter key itself.
			e.Handled = False
		Else
			sendingObject.ForeColor = System.Drawing.Color.Red
		End If
	End Sub

	''' <summary>
	''' On leaving a box that is still red, commits the typed text if it parses and lies within the
	''' box's range; otherwise it puts the current Value back into the text. Boxes that are already
	''' black are left alone.
	''' </summary>
	Private Sub NumericUpDown_LoseFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuckerThresholdUpDown.LostFocus, DuckerAttackUpDown.LostFocus, DuckerHoldUpDown.LostFocus, DuckerReleaseUpDown.LostFocus, DelayUpDown.LostFocus, SoftUpDown.LostFocus, ReleaseUpDown.LostFocus, RatioUpDown.LostFocus, ThresholdUpDown.LostFocus, AttackUpDown.LostFocus, LowshelfFrequency.LostFocus, LowshelfGain.LostFocus, FreqlowListbox.LostFocus, FreqhighListBox.LostFocus, FreqPEQ1.LostFocus, HighshelfFrequency.LostFocus, HighshelfGain.LostFocus, BndwPEQ1.LostFocus, GainPEQ1.LostFocus, FreqPEQ2.LostFocus, BndwPEQ2.LostFocus, GainPEQ2.LostFocus, FreqPEQ3.LostFocus, BndwPEQ3.LostFocus, GainPEQ3.LostFocus, FreqPEQ4.LostFocus, BndwPEQ4.LostFocus, GainPEQ4.LostFocus, FreqPEQ5.LostFocus, BndwPEQ5.LostFocus, GainPEQ5.LostFocus, FreqPEQ6.LostFocus, BndwPEQ6.LostFocus, GainPEQ6.LostFocus, FreqPEQ7.LostFocus, BndwPEQ7.LostFocus, GainPEQ7.LostFocus, GainPEQ8.LostFocus, FreqPEQ8.LostFocus, BndwPEQ8.LostFocus
		Dim number As Double
		Dim sendingObject As NumericUpDown = sender
		If sendingObject.ForeColor <> System.Drawing.Color.Black Then
			sendingObject.ForeColor = System.Drawing.Color.Black
			' The colour is reset before validation, so the box turns black whether the text is
			' accepted or rejected.
			If TryParseDouble(sendingObject.Text, number) Then 'must be a number
				' The range check keeps the Value setter from throwing. For example, with Minimum
				' -20 and Maximum 20, typing 25 restores the previous value's text.
				If sendingObject.Minimum <= number And sendingObject.Maximum >= number Then 'must be within range
					' FocusLost is True only during this assignment, so any handler the value
					' change triggers can tell that the change came from focus loss.
					FocusLost = True
					sendingObject.Value = sendingObject.Text
					FocusLost = False
				Else 'number not within range
					sendingObject.Text = sendingObject.Value
				End If
			Else 'not a number
				sendingObject.Text = sendingObject.Value
			End If
		End If
	End Sub
#End Region

#End Region
#Region "Control Panel Button Handler"

	''' <summary>
	''' Each button handler only raises a matching event and leaves the work to whoever subscribes
	''' to it.
	''' </summary>
	Private Sub BeamButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		RaiseEvent BeamButton_Clicked()
	End Sub

	Private Sub LoadPresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadPresetButton.Click
		RaiseEvent LoadPresetButton_Clicked()
	End Sub

	Private Sub SavePresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SavePresetButton.Click
		RaiseEvent SavePresetButton_Clicked()
	End Sub

#End Region

#Region "button wheel"

	''' <summary>
	''' Counts mouse-wheel events on any of the eight EQ gain boxes in the shared wheelticks field.
	''' It does not change a value itself.
	''' </summary>
	Private Sub foo(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GainPEQ1.MouseWheel, GainPEQ2.MouseWheel, GainPEQ3.MouseWheel, GainPEQ4.MouseWheel, GainPEQ5.MouseWheel, GainPEQ6.MouseWheel, GainPEQ7.MouseWheel, GainPEQ8.MouseWheel
		wheelticks = wheelticks + 1
	End Sub


#End Region
#Region "Radio button exclusive"

	Private Sub AbRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KneeRadioButton.Click, AbRadioButton.Click, BelowRadioButton.Click
	End Sub


	''' <summary>
	''' When the focused radio button (normally the one the user just clicked) becomes checked, it
	''' is unchecked at once. Setting Checked from code on an unfocused button keeps it checked.
	''' Unchecking raises CheckedChanged again with Checked False, which falls through without a
	''' further change.
	''' </summary>
	Private Sub AbRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KneeRadioButton.CheckedChanged, AbRadioButton.CheckedChanged, BelowRadioButton.CheckedChanged
		Dim Sendingbutton As RadioButton = sender
		If Sendingbutton.Focused = True Then
			If Sendingbutton.Checked Then
				Sendingbutton.Checked = False
			End If
		End If

	End Sub
#End Region

#Region "Delegates"

	''' <summary>
	''' These signatures define the events the panel raises; the EQ variants carry the band number
	''' along with the new value or state.
	''' </summary>
	Public Delegate Sub AttackUpDownValueChangedEventHandler(ByVal NewValue As Double)

	Public Delegate Sub BypassCompressorButtonClickEventHandler(ByVal BypassOn As Boolean)

	Public Delegate Sub BypassAllFiltersButtonClickEventHandler(ByVal BypassAllOn As Boolean)

	Public Delegate Sub EQBypassClickEventHandler(ByVal EQnum As Integer, ByVal BypassOn As Boolean)

	Public Delegate Sub BeamButton_ClickedEventHandler()

	Public Delegate Sub CompressorCheck_ChangedEventHandler(ByVal Checked As Boolean)

	Public Delegate Sub DelaySliderValueChangedEventHandler(ByVal NewValue As Double)

	Public Delegate Sub DelayUpDownValueChangedEventHandler(ByVal NewValue As Double)

	Public Delegate Sub DuckerAttack_ChangedEventHandler(ByVal NewValue As Double)

	Public Delegate Sub DuckerOnOffCheck_ChangedEventHandler(ByVal DuckerOn As Boolean)

	Public Delegate Sub DuckerRelease_ChangedEventHandler(ByVal NewValue As Double)

	Public Delegate Sub DuckerThreshold_ChangedEventHandler(ByVal NewValue As Double)

	Public Delegate Sub DuckerHold_ChangedEventHandler(ByVal NewValue As Double)

	Public Delegate Sub EQCheck_ChangedEventHandler(ByVal EQNum As Integer, ByVal Checked As Boolean)

	Public Delegate Sub BndwPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)

	Public Delegate Sub FreqPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)

#End Region


#Region "Functions needed for wait to work"
	''' <summary>
	''' Blocks the calling thread for up to theTimeOut milliseconds, or less if _waitHandle is
	''' signalled first. A zero or negative timeout returns immediately. On the UI thread, the
	''' control cannot repaint or respond while it waits.
	''' </summary>
	Protected Sub Wait(ByVal theTimeOut As Integer)
		If theTimeOut > 0 Then 'to sleep or not to sleep
			_waitHandle.WaitOne(theTimeOut, False)
		End If 'to sleep or not to sleep
	End Sub


#End Region

End Class
