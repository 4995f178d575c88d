' A user control that turns edits on a crossover editor's widgets into typed events for whoever
' listens. It covers all-pass stages, the low- and mid-frequency high-pass and low-pass filters,
' their EQ bands, and low-frequency gain, polarity and delay. Each handler forwards a change only
' when its control has focus (numeric ones also when FocusLost is True), so a value set from code
' on an unfocused control raises nothing. Controls of a group share one handler and recover their
' band or stage number from the digits of their control name. The bypass and invert buttons keep
' their on/off state in their BackColor.
Option Strict On

Imports DALROTO.objects
Imports System.Windows.Forms
Imports System.Math
Imports RCL.Common
Imports DALROTO.Common
Imports GCL.Structs

Partial Public Class CrossoverPanel
    Inherits UserControl
    ''' <summary>
    ''' Second gate beside Focused: when True, numeric value changes raise events even without
    ''' focus. The type and slope selectors and the APNum radios ignore it and check Focused alone.
    ''' </summary>
    Dim FocusLost As Boolean = False

    ''' <summary>
    ''' Builds the designer controls, turns on double-buffered user painting to cut flicker on
    ''' redraw, then fills and joins the given canvas. The canvas becomes the parent, so the panel
    ''' shows as soon as the canvas does.
    ''' </summary>
    Public Sub New(ByRef canvas As Control)
        Me.InitializeComponent()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        Me.Dock = DockStyle.Fill
        canvas.Controls.Add(Me)
    End Sub

#Region " ALL PASS SECTION "

    Private Sub AllPassQ_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPassQ1.ValueChanged, AllPassQ2.ValueChanged, AllPassQ3.ValueChanged, AllPassQ4.ValueChanged, AllPassQ5.ValueChanged
        Dim numUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
        If numUpDown.Focused Or FocusLost Then
            ' "AllPassQ" is 8 characters, so the rest of the name is the stage number: "AllPassQ3"
            ' gives 3. A renamed control would make Integer.Parse throw here.
            Dim index As Integer = Integer.Parse(numUpDown.Name.Substring(8))
            ' Q goes out as Double, keeping the NumericUpDown's decimal places.
            RaiseEvent AllPass_QChanged(index, Convert.ToDouble(numUpDown.Value))
        End If
    End Sub

    Private Sub AllPassFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPassFreq1.ValueChanged, AllPassFreq2.ValueChanged, AllPassFreq3.ValueChanged, AllPassFreq4.ValueChanged, AllPassFreq5.ValueChanged
        Dim numUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
        If numUpDown.Focused Or FocusLost Then
            ' "AllPassFreq" is 11 characters, so "AllPassFreq5" gives 5. Frequency is sent as
            ' Int32; Convert.ToInt32 rounds a Decimal to the nearest integer, ties to even, so
            ' 100.5 becomes 100.
            Dim index As Integer = Integer.Parse(numUpDown.Name.Substring(11))
            RaiseEvent AllPass_FreqChanged(index, Convert.ToInt32(numUpDown.Value))
        End If
    End Sub

    Private Sub APNum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles APNum0.CheckedChanged, APNum1.CheckedChanged, APNum2.CheckedChanged, APNum3.CheckedChanged, APNum4.CheckedChanged, APNum5.CheckedChanged
        Dim numRadio As RadioButton = DirectCast(sender, RadioButton)
        ' "APNum" is 5 characters, so APNum0 to APNum5 give a stage count of 0 to 5.
        Dim index As Integer = Integer.Parse(numRadio.Name.Substring(5))
        ' CheckedChanged fires on the radio losing its check as well as the one gaining it; only
        ' the newly checked one acts.
        If numRadio.Checked Then
            ' Enables APBox1 to APBox{index} and disables the rest. With index 3, boxes 1 to 3 are
            ' on and 4 to 5 off; with index 0 the first loop is skipped and all five are off. The
            ' boxes are found by name among TabAllPass's direct children.
            For i As Integer = 1 To index
                TabAllPass.Controls("APBox" + (i).ToString).Enabled = True
            Next
            For i As Integer = index + 1 To 5
                TabAllPass.Controls("APBox" + (i).ToString).Enabled = False
            Next
            ' The boxes update even when the check is set from code, but the count is announced
            ' only for a user choice.
            If numRadio.Focused Then
                RaiseEvent AllPass_TotalChanged(index)
            End If
        End If
    End Sub

#End Region

#Region "LowFrequency"

#Region "High Filter"

    Private Sub LFHighPassType_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFHighPassType.SelectedItemChanged
        If LFHighPassType.Focused Then
            ' The filter type is passed as the selected item's text, not its position.
            RaiseEvent LFHighPassTypeChanged(CStr(LFHighPassType.SelectedItem))
        End If
    End Sub

    Private Sub LFHighPassSlope_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFHighPassSlope.SelectedItemChanged
        If LFHighPassSlope.Focused Then
            ' The slope is sent as a 1-based position: the first item gives 1, the third gives 3.
            RaiseEvent LFHighPassSlopeChanged(CInt(LFHighPassSlope.SelectedIndex + 1))
        End If

    End Sub

    Private Sub LFHighPassFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFHighPassFreq.ValueChanged
        If LFHighPassFreq.Focused Or FocusLost Then
            ' CInt rounds the Decimal value to an Integer, ties to even.
            RaiseEvent LFHighPassFreqChanged(CInt(LFHighPassFreq.Value))
        End If
    End Sub

    Private Sub LFHighPassBypass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFHighPassBypass.Click
        ' Red marks the filter as bypassed. A click toggles between Red and Transparent and
        ' reports True when the button has just turned red. Setting BackColor elsewhere changes
        ' what the next click reports.
        If Not (LFHighPassBypass.BackColor = Color.Red) Then
            LFHighPassBypass.BackColor = Color.Red
            RaiseEvent LFHighPassBypassClicked(True)
        Else
            LFHighPassBypass.BackColor = Color.Transparent
            RaiseEvent LFHighPassBypassClicked(False)
        End If
    End Sub

#End Region

#Region "Low Filter"

    Private Sub LFLowPassType_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFLowPassType.SelectedItemChanged
        If LFLowPassType.Focused Then
            RaiseEvent LFLowPassTypeChanged(CStr(LFLowPassType.SelectedItem))
        End If
    End Sub

    ''' <summary>
    ''' The same 1-based slope rule as the high-pass slope.
    ''' </summary>
    Private Sub LFLowPassSlope_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFLowPassSlope.SelectedItemChanged
        If LFLowPassSlope.Focused Then
            RaiseEvent LFLowPassSlopeChanged(CInt(LFLowPassSlope.SelectedIndex + 1))
        End If
    End Sub

    Private Sub LFLowPassFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFLowPassFreq.ValueChanged
        If LFLowPassFreq.Focused Or FocusLost Then
            RaiseEvent LFLowPassFreqChanged(CInt(LFLowPassFreq.Value))
        End If
    End Sub

    ''' <summary>
    ''' Same Red/Transparent toggle as the high-pass bypass, reported on its own event.
    ''' </summary>
    Private Sub LFLowPassBypass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFLowPassBypass.Click
        If Not (LFLowPassBypass.BackColor = Color.Red) Then
            LFLowPassBypass.BackColor = Color.Red
            RaiseEvent LFLowPassBypassClicked(True)
        Else
            LFLowPassBypass.BackColor = Color.Transparent
            RaiseEvent LFLowPassBypassClicked(False)
        End If

    End Sub

#End Region

#Region "EQ"

    ''' <summary>
    ''' One handler serves all four EQ bands. The band number comes from stripping the prefix from
    ''' the name, so "LFEQBandwidth2" gives 2. Bandwidth is sent as Double.
    ''' </summary>
    Private Sub LFEQBandwidth_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFEQBandwidth1.ValueChanged, LFEQBandwidth4.ValueChanged, LFEQBandwidth3.ValueChanged, LFEQBandwidth2.ValueChanged
        Dim numUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
        If numUpDown.Focused Or FocusLost Then
            Dim infilterNum As Integer = Integer.Parse(numUpDown.Name.Replace("LFEQBandwidth", ""))
            RaiseEvent LFEQBandwidthChanged(infilterNum, Convert.ToDouble(numUpDown.Value))
        End If

    End Sub

    Private Sub LFEQFrequency_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFEQFrequency4.ValueChanged, LFEQFrequency3.ValueChanged, LFEQFrequency2.ValueChanged, LFEQFrequency1.ValueChanged
        Dim numUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
        If numUpDown.Focused Or FocusLost Then
            ' Band number parsed as in the bandwidth handler. The frequency is rounded to Int32
            ' before it is raised.
            Dim infilterNum As Integer = Integer.Parse(numUpDown.Name.Replace("LFEQFrequency", ""))
            RaiseEvent LFEQFrequencyChanged(infilterNum, Convert.ToInt32(numUpDown.Value))
        End If

    End Sub

    Private Sub LFEQGain_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFEQGain1.ValueChanged, LFEQGain2.ValueChanged, LFEQGain3.ValueChanged, LFEQGain4.ValueChanged
        Dim numUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
        If numUpDown.Focused Or FocusLost Then
            ' "LFEQGain4" gives band 4. Gain keeps its fractional part as Double.
            Dim infilterNum As Integer = Integer.Parse(numUpDown.Name.Replace("LFEQGain", ""))
            RaiseEvent LFEQGainChanged(infilterNum, Convert.ToDouble(numUpDown.Value))
        End If
    End Sub

    ''' <summary>
    ''' A single overall gain control, so no index is parsed.
    ''' </summary>
    Private Sub LFGain_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFGain.ValueChanged
        If LFGain.Focused Or FocusLost Then
            RaiseEvent LFGainChanged(Convert.ToDouble(LFGain.Value))
        End If
    End Sub

    Private Sub LFGainInvertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFGainInvertButton.Click
        ' Yellow marks inverted polarity. True is raised when the button turns yellow and False
        ' when it returns to Transparent.
        If Not (LFGainInvertButton.BackColor = Color.Yellow) Then
            LFGainInvertButton.BackColor = Color.Yellow
            RaiseEvent LFGainInvert(True)
        Else
            LFGainInvertButton.BackColor = Color.Transparent
            RaiseEvent LFGainInvert(False)
        End If
    End Sub

    ''' <summary>
    ''' Delay is forwarded as Double under the same focus gate.
    ''' </summary>
    Private Sub LFDelay_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFDelay.ValueChanged
        If LFDelay.Focused Or FocusLost Then
            RaiseEvent LFDelayChanged(Convert.ToDouble(LFDelay.Value))
        End If
    End Sub

#End Region

#End Region

#Region "MidFrequency"

#Region "High Filter"

    ''' <summary>
    ''' The mid-frequency handlers repeat the low-frequency rules on MF-prefixed controls and
    ''' events. The type is sent as item text.
    ''' </summary>
    Private Sub MFHighPassType_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFHighPassType.SelectedItemChanged
        If MFHighPassType.Focused Then
            RaiseEvent MFHighPassTypeChanged(CStr(MFHighPassType.SelectedItem))
        End If
    End Sub

    Private Sub MFHighPassSlope_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFHighPassSlope.SelectedItemChanged
        If MFHighPassSlope.Focused Then
            ' The slope position is 1-based here too.
            RaiseEvent MFHighPassSlopeChanged(CInt(MFHighPassSlope.SelectedIndex + 1))
        End If
    End Sub

    Private Sub MFHighPassFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFHighPassFreq.ValueChanged
        If MFHighPassFreq.Focused Or FocusLost Then
            ' The frequency is rounded to Integer before it is raised.
            RaiseEvent MFHighPassFreqChanged(CInt(MFHighPassFreq.Value))
        End If
    End Sub

    ''' <summary>
    ''' Red means bypassed, toggled on each click.
    ''' </summary>
    Private Sub MFHighPassBypass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFHighPassBypass.Click
        If Not (MFHighPassBypass.BackColor = Color.Red) Then
            MFHighPassBypass.BackColor = Color.Red
            RaiseEvent MFHighPassBypassClicked(True)
        Else
            MFHighPassBypass.BackColor = Color.Transparent
            RaiseEvent MFHighPassBypassClicked(False)
        End If
    End Sub

