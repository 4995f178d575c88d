Partial Public Class EngineeringPanel
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

	''' <summary>
	''' Builds the designer controls, then sets up painting and attaches the panel to canvas.
	''' </summary>
	Public Sub New(ByRef canvas As Windows.Forms.Control)
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' Painting goes through an off-screen buffer and the background erase is skipped, which
		' cuts flicker. AllPaintingInWmPaint only takes effect together with UserPaint.
		Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
		' Fill docking makes the panel follow the size of canvas.
		Me.Dock = DockStyle.Fill
		' The panel adds itself to canvas, so callers must not add it again. From here the canvas
		' owns the panel and disposes it with its own controls.
		canvas.Controls.Add(Me)

	End Sub


#End Region 'Windows Form Designer generated code

#Region " Synchronization "

    ''' <summary>
    ''' Loads the amp's excursion filters, thermal and peak limiters and limit-band filters into
    ''' the panel, and removes the limiter tabs of drivers the amp does not have. Values are set
    ''' while no control has focus, so nothing is sent back to the amp.
    ''' </summary>
    Public Sub SyncToAmp(ByVal amp As RCData.IAmp)
        Try
            Me.SuspendLayout()
            If amp.ChannelNames.Length < 3 Then LimiterTabs.TabPages.Remove(HFLimiterTab)
            If amp.ChannelNames.Length < 2 Then LimiterTabs.TabPages.Remove(MFLimiterTab)
            SyncBand("LF", 0, amp, amp.LFExcursion, amp.LFThermal, amp.LFPeak)
            If amp.ChannelNames.Length > 1 Then SyncBand("MF", 1, amp, amp.MFExcursion, amp.MFThermal, amp.MFPeak)
            If amp.ChannelNames.Length > 2 Then SyncBand("HF", 2, amp, amp.HFExcursion, amp.HFThermal, amp.HFPeak)

            ' Only these amps have the limit-band filters the host writes.
            If TypeOf amp Is RCData.CPx1v200 Then
                With CType(amp, RCData.CPx1v200)
                    LFLowPassBox.Visible = True
                    LFLowPassType.SelectedItem = .LFLimitLowPass.Type
                    LFLowPassSlope.SelectedIndex = .LFLimitLowPass.Slope - 1
                    LFLowPassFreq.Value = .LFLimitLowPass.Frequency
                    LFLowPassBypass.BackColor = If(.LFLimitLowPass.Bypass, Color.Red, Color.Transparent)
                    MFHighPassBox.Visible = True
                    MFHighPassType.SelectedItem = .MFLimitHighPass.Type
                    MFHighPassSlope.SelectedIndex = .MFLimitHighPass.Slope - 1
                    MFHighPassFreq.Value = .MFLimitHighPass.Frequency
                    MFHighPassBypass.BackColor = If(.MFLimitHighPass.Bypass, Color.Red, Color.Transparent)
                End With
            End If
            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            MsgBox("Error Syncing Engineering Data to Control" & vbCrLf & "Amp: " & CType(amp, RCData.IAdjustable).Name & vbCrLf & "Msg: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills one driver's tab. The controls are found by name: Band & "ExcursionFrequency",
    ''' Band & "ThermalLimit", Band & "PeakCurrentThreshold" and so on. The limit boxes and the
    ''' new threshold start at the current threshold, which Set Threshold would write again.
    ''' </summary>
    Private Sub SyncBand(ByVal Band As String, ByVal Channel As Integer, ByVal amp As RCData.IAmp, ByVal Excursion As Object, ByVal Thermal As Object, ByVal Peak As Object)
        Dim Box = Function(Name As String) Me.Controls.Find(Band & Name, True)(0)
        CType(Box("ExcursionFrequency"), NumericUpDown).Value = Excursion.Frequency
        CType(Box("ExcursionBandwidth"), NumericUpDown).Value = Excursion.Bandwidth
        CType(Box("ExcursionGain"), NumericUpDown).Value = Excursion.Gain
        For Each Limiter As KeyValuePair(Of String, Object) In New Dictionary(Of String, Object) From {{"Thermal", Thermal}, {"Peak", Peak}}
            CType(Box(Limiter.Key & "Limit"), NumericUpDown).Value = Limiter.Value.Threshold
            CType(Box(Limiter.Key & "Ratio"), NumericUpDown).Value = Limiter.Value.Ratio
            CType(Box(Limiter.Key & "AttackTime"), NumericUpDown).Value = Limiter.Value.AttackTime
            CType(Box(Limiter.Key & "ReleaseTime"), NumericUpDown).Value = Limiter.Value.ReleaseTime
            CType(Box(Limiter.Key & "SoftKnee"), NumericUpDown).Value = Limiter.Value.SoftKnee
            Box(Limiter.Key & "CurrentThreshold").Text = Limiter.Value.Threshold
            Box(Limiter.Key & "NewThreshold").Text = Limiter.Value.Threshold
            ' Red marks a bypassed limiter, as LimiterBypassButton_Click leaves it.
            Box(Limiter.Key & "BypassButton").BackColor = If(Limiter.Value.Bypass, Color.Red, Color.FromArgb(201, 203, 202))
        Next
        Box("Kv").Text = Format(amp.Kv(Channel), "0.000")
        Box("NominalR").Text = Format(amp.NominalResistance(Channel), "0.000")
    End Sub

#End Region

#Region " Event handlers "

    ''' <summary>
    ''' Carries the new bandwidth value to listeners outside the panel.
    ''' </summary>
    Public Event LFExcursionBandwidthChanged As LFExcursionBandwidthChangedEventHandler
    Private Sub LFExcursionBandwidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFExcursionBandwidth.ValueChanged
        ' ValueChanged also fires when code sets Value, such as when device data is loaded. The
        ' Focused test limits the event to user edits, and FocusLost lets a change through after
        ' focus has left. Both operands of Or are always evaluated.
        If LFExcursionBandwidth.Focused Or FocusLost Then RaiseEvent LFExcursionBandwidthChanged(LFExcursionBandwidth.Value)
    End Sub

    Public Event LFExcursionFrequencyChanged As LFExcursionFrequencyChangedEventHandler

#End Region 'Event handlers

End Class
