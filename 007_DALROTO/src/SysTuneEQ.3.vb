' Keeps one filter chain in step across three places: the FilterGraph chart, an attached amp and
' an attached group. The chain has a high shelf, a low shelf, eight parametric EQ bands, a
' high-pass and a low-pass. Each control handler first changes the matching chart filter. If an
' amp is attached, it then writes the value into the amp's user filter and calls SyncControlData;
' if a group is attached, it sets the value on the group and calls both sync methods. Handlers act
' only when their own control has focus or FocusLost is True, so value changes made while the
' control is unfocused are ignored. The band number comes from the control's name, read after a
' fixed-length prefix.
Imports Beamware2Library

Partial Public Class SysTuneEQ
    Inherits Form

    ''' <summary>
    ''' While True, every handler acts even when its control is not focused. The type handler raises
    ''' it around its own slope change and clears it straight after, so it is only True for that one
    ''' statement.
    ''' </summary>
    Dim FocusLost As Boolean = False

#Region "Initialization"
#Region "Constructor"
    ''' <summary>
    ''' SetUpChart runs before ShowForAmp. The form therefore always starts in the amp layout, with
    ''' the group-only check boxes hidden, except in the designer.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' SetUpChart works on FilterGraph, so it has to come after InitializeComponent.
        Me.SetUpChart()

        ' Add any initialization after the InitializeComponent() call.
        'InitializeComponent also initializes all the controls within the form
        'therefore changing the size of the form at this point in the initialization
        'resizes each control propotionaly, causing errors to occur.
        If Not Me.DesignMode Then Me.ShowForAmp()    '<<== Might make the designer a little less annoying.
    End Sub

    ''' <summary>
    ''' Adds every filter the handlers later reach, with starting values. The chart collections are
    ''' read from index 1, so each Add is followed by an access at 1 or at index + 1.
    ''' </summary>
    Private Sub SetUpChart()
        'add the highshelf
        FilterGraph.AddHighShelf(8000, 0)
        Me.FilterGraph.Chart.HighShelf(1).Color = Color.Orange
        'add the lowshelf
        FilterGraph.AddLowShelf(100, 0)
        Me.FilterGraph.Chart.LowShelf(1).Color = Color.RoyalBlue
        'peq filters
        For index As Integer = 0 To 7
            FilterGraph.AddEQ(1, 0, 1000)
            Me.FilterGraph.Chart.Eq(index + 1).Color = BigAmpPanel.EQColors(index)
        Next
        ' Band 1 is the highlighted band until an EQ control changes the selection.
        Me.FilterGraph.Chart.SelectedEQ = 1
        'Add the highpass filter
        FilterGraph.AddHighPass("Bessel", 100, 0)
        Me.FilterGraph.Chart.HighPass(1).Color = Color.IndianRed
        ' Only the high-pass and low-pass start bypassed. The shelves and the eight bands start
        ' active at zero gain.
        Me.FilterGraph.Chart.HighPass(1).Bypass = True
        'add the lowpass filter
        FilterGraph.AddLowPass("Bessel", 8000, 0)
        Me.FilterGraph.Chart.LowPass(1).Color = Color.LimeGreen
        Me.FilterGraph.Chart.LowPass(1).Bypass = True
    End Sub

#End Region
#End Region

#Region "Public and Private Members"
#Region "Public Properties"
    ''' <summary>
    ''' Returns the attached amp, which may be Nothing. Each handler checks for Nothing before
    ''' writing to it, so the form also works with only a group or with neither.
    ''' </summary>
    Public ReadOnly Property AmpControl() As Amp
        Get
            Return Me._AmpControl
        End Get
    End Property

    ''' <summary>
    ''' Returns the attached group, which may be Nothing. It is checked separately from the amp, so
    ''' when both are set, a change goes to both.
    ''' </summary>
    Public ReadOnly Property GroupControl() As Group
        Get
            Return Me._GroupControl
        End Get
    End Property
