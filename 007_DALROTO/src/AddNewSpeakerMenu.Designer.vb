<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddNewSpeakerMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF61-2R")
        Dim TreeNode50 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF81-2R")
        Dim TreeNode51 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF101LA-5R")
        Dim TreeNode52 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF101LA-52R")
        Dim TreeNode53 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF121-5R")
        Dim TreeNode54 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF121-2R")
        Dim TreeNode55 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF121-52R")
        Dim TreeNode56 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF121M-2R")
        Dim TreeNode57 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF151-5R")
        Dim TreeNode58 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF151-2R")
        Dim TreeNode59 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF151-52R")
        Dim TreeNode60 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF12S-2R")
        Dim TreeNode61 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF12S-5R")
        Dim TreeNode62 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF15S-2R")
        Dim TreeNode63 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF15S-5R")
        Dim TreeNode64 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF18S-2R")
        Dim TreeNode65 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF18S-5R")
        Dim TreeNode66 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CF Series", New System.Windows.Forms.TreeNode() {TreeNode25, TreeNode50, TreeNode51, TreeNode52, TreeNode53, TreeNode54, TreeNode55, TreeNode56, TreeNode57, TreeNode58, TreeNode59, TreeNode60, TreeNode61, TreeNode62, TreeNode63, TreeNode64, TreeNode65})
        Dim TreeNode67 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC8R")
        Dim TreeNode68 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC16R")
        Dim TreeNode69 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC16/8R")
        Dim TreeNode70 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC24R")
        Dim TreeNode71 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC32R")
        Dim TreeNode72 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC32/16R")
        Dim TreeNode73 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC48")
        Dim TreeNode74 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC64")
        Dim TreeNode75 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ICLiveR Single")
        Dim TreeNode76 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ICLiveR Dual")
        Dim TreeNode77 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ICLiveR Triple")
        Dim TreeNode78 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ICLiveR Fixed Triple")
        Dim TreeNode79 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC212S-R")
        Dim TreeNode80 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC215S-R")
        Dim TreeNode81 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC Series", New System.Windows.Forms.TreeNode() {TreeNode67, TreeNode68, TreeNode69, TreeNode70, TreeNode71, TreeNode72, TreeNode73, TreeNode74, TreeNode75, TreeNode76, TreeNode77, TreeNode78, TreeNode79, TreeNode80})
        Dim TreeNode82 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-1")
        Dim TreeNode83 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-2")
        Dim TreeNode84 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-3")
        Dim TreeNode85 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-4")
        Dim TreeNode86 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-5")
        Dim TreeNode87 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-6")
        Dim TreeNode88 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-8")
        Dim TreeNode89 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-10")
        Dim TreeNode90 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²-12")
        Dim TreeNode91 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC²", New System.Windows.Forms.TreeNode() {TreeNode82, TreeNode83, TreeNode84, TreeNode85, TreeNode86, TreeNode87, TreeNode88, TreeNode89, TreeNode90})
        Dim TreeNode92 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN61R")
        Dim TreeNode93 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN81/9R")
        Dim TreeNode94 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN81/12R")
        Dim TreeNode95 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN82/9R")
        Dim TreeNode96 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN82/12R")
        Dim TreeNode97 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN102/LAR")
        Dim TreeNode98 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN121/6R")
        Dim TreeNode99 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN121/9R")
        Dim TreeNode100 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN121M/12R")
        Dim TreeNode101 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN151/4R")
        Dim TreeNode102 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN151/6R")
        Dim TreeNode103 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN151/9R")
        Dim TreeNode104 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN112-SUBR")
        Dim TreeNode105 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN212-SUBR")
        Dim TreeNode106 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PN Series", New System.Windows.Forms.TreeNode() {TreeNode92, TreeNode93, TreeNode94, TreeNode95, TreeNode96, TreeNode97, TreeNode98, TreeNode99, TreeNode100, TreeNode101, TreeNode102, TreeNode103, TreeNode104, TreeNode105})
        Dim TreeNode107 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG61-2R")
        Dim TreeNode108 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG81-2R")
        Dim TreeNode109 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG121-5R")
        Dim TreeNode110 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG121-52R")
        Dim TreeNode111 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG121-2R")
        Dim TreeNode112 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG151-5R")
        Dim TreeNode113 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG151-52R")
        Dim TreeNode114 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG151-2R")
        Dim TreeNode115 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG12S-5R")
        Dim TreeNode116 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG12S-2R")
        Dim TreeNode117 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SG Series", New System.Windows.Forms.TreeNode() {TreeNode107, TreeNode108, TreeNode109, TreeNode110, TreeNode111, TreeNode112, TreeNode113, TreeNode114, TreeNode115, TreeNode116})
        Dim TreeNode118 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/44R")
        Dim TreeNode119 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/64R")
        Dim TreeNode120 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/94R")
        Dim TreeNode121 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4LR")
        Dim TreeNode122 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST5/42R")
        Dim TreeNode123 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST5/92R")
        Dim TreeNode124 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST5M2/42R")
        Dim TreeNode125 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST5M2/92R")
        Dim TreeNode126 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST5LR")
        Dim TreeNode127 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST6/44R")
        Dim TreeNode128 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST6/64R")
        Dim TreeNode129 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST6/94R")
        Dim TreeNode130 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST6M/44R")
        Dim TreeNode131 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST6M/64R")
        Dim TreeNode132 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST6M/94R")
        Dim TreeNode133 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST7/44ASR")
        Dim TreeNode134 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST7/64R")
        Dim TreeNode135 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST7/94R")
        Dim TreeNode136 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST7M/44ASR")
        Dim TreeNode137 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST7M/64R")
        Dim TreeNode138 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST7M/94R")
        Dim TreeNode139 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/44R")
        Dim TreeNode140 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/64R")
        Dim TreeNode141 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/94R")
        Dim TreeNode142 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/44ASR")
        Dim TreeNode143 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/64R")
        Dim TreeNode144 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/94R")
        Dim TreeNode145 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("STLA/9R")
        Dim TreeNode146 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/R-1-")
        Dim TreeNode147 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/R-2-")
        Dim TreeNode148 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/R-3-")
        Dim TreeNode149 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/R-4-")
        Dim TreeNode150 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/RC1-")
        Dim TreeNode151 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST4/RC2-")
        Dim TreeNode152 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/R-1-")
        Dim TreeNode153 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/R-2-")
        Dim TreeNode154 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/R-3-")
        Dim TreeNode155 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/R-4-")
        Dim TreeNode156 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST6M/R-")
        Dim TreeNode157 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST6M/RC1-")
        Dim TreeNode158 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/ASR-1-")
        Dim TreeNode159 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/ASR-2-")
        Dim TreeNode160 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/ASR-3-")
        Dim TreeNode161 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/ASR-4-")
        Dim TreeNode162 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/ASRC-")
        Dim TreeNode163 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/ASR-")
        Dim TreeNode164 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST9/ASRC1-")
        Dim TreeNode165 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST7M/ASR-")
        Dim TreeNode166 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST7M/ASRC1-")
        Dim TreeNode167 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/R-")
        Dim TreeNode168 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST8/RC1-")
        Dim TreeNode169 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ST Series", New System.Windows.Forms.TreeNode() {TreeNode118, TreeNode119, TreeNode120, TreeNode121, TreeNode122, TreeNode123, TreeNode124, TreeNode125, TreeNode126, TreeNode127, TreeNode128, TreeNode129, TreeNode130, TreeNode131, TreeNode132, TreeNode133, TreeNode134, TreeNode135, TreeNode136, TreeNode137, TreeNode138, TreeNode139, TreeNode140, TreeNode141, TreeNode142, TreeNode143, TreeNode144, TreeNode145, TreeNode146, TreeNode147, TreeNode148, TreeNode149, TreeNode150, TreeNode151, TreeNode152, TreeNode153, TreeNode154, TreeNode155, TreeNode156, TreeNode157, TreeNode158, TreeNode159, TreeNode160, TreeNode161, TreeNode162, TreeNode163, TreeNode164, TreeNode165, TreeNode166, TreeNode167, TreeNode168})
        Dim TreeNode170 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-7/6-52R")
        Dim TreeNode171 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-7/9-52R")
        Dim TreeNode172 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-7/12-52R")
        Dim TreeNode173 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-7/69-52R")
        Dim TreeNode174 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-7/912-52R")
        Dim TreeNode175 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-15/6-52R")
        Dim TreeNode176 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-15/9-52R")
        Dim TreeNode177 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-15/12-52R")
        Dim TreeNode178 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-15/69-52R")
        Dim TreeNode179 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-15/912-52R")
        Dim TreeNode180 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-22/6-52R")
        Dim TreeNode181 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-22/9-52R")
        Dim TreeNode182 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-22/12-52R")
        Dim TreeNode183 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-22/69-52R")
        Dim TreeNode184 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-22/912-52R")
        Dim TreeNode185 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA101-22/75A-52R")
        Dim TreeNode186 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VA15S-5R")
        Dim TreeNode187 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("VARIA Series", New System.Windows.Forms.TreeNode() {TreeNode170, TreeNode171, TreeNode172, TreeNode173, TreeNode174, TreeNode175, TreeNode176, TreeNode177, TreeNode178, TreeNode179, TreeNode180, TreeNode181, TreeNode182, TreeNode183, TreeNode184, TreeNode185, TreeNode186})
        Dim TreeNode188 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC212S-R")
        Dim TreeNode189 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IC215S-R")
        Dim TreeNode190 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("BP15-2R")
        Dim TreeNode191 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DR18-1R")
        Dim TreeNode192 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DR18-2R")
        Dim TreeNode193 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Subwoofers", New System.Windows.Forms.TreeNode() {TreeNode188, TreeNode189, TreeNode190, TreeNode191, TreeNode192})
        Dim TreeNode194 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Custom")
        Me.InventoryTree = New System.Windows.Forms.TreeView()
        Me.NumberSpkrLabel = New System.Windows.Forms.Label()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ErrorMsg = New System.Windows.Forms.Label()
        Me.AddAmount = New System.Windows.Forms.NumericUpDown()
        CType(Me.AddAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'InventoryTree
        '
        Me.InventoryTree.Location = New System.Drawing.Point(12, 12)
        Me.InventoryTree.Name = "InventoryTree"
        TreeNode25.Name = "CF61-2R"
        TreeNode25.Text = "CF61-2R"
        TreeNode50.Name = "CF81-2R"
        TreeNode50.Text = "CF81-2R"
        TreeNode51.Name = "CF101LA-5R"
        TreeNode51.Text = "CF101LA-5R"
        TreeNode52.Name = "CF101LA-52R"
        TreeNode52.Text = "CF101LA-52R"
        TreeNode53.Name = "CF121-5R"
        TreeNode53.Text = "CF121-5R"
        TreeNode54.Name = "CF121-2R"
        TreeNode54.Text = "CF121-2R"
        TreeNode55.Name = "CF121-52R"
        TreeNode55.Text = "CF121-52R"
        TreeNode56.Name = "CF121M-2R"
        TreeNode56.Text = "CF121M-2R"
        TreeNode57.Name = "CF151-5R"
        TreeNode57.Text = "CF151-5R"
        TreeNode58.Name = "CF151-2R"
        TreeNode58.Text = "CF151-2R"
        TreeNode59.Name = "CF151-52R"
        TreeNode59.Text = "CF151-52R"
        TreeNode60.Name = "CF12S-2R"
        TreeNode60.Text = "CF12S-2R"
        TreeNode61.Name = "CF12S-5R"
        TreeNode61.Text = "CF12S-5R"
        TreeNode62.Name = "CF15S-2R"
        TreeNode62.Text = "CF15S-2R"
        TreeNode63.Name = "CF15S-5R"
        TreeNode63.Text = "CF15S-5R"
        TreeNode64.Name = "CF18S-2R"
        TreeNode64.Text = "CF18S-2R"
        TreeNode65.Name = "CF18S-5R"
        TreeNode65.Text = "CF18S-5R"
        TreeNode66.Name = "CF Series"
        TreeNode66.Text = "CF Series"
        TreeNode67.Name = "IC8R"
        TreeNode67.Text = "IC8R"
        TreeNode68.Name = "IC16R"
        TreeNode68.Text = "IC16R"
        TreeNode69.Name = "IC16/8R"
        TreeNode69.Text = "IC16/8R"
        TreeNode70.Name = "IC24R"
        TreeNode70.Text = "IC24R"
        TreeNode71.Name = "IC32R"
        TreeNode71.Text = "IC32R"
        TreeNode72.Name = "IC32/16R"
        TreeNode72.Text = "IC32/16R"
        TreeNode73.Name = "IC48"
        TreeNode73.Text = "IC48"
        TreeNode74.Name = "IC64"
        TreeNode74.Text = "IC64"
        TreeNode75.Name = "ICLive8R"
        TreeNode75.Text = "ICLiveR Single"
        TreeNode76.Name = "ICLive16R"
        TreeNode76.Text = "ICLiveR Dual"
        TreeNode77.Name = "ICLive24R"
        TreeNode77.Text = "ICLiveR Triple"
        TreeNode78.Name = "ICLiveHybrid24R"
        TreeNode78.Text = "ICLiveR Fixed Triple"
        TreeNode79.Name = "IC212S-R"
        TreeNode79.Text = "IC212S-R"
        TreeNode80.Name = "IC215S-R"
        TreeNode80.Text = "IC215S-R"
        TreeNode81.Name = "Iconyx Series"
        TreeNode81.Text = "IC Series"
        TreeNode82.Name = "ICSquared8R"
        TreeNode82.Text = "IC²-1"
        TreeNode83.Name = "ICSquared16R"
        TreeNode83.Text = "IC²-2"
        TreeNode84.Name = "ICSquared24R"
        TreeNode84.Text = "IC²-3"
        TreeNode85.Name = "ICSquared32R"
        TreeNode85.Text = "IC²-4"
        TreeNode86.Name = "ICSquared40R"
        TreeNode86.Text = "IC²-5"
        TreeNode87.Name = "ICSquared48R"
        TreeNode87.Text = "IC²-6"
        TreeNode88.Name = "ICSquared64R"
        TreeNode88.Text = "IC²-8"
        TreeNode89.Name = "ICSquared80R"
        TreeNode89.Text = "IC²-10"
        TreeNode90.Name = "ICSquared96R"
        TreeNode90.Text = "IC²-12"
        TreeNode91.Name = "ICSquared Series"
        TreeNode91.Text = "IC²"
        TreeNode92.Name = "PN61R"
        TreeNode92.Text = "PN61R"
        TreeNode93.Name = "PN81/9R"
        TreeNode93.Text = "PN81/9R"
        TreeNode94.Name = "PN81/12R"
        TreeNode94.Text = "PN81/12R"
        TreeNode95.Name = "PN82/9R"
        TreeNode95.Text = "PN82/9R"
        TreeNode96.Name = "PN82/12R"
        TreeNode96.Text = "PN82/12R"
        TreeNode97.Name = "PN102/LAR"
        TreeNode97.Text = "PN102/LAR"
        TreeNode98.Name = "PN121/6R"
        TreeNode98.Text = "PN121/6R"
        TreeNode99.Name = "PN121/9R"
        TreeNode99.Text = "PN121/9R"
        TreeNode100.Name = "PN121M/12R"
        TreeNode100.Text = "PN121M/12R"
        TreeNode101.Name = "PN151/4R"
        TreeNode101.Text = "PN151/4R"
        TreeNode102.Name = "PN151/6R"
        TreeNode102.Text = "PN151/6R"
        TreeNode103.Name = "PN151/9R"
        TreeNode103.Text = "PN151/9R"
        TreeNode104.Name = "PN112-SUBR"
        TreeNode104.Text = "PN112-SUBR"
        TreeNode105.Name = "PN212-SUBR"
        TreeNode105.Text = "PN212-SUBR"
        TreeNode106.Name = "PN Series"
        TreeNode106.Text = "PN Series"
        TreeNode107.Name = "SG61-2R"
        TreeNode107.Text = "SG61-2R"
        TreeNode108.Name = "SG81-2R"
        TreeNode108.Text = "SG81-2R"
        TreeNode109.Name = "SG121-5R"
        TreeNode109.Text = "SG121-5R"
        TreeNode110.Name = "SG121-52R"
        TreeNode110.Text = "SG121-52R"
        TreeNode111.Name = "SG121-2R"
        TreeNode111.Text = "SG121-2R"
        TreeNode112.Name = "SG151-5R"
        TreeNode112.Text = "SG151-5R"
        TreeNode113.Name = "SG151-52R"
        TreeNode113.Text = "SG151-52R"
        TreeNode114.Name = "SG151-2R"
        TreeNode114.Text = "SG151-2R"
        TreeNode115.Name = "SG12S-5R"
        TreeNode115.Text = "SG12S-5R"
        TreeNode116.Name = "SG12S-2R"
        TreeNode116.Text = "SG12S-2R"
        TreeNode117.Name = "SG Series"
        TreeNode117.Text = "SG Series"
        TreeNode118.Name = "ST4/44R"
        TreeNode118.Text = "ST4/44R"
        TreeNode119.Name = "ST4/64R"
        TreeNode119.Text = "ST4/64R"
        TreeNode120.Name = "ST4/94R"
        TreeNode120.Text = "ST4/94R"
        TreeNode121.Name = "ST4LR"
        TreeNode121.Text = "ST4LR"
        TreeNode122.Name = "ST5/42R"
        TreeNode122.Text = "ST5/42R"
        TreeNode123.Name = "ST5/92R"
        TreeNode123.Text = "ST5/92R"
        TreeNode124.Name = "ST5M2/42R"
        TreeNode124.Text = "ST5M2/42R"
        TreeNode125.Name = "ST5M2/92R"
        TreeNode125.Text = "ST5M2/92R"
        TreeNode126.Name = "ST5LR"
        TreeNode126.Text = "ST5LR"
        TreeNode127.Name = "ST6/44R"
        TreeNode127.Text = "ST6/44R"
        TreeNode128.Name = "ST6/64R"
        TreeNode128.Text = "ST6/64R"
        TreeNode129.Name = "ST6/94R"
        TreeNode129.Text = "ST6/94R"
        TreeNode130.Name = "ST6M/44R"
        TreeNode130.Text = "ST6M/44R"
        TreeNode131.Name = "ST6M/64R"
        TreeNode131.Text = "ST6M/64R"
        TreeNode132.Name = "ST6M/94R"
        TreeNode132.Text = "ST6M/94R"
        TreeNode133.Name = "ST7/44ASR"
        TreeNode133.Text = "ST7/44ASR"
        TreeNode134.Name = "ST7/64R"
        TreeNode134.Text = "ST7/64R"
        TreeNode135.Name = "ST7/94R"
        TreeNode135.Text = "ST7/94R"
        TreeNode136.Name = "ST7M/44ASR"
        TreeNode136.Text = "ST7M/44ASR"
        TreeNode137.Name = "ST7M/64R"
        TreeNode137.Text = "ST7M/64R"
        TreeNode138.Name = "ST7M/94R"
        TreeNode138.Text = "ST7M/94R"
        TreeNode139.Name = "ST8/44R"
        TreeNode139.Text = "ST8/44R"
        TreeNode140.Name = "ST8/64R"
        TreeNode140.Text = "ST8/64R"
        TreeNode141.Name = "ST8/94R"
        TreeNode141.Text = "ST8/94R"
        TreeNode142.Name = "ST9/44ASR"
        TreeNode142.Text = "ST9/44ASR"
        TreeNode143.Name = "ST9/64R"
        TreeNode143.Text = "ST9/64R"
        TreeNode144.Name = "ST9/94R"
        TreeNode144.Text = "ST9/94R"
        TreeNode145.Name = "STLA/9R"
        TreeNode145.Text = "STLA/9R"
        TreeNode146.Name = "ST4/R-1-"
        TreeNode146.Text = "ST4/R-1-"
        TreeNode147.Name = "ST4/R-2-"
        TreeNode147.Text = "ST4/R-2-"
        TreeNode148.Name = "ST4/R-3-"
        TreeNode148.Text = "ST4/R-3-"
        TreeNode149.Name = "ST4/R-4-"
        TreeNode149.Text = "ST4/R-4-"
        TreeNode150.Name = "ST4/RC1-"
        TreeNode150.Text = "ST4/RC1-"
        TreeNode151.Name = "ST4/RC2-"
        TreeNode151.Text = "ST4/RC2-"
        TreeNode152.Name = "ST8/R-1-"
        TreeNode152.Text = "ST8/R-1-"
        TreeNode153.Name = "ST8/R-2-"
        TreeNode153.Text = "ST8/R-2-"
        TreeNode154.Name = "ST8/R-3-"
        TreeNode154.Text = "ST8/R-3-"
        TreeNode155.Name = "ST8/R-4-"
        TreeNode155.Text = "ST8/R-4-"
        TreeNode156.Name = "ST6M/R-"
        TreeNode156.Text = "ST6M/R-"
        TreeNode157.Name = "ST6M/RC1-"
        TreeNode157.Text = "ST6M/RC1-"
        TreeNode158.Name = "ST9/ASR-1-"
        TreeNode158.Text = "ST9/ASR-1-"
        TreeNode159.Name = "ST9/ASR-2-"
        TreeNode159.Text = "ST9/ASR-2-"
        TreeNode160.Name = "ST9/ASR-3-"
        TreeNode160.Text = "ST9/ASR-3-"
        TreeNode161.Name = "ST9/ASR-4-"
        TreeNode161.Text = "ST9/ASR-4-"
        TreeNode162.Name = "ST9/ASRC-"
        TreeNode162.Text = "ST9/ASRC-"
        TreeNode163.Name = "ST9/ASR-"
        TreeNode163.Text = "ST9/ASR-"
        TreeNode164.Name = "ST9/ASRC1-"
        TreeNode164.Text = "ST9/ASRC1-"
        TreeNode165.Name = "ST7M/ASR-"
        TreeNode165.Text = "ST7M/ASR-"
        TreeNode166.Name = "ST7M/ASRC1-"
        TreeNode166.Text = "ST7M/ASRC1-"
        TreeNode167.Name = "ST8/R-"
        TreeNode167.Text = "ST8/R-"
        TreeNode168.Name = "ST8/RC1-"
        TreeNode168.Text = "ST8/RC1-"
        TreeNode169.Name = "ST Series"
        TreeNode169.Text = "ST Series"
        TreeNode170.Name = "VA101-7/6-52R"
        TreeNode170.Text = "VA101-7/6-52R"
        TreeNode171.Name = "VA101-7/9-52R"
        TreeNode171.Text = "VA101-7/9-52R"
        TreeNode172.Name = "VA101-7/12-52R"
        TreeNode172.Text = "VA101-7/12-52R"
        TreeNode173.Name = "VA101-7/69-52R"
        TreeNode173.Text = "VA101-7/69-52R"
        TreeNode174.Name = "VA101-7/912-52R"
        TreeNode174.Text = "VA101-7/912-52R"
        TreeNode175.Name = "VA101-15/6-52R"
        TreeNode175.Text = "VA101-15/6-52R"
        TreeNode176.Name = "VA101-15/9-52R"
        TreeNode176.Text = "VA101-15/9-52R"
        TreeNode177.Name = "VA101-15/12-52R"
        TreeNode177.Text = "VA101-15/12-52R"
        TreeNode178.Name = "VA101-15/69-52R"
        TreeNode178.Text = "VA101-15/69-52R"
        TreeNode179.Name = "VA101-15/912-52R"
        TreeNode179.Text = "VA101-15/912-52R"
        TreeNode180.Name = "VA101-22/6-52R"
        TreeNode180.Text = "VA101-22/6-52R"
        TreeNode181.Name = "VA101-22/9-52R"
        TreeNode181.Text = "VA101-22/9-52R"
        TreeNode182.Name = "VA101-22/12-52R"
        TreeNode182.Text = "VA101-22/12-52R"
        TreeNode183.Name = "VA101-22/69-52R"
        TreeNode183.Text = "VA101-22/69-52R"
        TreeNode184.Name = "VA101-22/912-52R"
        TreeNode184.Text = "VA101-22/912-52R"
        TreeNode185.Name = "VA101-22/75A-52R"
        TreeNode185.Text = "VA101-22/75A-52R"
        TreeNode186.Name = "VA15S-5R"
        TreeNode186.Text = "VA15S-5R"
        TreeNode187.Name = "VARIA Series"
        TreeNode187.Text = "VARIA Series"
        TreeNode188.Name = "IC212S-R"
        TreeNode188.Text = "IC212S-R"
        TreeNode189.Name = "IC215S-R"
        TreeNode189.Text = "IC215S-R"
        TreeNode190.Name = "BP15-2R"
        TreeNode190.Text = "BP15-2R"
        TreeNode191.Name = "DR18-1R"
        TreeNode191.Text = "DR18-1R"
        TreeNode192.Name = "DR18-2R"
        TreeNode192.Text = "DR18-2R"
        TreeNode193.Name = "Subwoofers"
        TreeNode193.Text = "Subwoofers"
        TreeNode194.Name = "Custom"
        TreeNode194.Text = "Custom"
        Me.InventoryTree.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode66, TreeNode81, TreeNode91, TreeNode106, TreeNode117, TreeNode169, TreeNode187, TreeNode193, TreeNode194})
        Me.InventoryTree.Size = New System.Drawing.Size(274, 272)
        Me.InventoryTree.TabIndex = 0
        '
        'NumberSpkrLabel
        '
        Me.NumberSpkrLabel.Location = New System.Drawing.Point(12, 297)
        Me.NumberSpkrLabel.Name = "NumberSpkrLabel"
        Me.NumberSpkrLabel.Size = New System.Drawing.Size(82, 13)
        Me.NumberSpkrLabel.TabIndex = 1
        Me.NumberSpkrLabel.Text = "Amount to Add:"
        Me.NumberSpkrLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(141, 294)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(66, 20)
        Me.AddButton.TabIndex = 3
        Me.AddButton.Text = "Add"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(235, 294)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(51, 20)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "Done"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ErrorMsg
        '
        Me.ErrorMsg.ForeColor = System.Drawing.Color.Red
        Me.ErrorMsg.Location = New System.Drawing.Point(12, 317)
        Me.ErrorMsg.Name = "ErrorMsg"
        Me.ErrorMsg.Size = New System.Drawing.Size(274, 19)
        Me.ErrorMsg.TabIndex = 5
        Me.ErrorMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AddAmount
        '
        Me.AddAmount.Location = New System.Drawing.Point(93, 294)
        Me.AddAmount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.AddAmount.Name = "AddAmount"
        Me.AddAmount.Size = New System.Drawing.Size(42, 20)
        Me.AddAmount.TabIndex = 6
        Me.AddAmount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'AddNewSpeakerMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(298, 336)
        Me.Controls.Add(Me.AddAmount)
        Me.Controls.Add(Me.ErrorMsg)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.NumberSpkrLabel)
        Me.Controls.Add(Me.InventoryTree)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MinimizeBox = False
        Me.Name = "AddNewSpeakerMenu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add New Speaker(s)"
        CType(Me.AddAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InventoryTree As System.Windows.Forms.TreeView
    Friend WithEvents NumberSpkrLabel As System.Windows.Forms.Label
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ErrorMsg As System.Windows.Forms.Label
    Friend WithEvents AddAmount As System.Windows.Forms.NumericUpDown
End Class