#End Region

#Region "Low Filter"

    Private Sub MFLowPassType_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFLowPassType.SelectedItemChanged
        If MFLowPassType.Focused Then
            RaiseEvent MFLowPassTypeChanged(CStr(MFLowPassType.SelectedItem))
        End If
    End Sub

    Private Sub MFLowPassSlope_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFLowPassSlope.SelectedItemChanged
        If MFLowPassSlope.Focused Then
            ' The slope sent is the selected index plus one.
            RaiseEvent MFLowPassSlopeChanged(CInt(MFLowPassSlope.SelectedIndex + 1))
        End If
    End Sub

    Private Sub MFLowPassFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFLowPassFreq.ValueChanged
        If MFLowPassFreq.Focused Or FocusLost Then
            RaiseEvent MFLowPassFreqChanged(CInt(MFLowPassFreq.Value))
        End If
    End Sub

    ''' <summary>
    ''' Same colour toggle for the mid low-pass bypass.
    ''' </summary>
    Private Sub MFLowPassBypass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFLowPassBypass.Click
        If Not (MFLowPassBypass.BackColor = Color.Red) Then
            MFLowPassBypass.BackColor = Color.Red
            RaiseEvent MFLowPassBypassClicked(True)
        Else
            MFLowPassBypass.BackColor = Color.Transparent
            RaiseEvent MFLowPassBypassClicked(False)
        End If
    End Sub

#End Region

#Region "EQ"

    Private Sub MFEQBandwidth_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFEQBandwidth1.ValueChanged, MFEQBandwidth2.ValueChanged, MFEQBandwidth3.ValueChanged, MFEQBandwidth4.ValueChanged
        Dim numUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
        If numUpDown.Focused Or FocusLost Then
            ' "MFEQBandwidth3" gives band 3. A name whose remainder is not a number makes
            ' Integer.Parse throw.
            Dim infilterNum As Integer = Integer.Parse(numUpDown.Name.Replace("MFEQBandwidth", ""))
            RaiseEvent MFEQBandwidthChanged(infilterNum, Convert.ToDouble(numUpDown.Value))
        End If
    End Sub

    Private Sub MFEQFrequency_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFEQFrequency4.ValueChanged, MFEQFrequency3.ValueChanged, MFEQFrequency2.ValueChanged, MFEQFrequency1.ValueChanged
        Dim numUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
        If numUpDown.Focused Or FocusLost Then
            ' The band comes from the digits after "MFEQFrequency". The value is rounded to Int32.
            Dim infilterNum As Integer = Integer.Parse(numUpDown.Name.Replace("MFEQFrequency", ""))
            RaiseEvent MFEQFrequencyChanged(infilterNum, Convert.ToInt32(numUpDown.Value))
        End If
    End Sub

    Private Sub MFEQGain_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFEQGain4.ValueChanged, MFEQGain3.ValueChanged, MFEQGain2.ValueChanged, MFEQGain1.ValueChanged
        Dim numUpDown As NumericUpDown = DirectCast(sender, NumericUpDown)
        If numUpDown.Focused Or FocusLost Then
            ' The band comes from the digits after "MFEQGain". Gain is sent as Double.
            Dim infilterNum As Integer = Integer.Parse(numUpDown.Name.Replace("MFEQGain", ""))
            RaiseEvent MFEQGainChanged(infilterNum, Convert.ToDouble(numUpDown.Value))
        End If
    End Sub

#End Region

#End Region

End Class
