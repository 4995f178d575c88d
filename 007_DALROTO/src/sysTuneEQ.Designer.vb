Partial Class SysTuneEQ
    Inherits System.Windows.Forms.Form

    Friend WithEvents EQPanel As System.Windows.Forms.Panel
    Friend WithEvents AntiAliasLabel35 As DALROTO.AntiAliasLabel
    Friend WithEvents LowPassBypass As System.Windows.Forms.Button
    Friend WithEvents HighShelfBypass As System.Windows.Forms.Button
    Friend WithEvents EQBypass7 As System.Windows.Forms.Button
    Friend WithEvents EQBypass6 As System.Windows.Forms.Button
    Friend WithEvents EQBypass5 As System.Windows.Forms.Button
    Friend WithEvents EQBypass4 As System.Windows.Forms.Button
    Friend WithEvents EQBypass3 As System.Windows.Forms.Button
    Friend WithEvents EQBypass2 As System.Windows.Forms.Button
    Friend WithEvents EQBypass1 As System.Windows.Forms.Button
    Friend WithEvents LowShelfBypass As System.Windows.Forms.Button
    Friend WithEvents HighPassBypass As System.Windows.Forms.Button
    Friend WithEvents BypassAllFiltersButton As System.Windows.Forms.Button
    Friend WithEvents EQBypass8 As System.Windows.Forms.Button

    Friend WithEvents FilterGraph As DALROTO.FilterGraph
    Friend WithEvents LowShelfFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowShelfGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents HighPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents HighPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents HighPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents FreqPEQ1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HighShelfFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents HighShelfGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents BndwPEQ1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainPEQ1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqPEQ2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents BndwPEQ2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainPEQ2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqPEQ3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents BndwPEQ3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowShelfCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GainPEQ3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowPassCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FreqPEQ4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HighShelfCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EQ8Check As System.Windows.Forms.CheckBox
    Friend WithEvents BndwPEQ4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HighPassCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GainPEQ4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AntiAliasLabel25 As DALROTO.AntiAliasLabel
    Friend WithEvents FreqPEQ5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents EQ7Check As System.Windows.Forms.CheckBox
    Friend WithEvents BndwPEQ5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainPEQ5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqPEQ6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AntiAliasLabel24 As DALROTO.AntiAliasLabel
    Friend WithEvents BndwPEQ6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainPEQ6 As System.Windows.Forms.NumericUpDown
End Class
