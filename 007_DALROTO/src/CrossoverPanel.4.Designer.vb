Partial Class CrossoverPanel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents MFEQFrequency2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFLowPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents MFEQBandwidth2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label41 As DALROTO.AntiAliasLabel
    Friend WithEvents Label34 As DALROTO.AntiAliasLabel
    Friend WithEvents MFLowPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFEQGain1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFEQFrequency1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label42 As DALROTO.AntiAliasLabel
    Friend WithEvents MFEQBandwidth1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label36 As DALROTO.AntiAliasLabel
    Friend WithEvents MFHighPassBypass As System.Windows.Forms.Button
    Friend WithEvents Label37 As DALROTO.AntiAliasLabel
    Friend WithEvents MFHighPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label38 As DALROTO.AntiAliasLabel
    Friend WithEvents MFHighPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label39 As DALROTO.AntiAliasLabel
    Friend WithEvents MFHighPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabHF As System.Windows.Forms.TabPage
    Friend WithEvents Label47 As DALROTO.AntiAliasLabel
    Friend WithEvents HFGainInvertButton As System.Windows.Forms.Button
    Friend WithEvents HFDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFEQGain4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label46 As DALROTO.AntiAliasLabel
    Friend WithEvents HFGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFEQFrequency4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFEQBandwidth4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label55 As DALROTO.AntiAliasLabel
    Friend WithEvents Label48 As DALROTO.AntiAliasLabel
    Friend WithEvents HFEQGain3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label56 As DALROTO.AntiAliasLabel
    Friend WithEvents HFEQFrequency3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFEQBandwidth3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label57 As DALROTO.AntiAliasLabel
    Friend WithEvents Label49 As DALROTO.AntiAliasLabel
    Friend WithEvents HFHighPassBypass As System.Windows.Forms.Button
    Friend WithEvents HFEQGain2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFHighPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents HFEQFrequency2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFHighPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFEQBandwidth2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HFHighPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label50 As DALROTO.AntiAliasLabel
    Friend WithEvents Label54 As DALROTO.AntiAliasLabel

End Class
