' Declares the public face of a crossover control: a user control whose events report edits to an
' all-pass section and to three bands, LF, MF and HF, along with the up-down and label fields of
' its global I/O tab. Each setting has its own event, so a listener for the LF high-pass frequency
' hears nothing from MF or HF. LF and MF each expose high-pass, low-pass, EQ, gain, invert and
' delay events, and HF has the same set without the low-pass filter.
Imports Beamware2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CrossoverPanel
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
#Region "TabGlobalIO"
    ''' <summary>
    ''' WithEvents lets handler methods attach to these up-down controls through Handles clauses,
    ''' and Friend keeps them reachable across the assembly but not from outside it.
    ''' </summary>
    Friend WithEvents NumericUpDown13 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown14 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown15 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown16 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

#End Region 'TabGlobalIO

    ''' <summary>
    ''' There is one set of all-pass events rather than one per band, and their names carry no band
    ''' prefix.
    ''' </summary>
    Public Event AllPass_QChanged As AllPass_QChangedEventHandler
    Public Event AllPass_FreqChanged As AllPass_FreqChangedEventHandler
    Public Event AllPass_TotalChanged As AllPass_TotalChangedEventHandler
    ''' <summary>
    ''' Each filter in a band gets four events (type, slope, frequency and a bypass click), so a
    ''' listener can react to one parameter alone.
    ''' </summary>
    Public Event LFHighPassTypeChanged As LFHighPassTypeChangedEventHandler
    Public Event LFHighPassSlopeChanged As LFHighPassSlopeChangedEventHandler
    Public Event LFHighPassFreqChanged As LFHighPassFreqChangedEventHandler
    Public Event LFHighPassBypassClicked As LFHighPassBypassClickedEventHandler
    Public Event LFLowPassTypeChanged As LFLowPassTypeChangedEventHandler
    Public Event LFLowPassSlopeChanged As LFLowPassSlopeChangedEventHandler
    Public Event LFLowPassFreqChanged As LFLowPassFreqChangedEventHandler
    Public Event LFLowPassBypassClicked As LFLowPassBypassClickedEventHandler
    Public Event LFEQBandwidthChanged As LFEQBandwidthChangedEventHandler
    Public Event LFEQFrequencyChanged As LFEQFrequencyChangedEventHandler
    Public Event LFEQGainChanged As LFEQGainChangedEventHandler
    Public Event LFGainChanged As LFGainChangedEventHandler
    Public Event LFGainInvert As LFGainInvertEventHandler
    Public Event LFDelayChanged As LFDelayChangedEventHandler
    ''' <summary>
    ''' MF repeats the LF event layout one for one, so handlers for one band can be mirrored for the
    ''' other by swapping the prefix.
    ''' </summary>
    Public Event MFHighPassTypeChanged As MFHighPassTypeChangedEventHandler
    Public Event MFHighPassSlopeChanged As MFHighPassSlopeChangedEventHandler
    Public Event MFHighPassFreqChanged As MFHighPassFreqChangedEventHandler
    Public Event MFHighPassBypassClicked As MFHighPassBypassClickedEventHandler
    Public Event MFLowPassTypeChanged As MFLowPassTypeChangedEventHandler
    Public Event MFLowPassSlopeChanged As MFLowPassSlopeChangedEventHandler
    Public Event MFLowPassFreqChanged As MFLowPassFreqChangedEventHandler
    Public Event MFLowPassBypassClicked As MFLowPassBypassClickedEventHandler
    Public Event MFEQBandwidthChanged As MFEQBandwidthChangedEventHandler
    Public Event MFEQFrequencyChanged As MFEQFrequencyChangedEventHandler
    Public Event MFEQGainChanged As MFEQGainChangedEventHandler
    Public Event MFGainChanged As MFGainChangedEventHandler
    Public Event MFGainInvert As MFGainInvertEventHandler
    Public Event MFDelayChanged As MFDelayChangedEventHandler
    ''' <summary>
    ''' HF has only the high-pass group, so no event on this panel reports an HF low-pass change.
    ''' </summary>
    Public Event HFHighPassTypeChanged As HFHighPassTypeChangedEventHandler
    Public Event HFHighPassSlopeChanged As HFHighPassSlopeChangedEventHandler
    Public Event HFHighPassFreqChanged As HFHighPassFreqChangedEventHandler
    Public Event HFHighPassBypassClicked As HFHighPassBypassClickedEventHandler
    Public Event HFEQBandwidthChanged As HFEQBandwidthChangedEventHandler
    Public Event HFEQFrequencyChanged As HFEQFrequencyChangedEventHandler
    Public Event HFEQGainChanged As HFEQGainChangedEventHandler
    ''' <summary>
    ''' The invert events lack the Changed suffix used by the gain events beside them, and
    ''' subscribers must use the exact names.
    ''' </summary>
    Public Event HFGainChanged As HFGainChangedEventHandler
    Public Event HFGainInvert As HFGainInvertEventHandler
    Public Event HFDelayChanged As HFDelayChangedEventHandler
End Class
