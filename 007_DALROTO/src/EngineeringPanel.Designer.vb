<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EngineeringPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents EngineeringTabs As CustomTabControl
    Friend WithEvents LimitersTab As System.Windows.Forms.TabPage
    Friend WithEvents LimiterTabs As CustomTabControl
    Friend WithEvents LFLimiterTab As System.Windows.Forms.TabPage
    Friend WithEvents LFPeakSetNewButton As System.Windows.Forms.Button
    Friend WithEvents LFThermalSetNewButton As System.Windows.Forms.Button
    Friend WithEvents LFPeakRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFExcursionGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFPeakSoftKnee As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFThermalRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFPeakNewThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents LFExcursionFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFPeakReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFThermalSoftKnee As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFPeakAttackTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFKv As DALROTO.AntiAliasLabel
    Friend WithEvents LFPeakCurrentThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents LFThermalNewThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents Label63 As DALROTO.AntiAliasLabel
    Friend WithEvents LFExcursionBandwidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label64 As DALROTO.AntiAliasLabel
    Friend WithEvents LFThermalReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label71 As DALROTO.AntiAliasLabel
    Friend WithEvents LFNominalR As DALROTO.AntiAliasLabel
    Friend WithEvents Label65 As DALROTO.AntiAliasLabel
    Friend WithEvents LFThermalAttackTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label66 As DALROTO.AntiAliasLabel
    Friend WithEvents Label1 As DALROTO.AntiAliasLabel
    Friend WithEvents LFPeakIntendedLimitLabel As DALROTO.AntiAliasLabel
    Friend WithEvents LFThermalCurrentThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents LFPeakLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label68 As DALROTO.AntiAliasLabel
    Friend WithEvents Label62 As DALROTO.AntiAliasLabel
    Friend WithEvents Label4 As DALROTO.AntiAliasLabel
    Friend WithEvents Label61 As DALROTO.AntiAliasLabel
    Friend WithEvents Label45 As DALROTO.AntiAliasLabel
    Friend WithEvents Label6 As DALROTO.AntiAliasLabel
    Friend WithEvents Label60 As DALROTO.AntiAliasLabel
    Friend WithEvents Label9 As DALROTO.AntiAliasLabel
    Friend WithEvents Label58 As DALROTO.AntiAliasLabel
    Friend WithEvents Label11 As DALROTO.AntiAliasLabel
    Friend WithEvents LFThermalIntendedLimitLabel As DALROTO.AntiAliasLabel
    Friend WithEvents LFThermalLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label59 As DALROTO.AntiAliasLabel
    Friend WithEvents MFLimiterTab As System.Windows.Forms.TabPage
    Friend WithEvents MFPeakIntendedLimitLabel As DALROTO.AntiAliasLabel
    Friend WithEvents MFThermalSetNewButton As System.Windows.Forms.Button
    Friend WithEvents MFPeakRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFExcursionGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFPeakSoftKnee As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFThermalRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFPeakLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFPeakCurrentThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents MFKv As DALROTO.AntiAliasLabel
    Friend WithEvents MFPeakReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFThermalSoftKnee As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFPeakAttackTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFExcursionFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFPeakSetNewButton As System.Windows.Forms.Button
    Friend WithEvents MFThermalNewThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents Label99 As DALROTO.AntiAliasLabel
    Friend WithEvents MFNominalR As DALROTO.AntiAliasLabel
    Friend WithEvents Label100 As DALROTO.AntiAliasLabel
    Friend WithEvents MFThermalReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFPeakNewThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents MFExcursionBandwidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label101 As DALROTO.AntiAliasLabel
    Friend WithEvents MFThermalAttackTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label102 As DALROTO.AntiAliasLabel
    Friend WithEvents Label121 As DALROTO.AntiAliasLabel
    Friend WithEvents Label104 As DALROTO.AntiAliasLabel
    Friend WithEvents MFThermalCurrentThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents Label107 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel15 As DALROTO.AntiAliasLabel
    Friend WithEvents Label110 As DALROTO.AntiAliasLabel
    Friend WithEvents Label122 As DALROTO.AntiAliasLabel
    Friend WithEvents Label111 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel17 As DALROTO.AntiAliasLabel
    Friend WithEvents Label118 As DALROTO.AntiAliasLabel
    Friend WithEvents Label123 As DALROTO.AntiAliasLabel
    Friend WithEvents Label112 As DALROTO.AntiAliasLabel
    Friend WithEvents Label113 As DALROTO.AntiAliasLabel
    Friend WithEvents MFThermalIntendedLimitLabel As DALROTO.AntiAliasLabel
    Friend WithEvents MFThermalLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label115 As DALROTO.AntiAliasLabel
    Friend WithEvents HFLimiterTab As System.Windows.Forms.TabPage
    Friend WithEvents HFExcursionGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFPeakCurrentThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents HFExcursionFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFThermalIntendedLimitLabel As DALROTO.AntiAliasLabel
    Friend WithEvents HFExcursionBandwidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label146 As DALROTO.AntiAliasLabel
    Friend WithEvents Label147 As DALROTO.AntiAliasLabel
    Friend WithEvents Label148 As DALROTO.AntiAliasLabel
    Friend WithEvents HFPeakRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFKv As DALROTO.AntiAliasLabel
    Friend WithEvents HFPeakIntendedLimitLabel As DALROTO.AntiAliasLabel
    Friend WithEvents HFThermalLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFPeakSoftKnee As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFNominalR As DALROTO.AntiAliasLabel
    Friend WithEvents HFPeakLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFPeakReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFThermalRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFPeakSetNewButton As System.Windows.Forms.Button
    Friend WithEvents AntiAliasLabel20 As DALROTO.AntiAliasLabel
    Friend WithEvents HFPeakAttackTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFThermalSetNewButton As System.Windows.Forms.Button
    Friend WithEvents Label124 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel21 As DALROTO.AntiAliasLabel
    Friend WithEvents HFPeakNewThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents HFThermalSoftKnee As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label125 As DALROTO.AntiAliasLabel
    Friend WithEvents Label126 As DALROTO.AntiAliasLabel
    Friend WithEvents HFThermalReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label129 As DALROTO.AntiAliasLabel
    Friend WithEvents HFThermalNewThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents Label127 As DALROTO.AntiAliasLabel
    Friend WithEvents Label132 As DALROTO.AntiAliasLabel
    Friend WithEvents HFThermalAttackTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label143 As DALROTO.AntiAliasLabel
    Friend WithEvents Label135 As DALROTO.AntiAliasLabel
    Friend WithEvents Label138 As DALROTO.AntiAliasLabel
    Friend WithEvents Label140 As DALROTO.AntiAliasLabel
    Friend WithEvents HFThermalCurrentThreshold As DALROTO.AntiAliasLabel
    Friend WithEvents Label136 As DALROTO.AntiAliasLabel
    Friend WithEvents Label137 As DALROTO.AntiAliasLabel
    Friend WithEvents FeedbackTab As System.Windows.Forms.TabPage
    Friend WithEvents PullBinTab As System.Windows.Forms.TabPage
    Friend WithEvents SaveStatusLabel As DALROTO.AntiAliasLabel
    Friend WithEvents PullBinButton As System.Windows.Forms.Button
    Friend WithEvents LFExcursionBox As System.Windows.Forms.GroupBox
    Friend WithEvents LFPeakBox As System.Windows.Forms.GroupBox
    Friend WithEvents LFThermalBox As System.Windows.Forms.GroupBox
    Friend WithEvents MFThermalBox As System.Windows.Forms.GroupBox
    Friend WithEvents MFExcursionBox As System.Windows.Forms.GroupBox
    Friend WithEvents MFPeakBox As System.Windows.Forms.GroupBox
    Friend WithEvents HFThermalBox As System.Windows.Forms.GroupBox
    Friend WithEvents HFExcursionBox As System.Windows.Forms.GroupBox
    Friend WithEvents HFPeakBox As System.Windows.Forms.GroupBox
    Friend WithEvents LFLowPassBox As System.Windows.Forms.GroupBox
    Friend WithEvents LFLowPassBypass As System.Windows.Forms.Button
    Friend WithEvents LFLowPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFLowPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents LFLowPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label13 As DALROTO.AntiAliasLabel
    Friend WithEvents Label14 As DALROTO.AntiAliasLabel
    Friend WithEvents Label12 As DALROTO.AntiAliasLabel
    Friend WithEvents MFHighPassBox As System.Windows.Forms.GroupBox
    Friend WithEvents MFHighPassBypass As System.Windows.Forms.Button
    Friend WithEvents MFHighPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFHighPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents MFHighPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents AntiAliasLabel1 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel2 As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel3 As DALROTO.AntiAliasLabel
    Friend WithEvents LFThermalBypassButton As System.Windows.Forms.Button
    Friend WithEvents LFPeakBypassButton As System.Windows.Forms.Button
    Friend WithEvents MFThermalBypassButton As System.Windows.Forms.Button
    Friend WithEvents MFPeakBypassButton As System.Windows.Forms.Button
    Friend WithEvents HFThermalBypassButton As System.Windows.Forms.Button
    Friend WithEvents HFPeakBypassButton As System.Windows.Forms.Button

    Friend FocusLost As Boolean
End Class