#End Region

#Region "Create Function"

#End Region

#Region "Fadder Assignment"

#End Region

#Region "Shadow Assignment"

#End Region

#Region "Framework Manipulation"
#End Region

#Region "FocusGained/FocusLost"
#End Region

#End Region

#Region "PEQ"
    ''' <summary>
    ''' Only changes visibility. The twelve check boxes (four filter ones and eight EQ ones) are
    ''' hidden but stay enabled, and the panel gets the background without the group artwork.
    ''' </summary>
    Public Sub ShowForAmp()
        Me.EQPanel.BackgroundImage = My.Resources.eq_back_no_group

        'turn off all the filters.
        Me.HighPassCheck.Visible = False
        Me.LowPassCheck.Visible = False
        Me.HighShelfCheck.Visible = False
        Me.LowShelfCheck.Visible = False
        Me.EQ1Check.Visible = False
        Me.EQ2Check.Visible = False
        Me.EQ3Check.Visible = False
        Me.EQ4Check.Visible = False
        Me.EQ5Check.Visible = False
        Me.EQ6Check.Visible = False
        Me.EQ7Check.Visible = False
        Me.EQ8Check.Visible = False
    End Sub

    ''' <summary>
    ''' The reverse of ShowForAmp: the twelve check boxes are shown again and the group background
    ''' comes back. Their Enabled state is left as it was, so anything disabled with a Disable
    ''' method stays disabled.
    ''' </summary>
    Public Sub ShowForGroup()
        Me.EQPanel.BackgroundImage = My.Resources.eq_back1
        'Restore all the filters.
        Me.HighPassCheck.Visible = True
        Me.LowPassCheck.Visible = True
        Me.HighShelfCheck.Visible = True
        Me.LowShelfCheck.Visible = True
        Me.EQ1Check.Visible = True
        Me.EQ2Check.Visible = True
        Me.EQ3Check.Visible = True
        Me.EQ4Check.Visible = True
        Me.EQ5Check.Visible = True
        Me.EQ6Check.Visible = True
        Me.EQ7Check.Visible = True
        Me.EQ8Check.Visible = True
    End Sub

    ''' <summary>
    ''' Looks up the band's five controls by building their names, so EQToDisable must match the
    ''' digit in the designer names (1 to 8). For any other number, the collection lookup returns
    ''' Nothing and setting Enabled throws.
    ''' </summary>
    Sub DisableEQ(ByVal EQToDisable As Integer)
        Me.EQPanel.Controls("FreqPEQ" & EQToDisable).Enabled = False
        Me.EQPanel.Controls("GainPEQ" & EQToDisable).Enabled = False
        Me.EQPanel.Controls("BndwPEQ" & EQToDisable).Enabled = False
        Me.EQPanel.Controls("EQBypass" & EQToDisable).Enabled = False
        Me.EQPanel.Controls("EQ" & EQToDisable & "Check").Enabled = False
    End Sub

    ''' <summary>
    ''' The button's image holds the bypass state: eq_on means active. Each click flips the state by
    ''' comparing images, rather than reading the chart or the amp.
    ''' </summary>
    Private Sub EQBypass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EQBypass1.Click, EQBypass2.Click, EQBypass3.Click, EQBypass4.Click, EQBypass5.Click, EQBypass6.Click, EQBypass7.Click, EQBypass8.Click
        Dim sndr As Button = DirectCast(sender, Button)
        If sndr.Focused Or FocusLost Then
            ' "EQBypass" is eight characters long, so Substring(8) leaves the digit: "EQBypass3"
            ' gives 3.
            Dim EQtoChange As Integer = Integer.Parse(sndr.Name.Substring(8)) 'I kno its ugly let me have this.;)
            'toggle the bypass state of the EQcorrespondingto the name of the button clicked 
            If BitMapEquals(sndr.BackgroundImage, My.Resources.eq_on) Then
                '1. Bypass the button chart
                '2 add data to amp controls and controlled amp data
                Me.FilterGraph.Chart.Eq(EQtoChange).Bypass = True
                sndr.BackgroundImage = My.Resources.eq_off
                If Not Object.Equals(_AmpControl, Nothing) Then
                    ' Chart bands are numbered from 1 and the amp's UserEqualizer from 0. Band 3
                    ' therefore maps to UserEqualizer(2), while the group's SetEQBypass takes the
                    ' 1-based number as it is.
                    DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserEqualizer(EQtoChange - 1).Bypass = True
                    ' The bypass branch only sets the flag and syncs. Unlike the gain, frequency
                    ' and bandwidth handlers, it calls no Write method.
                    _AmpControl.SyncControlData()
                End If
                If Not _GroupControl Is Nothing Then
                    'wooo i know
                    _GroupControl.myGroup.SetEQBypass(EQtoChange, True)
                    _GroupControl.SyncControlData()
                    _GroupControl.SyncGroupControlData()
                End If
            Else
                '1. Un bypass the bypass all filters button
                '2. Bypass the button chart
                '3 add data to amp controls and controlled amp data
                Me.FilterGraph.Chart.Eq(EQtoChange).Bypass = False
                ' Any image other than eq_on counts as bypassed, so this branch also runs when the
                ' button starts with some other image.
                sndr.BackgroundImage = My.Resources.eq_on
                If Not Object.Equals(_AmpControl, Nothing) Then
                    DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserEqualizer(EQtoChange - 1).Bypass = False
                    _AmpControl.SyncControlData()
                End If
                If Not _GroupControl Is Nothing Then
                    'wooo i know
                    _GroupControl.myGroup.SetEQBypass(EQtoChange, False)
                    _GroupControl.SyncControlData()
                    _GroupControl.SyncGroupControlData()
                End If
                ' A white ForeColor marks the bypass-all button as off. Turning on any single
                ' filter resets that button to its off look, because the chain is no longer fully
                ' bypassed.
                If Not Me.BypassAllFiltersButton.ForeColor.Equals(Color.White) Then
                    'set the button
                    Me.BypassAllFiltersButton.ForeColor = Color.White
                    Me.BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
                End If
            End If
        End If
    End Sub

    Private Sub GainPEQ_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GainPEQ1.ValueChanged, GainPEQ2.ValueChanged, GainPEQ3.ValueChanged, GainPEQ4.ValueChanged, GainPEQ5.ValueChanged, GainPEQ6.ValueChanged, GainPEQ7.ValueChanged, GainPEQ8.ValueChanged
        ' "GainPEQ", "FreqPEQ" and "BndwPEQ" are all seven characters long. That lets the three
        ' value handlers use Substring(7): "GainPEQ5" gives 5.
        Dim sndr As NumericUpDown = DirectCast(sender, NumericUpDown)
        If sndr.Focused Or FocusLost Then
            'changes the current EQ gain corresponding to the EQ number and gai value of the 
            'specified Gain numeric updown sender
            Dim EQtoChange As Integer = Integer.Parse(sndr.Name.Substring(7)) 'I know its ugly let me have this.;)
            ' Selects the band first and then indexes Eq by SelectedEQ. Editing a band's gain,
            ' frequency or bandwidth therefore also makes it the highlighted band on the chart.
            Me.FilterGraph.Chart.SelectedEQ = Integer.Parse(sndr.Name.Substring(7))
            Me.FilterGraph.Chart.Eq(FilterGraph.Chart.SelectedEQ).Gain = Convert.ToDouble(sndr.Value)
            If Not Object.Equals(_AmpControl, Nothing) Then
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserEqualizer(EQtoChange - 1).Gain = Convert.ToDouble(sndr.Value)
                ' Gain changes push with WriteAllValues. The frequency handler uses WriteFrequency
                ' and the bandwidth handler uses WriteBandwidth.
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserEqualizer(EQtoChange - 1).WriteAllValues()
                _AmpControl.SyncControlData()
            End If
            If Not _GroupControl Is Nothing Then
                'wooo i know
                _GroupControl.myGroup.SetEQGain(EQtoChange, Convert.ToDouble(sndr.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
    End Sub

    Private Sub FreqPEQ_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqPEQ1.ValueChanged, FreqPEQ2.ValueChanged, FreqPEQ3.ValueChanged, FreqPEQ4.ValueChanged, FreqPEQ5.ValueChanged, FreqPEQ6.ValueChanged, FreqPEQ7.ValueChanged, FreqPEQ8.ValueChanged
        Dim sndr As NumericUpDown = DirectCast(sender, NumericUpDown)
        If sndr.Focused Or FocusLost Then
            'changes the current EQ freq corresponding to the EQ number and freq value of the 
            'specified frequency numeric updown sender
            Dim EQtoChange As Integer = Integer.Parse(sndr.Name.Substring(7)) 'I know its ugly let me have this.;)
            Me.FilterGraph.Chart.SelectedEQ = Integer.Parse(sndr.Name.Substring(7))
            ' The chart and the amp both get the frequency as a whole number. Convert.ToInt32
            ' rounds the decimal value, so 1000.5 becomes 1000 because it rounds to even.
            Me.FilterGraph.Chart.Eq(FilterGraph.Chart.SelectedEQ).Frequency = Convert.ToInt32(sndr.Value)
            If Not Object.Equals(_AmpControl, Nothing) Then
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserEqualizer(EQtoChange - 1).Frequency = Convert.ToInt32(sndr.Value)
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserEqualizer(EQtoChange - 1).WriteFrequency()
                _AmpControl.SyncControlData()
            End If
            If Not _GroupControl Is Nothing Then
                'wooo i know
                _GroupControl.myGroup.SetEQFreq(EQtoChange, Convert.ToInt32(sndr.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
        ' Runs outside the focus check, so the step size follows every change, including ones made
        ' while unfocused. The step is one power of ten below the value's magnitude: 1000 gives
        ' floor(log10) = 3, so 10^2 = 100; 250 gives floor(2.398) = 2, so 10^1 = 10; 20 gives 10^0
        ' = 1.
        sndr.Increment = CDec(10 ^ (Math.Floor(Math.Log10(Convert.ToDouble(sndr.Value))) - 1))
    End Sub

    Private Sub BndwPEQ_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BndwPEQ1.ValueChanged, BndwPEQ2.ValueChanged, BndwPEQ3.ValueChanged, BndwPEQ4.ValueChanged, BndwPEQ5.ValueChanged, BndwPEQ6.ValueChanged, BndwPEQ7.ValueChanged, BndwPEQ8.ValueChanged
        Dim sndr As NumericUpDown = DirectCast(sender, NumericUpDown)
        If sndr.Focused Or FocusLost Then
            'changes the current EQ bandwidth corresponding to the EQ number and bandwidth value of the 
            'specified bandwidth numeric updown sender
            Dim EQtoChange As Integer = Integer.Parse(sndr.Name.Substring(7)) 'I know its ugly, let me have this.;)
            Me.FilterGraph.Chart.SelectedEQ = Integer.Parse(sndr.Name.Substring(7))
            ' Bandwidth is passed as a Double, unlike frequency, so fractional bandwidths reach
            ' the chart and the amp unrounded. This handler does not change the step size.
            Me.FilterGraph.Chart.Eq(FilterGraph.Chart.SelectedEQ).Bandwidth = Convert.ToDouble(sndr.Value)
            If Not Object.Equals(_AmpControl, Nothing) Then
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserEqualizer(EQtoChange - 1).Bandwidth = Convert.ToDouble(sndr.Value)
                ' Only the bandwidth is written to the amp here, after the value is set on its
                ' 0-based user equalizer.
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserEqualizer(EQtoChange - 1).WriteBandwidth()
                _AmpControl.SyncControlData()
            End If
            If Not _GroupControl Is Nothing Then
                'wooo i know
                _GroupControl.myGroup.SetEQBndw(EQtoChange, Convert.ToDouble(sndr.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
    End Sub
#End Region

#Region "Highshelf"

    ''' <summary>
    ''' Disables the four high-shelf controls so the user cannot change them. The chart filter and
    ''' the amp values are not touched.
    ''' </summary>
    Public Sub DisableHighShelf()
        Me.HighShelfBypass.Enabled = False
        Me.HighShelfFreq.Enabled = False
        Me.HighShelfGain.Enabled = False
        Me.HighShelfCheck.Enabled = False
    End Sub

    ''' <summary>
    ''' There is only one high shelf: the chart uses HighShelf(1) and the amp uses UserHighShelf,
    ''' which is not indexed.
    ''' </summary>
    Private Sub HighshelfGain_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighShelfGain.ValueChanged
        If HighShelfGain.Focused Or FocusLost Then
            Me.FilterGraph.Chart.HighShelf(1).Gain = Convert.ToDouble(HighShelfGain.Value)
            If Not Object.Equals(_AmpControl, Nothing) Then
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserHighShelf.Gain = Convert.ToDouble(HighShelfGain.Value)
                ' As with the EQ gain, a shelf gain change is pushed with WriteAllValues.
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserHighShelf.WriteAllValues()
                _AmpControl.SyncControlData()
            End If
            If Not _GroupControl Is Nothing Then
                'wooo i know
                _GroupControl.myGroup.SetHighShelfGain(Convert.ToDouble(HighShelfGain.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
    End Sub

    Private Sub HighshelfFrequency_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighShelfFreq.ValueChanged
        If HighShelfFreq.Focused Or FocusLost Then
            ' The frequency is rounded to a whole number before it goes to the chart, the amp and
            ' the group.
            Me.FilterGraph.Chart.HighShelf(1).Frequency = Convert.ToInt32(HighShelfFreq.Value)
            If Not Object.Equals(_AmpControl, Nothing) Then
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserHighShelf.Frequency = Convert.ToInt32(HighShelfFreq.Value)
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserHighShelf.WriteFrequency()
                _AmpControl.SyncControlData()
            End If
            If Not _GroupControl Is Nothing Then
                'wooo i know
                _GroupControl.myGroup.SetHighShelfFreq(Convert.ToInt32(HighShelfFreq.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
        ' Uses the same step rule as the EQ frequency: 8000 gives floor(3.903) = 3, so 10^2 = 100.
        HighShelfFreq.Increment = CDec(10 ^ (Math.Floor(Math.Log10(Convert.ToDouble(HighShelfFreq.Value))) - 1))


    End Sub

    ''' <summary>
    ''' The state is read from the image, where high_shelf_on means active. The bypass-all button is
    ''' reset only when the shelf is turned back on.
    ''' </summary>
    Private Sub HighShelfBypass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighShelfBypass.Click
        If HighShelfBypass.Focused Or FocusLost Then
            ' Any image other than high_shelf_on is treated as bypassed, so the next click
            ' un-bypasses.
            If BitMapEquals(HighShelfBypass.BackgroundImage, My.Resources.high_shelf_on) Then
                '1. Bypass the button chart
                Me.FilterGraph.Chart.HighShelf(1).Bypass = True
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_off
                '3 add data to amp controls and controller amp data
                If Not Object.Equals(_AmpControl, Nothing) Then
                    DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserHighShelf.Bypass = True
                    _AmpControl.SyncControlData()
                End If
                If Not _GroupControl Is Nothing Then
                    'wooo i know
                    _GroupControl.myGroup.SetHighShelfBypass(True)
                    _GroupControl.SyncControlData()
                    _GroupControl.SyncGroupControlData()
                End If
            Else
                '1. disable the bypass all filters button.
                '2. bypass the button chart
                '3. add data to amp controls and control amp data
                Me.FilterGraph.Chart.HighShelf(1).Bypass = False
                HighShelfBypass.BackgroundImage = My.Resources.high_shelf_on
                If Not Object.Equals(_AmpControl, Nothing) Then
                    DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserHighShelf.Bypass = False
                    _AmpControl.SyncControlData()
                End If
                If Not _GroupControl Is Nothing Then
                    'wooo i know
                    _GroupControl.myGroup.SetHighShelfBypass(False)
                    _GroupControl.SyncControlData()
                    _GroupControl.SyncGroupControlData()
                End If

                ' Same reset as in the EQ bypass: turning the high shelf back on puts the
                ' bypass-all button back to white with the mute_all_off image.
                If Not Me.BypassAllFiltersButton.ForeColor.Equals(Color.White) Then
                    'set the button
                    Me.BypassAllFiltersButton.ForeColor = Color.White
                    Me.BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
                End If
            End If
        End If
    End Sub
#End Region

#Region "Lowshelf"
    ''' <summary>
    ''' Disables the four low-shelf controls. The chart filter and the amp values are left as they
    ''' are.
    ''' </summary>
    Public Sub DisableLowShelf()
        Me.LowShelfBypass.Enabled = False
        Me.LowShelfFreq.Enabled = False
        Me.LowShelfGain.Enabled = False
        Me.LowShelfCheck.Enabled = False
    End Sub

    ''' <summary>
    ''' Mirrors the high-shelf gain handler, using LowShelf(1) on the chart and UserLowShelf on the
    ''' amp.
    ''' </summary>
    Private Sub LowshelfGain_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowShelfGain.ValueChanged
        If LowShelfGain.Focused Or FocusLost Then
            Me.FilterGraph.Chart.LowShelf(1).Gain = Convert.ToDouble(LowShelfGain.Value)
            If Not Object.Equals(_AmpControl, Nothing) Then
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserLowShelf.Gain = Convert.ToDouble(LowShelfGain.Value)
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserLowShelf.WriteAllValues()
                _AmpControl.SyncControlData()
            End If
            If Not _GroupControl Is Nothing Then
                'wooo i know
                _GroupControl.myGroup.SetLowShelfGain(Convert.ToDouble(LowShelfGain.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the high-shelf frequency handler, including rounding to Int32 and the step update
    ''' after the focus check.
    ''' </summary>
    Private Sub LowshelfFrequency_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowShelfFreq.ValueChanged
        If LowShelfFreq.Focused Or FocusLost Then
            Me.FilterGraph.Chart.LowShelf(1).Frequency = Convert.ToInt32(LowShelfFreq.Value)
            If Not Object.Equals(_AmpControl, Nothing) Then
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserLowShelf.Frequency = Convert.ToInt32(LowShelfFreq.Value)
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserLowShelf.WriteFrequency()
                _AmpControl.SyncControlData()
            End If
            If Not _GroupControl Is Nothing Then
                'wooo i know
                _GroupControl.myGroup.SetLowShelfFreq(Convert.ToInt32(LowShelfFreq.Value))
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
        ' At the starting value of 100, floor(log10(100)) = 2, so the step is 10^1 = 10.
        LowShelfFreq.Increment = CDec(10 ^ (Math.Floor(Math.Log10(Convert.ToDouble(LowShelfFreq.Value))) - 1))
    End Sub

    Private Sub LowShelfBypass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowShelfBypass.Click
        If LowShelfBypass.Focused Or FocusLost Then
            ' The state check compares against low_shelf_on. The off image set when bypassing is
            ' lowshelf_off, and any image other than low_shelf_on reads as bypassed.
            If BitMapEquals(LowShelfBypass.BackgroundImage, My.Resources.low_shelf_on) Then
                '1. Bypass the button chart
                Me.FilterGraph.Chart.LowShelf(1).Bypass = True
                LowShelfBypass.BackgroundImage = My.Resources.lowshelf_off
                If Not Object.Equals(_AmpControl, Nothing) Then
                    DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserLowShelf.Bypass = True
                    _AmpControl.SyncControlData()
                End If
                If Not _GroupControl Is Nothing Then
                    'wooo i know
                    _GroupControl.myGroup.SetLowShelfBypass(True)
                    _GroupControl.SyncControlData()
                    _GroupControl.SyncGroupControlData()
                End If
            Else
                '1. Disable the mute all filters button.
                '2. Bypass the button chart
                '3 add data to amp controls and control amp data
                Me.FilterGraph.Chart.LowShelf(1).Bypass = False
                LowShelfBypass.BackgroundImage = My.Resources.low_shelf_on
                If Not Object.Equals(_AmpControl, Nothing) Then
                    DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserLowShelf.Bypass = False
                    _AmpControl.SyncControlData()
                End If
                If Not _GroupControl Is Nothing Then
                    'wooo i know
                    _GroupControl.myGroup.SetLowShelfBypass(False)
                    _GroupControl.SyncControlData()
                    _GroupControl.SyncGroupControlData()
                End If

                ' Turning the low shelf back on resets the bypass-all button to its off look, as
                ' the other bypass handlers do.
                If Not BypassAllFiltersButton.ForeColor.Equals(Color.White) Then
                    'set the button
                    Me.BypassAllFiltersButton.ForeColor = Color.White
                    Me.BypassAllFiltersButton.BackgroundImage = My.Resources.mute_all_off
                End If
            End If
        End If
    End Sub
#End Region

#Region "PrimaryTypes"

    ''' <summary>
    ''' Disables the five high-pass controls, including type and slope. The chart filter is left as
    ''' it is.
    ''' </summary>
    Public Sub DisableHighPass()
        Me.HighPassBypass.Enabled = False
        Me.HighPassFreq.Enabled = False
        Me.HighPassType.Enabled = False
        Me.HighPassSlope.Enabled = False
        Me.HighPassCheck.Enabled = False
    End Sub

    ''' <summary>
    ''' When the type changes to Linkwitz-Riley, the slope index is moved from even to odd before
    ''' the type is applied: index 0 becomes 1 and 2 becomes 3. An odd index is left as it is.
    ''' </summary>
    Private Sub HightypeListBox_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighPassType.SelectedItemChanged
        If HighPassType.Focused Or FocusLost Then
            If HighPassType.SelectedItem.ToString = "Linkwitz-Riley" And HighPassSlope.SelectedIndex Mod 2 = 0 Then
                ' HighPassSlope is not focused at this point. Raising FocusLost lets any handler
                ' guarded by the same focus check act on the new slope, and it is cleared straight
                ' after so later unfocused changes are ignored again.
                FocusLost = True : HighPassSlope.SelectedIndex += 1 : FocusLost = False
            End If
            ' The type goes to the chart only after the slope has been adjusted, and is then
            ' written to the amp and the group in the same order as the other handlers.
            Me.FilterGraph.Chart.HighPass(1).Type = HighPassType.SelectedItem.ToString()
            If Not Object.Equals(_AmpControl, Nothing) Then
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserHighPass.Type = HighPassType.SelectedItem.ToString()
                ' A type change pushes every high-pass value with WriteAllValues, not just the
                ' type.
                DirectCast(_AmpControl.myAmp, RCData.IAdjustable).UserHighPass.WriteAllValues()
                _AmpControl.SyncControlData()
            End If
            If Not _GroupControl Is Nothing Then
                'wooo i know
                _GroupControl.myGroup.SetHighPassType(HighPassType.SelectedItem.ToString())
                _GroupControl.SyncControlData()
                _GroupControl.SyncGroupControlData()
            End If
        End If
    End Sub
#End Region

End Class
