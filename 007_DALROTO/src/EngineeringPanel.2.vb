Partial Public Class EngineeringPanel
    Inherits System.Windows.Forms.UserControl

#Region "Excursion Limit Properties and Functions"
    ''' <summary>
    ''' Handles if the low frequency band excursion frequency is changed
    ''' </summary>
    Private Sub LFExcursionFrequency_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFExcursionFrequency.ValueChanged
        ' A ValueChanged that occurs while this control lacks focus and FocusLost is False raises
        ' nothing, so values written into the control from code are not reported back as user
        ' edits. Every value handler in this panel uses this same test, so one flag decides for
        ' all of them.
        If LFExcursionFrequency.Focused Or FocusLost Then
            ' RaiseEvent runs each subscriber in turn before this handler returns. With no
            ' subscriber attached, nothing happens. An exception thrown by a subscriber comes back
            ' out of this ValueChanged handler.
            RaiseEvent LFExcursionFrequencyChanged(LFExcursionFrequency.Value)
        End If

    End Sub

    ''' <summary>
    ''' Event associated with the setting of LF excursion limit gain
    ''' </summary>
    Public Event LFExcursionGainChanged As LFExcursionGainChangedEventHandler

    ''' <summary>
    ''' Handles the LF excursion limit gain being changed.
    ''' </summary>
    Private Sub LFExcursionGain_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFExcursionGain.ValueChanged

        ' Same focus test as the frequency handler, so a gain set from code while FocusLost is
        ' False is not raised.
        If LFExcursionGain.Focused Or FocusLost Then
            RaiseEvent LFExcursionGainChanged(LFExcursionGain.Value)
        End If

    End Sub
#End Region

#Region "Thermal Limiting Properties and Functions"

    ''' <summary>
    ''' Event associated with the setting of a new LF thermal limit 
    ''' </summary>
    Public Event LFThermalSetNewLimit As LFThermalSetNewLimitEventHandler

    ''' <summary>
    ''' Handles the setting of the LF thermal limit level  
    ''' </summary>
    Private Sub LFThermalLimitSetNewButton_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFThermalSetNewButton.Click
        ' There is no focus test here, because a click is taken as an explicit request. The event
        ' carries no value, so the receiver has to take the level to apply from elsewhere.
        RaiseEvent LFThermalSetNewLimit()
    End Sub

    ''' <summary>
    ''' Events associated with changes to the LF thermal limit 
    ''' </summary>
    Public Event LFThermalLimitChanged As LFThermalLimitChangedEventHandler

    ''' <summary>
    ''' Handles change to the value of the LF thermal limit value thermal limit 
    ''' </summary>
    Private Sub LFThermalLimitVariables_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFThermalLimit.ValueChanged

        ' The current limit value is passed as read at the moment of the change. Values passed
        ' over while stepping through the control are each raised as they occur.
        If LFThermalLimit.Focused Or FocusLost Then
            RaiseEvent LFThermalLimitChanged(LFThermalLimit.Value)
        End If

    End Sub

    ''' <summary>
    ''' Event associated with ratio change for the LF thermal limiting
    ''' </summary>
    Public Event LFThermalRatioChanged As LFThermalRatioChangedEventHandler

    ''' <summary>
    ''' Handles the change of the LF thermal limiting ratio
    ''' </summary>
    Private Sub LFThermalRatio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFThermalRatio.ValueChanged
        ' Same focus test, so a ratio loaded from code is not echoed back through this event.
        If LFThermalRatio.Focused Or FocusLost Then
            RaiseEvent LFThermalRatioChanged(LFThermalRatio.Value)
        End If
    End Sub

    ''' <summary>
    ''' Event associated with attack time for LF thermal limiting
    ''' </summary>
    Public Event LFThermalAttackTimeChanged As LFThermalAttackTimeChangedEventHandler

    ''' <summary>
    ''' Handles the change of the LF thermal limiting attack time
    ''' </summary>
    Private Sub LFThermalAttackTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFThermalAttackTime.ValueChanged

        If LFThermalAttackTime.Focused Or FocusLost Then
            RaiseEvent LFThermalAttackTimeChanged(LFThermalAttackTime.Value)
        End If

    End Sub

    ''' <summary>
    ''' Event associated with release time for LF thermal limiting
    ''' </summary>
    Public Event LFThermalReleaseTimeChanged As LFThermalReleaseTimeChangedEventHandler

    ''' <summary>
    ''' Handles the setting of LF thermal limiting release time
    ''' </summary>
    Private Sub LFThermalReleaseTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFThermalReleaseTime.ValueChanged
        If LFThermalReleaseTime.Focused Or FocusLost Then
            RaiseEvent LFThermalReleaseTimeChanged(LFThermalReleaseTime.Value)
        End If
    End Sub

    ''' <summary>
    ''' Event associated with soft knee time for LF thermal limiting
    ''' </summary>
    Public Event LFThermalSoftKneeChanged As LFThermalSoftKneeChangedEventHandler

    ''' <summary>
    ''' Handles the change of the LF thermal limiting soft knee value
    ''' </summary>
    Private Sub LFThermalSoftKnee_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFThermalSoftKnee.ValueChanged
        If LFThermalSoftKnee.Focused Or FocusLost Then
            RaiseEvent LFThermalSoftKneeChanged(LFThermalSoftKnee.Value)
        End If
    End Sub
#End Region

#Region "Peak Limit Properties and Functions"

    ''' <summary>
    ''' Event associated with the setting of a new peak limit 
    ''' </summary>
    Public Event LFPeakSetNewLimit As LFPeakSetNewLimitEventHandler

    ''' <summary>
    ''' Handles the setting of a new LF peak limit
    ''' </summary>
    Private Sub LFPeakLimitSetNewButton_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFPeakSetNewButton.Click
        ' There is no focus test and no value. The request is raised on every click of the button.
        RaiseEvent LFPeakSetNewLimit()
    End Sub

    ''' <summary>
    ''' Events associated with changes to the peak limit 
    ''' </summary>
    Public Event LFPeakLimitChanged As LFPeakLimitChangedEventHandler

    ''' <summary>
    ''' Handles change of the value of the peak limit value 
    ''' </summary>
    Private Sub LFPeakLimitVariables_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFPeakLimit.ValueChanged

        ' Same focus test as the other value handlers, so a peak limit written from code while
        ' FocusLost is False is not reported.
        If LFPeakLimit.Focused Or FocusLost Then
            RaiseEvent LFPeakLimitChanged(LFPeakLimit.Value)
        End If

    End Sub

    ''' <summary>
    ''' Event associated with ratio change 
    ''' </summary>
    Public Event LFPeakRatioChanged As LFPeakRatioChangedEventHandler

    ''' <summary>
    ''' Handles the change of ratio value
    ''' </summary>
    Private Sub LFPeakRatio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFPeakRatio.ValueChanged
        If LFPeakRatio.Focused Or FocusLost Then
            RaiseEvent LFPeakRatioChanged(LFPeakRatio.Value)
        End If
    End Sub

    ''' <summary>
    ''' Event associated with attack time 
    ''' </summary>
    Public Event LFPeakAttackTimeChanged As LFPeakAttackTimeChangedEventHandler

    ''' <summary>
    ''' Handles the change of peak limiting attack time 
    ''' </summary>
    Private Sub LFPeakAttackTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFPeakAttackTime.ValueChanged

        If LFPeakAttackTime.Focused Or FocusLost Then
            RaiseEvent LFPeakAttackTimeChanged(LFPeakAttackTime.Value)
        End If

    End Sub

    ''' <summary>
    ''' Event associated with peak release time 
    ''' </summary>
    Public Event LFPeakReleaseTimeChanged As LFPeakReleaseTimeChangedEventHandler

    ''' <summary>
    ''' Handles the setting of peak limit release time 
    ''' </summary>
    Private Sub LFPeakReleaseTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFPeakReleaseTime.ValueChanged
        If LFPeakReleaseTime.Focused Or FocusLost Then
            RaiseEvent LFPeakReleaseTimeChanged(LFPeakReleaseTime.Value)
        End If
    End Sub

    ''' <summary>
    ''' Event associated with soft knee time 
    ''' </summary>
    Public Event LFPeakSoftKneeChanged As LFPeakSoftKneeChangedEventHandler

    ''' <summary>
    ''' Handles the change of peak limiting soft knee 
    ''' </summary>
    Private Sub LFPeakSoftKnee_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LFPeakSoftKnee.ValueChanged
        If LFPeakSoftKnee.Focused Or FocusLost Then
            RaiseEvent LFPeakSoftKneeChanged(LFPeakSoftKnee.Value)
        End If
    End Sub

#End Region

#Region "MF Limiting Settings"

#Region "Excursion Limit Properties and Functions"

    ''' <summary>
    ''' Raised with the new MF excursion bandwidth when the change passes the focus test in
    ''' MFExcursionBandwidth_ValueChanged.
    ''' </summary>
    Public Event MFExcursionBandwidthChanged As MFExcursionBandwidthChangedEventHandler

    ''' <summary>
    ''' Handles if the mid frequency band excursion bandwidth is changed
    ''' </summary>
    Private Sub MFExcursionBandwidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFExcursionBandwidth.ValueChanged
        ' Same focus test, so a bandwidth loaded from code stays silent unless FocusLost is True.
        If MFExcursionBandwidth.Focused Or FocusLost Then
            RaiseEvent MFExcursionBandwidthChanged(MFExcursionBandwidth.Value)
        End If

    End Sub

    ''' <summary>
    ''' Raised with the new MF excursion frequency after a change that passes the focus test.
    ''' </summary>
    Public Event MFExcursionFrequencyChanged As MFExcursionFrequencyChangedEventHandler

    Private Sub MFExcursionFrequency_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFExcursionFrequency.ValueChanged
        If MFExcursionFrequency.Focused Or FocusLost Then
            RaiseEvent MFExcursionFrequencyChanged(MFExcursionFrequency.Value)
        End If

    End Sub

    ''' <summary>
    ''' Raised with the new MF excursion gain after a change that passes the focus test.
    ''' </summary>
    Public Event MFExcursionGainChanged As MFExcursionGainChangedEventHandler

    ''' <summary>
    ''' Handles the MF excursion limit gain being changed.
    ''' </summary>
    Private Sub MFExcursionGain_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFExcursionGain.ValueChanged

        If MFExcursionGain.Focused Or FocusLost Then
            RaiseEvent MFExcursionGainChanged(MFExcursionGain.Value)
        End If

    End Sub
#End Region

#Region "Thermal Limiting Properties and Functions"

    ''' <summary>
    ''' Raised with no arguments when MFThermalSetNewButton is clicked. The receiver supplies the
    ''' level to apply.
    ''' </summary>
    Public Event MFThermalSetNewLimit As MFThermalSetNewLimitEventHandler

    ''' <summary>
    ''' Handles the setting of the MF thermal limit level
    ''' </summary>
    Private Sub MFThermalLimitSetNewButton_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFThermalSetNewButton.Click
        RaiseEvent MFThermalSetNewLimit()
    End Sub

    ''' <summary>
    ''' Raised with the MF thermal limit value after a change that passes the focus test.
    ''' </summary>
    Public Event MFThermalLimitChanged As MFThermalLimitChangedEventHandler

    Private Sub MFThermalLimitVariables_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFThermalLimit.ValueChanged

        If MFThermalLimit.Focused Or FocusLost Then
            RaiseEvent MFThermalLimitChanged(MFThermalLimit.Value)
        End If

    End Sub

    ''' <summary>
    ''' Raised with the MF thermal ratio after a change that passes the focus test.
    ''' </summary>
    Public Event MFThermalRatioChanged As MFThermalRatioChangedEventHandler

    Private Sub MFThermalRatio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFThermalRatio.ValueChanged
        If MFThermalRatio.Focused Or FocusLost Then
            RaiseEvent MFThermalRatioChanged(MFThermalRatio.Value)
        End If
    End Sub

    ''' <summary>
    ''' Raised with the MF thermal attack time after a change that passes the focus test.
    ''' </summary>
    Public Event MFThermalAttackTimeChanged As MFThermalAttackTimeChangedEventHandler

    Private Sub MFThermalAttackTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFThermalAttackTime.ValueChanged

        If MFThermalAttackTime.Focused Or FocusLost Then
            RaiseEvent MFThermalAttackTimeChanged(MFThermalAttackTime.Value)
        End If

    End Sub

    ''' <summary>
    ''' Raised with the MF thermal release time after a change that passes the focus test.
    ''' </summary>
    Public Event MFThermalReleaseTimeChanged As MFThermalReleaseTimeChangedEventHandler

    Private Sub MFThermalReleaseTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFThermalReleaseTime.ValueChanged
        If MFThermalReleaseTime.Focused Or FocusLost Then
            RaiseEvent MFThermalReleaseTimeChanged(MFThermalReleaseTime.Value)
        End If
    End Sub

    ''' <summary>
    ''' Raised with the MF thermal soft knee value after a change that passes the focus test.
    ''' </summary>
    Public Event MFThermalSoftKneeChanged As MFThermalSoftKneeChangedEventHandler

    Private Sub MFThermalSoftKnee_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFThermalSoftKnee.ValueChanged
        If MFThermalSoftKnee.Focused Or FocusLost Then
            RaiseEvent MFThermalSoftKneeChanged(MFThermalSoftKnee.Value)
        End If
    End Sub
#End Region

#Region "Peak Limit Properties and Functions"

    ''' <summary>
    ''' Raised with no arguments when MFPeakSetNewButton is clicked.
    ''' </summary>
    Public Event MFPeakSetNewLimit As MFPeakSetNewLimitEventHandler


    Private Sub MFPeakLimitSetNewButton_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MFPeakSetNewButton.Click
        RaiseEvent MFPeakSetNewLimit()
    End Sub

    ''' <summary>
    ''' Raised with the MF peak limit value after a change that passes the focus test.
    ''' </summary>
    Public Event MFPeakLimitChanged As MFPeakLimitChangedEventHandler

    Private Sub MFPeakLimitVariables_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFPeakLimit.ValueChanged

        If MFPeakLimit.Focused Or FocusLost Then
            RaiseEvent MFPeakLimitChanged(MFPeakLimit.Value)
        End If

    End Sub


    ''' <summary>
    ''' Raised with the MF peak ratio after a change that passes the focus test.
    ''' </summary>
    Public Event MFPeakRatioChanged As MFPeakRatioChangedEventHandler


    Private Sub MFPeakRatio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFPeakRatio.ValueChanged
        If MFPeakRatio.Focused Or FocusLost Then
            RaiseEvent MFPeakRatioChanged(MFPeakRatio.Value)
        End If
    End Sub


    ''' <summary>
    ''' Raised with the MF peak attack time after a change that passes the focus test.
    ''' </summary>
    Public Event MFPeakAttackTimeChanged As MFPeakAttackTimeChangedEventHandler

    Private Sub MFPeakAttackTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFPeakAttackTime.ValueChanged

        If MFPeakAttackTime.Focused Or FocusLost Then
            RaiseEvent MFPeakAttackTimeChanged(MFPeakAttackTime.Value)
        End If

    End Sub


    ''' <summary>
    ''' Raised with the MF peak release time after a change that passes the focus test.
    ''' </summary>
    Public Event MFPeakReleaseTimeChanged As MFPeakReleaseTimeChangedEventHandler

    Private Sub MFPeakReleaseTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFPeakReleaseTime.ValueChanged
        If MFPeakReleaseTime.Focused Or FocusLost Then
            RaiseEvent MFPeakReleaseTimeChanged(MFPeakReleaseTime.Value)
        End If
    End Sub


    ''' <summary>
    ''' Raised with the MF peak soft knee value after a change that passes the focus test.
    ''' </summary>
    Public Event MFPeakSoftKneeChanged As MFPeakSoftKneeChangedEventHandler

    Private Sub MFPeakSoftKnee_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFPeakSoftKnee.ValueChanged
        If MFPeakSoftKnee.Focused Or FocusLost Then
            RaiseEvent MFPeakSoftKneeChanged(MFPeakSoftKnee.Value)
        End If
    End Sub
#End Region
#End Region

#Region " HF Limiting Settings"

#Region "Excursion Limit Properties and Functions"

    ''' <summary>
    ''' Raised with the new HF excursion bandwidth when the change passes the focus test in
    ''' HFExcursionBandwidth_ValueChanged.
    ''' </summary>
    Public Event HFExcursionBandwidthChanged As HFExcursionBandwidthChangedEventHandler

    ''' <summary>
    ''' Handles if the high frequency band excursion bandwidth is changed
    ''' </summary>
    Private Sub HFExcursionBandwidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HFExcursionBandwidth.ValueChanged
        ' Same focus test, so a bandwidth written from code while FocusLost is False is not
        ' reported.
        If HFExcursionBandwidth.Focused Or FocusLost Then
            RaiseEvent HFExcursionBandwidthChanged(HFExcursionBandwidth.Value)
        End If

    End Sub

    ''' <summary>
    ''' Raised with the new HF excursion frequency after a change that passes the focus test.
    ''' </summary>
    Public Event HFExcursionFrequencyChanged As HFExcursionFrequencyChangedEventHandler

    Private Sub HFExcursionFrequency_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HFExcursionFrequency.ValueChanged
        If HFExcursionFrequency.Focused Or FocusLost Then
            RaiseEvent HFExcursionFrequencyChanged(HFExcursionFrequency.Value)
        End If

    End Sub

    ''' <summary>
    ''' Raised with the new HF excursion gain after a change that passes the focus test.
    ''' </summary>
    Public Event HFExcursionGainChanged As HFExcursionGainChangedEventHandler

    ''' <summary>
    ''' Handles the HF excursion limit gain being changed.
    ''' </summary>
    Private Sub HFExcursionGain_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFExcursionGain.ValueChanged

        If HFExcursionGain.Focused Or FocusLost Then
            RaiseEvent HFExcursionGainChanged(HFExcursionGain.Value)
        End If

    End Sub
#End Region

#Region "Thermal Limiting Properties and Functions"

    ''' <summary>
    ''' Raised with no arguments when HFThermalSetNewButton is clicked. The receiver supplies the
    ''' level to apply.
    ''' </summary>
    Public Event HFThermalSetNewLimit As HFThermalSetNewLimitEventHandler


    Private Sub HFThermalLimitSetNewButton_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HFThermalSetNewButton.Click
        ' There is no focus test, so each click raises the request once.
        RaiseEvent HFThermalSetNewLimit()
    End Sub

    ''' <summary>
    ''' Raised with the HF thermal limit value after a change that passes the focus test.
    ''' </summary>
    Public Event HFThermalLimitChanged As HFThermalLimitChangedEventHandler

    Private Sub HFThermalLimitVariables_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFThermalLimit.ValueChanged

        If HFThermalLimit.Focused Or FocusLost Then
            RaiseEvent HFThermalLimitChanged(HFThermalLimit.Value)
        End If

    End Sub

    ''' <summary>
    ''' Raised with the HF thermal ratio after a change that passes the focus test.
    ''' </summary>
    Public Event HFThermalRatioChanged As HFThermalRatioChangedEventHandler

    ''' <summary>
    ''' Handles the change of the HF thermal limiting ratio
    ''' </summary>
    Private Sub HFThermalRatio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFThermalRatio.ValueChanged
        If HFThermalRatio.Focused Or FocusLost Then
            RaiseEvent HFThermalRatioChanged(HFThermalRatio.Value)
        End If
    End Sub

    ''' <summary>
    ''' Raised with the HF thermal attack time after a change that passes the focus test.
    ''' </summary>
    Public Event HFThermalAttackTimeChanged As HFThermalAttackTimeChangedEventHandler

    Private Sub HFThermalAttackTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HFThermalAttackTime.ValueChanged

        If HFThermalAttackTime.Focused Or FocusLost Then
            RaiseEvent HFThermalAttackTimeChanged(HFThermalAttackTime.Value)
        End If

    End Sub

#End Region

#End Region

End Class
