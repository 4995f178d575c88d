Partial Class SourceConnect
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.IOTabs = New System.Windows.Forms.TabControl
        Me.TabInput = New System.Windows.Forms.TabPage
        Me.RxRoutingPanel = New System.Windows.Forms.Panel
        Me.TabOutput = New System.Windows.Forms.TabPage
        Me.TxRoutingPanel = New System.Windows.Forms.Panel
        Me.SizeButton = New System.Windows.Forms.Button
        Me.CNRx1 = New System.Windows.Forms.Panel
        Me.CNRx1Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNRx3 = New System.Windows.Forms.Panel
        Me.CNRx3Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNRx4 = New System.Windows.Forms.Panel
        Me.CNRx4Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNRx2 = New System.Windows.Forms.Panel
        Me.CNRx2Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNTx1 = New System.Windows.Forms.Panel
        Me.CNTx1BR8 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1BR7 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1BR6 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1BR5 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1BR4 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1BR3 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1BR2 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1BR1 = New System.Windows.Forms.DomainUpDown
        Me.CNTx1Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNTx2 = New System.Windows.Forms.Panel
        Me.CNTx2BR8 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2BR7 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2BR6 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2BR5 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2BR4 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2BR3 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2BR2 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2BR1 = New System.Windows.Forms.DomainUpDown
        Me.CNTx2Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNTx3 = New System.Windows.Forms.Panel
        Me.CNTx3BR8 = New System.Windows.Forms.DomainUpDown
        Me.CNTx3BR7 = New System.Windows.Forms.DomainUpDown
        Me.CNTx3BR6 = New System.Windows.Forms.DomainUpDown
        Me.CNTx3BR5 = New System.Windows.Forms.DomainUpDown
        Me.CNTx3BR4 = New System.Windows.Forms.DomainUpDown
        Me.CNTx3BR3 = New System.Windows.Forms.DomainUpDown
        Me.CNTx3BR2 = New System.Windows.Forms.DomainUpDown
        Me.CNTx3BR1 = New System.Windows.Forms.DomainUpDown
        Me.CNTx3Bundle = New System.Windows.Forms.NumericUpDown
        Me.CNTx4 = New System.Windows.Forms.Panel
        Me.CNTx4BR8 = New System.Windows.Forms.DomainUpDown
        Me.CNTx4BR7 = New System.Windows.Forms.DomainUpDown
        Me.CNTx4BR6 = New System.Windows.Forms.DomainUpDown
        Me.CNTx4BR5 = New System.Windows.Forms.DomainUpDown
        Me.CNTx4BR4 = New System.Windows.Forms.DomainUpDown
        Me.CNTx4BR3 = New System.Windows.Forms.DomainUpDown
        Me.CNTx4BR2 = New System.Windows.Forms.DomainUpDown
        Me.CNTx4BR1 = New System.Windows.Forms.DomainUpDown
        Me.CNTx4Bundle = New System.Windows.Forms.NumericUpDown
        Me.NameLabel = New AntiAliasLabel(Me.components)
        Me.CNInCanvas = New DALROTO.CNIOConnectionCanvas
        Me.CNRx3Ch1 = New AntiAliasLabel(Me.components)
        Me.Rx1Label = New AnyAngleLabel
        Me.CNDataRx1Ch8 = New AntiAliasLabel(Me.components)
        Me.Rx1Ch8Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch7 = New AntiAliasLabel(Me.components)
        Me.Rx1Ch7Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch6 = New AntiAliasLabel(Me.components)
        Me.Rx1Ch6Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch5 = New AntiAliasLabel(Me.components)
        Me.Rx1Ch5Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch4 = New AntiAliasLabel(Me.components)
        Me.Rx1Ch4Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch3 = New AntiAliasLabel(Me.components)
        Me.Rx1Ch3Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch2 = New AntiAliasLabel(Me.components)
        Me.Rx1Ch2Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx1Ch1 = New AntiAliasLabel(Me.components)
        Me.Rx1Ch1Label = New AntiAliasLabel(Me.components)
        Me.CNRx3Ch4 = New AntiAliasLabel(Me.components)
        Me.CNRx4Ch4 = New AntiAliasLabel(Me.components)
        Me.CNIn2 = New AntiAliasLabel(Me.components)
        Me.CNRx4Ch8 = New AntiAliasLabel(Me.components)
        Me.CNRx1Ch6 = New AntiAliasLabel(Me.components)
        Me.CNRx1Ch1 = New AntiAliasLabel(Me.components)
        Me.CNRx1Ch5 = New AntiAliasLabel(Me.components)
        Me.CNRx2Ch4 = New AntiAliasLabel(Me.components)
        Me.CNRx4Ch6 = New AntiAliasLabel(Me.components)
        Me.CNIn1 = New AntiAliasLabel(Me.components)
        Me.CNRx4Ch7 = New AntiAliasLabel(Me.components)
        Me.CNRx2Ch5 = New AntiAliasLabel(Me.components)
        Me.CNRx1Ch7 = New AntiAliasLabel(Me.components)
        Me.Rx3Label = New AnyAngleLabel
        Me.CNDataRx3Ch8 = New AntiAliasLabel(Me.components)
        Me.Rx3Ch8Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx3Ch7 = New AntiAliasLabel(Me.components)
        Me.Rx3Ch7Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx3Ch6 = New AntiAliasLabel(Me.components)
        Me.Rx3Ch6Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx3Ch5 = New AntiAliasLabel(Me.components)
        Me.Rx3Ch5Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx3Ch4 = New AntiAliasLabel(Me.components)
        Me.Rx3Ch4Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx3Ch3 = New AntiAliasLabel(Me.components)
        Me.Rx3Ch3Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx3Ch2 = New AntiAliasLabel(Me.components)
        Me.Rx3Ch2Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx3Ch1 = New AntiAliasLabel(Me.components)
        Me.Rx3Ch1Label = New AntiAliasLabel(Me.components)
        Me.CNRx1Ch4 = New AntiAliasLabel(Me.components)
        Me.CNRx3Ch7 = New AntiAliasLabel(Me.components)
        Me.CNRx2Ch6 = New AntiAliasLabel(Me.components)
        Me.CNIn4 = New AntiAliasLabel(Me.components)
        Me.CNRx4Ch5 = New AntiAliasLabel(Me.components)
        Me.CNRx3Ch8 = New AntiAliasLabel(Me.components)
        Me.CNRx3Ch5 = New AntiAliasLabel(Me.components)
        Me.Rx4Label = New AnyAngleLabel
        Me.CNDataRx4Ch8 = New AntiAliasLabel(Me.components)
        Me.Rx4Ch8Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx4Ch7 = New AntiAliasLabel(Me.components)
        Me.Rx4Ch7Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx4Ch6 = New AntiAliasLabel(Me.components)
        Me.Rx4Ch6Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx4Ch5 = New AntiAliasLabel(Me.components)
        Me.Rx4Ch5Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx4Ch4 = New AntiAliasLabel(Me.components)
        Me.Rx4Ch4Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx4Ch3 = New AntiAliasLabel(Me.components)
        Me.Rx4Ch3Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx4Ch2 = New AntiAliasLabel(Me.components)
        Me.Rx4Ch2Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx4Ch1 = New AntiAliasLabel(Me.components)
        Me.Rx4Ch1Label = New AntiAliasLabel(Me.components)
        Me.CNRx3Ch3 = New AntiAliasLabel(Me.components)
        Me.CNRx2Ch3 = New AntiAliasLabel(Me.components)
        Me.CNRx4Ch3 = New AntiAliasLabel(Me.components)
        Me.CNIn3 = New AntiAliasLabel(Me.components)
        Me.CNRx1Ch3 = New AntiAliasLabel(Me.components)
        Me.CNRx4Ch1 = New AntiAliasLabel(Me.components)
        Me.CNRx1Ch8 = New AntiAliasLabel(Me.components)
        Me.CNIn6 = New AntiAliasLabel(Me.components)
        Me.CNIn7 = New AntiAliasLabel(Me.components)
        Me.CNRx2Ch2 = New AntiAliasLabel(Me.components)
        Me.CNRx2Ch8 = New AntiAliasLabel(Me.components)
        Me.Rx2Label = New AnyAngleLabel
        Me.CNDataRx2Ch8 = New AntiAliasLabel(Me.components)
        Me.Rx2Ch8Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch7 = New AntiAliasLabel(Me.components)
        Me.Rx2Ch7Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch6 = New AntiAliasLabel(Me.components)
        Me.Rx2Ch6Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch5 = New AntiAliasLabel(Me.components)
        Me.Rx2Ch5Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch4 = New AntiAliasLabel(Me.components)
        Me.Rx2Ch4Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch3 = New AntiAliasLabel(Me.components)
        Me.Rx2Ch3Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch2 = New AntiAliasLabel(Me.components)
        Me.Rx2Ch2Label = New AntiAliasLabel(Me.components)
        Me.CNDataRx2Ch1 = New AntiAliasLabel(Me.components)
        Me.Rx2Ch1Label = New AntiAliasLabel(Me.components)
        Me.CNRx1Ch2 = New AntiAliasLabel(Me.components)
        Me.CNRx4Ch2 = New AntiAliasLabel(Me.components)
        Me.CNRx2Ch1 = New AntiAliasLabel(Me.components)
        Me.CNIn5 = New AntiAliasLabel(Me.components)
        Me.CNIn8 = New AntiAliasLabel(Me.components)
        Me.CNRx3Ch6 = New AntiAliasLabel(Me.components)
        Me.CNRx2Ch7 = New AntiAliasLabel(Me.components)
        Me.CNRx3Ch2 = New AntiAliasLabel(Me.components)
        Me.CNTx4Ch5 = New AntiAliasLabel(Me.components)
        Me.CNTx1Ch1 = New AntiAliasLabel(Me.components)
        Me.CNOut8 = New AntiAliasLabel(Me.components)
        Me.CNTx2Ch7 = New AntiAliasLabel(Me.components)
        Me.CNOutCanvas = New DALROTO.CNIOConnectionCanvas
        Me.CNTx4Ch6 = New AntiAliasLabel(Me.components)
        Me.CNOut7 = New AntiAliasLabel(Me.components)
        Me.CNTx4Ch7 = New AntiAliasLabel(Me.components)
        Me.CNTx4Ch3 = New AntiAliasLabel(Me.components)
        Me.CNTx4Ch8 = New AntiAliasLabel(Me.components)
        Me.CNTx3Ch1 = New AntiAliasLabel(Me.components)
        Me.CNOut2 = New AntiAliasLabel(Me.components)
        Me.CNTx4Ch4 = New AntiAliasLabel(Me.components)
        Me.CNOut3 = New AntiAliasLabel(Me.components)
        Me.CNTx2Ch8 = New AntiAliasLabel(Me.components)
        Me.CNOut5 = New AntiAliasLabel(Me.components)
        Me.CNDataTx4Ch8 = New AntiAliasLabel(Me.components)
        Me.Tx4Ch8Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx4Ch7 = New AntiAliasLabel(Me.components)
        Me.Tx4Ch7Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx4Ch6 = New AntiAliasLabel(Me.components)
        Me.Tx4Ch6Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx4Ch5 = New AntiAliasLabel(Me.components)
        Me.Tx4Ch5Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx4Ch4 = New AntiAliasLabel(Me.components)
        Me.Tx4Ch4Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx4Ch3 = New AntiAliasLabel(Me.components)
        Me.Tx4Ch3Label = New AntiAliasLabel(Me.components)
        Me.Tx4Label = New AnyAngleLabel
        Me.CNDataTx4Ch2 = New AntiAliasLabel(Me.components)
        Me.Tx4Ch2Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx4Ch1 = New AntiAliasLabel(Me.components)
        Me.Tx4Ch1Label = New AntiAliasLabel(Me.components)
        Me.CNOut4 = New AntiAliasLabel(Me.components)
        Me.CNTx4Ch2 = New AntiAliasLabel(Me.components)
        Me.CNOut6 = New AntiAliasLabel(Me.components)
        Me.CNTx3Ch2 = New AntiAliasLabel(Me.components)
        Me.CNOut1 = New AntiAliasLabel(Me.components)
        Me.CNTx4Ch1 = New AntiAliasLabel(Me.components)
        Me.CNDataTx1Ch8 = New AntiAliasLabel(Me.components)
        Me.Tx1Ch8Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx1Ch7 = New AntiAliasLabel(Me.components)
        Me.Tx1Ch7Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx1Ch6 = New AntiAliasLabel(Me.components)
        Me.Tx1Ch6Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx1Ch5 = New AntiAliasLabel(Me.components)
        Me.Tx1Ch5Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx1Ch4 = New AntiAliasLabel(Me.components)
        Me.Tx1Ch4Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx1Ch3 = New AntiAliasLabel(Me.components)
        Me.Tx1Ch3Label = New AntiAliasLabel(Me.components)
        Me.Tx1Label = New AnyAngleLabel
        Me.CNDataTx1Ch2 = New AntiAliasLabel(Me.components)
        Me.Tx1Ch2Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx1Ch1 = New AntiAliasLabel(Me.components)
        Me.Tx1Ch1Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx3Ch8 = New AntiAliasLabel(Me.components)
        Me.Tx3Ch8Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx3Ch7 = New AntiAliasLabel(Me.components)
        Me.Tx3Ch7Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx3Ch6 = New AntiAliasLabel(Me.components)
        Me.Tx3Ch6Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx3Ch5 = New AntiAliasLabel(Me.components)
        Me.Tx3Ch5Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx3Ch4 = New AntiAliasLabel(Me.components)
        Me.Tx3Ch4Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx3Ch3 = New AntiAliasLabel(Me.components)
        Me.Tx3Ch3Label = New AntiAliasLabel(Me.components)
        Me.Tx3Label = New AnyAngleLabel
        Me.CNDataTx3Ch2 = New AntiAliasLabel(Me.components)
        Me.Tx3Ch2Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx3Ch1 = New AntiAliasLabel(Me.components)
        Me.Tx3Ch1Label = New AntiAliasLabel(Me.components)
        Me.CNTx2Ch2 = New AntiAliasLabel(Me.components)
        Me.CNTx2Ch5 = New AntiAliasLabel(Me.components)
        Me.CNTx2Ch1 = New AntiAliasLabel(Me.components)
        Me.CNTx3Ch4 = New AntiAliasLabel(Me.components)
        Me.CNTx1Ch7 = New AntiAliasLabel(Me.components)
        Me.CNTx1Ch4 = New AntiAliasLabel(Me.components)
        Me.CNDataTx2Ch8 = New AntiAliasLabel(Me.components)
        Me.Tx2Ch8Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx2Ch7 = New AntiAliasLabel(Me.components)
        Me.Tx2Ch7Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx2Ch6 = New AntiAliasLabel(Me.components)
        Me.Tx2Ch6Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx2Ch5 = New AntiAliasLabel(Me.components)
        Me.Tx2Ch5Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx2Ch4 = New AntiAliasLabel(Me.components)
        Me.Tx2Ch4Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx2Ch3 = New AntiAliasLabel(Me.components)
        Me.Tx2Ch3Label = New AntiAliasLabel(Me.components)
        Me.Tx2Label = New AnyAngleLabel
        Me.CNDataTx2Ch2 = New AntiAliasLabel(Me.components)
        Me.Tx2Ch2Label = New AntiAliasLabel(Me.components)
        Me.CNDataTx2Ch1 = New AntiAliasLabel(Me.components)
        Me.Tx2Ch1Label = New AntiAliasLabel(Me.components)
        Me.CNTx3Ch3 = New AntiAliasLabel(Me.components)
        Me.CNTx1Ch8 = New AntiAliasLabel(Me.components)
        Me.CNTx2Ch6 = New AntiAliasLabel(Me.components)
        Me.CNTx1Ch5 = New AntiAliasLabel(Me.components)
        Me.CNTx3Ch6 = New AntiAliasLabel(Me.components)
        Me.CNTx1Ch2 = New AntiAliasLabel(Me.components)
        Me.CNTx1Ch3 = New AntiAliasLabel(Me.components)
        Me.CNTx3Ch7 = New AntiAliasLabel(Me.components)
        Me.CNTx1Ch6 = New AntiAliasLabel(Me.components)
        Me.CNTx2Ch4 = New AntiAliasLabel(Me.components)
        Me.CNTx3Ch5 = New AntiAliasLabel(Me.components)
        Me.CNTx3Ch8 = New AntiAliasLabel(Me.components)
        Me.CNTx2Ch3 = New AntiAliasLabel(Me.components)
        Me.AnalogInputLabel = New AnyAngleLabel
        Me.CalrilixLabel2 = New AnyAngleLabel
        Me.CalrilixLabel1 = New AnyAngleLabel
        Me.AnalogOutputLabel = New AnyAngleLabel
        Me.IOTabs.SuspendLayout()
        Me.TabInput.SuspendLayout()
        Me.RxRoutingPanel.SuspendLayout()
        Me.TabOutput.SuspendLayout()
        Me.TxRoutingPanel.SuspendLayout()
        Me.CNRx1.SuspendLayout()
        CType(Me.CNRx1Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNRx3.SuspendLayout()
        CType(Me.CNRx3Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNRx4.SuspendLayout()
        CType(Me.CNRx4Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNRx2.SuspendLayout()
        CType(Me.CNRx2Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNTx1.SuspendLayout()
        CType(Me.CNTx1Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNTx2.SuspendLayout()
        CType(Me.CNTx2Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNTx3.SuspendLayout()
        CType(Me.CNTx3Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CNTx4.SuspendLayout()
        CType(Me.CNTx4Bundle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IOTabs
        '
        Me.IOTabs.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.IOTabs.Controls.Add(Me.TabInput)
        Me.IOTabs.Controls.Add(Me.TabOutput)
        Me.IOTabs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.IOTabs.ItemSize = New System.Drawing.Size(125, 25)
        Me.IOTabs.Location = New System.Drawing.Point(0, 30)
        Me.IOTabs.Name = "IOTabs"
        Me.IOTabs.SelectedIndex = 0
        Me.IOTabs.Size = New System.Drawing.Size(734, 670)
        Me.IOTabs.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.IOTabs.TabIndex = 0
        '
        'TabInput
        '
        Me.TabInput.BackColor = System.Drawing.Color.Silver
        Me.TabInput.Controls.Add(Me.CalrilixLabel1)
        Me.TabInput.Controls.Add(Me.AnalogOutputLabel)
        Me.TabInput.Controls.Add(Me.RxRoutingPanel)
        Me.TabInput.Location = New System.Drawing.Point(4, 29)
        Me.TabInput.Name = "TabInput"
        Me.TabInput.Padding = New System.Windows.Forms.Padding(3)
        Me.TabInput.Size = New System.Drawing.Size(726, 637)
        Me.TabInput.TabIndex = 0
        Me.TabInput.Text = "Calrilix Input"
        '
        'RxRoutingPanel
        '
        Me.RxRoutingPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.RxRoutingPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RxRoutingPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RxRoutingPanel.Controls.Add(Me.CNInCanvas)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3Ch1)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3Ch4)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4Ch4)
        Me.RxRoutingPanel.Controls.Add(Me.CNIn2)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4Ch8)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1Ch6)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1Ch1)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1Ch5)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2Ch4)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4Ch6)
        Me.RxRoutingPanel.Controls.Add(Me.CNIn1)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4Ch7)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2Ch5)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1Ch7)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1Ch4)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3Ch7)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2Ch6)
        Me.RxRoutingPanel.Controls.Add(Me.CNIn4)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4Ch5)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3Ch8)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3Ch5)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3Ch3)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2Ch3)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4Ch3)
        Me.RxRoutingPanel.Controls.Add(Me.CNIn3)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1Ch3)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4Ch1)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1Ch8)
        Me.RxRoutingPanel.Controls.Add(Me.CNIn6)
        Me.RxRoutingPanel.Controls.Add(Me.CNIn7)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2Ch2)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2Ch8)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx1Ch2)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx4Ch2)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2Ch1)
        Me.RxRoutingPanel.Controls.Add(Me.CNIn5)
        Me.RxRoutingPanel.Controls.Add(Me.CNIn8)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3Ch6)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx2Ch7)
        Me.RxRoutingPanel.Controls.Add(Me.CNRx3Ch2)
        Me.RxRoutingPanel.Location = New System.Drawing.Point(82, 109)
        Me.RxRoutingPanel.Name = "RxRoutingPanel"
        Me.RxRoutingPanel.Size = New System.Drawing.Size(563, 419)
        Me.RxRoutingPanel.TabIndex = 183
        '
        'TabOutput
        '
        Me.TabOutput.Controls.Add(Me.CalrilixLabel2)
        Me.TabOutput.Controls.Add(Me.AnalogInputLabel)
        Me.TabOutput.Controls.Add(Me.TxRoutingPanel)
        Me.TabOutput.Location = New System.Drawing.Point(4, 29)
        Me.TabOutput.Name = "TabOutput"
        Me.TabOutput.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOutput.Size = New System.Drawing.Size(726, 637)
        Me.TabOutput.TabIndex = 1
        Me.TabOutput.Text = "Calrilix Output"
        Me.TabOutput.UseVisualStyleBackColor = True
        '
        'TxRoutingPanel
        '
        Me.TxRoutingPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.TxRoutingPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TxRoutingPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4Ch5)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1Ch1)
        Me.TxRoutingPanel.Controls.Add(Me.CNOut8)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2Ch7)
        Me.TxRoutingPanel.Controls.Add(Me.CNOutCanvas)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4Ch6)
        Me.TxRoutingPanel.Controls.Add(Me.CNOut7)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4Ch7)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4Ch3)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4Ch8)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3Ch1)
        Me.TxRoutingPanel.Controls.Add(Me.CNOut2)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4Ch4)
        Me.TxRoutingPanel.Controls.Add(Me.CNOut3)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2Ch8)
        Me.TxRoutingPanel.Controls.Add(Me.CNOut5)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4)
        Me.TxRoutingPanel.Controls.Add(Me.CNOut4)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4Ch2)
        Me.TxRoutingPanel.Controls.Add(Me.CNOut6)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3Ch2)
        Me.TxRoutingPanel.Controls.Add(Me.CNOut1)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx4Ch1)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2Ch2)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2Ch5)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2Ch1)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3Ch4)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1Ch7)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1Ch4)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3Ch3)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1Ch8)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2Ch6)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1Ch5)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3Ch6)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1Ch2)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1Ch3)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3Ch7)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx1Ch6)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2Ch4)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3Ch5)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx3Ch8)
        Me.TxRoutingPanel.Controls.Add(Me.CNTx2Ch3)
        Me.TxRoutingPanel.Location = New System.Drawing.Point(71, 3)
        Me.TxRoutingPanel.Name = "TxRoutingPanel"
        Me.TxRoutingPanel.Size = New System.Drawing.Size(584, 631)
        Me.TxRoutingPanel.TabIndex = 183
        '
        'SizeButton
        '
        Me.SizeButton.BackColor = System.Drawing.Color.LightGray
        Me.SizeButton.BackgroundImage = My.Resources.Resources.minimize_it
        Me.SizeButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SizeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SizeButton.Location = New System.Drawing.Point(714, 4)
        Me.SizeButton.Margin = New System.Windows.Forms.Padding(0)
        Me.SizeButton.Name = "SizeButton"
        Me.SizeButton.Size = New System.Drawing.Size(15, 15)
        Me.SizeButton.TabIndex = 12
        Me.SizeButton.UseVisualStyleBackColor = False
        '
        'CNRx1
        '
        Me.CNRx1.BackColor = System.Drawing.Color.Gainsboro
        Me.CNRx1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1.Controls.Add(Me.Rx1Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch8)
        Me.CNRx1.Controls.Add(Me.Rx1Ch8Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch7)
        Me.CNRx1.Controls.Add(Me.Rx1Ch7Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch6)
        Me.CNRx1.Controls.Add(Me.Rx1Ch6Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch5)
        Me.CNRx1.Controls.Add(Me.Rx1Ch5Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch4)
        Me.CNRx1.Controls.Add(Me.Rx1Ch4Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch3)
        Me.CNRx1.Controls.Add(Me.Rx1Ch3Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch2)
        Me.CNRx1.Controls.Add(Me.Rx1Ch2Label)
        Me.CNRx1.Controls.Add(Me.CNDataRx1Ch1)
        Me.CNRx1.Controls.Add(Me.Rx1Ch1Label)
        Me.CNRx1.Controls.Add(Me.CNRx1Bundle)
        Me.CNRx1.Location = New System.Drawing.Point(3, 3)
        Me.CNRx1.Name = "CNRx1"
        Me.CNRx1.Size = New System.Drawing.Size(164, 103)
        Me.CNRx1.TabIndex = 55
        '
        'CNRx1Bundle
        '
        Me.CNRx1Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx1Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx1Bundle.Location = New System.Drawing.Point(3, 3)
        Me.CNRx1Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNRx1Bundle.Name = "CNRx1Bundle"
        Me.CNRx1Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNRx1Bundle.TabIndex = 0
        Me.CNRx1Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNRx3
        '
        Me.CNRx3.BackColor = System.Drawing.Color.Gainsboro
        Me.CNRx3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3.Controls.Add(Me.Rx3Label)
        Me.CNRx3.Controls.Add(Me.CNDataRx3Ch8)
        Me.CNRx3.Controls.Add(Me.Rx3Ch8Label)
        Me.CNRx3.Controls.Add(Me.CNDataRx3Ch7)
        Me.CNRx3.Controls.Add(Me.Rx3Ch7Label)
        Me.CNRx3.Controls.Add(Me.CNDataRx3Ch6)
        Me.CNRx3.Controls.Add(Me.Rx3Ch6Label)
        Me.CNRx3.Controls.Add(Me.CNDataRx3Ch5)
        Me.CNRx3.Controls.Add(Me.Rx3Ch5Label)
        Me.CNRx3.Controls.Add(Me.CNDataRx3Ch4)
        Me.CNRx3.Controls.Add(Me.Rx3Ch4Label)
        Me.CNRx3.Controls.Add(Me.CNDataRx3Ch3)
        Me.CNRx3.Controls.Add(Me.Rx3Ch3Label)
        Me.CNRx3.Controls.Add(Me.CNDataRx3Ch2)
        Me.CNRx3.Controls.Add(Me.Rx3Ch2Label)
        Me.CNRx3.Controls.Add(Me.CNDataRx3Ch1)
        Me.CNRx3.Controls.Add(Me.Rx3Ch1Label)
        Me.CNRx3.Controls.Add(Me.CNRx3Bundle)
        Me.CNRx3.Location = New System.Drawing.Point(3, 209)
        Me.CNRx3.Name = "CNRx3"
        Me.CNRx3.Size = New System.Drawing.Size(164, 103)
        Me.CNRx3.TabIndex = 86
        '
        'CNRx3Bundle
        '
        Me.CNRx3Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx3Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx3Bundle.Location = New System.Drawing.Point(3, 3)
        Me.CNRx3Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNRx3Bundle.Name = "CNRx3Bundle"
        Me.CNRx3Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNRx3Bundle.TabIndex = 0
        Me.CNRx3Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNRx4
        '
        Me.CNRx4.BackColor = System.Drawing.Color.Gainsboro
        Me.CNRx4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4.Controls.Add(Me.Rx4Label)
        Me.CNRx4.Controls.Add(Me.CNDataRx4Ch8)
        Me.CNRx4.Controls.Add(Me.Rx4Ch8Label)
        Me.CNRx4.Controls.Add(Me.CNDataRx4Ch7)
        Me.CNRx4.Controls.Add(Me.Rx4Ch7Label)
        Me.CNRx4.Controls.Add(Me.CNDataRx4Ch6)
        Me.CNRx4.Controls.Add(Me.Rx4Ch6Label)
        Me.CNRx4.Controls.Add(Me.CNDataRx4Ch5)
        Me.CNRx4.Controls.Add(Me.Rx4Ch5Label)
        Me.CNRx4.Controls.Add(Me.CNDataRx4Ch4)
        Me.CNRx4.Controls.Add(Me.Rx4Ch4Label)
        Me.CNRx4.Controls.Add(Me.CNDataRx4Ch3)
        Me.CNRx4.Controls.Add(Me.Rx4Ch3Label)
        Me.CNRx4.Controls.Add(Me.CNDataRx4Ch2)
        Me.CNRx4.Controls.Add(Me.Rx4Ch2Label)
        Me.CNRx4.Controls.Add(Me.CNDataRx4Ch1)
        Me.CNRx4.Controls.Add(Me.Rx4Ch1Label)
        Me.CNRx4.Controls.Add(Me.CNRx4Bundle)
        Me.CNRx4.Location = New System.Drawing.Point(3, 312)
        Me.CNRx4.Name = "CNRx4"
        Me.CNRx4.Size = New System.Drawing.Size(164, 103)
        Me.CNRx4.TabIndex = 87
        '
        'CNRx4Bundle
        '
        Me.CNRx4Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx4Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx4Bundle.Location = New System.Drawing.Point(3, 3)
        Me.CNRx4Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNRx4Bundle.Name = "CNRx4Bundle"
        Me.CNRx4Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNRx4Bundle.TabIndex = 0
        Me.CNRx4Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNRx2
        '
        Me.CNRx2.BackColor = System.Drawing.Color.Gainsboro
        Me.CNRx2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2.Controls.Add(Me.Rx2Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch8)
        Me.CNRx2.Controls.Add(Me.Rx2Ch8Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch7)
        Me.CNRx2.Controls.Add(Me.Rx2Ch7Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch6)
        Me.CNRx2.Controls.Add(Me.Rx2Ch6Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch5)
        Me.CNRx2.Controls.Add(Me.Rx2Ch5Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch4)
        Me.CNRx2.Controls.Add(Me.Rx2Ch4Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch3)
        Me.CNRx2.Controls.Add(Me.Rx2Ch3Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch2)
        Me.CNRx2.Controls.Add(Me.Rx2Ch2Label)
        Me.CNRx2.Controls.Add(Me.CNDataRx2Ch1)
        Me.CNRx2.Controls.Add(Me.Rx2Ch1Label)
        Me.CNRx2.Controls.Add(Me.CNRx2Bundle)
        Me.CNRx2.Location = New System.Drawing.Point(3, 106)
        Me.CNRx2.Name = "CNRx2"
        Me.CNRx2.Size = New System.Drawing.Size(164, 103)
        Me.CNRx2.TabIndex = 56
        '
        'CNRx2Bundle
        '
        Me.CNRx2Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNRx2Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNRx2Bundle.Location = New System.Drawing.Point(3, 3)
        Me.CNRx2Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNRx2Bundle.Name = "CNRx2Bundle"
        Me.CNRx2Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNRx2Bundle.TabIndex = 0
        Me.CNRx2Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNTx1
        '
        Me.CNTx1.BackColor = System.Drawing.Color.Gainsboro
        Me.CNTx1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1.Controls.Add(Me.CNTx1BR8)
        Me.CNTx1.Controls.Add(Me.CNTx1BR7)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch8)
        Me.CNTx1.Controls.Add(Me.Tx1Ch8Label)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch7)
        Me.CNTx1.Controls.Add(Me.Tx1Ch7Label)
        Me.CNTx1.Controls.Add(Me.CNTx1BR6)
        Me.CNTx1.Controls.Add(Me.CNTx1BR5)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch6)
        Me.CNTx1.Controls.Add(Me.Tx1Ch6Label)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch5)
        Me.CNTx1.Controls.Add(Me.Tx1Ch5Label)
        Me.CNTx1.Controls.Add(Me.CNTx1BR4)
        Me.CNTx1.Controls.Add(Me.CNTx1BR3)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch4)
        Me.CNTx1.Controls.Add(Me.Tx1Ch4Label)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch3)
        Me.CNTx1.Controls.Add(Me.Tx1Ch3Label)
        Me.CNTx1.Controls.Add(Me.CNTx1BR2)
        Me.CNTx1.Controls.Add(Me.CNTx1BR1)
        Me.CNTx1.Controls.Add(Me.Tx1Label)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch2)
        Me.CNTx1.Controls.Add(Me.Tx1Ch2Label)
        Me.CNTx1.Controls.Add(Me.CNDataTx1Ch1)
        Me.CNTx1.Controls.Add(Me.Tx1Ch1Label)
        Me.CNTx1.Controls.Add(Me.CNTx1Bundle)
        Me.CNTx1.Location = New System.Drawing.Point(435, 2)
        Me.CNTx1.Name = "CNTx1"
        Me.CNTx1.Size = New System.Drawing.Size(145, 157)
        Me.CNTx1.TabIndex = 67
        '
        'CNTx1BR8
        '
        Me.CNTx1BR8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR8.Items.Add("24")
        Me.CNTx1BR8.Items.Add("20")
        Me.CNTx1BR8.Items.Add("16")
        Me.CNTx1BR8.Location = New System.Drawing.Point(77, 136)
        Me.CNTx1BR8.Name = "CNTx1BR8"
        Me.CNTx1BR8.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR8.TabIndex = 37
        Me.CNTx1BR8.Text = "24"
        '
        'CNTx1BR7
        '
        Me.CNTx1BR7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR7.Items.Add("24")
        Me.CNTx1BR7.Items.Add("20")
        Me.CNTx1BR7.Items.Add("16")
        Me.CNTx1BR7.Location = New System.Drawing.Point(77, 119)
        Me.CNTx1BR7.Name = "CNTx1BR7"
        Me.CNTx1BR7.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR7.TabIndex = 36
        Me.CNTx1BR7.Text = "24"
        '
        'CNTx1BR6
        '
        Me.CNTx1BR6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR6.Items.Add("24")
        Me.CNTx1BR6.Items.Add("20")
        Me.CNTx1BR6.Items.Add("16")
        Me.CNTx1BR6.Location = New System.Drawing.Point(77, 102)
        Me.CNTx1BR6.Name = "CNTx1BR6"
        Me.CNTx1BR6.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR6.TabIndex = 31
        Me.CNTx1BR6.Text = "24"
        '
        'CNTx1BR5
        '
        Me.CNTx1BR5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR5.Items.Add("24")
        Me.CNTx1BR5.Items.Add("20")
        Me.CNTx1BR5.Items.Add("16")
        Me.CNTx1BR5.Location = New System.Drawing.Point(77, 85)
        Me.CNTx1BR5.Name = "CNTx1BR5"
        Me.CNTx1BR5.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR5.TabIndex = 30
        Me.CNTx1BR5.Text = "24"
        '
        'CNTx1BR4
        '
        Me.CNTx1BR4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR4.Items.Add("24")
        Me.CNTx1BR4.Items.Add("20")
        Me.CNTx1BR4.Items.Add("16")
        Me.CNTx1BR4.Location = New System.Drawing.Point(77, 68)
        Me.CNTx1BR4.Name = "CNTx1BR4"
        Me.CNTx1BR4.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR4.TabIndex = 25
        Me.CNTx1BR4.Text = "24"
        '
        'CNTx1BR3
        '
        Me.CNTx1BR3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR3.Items.Add("24")
        Me.CNTx1BR3.Items.Add("20")
        Me.CNTx1BR3.Items.Add("16")
        Me.CNTx1BR3.Location = New System.Drawing.Point(77, 51)
        Me.CNTx1BR3.Name = "CNTx1BR3"
        Me.CNTx1BR3.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR3.TabIndex = 24
        Me.CNTx1BR3.Text = "24"
        '
        'CNTx1BR2
        '
        Me.CNTx1BR2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR2.Items.Add("24")
        Me.CNTx1BR2.Items.Add("20")
        Me.CNTx1BR2.Items.Add("16")
        Me.CNTx1BR2.Location = New System.Drawing.Point(77, 34)
        Me.CNTx1BR2.Name = "CNTx1BR2"
        Me.CNTx1BR2.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR2.TabIndex = 19
        Me.CNTx1BR2.Text = "24"
        '
        'CNTx1BR1
        '
        Me.CNTx1BR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1BR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1BR1.Items.Add("24")
        Me.CNTx1BR1.Items.Add("20")
        Me.CNTx1BR1.Items.Add("16")
        Me.CNTx1BR1.Location = New System.Drawing.Point(77, 17)
        Me.CNTx1BR1.Name = "CNTx1BR1"
        Me.CNTx1BR1.Size = New System.Drawing.Size(34, 18)
        Me.CNTx1BR1.TabIndex = 18
        Me.CNTx1BR1.Text = "24"
        '
        'CNTx1Bundle
        '
        Me.CNTx1Bundle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx1Bundle.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx1Bundle.Location = New System.Drawing.Point(7, 1)
        Me.CNTx1Bundle.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.CNTx1Bundle.Name = "CNTx1Bundle"
        Me.CNTx1Bundle.Size = New System.Drawing.Size(49, 18)
        Me.CNTx1Bundle.TabIndex = 0
        Me.CNTx1Bundle.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'CNTx2
        '
        Me.CNTx2.BackColor = System.Drawing.Color.Gainsboro
        Me.CNTx2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2.Controls.Add(Me.CNTx2BR8)
        Me.CNTx2.Controls.Add(Me.CNTx2BR7)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch8)
        Me.CNTx2.Controls.Add(Me.Tx2Ch8Label)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch7)
        Me.CNTx2.Controls.Add(Me.Tx2Ch7Label)
        Me.CNTx2.Controls.Add(Me.CNTx2BR6)
        Me.CNTx2.Controls.Add(Me.CNTx2BR5)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch6)
        Me.CNTx2.Controls.Add(Me.Tx2Ch6Label)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch5)
        Me.CNTx2.Controls.Add(Me.Tx2Ch5Label)
        Me.CNTx2.Controls.Add(Me.CNTx2BR4)
        Me.CNTx2.Controls.Add(Me.CNTx2BR3)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch4)
        Me.CNTx2.Controls.Add(Me.Tx2Ch4Label)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch3)
        Me.CNTx2.Controls.Add(Me.Tx2Ch3Label)
        Me.CNTx2.Controls.Add(Me.CNTx2BR2)
        Me.CNTx2.Controls.Add(Me.CNTx2BR1)
        Me.CNTx2.Controls.Add(Me.Tx2Label)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch2)
        Me.CNTx2.Controls.Add(Me.Tx2Ch2Label)
        Me.CNTx2.Controls.Add(Me.CNDataTx2Ch1)
        Me.CNTx2.Controls.Add(Me.Tx2Ch1Label)
        Me.CNTx2.Controls.Add(Me.CNTx2Bundle)
        Me.CNTx2.Location = New System.Drawing.Point(435, 158)
        Me.CNTx2.Name = "CNTx2"
        Me.CNTx2.Size = New System.Drawing.Size(145, 157)
        Me.CNTx2.TabIndex = 86
        '
        'CNTx2BR8
        '
        Me.CNTx2BR8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR8.Items.Add("24")
        Me.CNTx2BR8.Items.Add("20")
        Me.CNTx2BR8.Items.Add("16")
        Me.CNTx2BR8.Location = New System.Drawing.Point(77, 136)
        Me.CNTx2BR8.Name = "CNTx2BR8"
        Me.CNTx2BR8.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR8.TabIndex = 37
        Me.CNTx2BR8.Text = "24"
        '
        'CNTx2BR7
        '
        Me.CNTx2BR7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR7.Items.Add("24")
        Me.CNTx2BR7.Items.Add("20")
        Me.CNTx2BR7.Items.Add("16")
        Me.CNTx2BR7.Location = New System.Drawing.Point(77, 119)
        Me.CNTx2BR7.Name = "CNTx2BR7"
        Me.CNTx2BR7.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR7.TabIndex = 36
        Me.CNTx2BR7.Text = "24"
        '
        'CNTx2BR6
        '
        Me.CNTx2BR6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR6.Items.Add("24")
        Me.CNTx2BR6.Items.Add("20")
        Me.CNTx2BR6.Items.Add("16")
        Me.CNTx2BR6.Location = New System.Drawing.Point(77, 102)
        Me.CNTx2BR6.Name = "CNTx2BR6"
        Me.CNTx2BR6.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR6.TabIndex = 31
        Me.CNTx2BR6.Text = "24"
        '
        'CNTx2BR5
        '
        Me.CNTx2BR5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR5.Items.Add("24")
        Me.CNTx2BR5.Items.Add("20")
        Me.CNTx2BR5.Items.Add("16")
        Me.CNTx2BR5.Location = New System.Drawing.Point(77, 85)
        Me.CNTx2BR5.Name = "CNTx2BR5"
        Me.CNTx2BR5.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR5.TabIndex = 30
        Me.CNTx2BR5.Text = "24"
        '
        'CNTx2BR4
        '
        Me.CNTx2BR4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CNTx2BR4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNTx2BR4.Items.Add("24")
        Me.CNTx2BR4.Items.Add("20")
        Me.CNTx2BR4.Items.Add("16")
        Me.CNTx2BR4.Location = New System.Drawing.Point(77, 68)
        Me.CNTx2BR4.Name = "CNTx2BR4"
        Me.CNTx2BR4.Size = New System.Drawing.Size(34, 18)
        Me.CNTx2BR4.TabIndex = 25
        Me.CNTx2BR4.Text = "24"
        '
        'CNTx2BR3
        '
        Me.CNTx2BR3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub
End Class
