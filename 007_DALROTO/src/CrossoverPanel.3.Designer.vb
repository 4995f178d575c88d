Partial Class CrossoverPanel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents LFEQBandwidth3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label23 As AntiAliasLabel
    Friend WithEvents LFLowPassBypass As System.Windows.Forms.Button
    Friend WithEvents LFEQGain2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFLowPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents LFEQFrequency2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As AntiAliasLabel
    Friend WithEvents LFEQBandwidth2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFLowPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label22 As AntiAliasLabel
    Friend WithEvents LFEQGain1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFLowPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFEQFrequency1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As AntiAliasLabel
    Friend WithEvents LFEQBandwidth1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As AntiAliasLabel
    Friend WithEvents LFHighPassBypass As System.Windows.Forms.Button
    Friend WithEvents Label20 As AntiAliasLabel
    Friend WithEvents LFHighPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label19 As AntiAliasLabel
    Friend WithEvents LFHighPassType As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label18 As AntiAliasLabel
    Friend WithEvents LFHighPassFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabMF As System.Windows.Forms.TabPage
    Friend WithEvents Label31 As AntiAliasLabel
    Friend WithEvents MFGainInvertButton As System.Windows.Forms.Button
    Friend WithEvents MFDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label30 As AntiAliasLabel
    Friend WithEvents MFEQGain4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label27 As AntiAliasLabel
    Friend WithEvents MFEQFrequency4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFEQBandwidth4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label28 As AntiAliasLabel
    Friend WithEvents Label32 As AntiAliasLabel
    Friend WithEvents MFEQGain3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label29 As AntiAliasLabel
    Friend WithEvents MFEQFrequency3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label40 As AntiAliasLabel
    Friend WithEvents MFEQBandwidth3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents MFLowPassBypass As System.Windows.Forms.Button
    Friend WithEvents Label33 As AntiAliasLabel
    Friend WithEvents MFLowPassSlope As System.Windows.Forms.DomainUpDown
    Friend WithEvents MFEQGain2 As System.Windows.Forms.NumericUpDown
End Class
